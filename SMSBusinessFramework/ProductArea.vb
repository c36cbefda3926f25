''' <summary>
''' Holds product areas in a table keyed by ProductAreaID and reads them a page at a time with no
''' filter. The dataset declares the table shape. The adapter fills it through SmsDataAdapter. The
''' partial factory members let callers get the adapter through DataAdapterFactory, whose Provider
''' decides which implementation they receive.
''' </summary>
Public Class ProductAreaDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductAreaDataSet"
        ' The table name here must match the Tables lookup below and the first name given to the
        ' adapter's base constructor, or the property returns Nothing.
        AddTable(Me, "ProductArea", "ProductAreaID", "ProductAreaID Int32, ProductAreaDescription String, ProductAreaActive Boolean")
    End Sub

    Public ReadOnly Property ProductArea() As DataTable
        Get
            Return Tables("ProductArea")
        End Get
    End Property
End Class

Public Interface IProductAreaDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ProductAreaDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ProductAreaDataAdapter
    Inherits SmsDataAdapter
    Implements IProductAreaDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductArea", "ProductArea", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ProductAreaDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductAreaDataAdapter.FillPage
        ' No filter and no filter values are passed, so only startRow and maxRows shape the read.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductAreaDataAdapter() As IProductAreaDataAdapter
        Return Provider.GetProductAreaDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductAreaDataAdapter() As IProductAreaDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductAreaDataAdapter() As IProductAreaDataAdapter Implements IDataAdapterFactory.GetProductAreaDataAdapter
        ' Each call builds a new adapter from this factory's ConnectionString, so callers never
        ' share an adapter instance.
        Return New ProductAreaDataAdapter(ConnectionString)
    End Function
End Class
