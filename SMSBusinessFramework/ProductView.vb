Public Class ProductViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductViewDataSet"
        ' Column names here should match the ones the filter quotes, because PostgreSQL treats
        ' double-quoted names as case-sensitive.
        AddTable(Me, "Product", "ProductID", "ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductAccountingCode String, ProductDescription String, " &
            "CompanyTypeDesc String, ProductType String, ProductAreaDescription String, ProductGroupDescription String, CyhperType String, ProductTypeID Int32, " &
            "ProductPackagingID Int32, ProductPackaging String, ProductPrice Decimal, ProductWeightBased Boolean, ProductInactive Boolean")
    End Sub

    Public ReadOnly Property Product() As DataTable
        Get
            Return Tables("Product")
        End Get
    End Property
End Class

Public Interface IProductViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer
    Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Products by the start of their PLU code and accounting code, by a part of their description
''' (empty: any), by their EAN barcode and product type (0: any) and by their inactive flag,
''' matched exactly.
''' </summary>
Public Class ProductViewDataAdapter
    Inherits SmsDataAdapter
    Implements IProductViewDataAdapter

    ''' <summary>
    ''' A neutral value skips a test: '' for text, and 0 for the barcode and the product type.
    ''' ProductInactive has no neutral value, so blnInactive False gives active products only. For
    ''' example, PLU "1", barcode 0, description "bread", no accounting code, False and type 0
    ''' return active products whose PLU starts with 1 and whose description contains "bread" in any
    ''' case.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""ProductPLUCode""), lower(@p0))) AND (@p1 = 0 OR ""ProductEANBarcode"" = @p1) AND " &
        "(@p2 = '' OR strpos(lower(""ProductDescription""), lower(@p2)) > 0) AND (@p3 = '' OR starts_with(lower(""ProductAccountingCode""), lower(@p3))) AND " &
        """ProductInactive"" = @p4 AND (@p5 = 0 OR ""ProductTypeID"" = @p5)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Product", "ProductView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer) As Integer Implements IProductViewDataAdapter.Fill
        ' The argument order is PLU, barcode, description, accounting code, flag and type,
        ' matching @p0 to @p5. It differs from ProductSearchView2, so check the order when copying
        ' calls.
        Return FillRows(dataSet, Filter, 0, -1, strProductPLUCode, lngProductEANBarcode, strProductDescription, strProductAccountingCode, blnInactive, intProductType)
    End Function

    Public Function FillPage(ByVal dataSet As ProductViewDataSet, ByVal strProductPLUCode As String, ByVal lngProductEANBarcode As Long, ByVal strProductDescription As String, ByVal strProductAccountingCode As String, ByVal blnInactive As Boolean, ByVal intProductType As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductViewDataAdapter.FillPage
        ' The binding is the same as Fill, with the window added.
        Return FillRows(dataSet, Filter, startRow, maxRows, strProductPLUCode, lngProductEANBarcode, strProductDescription, strProductAccountingCode, blnInactive, intProductType)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductViewDataAdapter() As IProductViewDataAdapter
        ' The concrete adapter depends on the factory installed as Provider.
        Return Provider.GetProductViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductViewDataAdapter() As IProductViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductViewDataAdapter() As IProductViewDataAdapter Implements IDataAdapterFactory.GetProductViewDataAdapter
        Return New ProductViewDataAdapter(ConnectionString)
    End Function
End Class
