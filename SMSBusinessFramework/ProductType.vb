''' <summary>
''' Holds the product types as ID and name pairs and reads them a page at a time without filtering.
''' The dataset defines the table, the adapter fills it through SmsDataAdapter, and the partial
''' factory members make it reachable from DataAdapterFactory.
''' </summary>
Public Class ProductTypeDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductTypeDataSet"
        ' ProductTypeID is the same column name that ProductViewDataAdapter filters with
        ' intProductType, where 0 means any type.
        AddTable(Me, "ProductType", "ProductTypeID", "ProductTypeID Int32, ProductType String")
    End Sub

    Public ReadOnly Property ProductType() As DataTable
        Get
            Return Tables("ProductType")
        End Get
    End Property
End Class

Public Interface IProductTypeDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ProductTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ProductTypeDataAdapter
    Inherits SmsDataAdapter
    Implements IProductTypeDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductType", "ProductType", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ProductTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductTypeDataAdapter.FillPage
        ' Nothing is passed as the filter, so paging alone limits the rows.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductTypeDataAdapter() As IProductTypeDataAdapter
        Return Provider.GetProductTypeDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductTypeDataAdapter() As IProductTypeDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductTypeDataAdapter() As IProductTypeDataAdapter Implements IDataAdapterFactory.GetProductTypeDataAdapter
        Return New ProductTypeDataAdapter(ConnectionString)
    End Function
End Class
