''' <summary>
''' Holds product groups in a table keyed by ProductGroupID and reads them page by page with no
''' filter. The dataset declares the shape and the adapter fills it through SmsDataAdapter. The
''' partial factory members expose the adapter through DataAdapterFactory, whose Provider picks the
''' implementation.
''' </summary>
Public Class ProductGroupDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductGroupDataSet"
        ' Keep "ProductGroup" the same here, in the property below and in the adapter's
        ' constructor, because a mismatch makes the property return Nothing.
        AddTable(Me, "ProductGroup", "ProductGroupID", "ProductGroupID Int32, ProductGroupDescription String, ProductGroupActive Boolean")
    End Sub

    Public ReadOnly Property ProductGroup() As DataTable
        Get
            Return Tables("ProductGroup")
        End Get
    End Property
End Class

Public Interface IProductGroupDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ProductGroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ProductGroupDataAdapter
    Inherits SmsDataAdapter
    Implements IProductGroupDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductGroup", "ProductGroup", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ProductGroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductGroupDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductGroupDataAdapter() As IProductGroupDataAdapter
        Return Provider.GetProductGroupDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductGroupDataAdapter() As IProductGroupDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductGroupDataAdapter() As IProductGroupDataAdapter Implements IDataAdapterFactory.GetProductGroupDataAdapter
        ' Each call builds a new adapter from the factory's ConnectionString, so callers do not
        ' share adapter instances.
        Return New ProductGroupDataAdapter(ConnectionString)
    End Function
End Class
