''' <summary>
''' The order, template, delivery, picking-slip and report grids and their wrappers against the
''' database.
''' </summary>
Public Class OrderTests
    ''' <summary>The day of the seeded orders and deliveries; Day + 1 is the next one.</summary>
    Private Shared ReadOnly Day As New Date(2024, 3, 5)

    ''' <summary>
    ''' The constructor sets these keys for each test. The sequences keep running across TRUNCATE,
    ''' so the assertions compare against these keys rather than literals.
    ''' </summary>
    Private ReadOnly acme, bolt, ann, dan, apple, banana, order1, order2, order3, van, truck As Integer

    ''' <summary>
    ''' This runs before every test on its own instance. It seeds two companies, two employees, two
    ''' products, three orders, two templates, two vehicles and three delivery runs, and the tests
    ''' trace their values.
    ''' </summary>
    Public Sub New()
        ' CASCADE also empties the tables that reference these, so each test sees only the rows
        ' inserted below.
        Db.Execute("TRUNCATE ""Orders"", ""OrdersDetails"", ""OrderTemplates"", ""OrderTemplatesDetails"", ""Delivery"", ""DeliveryDetails"", ""Company"", ""Employee"", " &
            """Product"", ""ProductType"", ""ProductPackaging"", ""Vehicle"", ""Suburb"", ""State"", ""FreightCompany"", ""OrdersLocation"" CASCADE")
        Dim state As Integer = Db.NewId("INSERT INTO ""State"" (""StateName"") VALUES ('Victoria') RETURNING ""StateID""")
        Dim suburb As Integer = Db.NewId("INSERT INTO ""Suburb"" (""SuburbName"", ""SuburbPostcode"") VALUES ('Richmond', '3121') RETURNING ""SuburbID""")
        acme = Db.NewId("INSERT INTO ""Company"" (""CompanyName"", ""CompanyAddress"", ""SuburbID"", ""StateID"", ""CompanyTruckRunNo"") VALUES ('Acme', '1 Main St', @p0, @p1, 3) RETURNING ""CompanyID""", suburb, state)
        bolt = Db.NewId("INSERT INTO ""Company"" (""CompanyName"", ""CompanyTruckRunNo"") VALUES ('Bolt', 5) RETURNING ""CompanyID""")
        ann = Db.NewId("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"") VALUES ('Ann', 'Smith') RETURNING ""EmployeeID""")
        dan = Db.NewId("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"") VALUES ('Dan', 'Rivers') RETURNING ""EmployeeID""")
        Dim fruit As Integer = Db.NewId("INSERT INTO ""ProductType"" (""ProductType"") VALUES ('Fruit') RETURNING ""ProductTypeID""")
        apple = Db.NewId("INSERT INTO ""Product"" (""ProductPLUCode"", ""ProductDescription"", ""ProductTypeID"") VALUES ('APL', 'Apple', @p0) RETURNING ""ProductID""", fruit)
        banana = Db.NewId("INSERT INTO ""Product"" (""ProductPLUCode"", ""ProductDescription"", ""ProductTypeID"") VALUES ('BAN', 'Banana', @p0) RETURNING ""ProductID""", fruit)
        Dim freight As Integer = Db.NewId("INSERT INTO ""FreightCompany"" (""FreightCompanyDescription"") VALUES ('Fast') RETURNING ""FreightCompanyID""")
        Dim front As Integer = Db.NewId("INSERT INTO ""OrdersLocation"" (""OrdersLocationDescription"") VALUES ('Front') RETURNING ""OrdersLocationID""")
        Dim back As Integer = Db.NewId("INSERT INTO ""OrdersLocation"" (""OrdersLocationDescription"") VALUES ('Back') RETURNING ""OrdersLocationID""")
        Const NewOrder As String = "INSERT INTO ""Orders"" (""CompanyID"", ""EmployeeID"", ""OrderNo"", ""OrderedDate"", ""OrderCheckoutDate"", ""OrderAccountID"", ""OrderDiscount"", " &
            """FreightCompanyID"", ""OrdersLocationID"", ""OrderPackaged"", ""OrderHalfPackaged"", ""OrderInactive"") VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11) RETURNING ""OrderID"""
        ' order1 is acme's, taken by ann at 10:30 on Day and checked out at 14:00, with a discount
        ' of 1, at Front. order2 is bolt's, taken by dan at 09:00 on Day + 1 and checked out at
        ' its midnight, packaged, at Back. order3 is acme's, taken by ann at 09:00 on Day and
        ' checked out at 15:00, half-packaged and inactive.
        order1 = Db.NewId(NewOrder, acme, ann, "A100", Day.AddHours(10.5), Day.AddHours(14), "INV1", 1D, freight, front, False, False, False)
        order2 = Db.NewId(NewOrder, bolt, dan, "B200", Day.AddDays(1).AddHours(9), Day.AddDays(1), "INV2", 0D, freight, back, True, False, False)
        order3 = Db.NewId(NewOrder, acme, ann, "A300", Day.AddHours(9), Day.AddHours(15), "INV3", 0D, freight, front, False, True, True)
        ' @p0 to @p2 are the orders, @p3 is apple and @p4 banana. order1's apple line goes by
        ' quantity, 2.50 × 4 = 10, and is picked. order1's banana line goes by weight, 3.00 × 2.0
        ' = 6, with reason Bruised. order2's apple line is 2.00 × 1 = 2, with reason Promo.
        ' order3's banana line goes by weight, 1.00 × 1.0 = 1, though its quantity is 2. So order1
        ' weighs 1.5 + 2.0 = 3.5 and costs 16.
        Db.Execute("INSERT INTO ""OrdersDetails"" (""OrderID"", ""ProductID"", ""OrderItemWeightBased"", ""ItemUnitPrice"", ""ItemQuantity"", ""OrderItemWeight"", ""ProductPick"", " &
            """PriceChangeReason"", ""OrderItemNote"") VALUES (@p0, @p3, false, 2.50, 4, 1.5, true, '', 'ripe ones'), (@p0, @p4, true, 3.00, 1, 2.0, false, 'Bruised', NULL), " &
            "(@p1, @p3, false, 2.00, 1, 0.5, false, 'Promo', NULL), (@p2, @p4, true, 1.00, 2, 1.0, false, NULL, NULL)", order1, order2, order3, apple, banana)
        ' Weekly belongs to acme and is active, with an apple line and a banana line. Monthly
        ' belongs to bolt, is inactive and has one banana line.
        Dim weekly As Integer = Db.NewId("INSERT INTO ""OrderTemplates"" (""OrderTemplateDescription"", ""CompanyID"", ""OrderTemplateActive"") VALUES ('Weekly', @p0, true) RETURNING ""OrderTemplateID""", acme)
        Dim monthly As Integer = Db.NewId("INSERT INTO ""OrderTemplates"" (""OrderTemplateDescription"", ""CompanyID"", ""OrderTemplateActive"") VALUES ('Monthly', @p0, false) RETURNING ""OrderTemplateID""", bolt)
        Db.Execute("INSERT INTO ""OrderTemplatesDetails"" (""OrderTemplateID"", ""ProductID"", ""OrderTemplateQty"") VALUES (@p0, @p2, 5), (@p0, @p3, 1), (@p1, @p3, 2)", weekly, monthly, apple, banana)
        van = Db.NewId("INSERT INTO ""Vehicle"" (""CarPlate"") VALUES ('ABC123') RETURNING ""VehicleID""")
        truck = Db.NewId("INSERT INTO ""Vehicle"" (""CarPlate"") VALUES ('XYZ789') RETURNING ""VehicleID""")
        Const NewDelivery As String = "INSERT INTO ""Delivery"" (""VehicleID"", ""EmployeeID"", ""DeliveryDate"") VALUES (@p0, @p1, @p2) RETURNING ""DeliveryID"""
        ' run1 is the van with dan at 08:00 on Day. run2 is the truck with dan on Day + 1. run3 is
        ' the van with ann on Day + 1.
        Dim run1 As Integer = Db.NewId(NewDelivery, van, dan, Day.AddHours(8))
        Dim run2 As Integer = Db.NewId(NewDelivery, truck, dan, Day.AddDays(1))
        Dim run3 As Integer = Db.NewId(NewDelivery, van, ann, Day.AddDays(1))
        ' run1 stops at order1 first, with instructions, then at order3. run2 and run3 each carry
        ' order2, making four stops.
        Db.Execute("INSERT INTO ""DeliveryDetails"" (""DeliveryID"", ""OrderID"", ""DeliveryPriority"", ""DeliveryInstructions"") VALUES " &
            "(@p0, @p3, 1, 'Back door'), (@p0, @p5, 2, NULL), (@p1, @p4, 1, NULL), (@p2, @p4, 1, NULL)", run1, run2, run3, order1, order2, order3)
    End Sub

    ''' <summary>Creates a control of the library by its class name.</summary>
    Private Shared Function Create(ByVal className As String) As Control
        ' Assembly.CreateInstance gives Nothing for a name it cannot find, so a misspelt name
        ' fails later on a null reference rather than here.
        Return CType(GetType(SelveDor.Components.OrdersDataGrid).Assembly.CreateInstance("SelveDor.Components." & className), Control)
    End Function

    ''' <summary>The values of one column of the rows of a table, in key order.</summary>
    Private Shared Function Values(ByVal table As DataTable, ByVal name As String) As Object()
        ' Rows are sorted by the table's primary-key columns joined into a sort expression, so the
        ' order does not depend on how the adapter loaded them.
        Return table.Select("", String.Join(", ", table.PrimaryKey.Select(Function(c) c.ColumnName))).Select(Function(r) r(name)).ToArray()
    End Function

    ''' <summary>
    ''' With its date parameters set to the seeded day, each control shows its rows after Load, and
    ''' every column of its table styles is bound to a column of its data set.
    ''' </summary>
    <Theory>
    <InlineData("OrdersUserDataGrid", 3)>
    <InlineData("dgOrdersUserDataGrid", 3)>
    <InlineData("OrderViewUserDataGrid", 1)>
    <InlineData("OrderTemplatesUserDataGrid", 2)>
    <InlineData("OrderTemplateViewUserDataGrid", 2)>
    <InlineData("OrderRptViewUserDataGrid", 3)>
    <InlineData("OrderListRptViewUserDataGrid", 3)>
    <InlineData("dgOrderListRptViewUserDataGrid", 3)>
    <InlineData("PickingSlipViewUserDataGrid", 3)>
    <InlineData("PriceChangeReasonRptViewUserDataGrid", 1)>
    <InlineData("dgPriceChangeReasonRptViewUserDataGrid", 1)>
    <InlineData("SearchOrderItemsUserDataGrid", 3)>
    <InlineData("CustomerSalesRptViewUserDataGrid", 2)>
    <InlineData("dgCustomerSalesRptViewUserDataGrid", 2)>
    <InlineData("DeliveryDataGrid", 3)>
    <InlineData("DeliveryViewUserDataGrid", 4)>
    <InlineData("DeliveryRptViewUserDataGrid", 2)>
    <InlineData("dgDeliveryRptViewUserDataGrid", 2)>
    Public Sub EachControlShowsItsRowsAfterLoad(ByVal className As String, ByVal rows As Integer)
        ' Traced from the seed, OrdersUserDataGrid shows all three orders, DeliveryDataGrid the
        ' three runs and DeliveryViewUserDataGrid the four stops. OrderViewUserDataGrid, with both
        ' checkout dates on Day, shows only order1. order3 was also checked out that day but is
        ' half-packaged and inactive.
        Dim control As Object = Create(className)
        ' Only Date properties whose names begin with Parameter are set, so every date range
        ' starts and ends on Day. All other parameters keep their defaults.
        For Each parameter As Reflection.PropertyInfo In control.GetType().GetProperties().Where(Function(p) p.Name.StartsWith("Parameter") AndAlso p.PropertyType Is GetType(Date))
            parameter.SetValue(control, Day)
        Next
        Using Ui.Show(control)
            Assert.Equal(rows, control.DataView.Count)
            ' A class may be a DataGrid itself or a wrapper holding one, and the If picks
            ' whichever applies.
            Dim grid As DataGrid = If(TypeOf control Is DataGrid, control, control.DataGrid)
            ' The DataSet property is read late-bound, since the base DataGrid has no such member.
            Dim dataSet As DataSet = CObj(grid).DataSet
            For Each style As DataGridTableStyle In grid.TableStyles
                For Each column As DataGridColumnStyle In style.GridColumnStyles
                    ' The failure message names the table style and column that were not found.
                    Assert.True(column.MappingName = "" OrElse dataSet.Tables(style.MappingName).Columns.Contains(column.MappingName), style.MappingName & "." & column.MappingName)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OrdersOfACompanyOrASalesPersonComeWithTheirLinesAndTotals()
        ' acme's orders are order1 and order3. As traced in the seed, order1 weighs 3.5 and costs
        ' 16.
        Dim wrapper As New SelveDor.Components.OrdersUserDataGrid With {.FillMethod = "FillByCompanyID", .FillByCompanyIDcompanyID = acme}
        Using Ui.Show(wrapper)
            Dim data As SMS.OrdersDataSet = wrapper.DataGrid.DataSet
            Assert.Equal(New Object() {order1, order3}, Ui.Column(wrapper.DataView, "OrderID"))
            Assert.Equal(New Object() {"Acme", 3.5D, 16D}, {data.Orders.Rows.Find(order1)("CompanyName"), data.Orders.Rows.Find(order1)("OrderTotalWeight"), data.Orders.Rows.Find(order1)("OrderTotalCost")})
            ' A weight-based line costs its weight, the others their quantity.
            Assert.Equal(New Object() {10D, 6D, 1D}, Values(data.OrdersDetails, "ItemTotalPrice"))
            Assert.Equal(New Object() {"Apple", "Banana", "Banana"}, Values(data.OrdersDetails, "ProductDescription"))
            wrapper.FillMethod = "FillByEmployeeID"
            ' dan took only order2. After the refill the detail table is expected to hold only
            ' that order's lines.
            wrapper.FillByEmployeeIDemployeeID = dan
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order2}, Ui.Column(wrapper.DataView, "OrderID"))
            Assert.Equal(New Object() {order2}, Values(data.OrdersDetails, "OrderID"))
            ' Employee 0 brings back all three orders, so 0 turns that filter off.
            wrapper.FillByEmployeeIDemployeeID = 0
            wrapper.DataGrid.Fill()
            Assert.Equal(3, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OrderTemplatesOfACompanyComeWithTheirLines()
        ' bolt's only template is Monthly, shown though inactive, with its single banana line.
        Dim wrapper As New SelveDor.Components.OrderTemplatesUserDataGrid With {.FillMethod = "FillByCompanyID", .FillByCompanyIDcompanyID = bolt}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"Monthly"}, Ui.Column(wrapper.DataView, "OrderTemplateDescription"))
            Assert.Equal(New Object() {"Bolt"}, Ui.Column(wrapper.DataView, "CompanyName"))
            Assert.Equal(New Object() {"BAN"}, Values(wrapper.DataGrid.DataSet.OrderTemplatesDetails, "ProductPLUCode"))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveriesOfAVehicleLoadByPageAndThoseOfADriverAllAtOnce()
        ' The van made run1 on Day and run3 on Day + 1. With one row per page the first load shows
        ' run1 and its two stops.
        Dim grid As New SelveDor.Components.DeliveryDataGrid With {.FillMethod = "FillByVehicleID", .FillByVehicleIDvehicleID = van, .PageSize = 1}
        Using Ui.Show(grid)
            Assert.Equal(New Object() {Day.AddHours(8)}, Ui.Column(grid.DataView, "DeliveryDate"))
            Assert.Equal(New Object() {order1, order3}, Values(grid.DataSet.DeliveryDetails, "OrderID"))
            Assert.Equal("DeliveryID", grid.TableStyles("DeliveryDetails").GridColumnStyles(0).MappingName)
            ' ReFill(1) adds run3, driven by ann, and its one stop, order2, making three detail
            ' rows.
            grid.ReFill(1)
            Assert.Equal(New Object() {dan, ann}, Ui.Column(grid.DataView, "EmployeeID"))
            Assert.Equal(3, grid.DataSet.DeliveryDetails.Rows.Count)
            ' ReFill(2) still gives two rows, since the van has no third run.
            grid.ReFill(2)
            Assert.Equal(2, grid.DataView.Count)
            grid.FillByPage = False
            ' dan drove run1 in the van and run2 in the truck.
            grid.FillMethod = "FillByEmployeeID"
            grid.FillByEmployeeIDemployeeID = dan
            grid.Fill()
            Assert.Equal(New Object() {van, truck}, Ui.Column(grid.DataView, "VehicleID"))
        End Using
    End Sub

    <Fact>
    Public Sub OrderViewParametersSelectOrdersAndItsTotalsAreComputed()
        ' order1 was checked out at 14:00 on Day, before the 23:00 start, yet it is expected, so
        ' the start is matched by date alone. order2's checkout at midnight on Day + 1 falls on
        ' the end date.
        Dim wrapper As New SelveDor.Components.OrderViewUserDataGrid With {.ParameterdteStartCheckoutDate = Day.AddHours(23), .ParameterdteEndCheckoutDate = Day.AddDays(1)}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {order1, order2}, Ui.Column(wrapper.DataView, "OrderID"))
            Dim row As DataRowView = wrapper.DataView(0)
            ' For order1, 16 less its discount of 1 is 15. It has two lines ordered, and one of
            ' them, the apple line, is picked.
            Assert.Equal(New Object() {"Ann", "Fast", "Front", 16D, 15D, 2, 1}, {row("EmployeeFirstName"), row("FreightCompanyDescription"), row("OrdersLocationDescription"),
                row("OrderTotalCost"), row("OrderTotalCostWithDiscount"), row("OrderTotalItemOrdered"), row("OrderTotalItemPicked")})
            ' order2 is the only packaged order.
            wrapper.ParameterblnPackaged = True
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order2}, Ui.Column(wrapper.DataView, "OrderID"))
            ' With both the packaged and the unpackaged flag set, ac keeps acme's orders. Only
            ' order1 remains, as order3 is half-packaged and inactive.
            wrapper.ParameterblnUnpackaged = True
            wrapper.ParameterstrCompanyName = "ac"
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order1}, Ui.Column(wrapper.DataView, "OrderID"))
            wrapper.ParameterstrCompanyName = ""
            ' order3 is the only half-packaged order and the only inactive one, and with the
            ' inactive flag set only it is expected.
            wrapper.ParameterblnHalfPackaged = True
            wrapper.ParameterblnOrderInactive = True
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order3}, Ui.Column(wrapper.DataView, "OrderID"))
            wrapper.ParameterblnOrderInactive = False
            ' Truck run 5 is bolt's, and bolt's order is order2.
            wrapper.ParameterintTruckRun = 5
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order2}, Ui.Column(wrapper.DataView, "OrderID"))
            wrapper.ParameterintTruckRun = 0
            ' Each of these matches order1: inv1 matches INV1 whatever the case, A1 lies within
            ' A100, and the ID and the Front location are order1's own.
            wrapper.ParameterstrInvoiceNo = "inv1"
            wrapper.ParameterstrOrderNo = "A1"
            wrapper.ParameterlngOrderID = order1
            wrapper.ParameterintOrdersLocationID = CShort(Db.Execute("SELECT ""OrdersLocationID"" FROM ""OrdersLocation"" WHERE ""OrdersLocationDescription"" = 'Front'"))
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {order1}, Ui.Column(wrapper.DataView, "OrderID"))
            ' B does not occur in A100, so with the other filters unchanged no order is left.
            wrapper.ParameterstrOrderNo = "B"
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OrderTemplateViewSelectsACompanysTemplates()
        ' Weekly is acme's only template.
        Dim wrapper As New SelveDor.Components.OrderTemplateViewUserDataGrid With {.ParameterlngCompanyID = acme}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"Weekly"}, Ui.Column(wrapper.DataView, "OrderTemplateDescription"))
        End Using
    End Sub

    <Fact>
    Public Sub OrderRptViewSelectsTheLinesOfACompanyOnADay()
        ' bolt's B200 was ordered at 09:00 on Day + 1, so a 17:00 time on that day is matched by
        ' date. Its one line is apple, a Fruit.
        Dim wrapper As New SelveDor.Components.OrderRptViewUserDataGrid With {.ParameterintCompanyID = bolt, .ParameterdtOrderedDate = Day.AddDays(1).AddHours(17)}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"B200"}, Ui.Column(wrapper.DataView, "OrderNo"))
            Assert.Equal(New Object() {"Fruit"}, Ui.Column(wrapper.DataView, "ProductType"))
            ' acme ordered nothing on Day + 1.
            wrapper.ParameterintCompanyID = acme
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OrderListRptViewSelectsTheLinesOfADateRangeWithTheirTotals()
        ' Only order2's line, worth 2, is ordered on Day + 1. It was ordered at 09:00, before the
        ' 12:00 start, so the start is matched by date.
        Dim wrapper As New SelveDor.Components.dgOrderListRptViewUserDataGrid With {.ParameterdtStartOrderDate = Day.AddDays(1).AddHours(12), .ParameterdtEndOrderDate = Day.AddDays(1)}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {2D}, Ui.Column(wrapper.DataView, "ItemTotalPrice"))
            ' From Day on, all four lines come in, including inactive order3's line worth 1.
            wrapper.ParameterdtStartOrderDate = Day.AddHours(12)
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {10D, 6D, 2D, 1D}, Ui.Column(wrapper.DataView, "ItemTotalPrice"))
        End Using
    End Sub

    <Fact>
    Public Sub PriceChangeReasonRptViewShowsChangedLinesOfACompanyAndDateRange()
        ' Two lines in the range carry an expected reason. One is order1's banana line, Bruised,
        ' at 3, taken by ann Smith. The other is order2's apple line, Promo, at 2, taken by dan
        ' Rivers.
        Dim wrapper As New SelveDor.Components.PriceChangeReasonRptViewUserDataGrid With {.ParameterdtStartOrderDate = Day, .ParameterdtEndOrderDate = Day.AddDays(1)}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"Bruised", "Promo"}, Ui.Column(wrapper.DataView, "PriceChangeReason"))
            Assert.Equal(New Object() {"Smith", "Rivers"}, Ui.Column(wrapper.DataView, "EmployeeLastName"))
            Assert.Equal(New Object() {3D, 2D}, Ui.Column(wrapper.DataView, "ItemUnitPrice"))
            ' BO matches bolt whatever the case, leaving order2's Promo line.
            wrapper.ParameterstrCompanyName = "BO"
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"Promo"}, Ui.Column(wrapper.DataView, "PriceChangeReason"))
        End Using
    End Sub

    <Fact>
    Public Sub SearchOrderItemsFindsTextProductCodeAndCheckoutRange()
        ' RIPE matches order1's apple note, ripe ones, whatever the case.
        Dim wrapper As New SelveDor.Components.SearchOrderItemsUserDataGrid With {.ParameterdteStartCheckoutDate = Day, .ParameterdteEndCheckoutDate = Day.AddDays(1), .ParameterstrSearchData = "RIPE"}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"A100"}, Ui.Column(wrapper.DataView, "OrderNo"))
            ' olt occurs in none of the seeded notes, codes or order numbers, only in the company
            ' name Bolt. So the search also covers the company, and order2 is found.
            wrapper.ParameterstrSearchData = "olt"
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"B200"}, Ui.Column(wrapper.DataView, "OrderNo"))
            wrapper.ParameterstrSearchData = ""
            ' ba matches the BAN code of order1's and order3's banana lines, and order3 is found
            ' though inactive.
            wrapper.ParameterstrProductCode = "ba"
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"A100", "A300"}, Ui.Column(wrapper.DataView, "OrderNo"))
            ' An end date before the start leaves nothing.
            wrapper.ParameterdteEndCheckoutDate = Day.AddDays(-1)
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSalesRptViewSumsEachOrderOfACompanyAndDateRange()
        ' A100 weighs 3.5 and costs 16. A300 has one banana line of weight 1.0 costing 1.
        Dim wrapper As New SelveDor.Components.CustomerSalesRptViewUserDataGrid With {.ParameterdtStartOrderDate = Day, .ParameterdtEndOrderDate = Day.AddDays(1), .ParameterstrCompanyName = "acme"}
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"A100", "A300"}, Ui.Column(wrapper.DataView, "OrderNo"))
            Assert.Equal(New Object() {3.5D, 1D}, Ui.Column(wrapper.DataView, "OrderTotalWeight"))
            Assert.Equal(New Object() {16D, 1D}, Ui.Column(wrapper.DataView, "OrderTotalCost"))
            wrapper.ParameterstrCompanyName = ""
            ' With no company name, all three orders fall in the range.
            wrapper.DataGrid.Fill()
            Assert.Equal(3, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewAndReportShowStopsWithDriverCustomerAndTotals()
        Dim view As New SelveDor.Components.DeliveryViewUserDataGrid
        Using Ui.Show(view)
            ' Row 0 is run1's first stop: the van ABC123, driver dan Rivers, and order1 for acme
            ' with the seeded suburb and state. It weighs 3.5, costs 16 and has priority 1, which
            ' the view returns as a Short.
            Dim row As DataRowView = view.DataView(0)
            Assert.Equal(New Object() {"ABC123", "Rivers", "Acme", "Richmond", "3121", "Victoria", 3.5D, 16D, CShort(1)},
                {row("CarPlate"), row("EmployeeLastName"), row("CompanyName"), row("SuburbName"), row("SuburbPostcode"), row("StateName"), row("OrderTotalWeight"), row("OrderTotalCost"), row("DeliveryPriority")})
        End Using
        ' On Day + 1 the van made run3, driven by ann, and abc matches ABC123 whatever the case.
        Dim report As New SelveDor.Components.dgDeliveryRptViewUserDataGrid With {.ParameterdtDeliveryDate = Day.AddDays(1).AddHours(20), .ParameterstrCarPlate = "abc"}
        Using Ui.Show(report)
            Assert.Equal(New Object() {"Ann"}, Ui.Column(report.DataView, "EmployeeFirstName"))
            report.ParameterstrCarPlate = ""
            ' d and riv both match dan Rivers, who drove the truck XYZ789 on Day + 1.
            report.ParameterstrDriverFirstName = "d"
            report.ParameterstrDriverLastName = "riv"
            report.DataGrid.Fill()
            Assert.Equal(New Object() {"XYZ789"}, Ui.Column(report.DataView, "CarPlate"))
        End Using
    End Sub

    <Fact>
    Public Sub APickingSlipMarksTheLinesItShowsOnlyWhenAskedTo()
        ' acme's orders on Day give order1's two lines and order3's one. ParameterblnUpdateState
        ' is left unset, and no line is expected to be flagged afterwards.
        Dim slip As New SelveDor.Components.PickingSlipViewUserDataGrid With {.ParameterintCompanyID = acme, .ParameterdtOrderedDate = Day.AddHours(20)}
        Using Ui.Show(slip)
            Assert.Equal(New Object() {order1, order1, order3}, Ui.Column(slip.DataView, "OrderID"))
        End Using
        Assert.Equal(0L, Db.Execute("SELECT count(*) FROM ""OrdersDetails"" WHERE ""InPickingList"""))
        ' An order ID overrides company and day; each page marks its own lines.
        slip = New SelveDor.Components.PickingSlipViewUserDataGrid With {.ParameterintOrderID = order1, .ParameterblnUpdateState = True, .PageSize = 1}
        Using Ui.Show(slip)
            ' With PageSize 1 only order1's first line, apple, is loaded, and only that line is
            ' flagged in the database.
            Assert.Equal(New Object() {"APL"}, Ui.Column(slip.DataView, "ProductPLUCode"))
            Assert.Equal(New Object() {True}, Ui.Column(slip.DataView, "InPickingList"))
            Assert.Equal(apple.ToString(), Db.Execute("SELECT string_agg(""ProductID""::text, ',') FROM ""OrdersDetails"" WHERE ""InPickingList"""))
            ' The next page flags order1's banana line too, so both of order1's lines end up
            ' flagged.
            slip.DataGrid.ReFill(1)
            Assert.Equal(New Object() {True, True}, Ui.Column(slip.DataView, "InPickingList"))
        End Using
        Assert.Equal(order1 & "," & order1, Db.Execute("SELECT string_agg(""OrderID""::text, ',') FROM ""OrdersDetails"" WHERE ""InPickingList"""))
    End Sub

    <Fact>
    Public Sub AnOrderEditIsSavedThroughTheGridsAdapter()
        ' Paging is off, so every order and its lines are loaded before the edit.
        Dim wrapper As New SelveDor.Components.OrdersUserDataGrid With {.FillByPage = False}
        Using Ui.Show(wrapper)
            Dim data As SMS.OrdersDataSet = wrapper.DataGrid.DataSet
            Dim order As DataRow = data.Orders.Rows.Find(order1)
            order("OrderNo") = "A101"
            order("OrderReady") = True
            ' Relations(0) leads from an order to its lines. The last assertion expects this first
            ' child row of order1 to be its apple line.
            order.GetChildRows(data.Relations(0))(0)("ItemQuantity") = 6D
            ' One Update call is expected to save both the changed order and the changed line.
            wrapper.DataGrid.DataAdapter.Update(data)
        End Using
        Assert.Equal("A101", Db.Execute("SELECT ""OrderNo"" FROM ""Orders"" WHERE ""OrderID"" = @p0 AND ""OrderReady""", order1))
        Assert.Equal(6D, Db.Execute("SELECT ""ItemQuantity"" FROM ""OrdersDetails"" WHERE ""OrderID"" = @p0 AND ""ProductID"" = @p1", order1, apple))
    End Sub
End Class
