''' <summary>
''' Reads products with the names of their lookups, plus their per-customer exception prices, both
''' for editing and for lists narrowed by one lookup. ProductDataSet holds Product and
''' ProductException joined by a relation on ProductID. The adapter reads products from a query
''' joining Product to seven lookup tables, and registers ProductException as a child read from a
''' query joining the Company table. Every FillByX calls its FillPageByX from row 0 with maxRows -1,
''' and each FillPageByX passes FillRows a one-parameter filter on a single column.
''' </summary>
Public Class ProductDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductDataSet"
        ' CompanyTypeDesc, ProductType, ProductPackaging and the location, area, group and specie
        ' descriptions come from the lookup joins in ProductDataAdapter. The other columns are
        ' read through p.*.
        Dim product As DataTable = AddTable(Me, "Product", "ProductID", "ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductAccountingCode String, " &
            "ProductCustomerCode String, ProductDescription String, CyhperType String, CompanyTypeID Int16, CompanyTypeDesc String, ProductTypeID Int32, " &
            "ProductTypeOrder String, ProductType String, ProductPackagingID Int32, ProductPackaging String, ProductLocationID Int32, ProductLocationDescription String, " &
            "ProductAreaID Int32, ProductAreaDescription String, ProductGroupID Int32, ProductGroupDescription String, SpecieCode Int16, SpecieDescription String, " &
            "ProductInactive Boolean, ProductTax Boolean, ProductCost Decimal, ProductPrice Decimal, PriceLvl1 Decimal, PriceLvl2 Decimal, PriceLvl3 Decimal, " &
            "PriceLvl4 Decimal, PriceLvl5 Decimal, PriceLvl6 Decimal, PriceLvl7 Decimal, PriceLvl8 Decimal, PriceLvl9 Decimal, PriceLvl10 Decimal, PriceLvl11 Decimal, " &
            "PriceLvl12 Decimal, PriceLvl13 Decimal, PriceLvl14 Decimal, PriceLvl15 Decimal, PriceLvl16 Decimal, PriceLvl17 Decimal, PriceLvl18 Decimal, " &
            "PriceLvl19 Decimal, PriceLvl20 Decimal, ProductWeightBased Boolean, ProductWeight Decimal, ProductOrderWarn Boolean, ProductCustomText1 String, " &
            "ProductCustomText2 String")
        ' CompanyName comes from the Company join in the child query.
        Dim exceptions As DataTable = AddTable(Me, "ProductException", "ProductID, CompanyID", "ProductID Int32, CompanyID Int32, CompanyName String, " &
            "ExceptionPrice Decimal, ExceptionStartDate DateTime, ExceptionEndDate DateTime, ExceptionDateRequired Boolean, ExceptionActive Boolean")
        ' Because of the relation's foreign-key constraint, an exception row needs its product
        ' already in the Product table. Removing a product row also removes its exception rows
        ' under the default cascade rule.
        Relations.Add("ProductProductException", product.Columns("ProductID"), exceptions.Columns("ProductID"))
    End Sub

    Public ReadOnly Property Product() As DataTable
        Get
            Return Tables("Product")
        End Get
    End Property

    Public ReadOnly Property ProductException() As DataTable
        Get
            Return Tables("ProductException")
        End Get
    End Property
End Class

