Public Class ProductSearchView2DataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductSearchView2DataSet"
        AddTable(Me, "Product", "ProductID", "ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductAccountingCode String, ProductDescription String, " &
            "ProductType String, ProductPackaging String, ProductWeightBased Boolean, ProductPrice Decimal, ProductInactive Boolean")
    End Sub

    Public ReadOnly Property Product() As DataTable
        Get
            Return Tables("Product")
        End Get
    End Property
End Class

Public Interface IProductSearchView2DataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Products by the start of their PLU code and accounting code, by a part of their description
''' (empty: any), by their EAN barcode (0: any) and by their inactive flag, matched exactly.
''' </summary>
Public Class ProductSearchView2DataAdapter
    Inherits SmsDataAdapter
    Implements IProductSearchView2DataAdapter

    ''' <summary>
    ''' strpos returns the 1-based position of the text or 0, so &gt; 0 means the text occurs
    ''' anywhere; for example, "milk" matches "Skim Milk 1L". Unlike the other tests,
    ''' ProductInactive has no skip value, so False returns active products only and no single call
    ''' returns both.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""ProductPLUCode""), lower(@p0))) AND (@p1 = '' OR strpos(lower(""ProductDescription""), lower(@p1)) > 0) AND " &
        "(@p2 = 0 OR ""ProductEANBarcode"" = @p2) AND (@p3 = '' OR starts_with(lower(""ProductAccountingCode""), lower(@p3))) AND ""ProductInactive"" = @p4"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Product", "ProductSearchView2", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean) As Integer Implements IProductSearchView2DataAdapter.Fill
        ' The order is PLU, description, barcode, accounting code and flag, matching @p0 to @p4.
        ' It differs from ProductView, where the barcode comes second.
        Return FillRows(dataSet, Filter, 0, -1, strProductPLUCode, strProductDescription, lngProductEANBarcode, strProductAccountingCode, blnInactive)
    End Function

    Public Function FillPage(ByVal dataSet As ProductSearchView2DataSet, ByVal strProductPLUCode As String, ByVal strProductDescription As String, ByVal lngProductEANBarcode As Long, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductSearchView2DataAdapter.FillPage
        ' The binding is identical to Fill, and only the paging arguments differ.
        Return FillRows(dataSet, Filter, startRow, maxRows, strProductPLUCode, strProductDescription, lngProductEANBarcode, strProductAccountingCode, blnInactive)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter
        ' This is resolved through Provider, and SimpleDataAdapterFactory answers with a new
        ' ProductSearchView2DataAdapter on each call.
        Return Provider.GetProductSearchView2DataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductSearchView2DataAdapter() As IProductSearchView2DataAdapter Implements IDataAdapterFactory.GetProductSearchView2DataAdapter
        Return New ProductSearchView2DataAdapter(ConnectionString)
    End Function
End Class
