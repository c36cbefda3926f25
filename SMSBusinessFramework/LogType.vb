''' <summary>
''' Reads the log types, each an ID, a description and an active flag, into a one-table dataset one
''' page at a time and without a filter. The adapter comes from whatever IDataAdapterFactory is set
''' as DataAdapterFactory.Provider.
''' </summary>
Public Class LogTypeDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "LogTypeDataSet"
        AddTable(Me, "LogType", "fldLogTypeID", "fldLogTypeID Int32, fldLogTypeDescription String, fldLogTypeActive Boolean")
    End Sub

    Public ReadOnly Property LogType() As DataTable
        Get
            Return Tables("LogType")
        End Get
    End Property
End Class

Public Interface ILogTypeDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As LogTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class LogTypeDataAdapter
    Inherits SmsDataAdapter
    Implements ILogTypeDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "LogType", "LogType", True)
    End Sub

    Public Function FillPage(ByVal dataSet As LogTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogTypeDataAdapter.FillPage
        ' fldLogTypeActive is not tested, so inactive types come back too. The IDs read here share
        ' the column name fldLogTypeID that the log adapters compare against.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetLogTypeDataAdapter() As ILogTypeDataAdapter
        Return Provider.GetLogTypeDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetLogTypeDataAdapter() As ILogTypeDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetLogTypeDataAdapter() As ILogTypeDataAdapter Implements IDataAdapterFactory.GetLogTypeDataAdapter
        Return New LogTypeDataAdapter(ConnectionString)
    End Function
End Class
