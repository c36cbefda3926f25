''' <summary>
''' The product, specie and specials grids and their wrappers against the database.
''' </summary>
Public Class ProductTests
    ''' <summary>
    ''' Keys of the inserted rows, stored under lookup names ("Meat", "Acme") or product PLU codes
    ''' ("100"). All these names are distinct, so no entry overwrites another.
    ''' </summary>
    Private ReadOnly ids As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Three products with their lookups: 100 "Beef rump" and 200 "Lamb chops" active, 210 "Lamb
    ''' shanks" inactive; customer exceptions on 100 and 200; two specials.
    ''' </summary>
    Public Sub New()
        ' xUnit builds a new instance for every test, so each test starts from this data. CASCADE
        ' also empties any tables that reference the listed ones.
        Db.Execute("TRUNCATE ""Product"", ""ProductException"", ""ProductArea"", ""ProductGroup"", ""ProductLocation"", ""ProductPackaging"", ""ProductType"", " &
            """Specie"", ""Specials"", ""SpecialsCompany"", ""SpecialsProducts"", ""CompanyType"", ""Company"", ""Cypher"" CASCADE")
        ' The cypher codes go in before AddProduct uses 'A' and 'B' as the CyhperType of the
        ' products.
        Db.Execute("INSERT INTO ""Cypher"" VALUES ('A'), ('B')")
        For Each name As String In {"Retail", "Wholesale"}
            ' Each loop stores the value NewId gives for the insert under the row's own name, so
            ' AddProduct and the tests can refer to a row by its text.
            ids(name) = Db.NewId("INSERT INTO ""CompanyType"" (""CompanyTypeDesc"") VALUES (@p0) RETURNING ""CompanyTypeID""", name)
        Next
        For Each name As String In {"Meat", "Smallgoods"}
            ids(name) = Db.NewId("INSERT INTO ""ProductType"" (""ProductType"") VALUES (@p0) RETURNING ""ProductTypeID""", name)
        Next
        For Each name As String In {"Box", "Tray"}
            ids(name) = Db.NewId("INSERT INTO ""ProductPackaging"" (""ProductPackaging"") VALUES (@p0) RETURNING ""ProductPackagingID""", name)
        Next
        For Each name As String In {"Cold room", "Freezer"}
            ids(name) = Db.NewId("INSERT INTO ""ProductLocation"" (""ProductLocationDescription"", ""ProductLocationActive"") VALUES (@p0, true) RETURNING ""ProductLocationID""", name)
        Next
        For Each name As String In {"North", "South"}
            ids(name) = Db.NewId("INSERT INTO ""ProductArea"" (""ProductAreaDescription"", ""ProductAreaActive"") VALUES (@p0, true) RETURNING ""ProductAreaID""", name)
        Next
        For Each name As String In {"Beef", "Lamb"}
            ids(name) = Db.NewId("INSERT INTO ""ProductGroup"" (""ProductGroupDescription"", ""ProductGroupActive"") VALUES (@p0, true) RETURNING ""ProductGroupID""", name)
        Next
        For Each name As String In {"Cattle", "Sheep"}
            ids(name) = Db.NewId("INSERT INTO ""Specie"" (""SpecieDescription"", ""SpecieActive"") VALUES (@p0, true) RETURNING ""SpecieCode""", name)
        Next
        For Each name As String In {"Acme", "Bistro"}
            ids(name) = Db.NewId("INSERT INTO ""Company"" (""CompanyName"") VALUES (@p0) RETURNING ""CompanyID""", name)
        Next
        ' Product 100 is alone in Retail, Box, Cold room, North, Beef, Cattle and cypher A.
        ' Products 200 and 210 share all of these lookups except the product type.
        AddProduct("100", 9300000000011, "ACC-1", "Beef rump", "A", "Retail", "Meat", "Box", "Cold room", "North", "Beef", "Cattle", False)
        AddProduct("200", 9300000000028, "ACC-2", "Lamb chops", "B", "Wholesale", "Meat", "Tray", "Freezer", "South", "Lamb", "Sheep", False)
        ' Product 210 is the only Smallgoods product and the only inactive one. This lets one
        ' filter separate it from 200.
        AddProduct("210", 9300000000035, "XYZ-3", "Lamb shanks", "B", "Wholesale", "Smallgoods", "Tray", "Freezer", "South", "Lamb", "Sheep", True)
        ' @p0 to @p3 are products 100 and 200 and companies Acme and Bistro. The rows are 100/Acme
        ' at 9.5 with a start date, 100/Bistro at 9.75, and 200/Bistro at 12, so product 210 has
        ' no exceptions.
        Db.Execute("INSERT INTO ""ProductException"" (""ProductID"", ""CompanyID"", ""ExceptionPrice"", ""ExceptionStartDate"") VALUES " &
            "(@p0, @p2, 9.5, '2024-03-01 08:00'), (@p0, @p3, 9.75, NULL), (@p1, @p3, 12, NULL)", ids("100"), ids("200"), ids("Acme"), ids("Bistro"))
        ids("Easter") = Db.NewId("INSERT INTO ""Specials"" (""SpecialDescription"", ""SpecialActive"") VALUES ('Easter', true) RETURNING ""SpecialID""")
        ids("Winter") = Db.NewId("INSERT INTO ""Specials"" (""SpecialDescription"", ""SpecialActive"") VALUES ('Winter', true) RETURNING ""SpecialID""")
        ' Easter belongs to Acme and Winter to Bistro.
        Db.Execute("INSERT INTO ""SpecialsCompany"" VALUES (@p0, @p2), (@p1, @p3)", ids("Easter"), ids("Winter"), ids("Acme"), ids("Bistro"))
        ' Easter prices product 100 at 8.5 and product 200 at 11, while Winter prices product 200
        ' at 10. This gives Easter two product rows and Winter one.
        Db.Execute("INSERT INTO ""SpecialsProducts"" VALUES (@p0, @p2, 8.5), (@p0, @p3, 11), (@p1, @p3, 10)", ids("Easter"), ids("Winter"), ids("100"), ids("200"))
    End Sub

    ''' <summary>
    ''' Looks up every lookup name in ids, so the constructor must insert those rows before calling
    ''' this.
    ''' </summary>
    Private Sub AddProduct(ByVal plu As String, ByVal ean As Long, ByVal accounting As String, ByVal description As String, ByVal cypher As String, ByVal companyType As String,
                           ByVal type As String, ByVal packaging As String, ByVal location As String, ByVal area As String, ByVal group As String, ByVal specie As String, ByVal inactive As Boolean)
        ' CompanyTypeID and SpecieCode are passed as Short, the same type the tests give the
        ' wrapper's company type and specie filters. Every product is priced at 10.
        ids(plu) = Db.NewId("INSERT INTO ""Product"" (""ProductPLUCode"", ""ProductEANBarcode"", ""ProductAccountingCode"", ""ProductDescription"", ""CyhperType"", ""CompanyTypeID"", " &
            """ProductTypeID"", ""ProductPackagingID"", ""ProductLocationID"", ""ProductAreaID"", ""ProductGroupID"", ""SpecieCode"", ""ProductInactive"", ""ProductPrice"") " &
            "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, 10) RETURNING ""ProductID""", plu, ean, accounting, description, cypher,
            CShort(ids(companyType)), ids(type), ids(packaging), ids(location), ids(area), ids(group), CShort(ids(specie)), inactive)
    End Sub

    ''' <summary>
    ''' Each row names a component class, a column to read and the values expected after loading
    ''' with no parameters. Three values mean all three products are shown, and two mean the rows of
    ''' a two-row lookup.
    ''' </summary>
    <Theory>
    <InlineData("ProductDataGrid", "SpecieDescription", "Cattle,Sheep,Sheep")>
    <InlineData("ProductUserDataGrid", "ProductGroupDescription", "Beef,Lamb,Lamb")>
    <InlineData("dgProductUserDataGrid", "ProductPackaging", "Box,Tray,Tray")>
    <InlineData("dgProductUserKeepDataGrid", "ProductDescription", "Beef rump,Lamb chops,Lamb shanks")>
    <InlineData("ProductAreaDataGrid", "ProductAreaDescription", "North,South")>
    <InlineData("ProductAreaUserDataGrid", "ProductAreaDescription", "North,South")>
    <InlineData("ProductCompanyTypeViewDataGrid", "CompanyTypeDesc", "Retail,Wholesale,Wholesale")>
    <InlineData("ProductCompanyTypeViewUserDataGrid", "ProductType", "Meat,Meat,Smallgoods")>
    <InlineData("ProductGroupDataGrid", "ProductGroupDescription", "Beef,Lamb")>
    <InlineData("ProductGroupUserDataGrid", "ProductGroupDescription", "Beef,Lamb")>
    <InlineData("ProductLocationDataGrid", "ProductLocationDescription", "Cold room,Freezer")>
    <InlineData("ProductLocationUserDataGrid", "ProductLocationDescription", "Cold room,Freezer")>
    <InlineData("ProductPackagingDataGrid", "ProductPackaging", "Box,Tray")>
    <InlineData("dgProductPackagingUserDataGrid", "ProductPackaging", "Box,Tray")>
    <InlineData("ProductSearchViewDataGrid", "ProductType", "Meat,Meat,Smallgoods")>
    <InlineData("ProductSearchViewUserDataGrid", "ProductPackaging", "Box,Tray,Tray")>
    <InlineData("ProductSearchView2DataGrid", "ProductPackaging", "Box,Tray")>
    <InlineData("ProductSearchView2UserDataGrid", "ProductType", "Meat,Meat")>
    <InlineData("ProductTypeDataGrid", "ProductType", "Meat,Smallgoods")>
    <InlineData("dgProductTypeUserDataGrid", "ProductType", "Meat,Smallgoods")>
    <InlineData("ProductViewDataGrid", "ProductAreaDescription", "North,South")>
    <InlineData("ProductViewUserDataGrid", "ProductGroupDescription", "Beef,Lamb")>
    <InlineData("SpecieDataGrid", "SpecieDescription", "Cattle,Sheep")>
    <InlineData("SpecieUserDataGrid", "SpecieDescription", "Cattle,Sheep")>
    <InlineData("SpecialsDataGrid", "SpecialDescription", "Easter,Winter")>
    <InlineData("SpecialsUserDataGrid", "SpecialDescription", "Easter,Winter")>
    Public Sub EachControlShowsItsRowsAfterLoad(ByVal className As String, ByVal column As String, ByVal expected As String)
        ' The class is resolved by name from the assembly that holds ProductDataGrid. Passing True
        ' makes a misspelt name throw instead of returning Nothing.
        Dim control As Control = CType(Activator.CreateInstance(GetType(SelveDor.Components.ProductDataGrid).Assembly.GetType("SelveDor.Components." & className, True)), Control)
        Using Ui.Show(control)
            ' DataView is read late-bound by name, so one test covers every class that exposes
            ' that property. For ProductSearchView2DataGrid, "Meat,Meat" matches the two active
            ' products 100 and 200.
            Assert.Equal(expected, Ui.Shown(CallByName(control, "DataView", CallType.Get), column))
        End Using
    End Sub

    <Fact>
    Public Sub ProductFillByMethodsKeepTheProductsOfOneLookup()
        Dim wrapper As New SelveDor.Components.ProductUserDataGrid
        Using Ui.Show(wrapper)
            ' Every filter runs in both paged and unpaged mode, and the expected PLU lists are the
            ' same in both.
            For Each paged As Boolean In {True, False}
                wrapper.FillByPage = paged
                ' Filter properties keep their values between fills. Each step sets the method and
                ' its parameter before calling Fill.
                wrapper.FillMethod = "FillByProductGroupID" : wrapper.FillByProductGroupIDproductGroupID = ids("Lamb") : wrapper.DataGrid.Fill()
                Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                wrapper.FillMethod = "FillByProductAreaID" : wrapper.FillByProductAreaIDproductAreaID = ids("North") : wrapper.DataGrid.Fill()
                Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                ' The Sheep specie matches 200 and 210, because both were added with "Sheep".
                wrapper.FillMethod = "FillBySpecieCode" : wrapper.FillBySpecieCodespecieCode = CShort(ids("Sheep")) : wrapper.DataGrid.Fill()
                Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                wrapper.FillMethod = "FillByProductLocationID" : wrapper.FillByProductLocationIDproductLocationID = ids("Cold room") : wrapper.DataGrid.Fill()
                Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                ' The lower-case "b" still finds the products stored with cypher 'B', so the
                ' expected result shows the match ignores case.
                wrapper.FillMethod = "FillByCyhperType" : wrapper.FillByCyhperTypecyhperType = "b" : wrapper.DataGrid.Fill()
                Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                wrapper.FillMethod = "FillByCompanyTypeID" : wrapper.FillByCompanyTypeIDcompanyTypeID = CShort(ids("Retail")) : wrapper.DataGrid.Fill()
                Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                ' Smallgoods is the type that singles out 210.
                wrapper.FillMethod = "FillByProductTypeID" : wrapper.FillByProductTypeIDproductTypeID = ids("Smallgoods") : wrapper.DataGrid.Fill()
                Assert.Equal("210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                wrapper.FillMethod = "FillByProductPackagingID" : wrapper.FillByProductPackagingIDproductPackagingID = ids("Box") : wrapper.DataGrid.Fill()
                Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                ' 0 and an unset cypher type filter nothing.
                wrapper.FillByProductPackagingIDproductPackagingID = 0 : wrapper.DataGrid.Fill()
                Assert.Equal("100,200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
                wrapper.FillMethod = "FillByCyhperType" : wrapper.FillByCyhperTypecyhperType = Nothing : wrapper.DataGrid.Fill()
                Assert.Equal("100,200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AFilteredProductPageLoadsTheExceptionsOfItsProductsOnly()
        ' Cypher B selects 200 and 210, and PageSize 1 loads only 200 on the first page.
        Dim wrapper As New SelveDor.Components.ProductUserDataGrid With {.PageSize = 1, .FillMethod = "FillByCyhperType", .FillByCyhperTypecyhperType = "B"}
        Using Ui.Show(wrapper)
            Dim exceptions As DataTable = wrapper.DataGrid.DataSet.ProductException
            Assert.Equal("200", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' Only product 200's Bistro exception is loaded. Product 100's Acme and Bistro
            ' exceptions are absent because 100 is not on the page.
            Assert.Equal("Bistro", Ui.Shown(exceptions.DefaultView, "CompanyName"))
            ' ReFill(1) adds the second page to the rows already shown, so 210 follows 200.
            wrapper.DataGrid.ReFill(1)
            Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' A page past the end reads nothing, without an error.
            wrapper.DataGrid.ReFill(2)
            ' Page 2 holds no rows, so the list and the single exception row are unchanged, and no
            ' dialog is raised.
            Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            Assert.Equal(1, exceptions.Rows.Count)
            Assert.Empty(Ui.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub AProductsExceptionsAreReachedThroughTheRelation()
        Dim wrapper As New SelveDor.Components.ProductUserDataGrid
        Using Ui.Show(wrapper)
            ' The test relies on the first child relation being the ProductException one, which
            ' the next assertion checks.
            Dim relation As DataRelation = wrapper.DataView.Table.ChildRelations(0)
            Assert.Equal("ProductException", relation.ChildTable.TableName)
            ' Row 0 is product 100, whose exceptions are Acme at 9.5 and Bistro at 9.75.
            Dim exceptions As DataView = wrapper.DataView(0).CreateChildView(relation)
            Assert.Equal("Acme,Bistro", Ui.Shown(exceptions, "CompanyName"))
            ' Decimal literals are used because a boxed Double 9.5 is not equal to a boxed Decimal
            ' 9.5 when compared as objects.
            Assert.Equal(New Object() {9.5D, 9.75D}, Ui.Column(exceptions, "ExceptionPrice"))
            ' Row 2 is product 210, which has no exceptions.
            Assert.Equal(0, wrapper.DataView(2).CreateChildView(relation).Count)
        End Using
    End Sub

    <Fact>
    Public Sub AnEditedExceptionDateIsSavedThroughTheAdapter()
        Dim wrapper As New SelveDor.Components.ProductUserDataGrid
        Using Ui.Show(wrapper)
            ' This takes the first child of product 100, which is the Acme exception that was
            ' seeded with a 2024-03-01 08:00 start date.
            Dim row As DataRowView = wrapper.DataView(0).CreateChildView(wrapper.DataView.Table.ChildRelations(0))(0)
            row("ExceptionStartDate") = New DateTime(2024, 4, 2, 14, 30, 0)
            ' EndEdit commits the edit through the DataRowView, so the row is Modified before
            ' Update sends it.
            row.EndEdit()
            wrapper.DataGrid.DataAdapter.Update(wrapper.DataGrid.DataSet)
        End Using
        ' The value is read from the database after the control is disposed, so the check covers
        ' the saved value, including the 14:30 time.
        Assert.Equal(New DateTime(2024, 4, 2, 14, 30, 0), Db.Execute("SELECT ""ExceptionStartDate"" FROM ""ProductException"" WHERE ""ProductID"" = @p0 AND ""CompanyID"" = @p1", ids("100"), ids("Acme")))
    End Sub

    <Fact>
    Public Sub ProductSearchViewParametersSelectProducts()
        Dim wrapper As New SelveDor.Components.ProductSearchViewUserDataGrid
        Using Ui.Show(wrapper)
            ' A PLU of "2" matches 200 and 210 but not 100.
            wrapper.ParameterstrProductPLUCode = "2" : wrapper.DataGrid.Fill()
            Assert.Equal("200,210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' The PLU is cleared first, otherwise it would still filter. EAN 9300000000011 is
            ' product 100.
            wrapper.ParameterstrProductPLUCode = "" : wrapper.ParameterlngProductEANBarcode = 9300000000011 : wrapper.DataGrid.Fill()
            Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' An EAN of 0 drops that filter. "acc" matches ACC-1 and ACC-2 but not XYZ-3, so the
            ' match ignores case.
            wrapper.ParameterlngProductEANBarcode = 0 : wrapper.ParameterstrProductAccountingCode = "acc" : wrapper.DataGrid.Fill()
            Assert.Equal("100,200", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
        End Using
    End Sub

    <Fact>
    Public Sub ProductSearchView2ParametersSelectProducts()
        Dim wrapper As New SelveDor.Components.ProductSearchView2UserDataGrid
        Using Ui.Show(wrapper)
            wrapper.ParameterstrProductPLUCode = "2" : wrapper.DataGrid.Fill()
            ' With the inactive flag off, only the active product 200 matches "2".
            Assert.Equal("200", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' Setting the flag gives 210 alone. The flag selects inactive products instead of
            ' adding them to the active ones.
            wrapper.ParameterblnInactive = True : wrapper.DataGrid.Fill()
            Assert.Equal("210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' The upper-case "SHANK" matches "Lamb shanks".
            wrapper.ParameterstrProductPLUCode = "" : wrapper.ParameterstrProductDescription = "SHANK" : wrapper.DataGrid.Fill()
            Assert.Equal("210", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            ' EAN 9300000000028 is product 200.
            wrapper.ParameterstrProductDescription = "" : wrapper.ParameterblnInactive = False : wrapper.ParameterlngProductEANBarcode = 9300000000028 : wrapper.DataGrid.Fill()
            Assert.Equal("200", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
            wrapper.ParameterlngProductEANBarcode = 0 : wrapper.ParameterstrProductAccountingCode = "Acc-1" : wrapper.DataGrid.Fill()
            Assert.Equal("100", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
        End Using
    End Sub

    <Fact>
    Public Sub ProductViewAndCompanyTypeViewParametersSelectProducts()
        Dim view As New SelveDor.Components.ProductViewUserDataGrid
        Using Ui.Show(view)
            ' "lamb" matches both Lamb products, but the inactive flag keeps only 210.
            view.ParameterstrProductDescription = "lamb" : view.ParameterblnInactive = True : view.DataGrid.Fill()
            Assert.Equal("210", Ui.Shown(view.DataView, "ProductPLUCode"))
            ' The description and flag are reset so they do not narrow this search. Meat with PLU
            ' "1" leaves 100.
            view.ParameterstrProductDescription = "" : view.ParameterblnInactive = False : view.ParameterintProductType = ids("Meat") : view.ParameterstrProductPLUCode = "1" : view.DataGrid.Fill()
            Assert.Equal("100", Ui.Shown(view.DataView, "ProductPLUCode"))
            ' "ACC" fits 100 and 200, and the EAN narrows the result to 200.
            view.ParameterstrProductPLUCode = "" : view.ParameterlngProductEANBarcode = 9300000000028 : view.ParameterstrProductAccountingCode = "ACC" : view.DataGrid.Fill()
            Assert.Equal("200", Ui.Shown(view.DataView, "ProductPLUCode"))
        End Using
        Dim companyType As New SelveDor.Components.ProductCompanyTypeViewUserDataGrid
        Using Ui.Show(companyType)
            ' "whole" matches Wholesale, the company type of 200 and 210.
            companyType.ParameterstrCompanyType = "whole" : companyType.DataGrid.Fill()
            Assert.Equal("200,210", Ui.Shown(companyType.DataView, "ProductPLUCode"))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialsShowTheirCompaniesAndProductsPageByPage()
        ' A page size of 1 loads Easter first and Winter on the next page.
        Dim wrapper As New SelveDor.Components.SpecialsUserDataGrid With {.PageSize = 1}
        Using Ui.Show(wrapper)
            Dim specials As DataView = wrapper.DataView
            Assert.Equal("Easter", Ui.Shown(specials, "SpecialDescription"))
            ' Child relations are looked up by name. Easter's company is Acme.
            Assert.Equal("Acme", Ui.Shown(specials(0).CreateChildView(specials.Table.ChildRelations("SpecialsSpecialsCompany")), "CompanyName"))
            Dim products As DataView = specials(0).CreateChildView(specials.Table.ChildRelations("SpecialsSpecialsProducts"))
            Assert.Equal("100,200", Ui.Shown(products, "ProductPLUCode"))
            Assert.Equal("Beef rump,Lamb chops", Ui.Shown(products, "ProductDescription"))
            ' These are Easter's prices for products 100 and 200.
            Assert.Equal(New Object() {8.5D, 11D}, Ui.Column(products, "SpecialPrice"))
            ' Only the children of the special loaded so far are read.
            Assert.Equal(2, wrapper.DataGrid.DataSet.SpecialsProducts.Rows.Count)
            ' After the second page loads, Winter appears with its company Bistro.
            wrapper.DataGrid.ReFill(1)
            Assert.Equal("Easter,Winter", Ui.Shown(specials, "SpecialDescription"))
            Assert.Equal("Bistro", Ui.Shown(specials(1).CreateChildView(specials.Table.ChildRelations("SpecialsSpecialsCompany")), "CompanyName"))
        End Using
    End Sub
End Class
