''' <summary>
''' Reads configuration as key and value strings into a one-table DataSet. ConfigDataAdapter adds
''' only the unfiltered FillPage. Callers obtain the adapter through IConfigDataAdapter, either from
''' DataAdapterFactory, which forwards to Provider, or from SimpleDataAdapterFactory, which builds
''' it on its connection string.
''' </summary>
Public Class ConfigDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ConfigDataSet"
        ' Both columns are String, so a numeric or date setting comes back as text and must be
        ' converted by whoever reads it.
        AddTable(Me, "Config", "fldConfigKey", "fldConfigKey String, fldConfigValue String")
    End Sub

    Public ReadOnly Property Config() As DataTable
        Get
            Return Tables("Config")
        End Get
    End Property
End Class

Public Interface IConfigDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ConfigDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ConfigDataAdapter
    Inherits SmsDataAdapter
    Implements IConfigDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Config", "Config", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ConfigDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IConfigDataAdapter.FillPage
        ' No filter and no parameter values are passed; only startRow and maxRows shape the
        ' result.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetConfigDataAdapter() As IConfigDataAdapter
        Return Provider.GetConfigDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetConfigDataAdapter() As IConfigDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetConfigDataAdapter() As IConfigDataAdapter Implements IDataAdapterFactory.GetConfigDataAdapter
        Return New ConfigDataAdapter(ConnectionString)
    End Function
End Class
