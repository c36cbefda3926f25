''' <summary>
''' Stores product locations in a table keyed by ProductLocationID and loads them in pages without
''' any filter. The adapter hands the dataset to the base class's FillRows. Callers reach it through
''' the shared DataAdapterFactory method, which defers to Provider. SimpleDataAdapterFactory is one
''' provider, and it builds the adapter from a connection string.
''' </summary>
Public Class ProductLocationDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductLocationDataSet"
        AddTable(Me, "ProductLocation", "ProductLocationID", "ProductLocationID Int32, ProductLocationDescription String, ProductLocationActive Boolean")
    End Sub

    Public ReadOnly Property ProductLocation() As DataTable
        Get
            Return Tables("ProductLocation")
        End Get
    End Property
End Class

Public Interface IProductLocationDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ProductLocationDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ProductLocationDataAdapter
    Inherits SmsDataAdapter
    Implements IProductLocationDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductLocation", "ProductLocation", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ProductLocationDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductLocationDataAdapter.FillPage
        ' No filter and no filter values are passed, so only the paging arguments shape the read.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductLocationDataAdapter() As IProductLocationDataAdapter
        Return Provider.GetProductLocationDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    ''' <summary>
    ''' Each file adds its own getter to this partial interface, so every implementing factory must
    ''' supply this member as well.
    ''' </summary>
    Function GetProductLocationDataAdapter() As IProductLocationDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductLocationDataAdapter() As IProductLocationDataAdapter Implements IDataAdapterFactory.GetProductLocationDataAdapter
        Return New ProductLocationDataAdapter(ConnectionString)
    End Function
End Class
