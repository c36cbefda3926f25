Public Class ProductSearchViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductSearchViewDataSet"
        ' PriceLvl1 through PriceLvl20 are separate Decimal columns, so each level has its own
        ' entry here and a new level needs a new entry.
        AddTable(Me, "Product", "ProductID", "ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductAccountingCode String, ProductTypeID Int32, " &
            "ProductType String, ProductDescription String, ProductPackagingID Int32, ProductPackaging String, ProductInactive Boolean, ProductPrice Decimal, " &
            "PriceLvl1 Decimal, PriceLvl2 Decimal, PriceLvl3 Decimal, PriceLvl4 Decimal, PriceLvl5 Decimal, PriceLvl6 Decimal, PriceLvl7 Decimal, PriceLvl8 Decimal, " &
            "PriceLvl9 Decimal, PriceLvl10 Decimal, PriceLvl11 Decimal, PriceLvl12 Decimal, PriceLvl13 Decimal, PriceLvl14 Decimal, PriceLvl15 Decimal, " &
            "PriceLvl16 Decimal, PriceLvl17 Decimal, PriceLvl18 Decimal, PriceLvl19 Decimal, PriceLvl20 Decimal, ProductWeightBased Boolean")
    End Sub

    Public ReadOnly Property Product() As DataTable
        Get
            Return Tables("Product")
        End Get
    End Property
End Class

Public Interface IProductSearchViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String) As Integer
    Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Products, inactive ones included, by the start of their PLU code and accounting code (empty:
''' any) and by their EAN barcode (0: any).
''' </summary>
Public Class ProductSearchViewDataAdapter
    Inherits SmsDataAdapter
    Implements IProductSearchViewDataAdapter

    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""ProductPLUCode""), lower(@p0))) AND (@p1 = 0 OR ""ProductEANBarcode"" = @p1) AND " &
        "(@p2 = '' OR starts_with(lower(""ProductAccountingCode""), lower(@p2)))"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Product", "ProductSearchView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String) As Integer Implements IProductSearchViewDataAdapter.Fill
        ' The argument order must follow @p0, @p1 and @p2 in Filter. Swapping the PLU and
        ' accounting codes would still compile but would test the wrong columns.
        Return FillRows(dataSet, Filter, 0, -1, strProductPLUCode, lngProductEANBarcode, strProductAccountingCode)
    End Function

    Public Function FillPage(ByVal dataSet As ProductSearchViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchViewDataAdapter.FillPage
        ' The binding is the same as Fill, plus startRow and maxRows for the window.
        Return FillRows(dataSet, Filter, startRow, maxRows, strProductPLUCode, lngProductEANBarcode, strProductAccountingCode)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter
        ' The adapter comes from Provider, and SimpleDataAdapterFactory answers with a new
        ' ProductSearchViewDataAdapter on each call.
        Return Provider.GetProductSearchViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductSearchViewDataAdapter() As IProductSearchViewDataAdapter Implements IDataAdapterFactory.GetProductSearchViewDataAdapter
        Return New ProductSearchViewDataAdapter(ConnectionString)
    End Function
End Class