Public Interface IProductDataAdapter
    Inherits IDataAdapter
    ''' <summary>
    ''' Only FillPage is on the interface, so callers must cast the adapter from
    ''' GetProductDataAdapter to the class to reach the FillByX methods.
    ''' </summary>
    Function FillPage(ByVal dataSet As ProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Products with the descriptions of their lookups, and the customer exception prices of the
''' products read. Each FillByX keeps the products of one lookup value (0 or empty: all; the
''' cypher type by its start, in any case).
''' </summary>
Public Class ProductDataAdapter
    Inherits SmsDataAdapter
    Implements IProductDataAdapter

    Public Sub New(ByVal connectionString As String)
        ' LEFT JOIN keeps a product whose lookup ID is null or matches no lookup row; that
        ' description then comes back null instead of the product being dropped. The parenthesised
        ' query is the row source, and the filters below name its columns unqualified, such as
        ' ProductGroupID, which p.* supplies.
        MyBase.New(connectionString, "Product", "(SELECT p.*, ct.""CompanyTypeDesc"", t.""ProductType"", k.""ProductPackaging"", l.""ProductLocationDescription"", " &
            "a.""ProductAreaDescription"", g.""ProductGroupDescription"", s.""SpecieDescription"" FROM ""Product"" p " &
            "LEFT JOIN ""CompanyType"" ct ON ct.""CompanyTypeID"" = p.""CompanyTypeID"" LEFT JOIN ""ProductType"" t ON t.""ProductTypeID"" = p.""ProductTypeID"" " &
            "LEFT JOIN ""ProductPackaging"" k ON k.""ProductPackagingID"" = p.""ProductPackagingID"" " &
            "LEFT JOIN ""ProductLocation"" l ON l.""ProductLocationID"" = p.""ProductLocationID"" LEFT JOIN ""ProductArea"" a ON a.""ProductAreaID"" = p.""ProductAreaID"" " &
            "LEFT JOIN ""ProductGroup"" g ON g.""ProductGroupID"" = p.""ProductGroupID"" LEFT JOIN ""Specie"" s ON s.""SpecieCode"" = p.""SpecieCode"")", True)
        ' The Company join is also a LEFT JOIN, so an exception whose company row is missing still
        ' loads, with a null CompanyName.
        AddChild("ProductException", "(SELECT e.*, c.""CompanyName"" FROM ""ProductException"" e LEFT JOIN ""Company"" c ON c.""CompanyID"" = e.""CompanyID"")")
    End Sub

    Public Function FillPage(ByVal dataSet As ProductDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductDataAdapter.FillPage
        ' Nothing means no filter, so this pages over all products.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Integer) As Integer
        Return FillPageByProductGroupID(dataSet, productGroupID, 0, -1)
    End Function

    Public Function FillPageByProductGroupID(ByVal dataSet As ProductDataSet, ByVal productGroupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' @p0 = 0 is true for every row before ProductGroupID is compared. Group 5, say, keeps the
        ' products in group 5. A product with no group then drops out, because comparing with null
        ' is not true.
        Return FillRows(dataSet, "(@p0 = 0 OR ""ProductGroupID"" = @p0)", startRow, maxRows, productGroupID)
    End Function

    Public Function FillByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Integer) As Integer
        Return FillPageByProductAreaID(dataSet, productAreaID, 0, -1)
    End Function

    Public Function FillPageByProductAreaID(ByVal dataSet As ProductDataSet, ByVal productAreaID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Uses the same shape on ProductAreaID.
        Return FillRows(dataSet, "(@p0 = 0 OR ""ProductAreaID"" = @p0)", startRow, maxRows, productAreaID)
    End Function

    Public Function FillBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Short) As Integer
        ' specieCode is a Short, matching the Int16 SpecieCode column, and 0 again means every
        ' specie.
        Return FillPageBySpecieCode(dataSet, specieCode, 0, -1)
    End Function

    Public Function FillPageBySpecieCode(ByVal dataSet As ProductDataSet, ByVal specieCode As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""SpecieCode"" = @p0)", startRow, maxRows, specieCode)
    End Function

    Public Function FillByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Integer) As Integer
        Return FillPageByProductLocationID(dataSet, productLocationID, 0, -1)
    End Function

    Public Function FillPageByProductLocationID(ByVal dataSet As ProductDataSet, ByVal productLocationID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""ProductLocationID"" = @p0)", startRow, maxRows, productLocationID)
    End Function

    Public Function FillByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String) As Integer
        Return FillPageByCyhperType(dataSet, cyhperType, 0, -1)
    End Function

    Public Function FillPageByCyhperType(ByVal dataSet As ProductDataSet, ByVal cyhperType As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' lower on both sides makes 'ab' keep 'AB1' and 'abc' but not 'xab'. A null CyhperType
        ' fails starts_with, so it is left out unless the argument is empty.
        Return FillRows(dataSet, "(@p0 = '' OR starts_with(lower(""CyhperType""), lower(@p0)))", startRow, maxRows, cyhperType)
    End Function

    Public Function FillByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Short) As Integer
        ' companyTypeID is a Short, like the Int16 CompanyTypeID column.
        Return FillPageByCompanyTypeID(dataSet, companyTypeID, 0, -1)
    End Function

    Public Function FillPageByCompanyTypeID(ByVal dataSet As ProductDataSet, ByVal companyTypeID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyTypeID"" = @p0)", startRow, maxRows, companyTypeID)
    End Function

    Public Function FillByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Integer) As Integer
        Return FillPageByProductTypeID(dataSet, productTypeID, 0, -1)
    End Function

    Public Function FillPageByProductTypeID(ByVal dataSet As ProductDataSet, ByVal productTypeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""ProductTypeID"" = @p0)", startRow, maxRows, productTypeID)
    End Function

    Public Function FillByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Integer) As Integer
        Return FillPageByProductPackagingID(dataSet, productPackagingID, 0, -1)
    End Function

    Public Function FillPageByProductPackagingID(ByVal dataSet As ProductDataSet, ByVal productPackagingID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Packaging 0 keeps all products, and any other ID keeps only products with that
        ' packaging.
        Return FillRows(dataSet, "(@p0 = 0 OR ""ProductPackagingID"" = @p0)", startRow, maxRows, productPackagingID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductDataAdapter() As IProductDataAdapter
        Return Provider.GetProductDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductDataAdapter() As IProductDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductDataAdapter() As IProductDataAdapter Implements IDataAdapterFactory.GetProductDataAdapter
        ' Each request creates a new ProductDataAdapter on the factory's ConnectionString.
        Return New ProductDataAdapter(ConnectionString)
    End Function
End Class
