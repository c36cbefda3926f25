''' <summary>
''' The company, contact and call grids and their wrappers against the database.
''' </summary>
Public Class CompanyTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one and resets the
    ''' tables. The fixed IDs in the inserts are the ones that the InlineData rows and the filter
    ''' values below refer to.
    ''' </summary>
    Public Sub New()
        ' CASCADE also empties every table that references these, so the inserts start from empty
        ' tables whatever an earlier test left behind.
        Db.Execute("TRUNCATE ""CallTransaction"", ""CompanyContact"", ""ProductException"", ""OrdersDetails"", ""Orders"", ""Product"", ""ProductType"", " &
            """Company"", ""CompanyType"", ""Group"", ""State"", ""Suburb"", ""Employee"" CASCADE")
        ' The seed gives each filter a known subset. Gamma is the only inactive company and Carl
        ' the only inactive contact. Ann and Carl have their next call today, Bob on a fixed day
        ' and Dan none. Product 2 has no product type.
        Db.Execute("INSERT INTO ""Group"" (""GroupID"", ""GroupName"") VALUES (1, 'Retail'), (2, 'Wholesale');" &
            "INSERT INTO ""State"" (""StateID"", ""StateName"") VALUES (1, 'NSW'), (2, 'VIC');" &
            "INSERT INTO ""Suburb"" (""SuburbID"", ""SuburbName"", ""SuburbPostcode"") VALUES (1, 'Bondi', '2026'), (2, 'Carlton', '3053');" &
            "INSERT INTO ""CompanyType"" (""CompanyTypeID"", ""CompanyTypeDesc"") VALUES (1, 'Cafe'), (2, 'Hotel');" &
            "INSERT INTO ""Company"" (""CompanyID"", ""CompanyName"", ""GroupID"", ""CompanyTypeID"", ""StateID"", ""SuburbID"", ""CompanyTruckRunNo"", " &
            """CompanyDeliveryPriority"", ""CompanyInactive"", ""CompanyEditDate"") VALUES (1, 'Alpha', 1, 1, 1, 1, 1, 2, false, '2024-01-02 10:00'), " &
            "(2, 'Beta', 2, 2, 1, 2, 2, 1, false, NULL), (3, 'Gamma', 1, 2, 2, 1, 1, 1, true, NULL);" &
            "INSERT INTO ""CompanyContact"" (""CompanyContactID"", ""CompanyID"", ""CompanyContactFirstName"", ""CompanyContactLastName"", ""CompanyContactSunday"", " &
            """CompanyContactMonday"", ""CompanyContactInactive"", ""CompanyContactAnotherCallDateTime"") VALUES " &
            "(1, 1, 'Ann', 'Smith', false, true, false, current_date + time '10:00'), (2, 1, 'Bob', 'Jones', true, false, false, '2024-03-06 09:00'), " &
            "(3, 2, 'Carl', 'Brown', false, true, true, current_date + time '11:00'), (4, 3, 'Dan', 'White', false, true, false, NULL);" &
            "INSERT INTO ""Employee"" (""EmployeeID"", ""EmployeeFirstName"") VALUES (1, 'Eve'), (2, 'Fay');" &
            "INSERT INTO ""CallTransaction"" (""CallTransactionID"", ""EmployeeID"", ""CompanyContactID"", ""CallDate"", ""CallNote"") VALUES " &
            "(1, 1, 1, '2024-03-01 09:00', 'first'), (2, 2, 1, '2024-03-02 09:00', 'second'), (3, 1, 2, '2024-03-03 09:00', 'third');" &
            "INSERT INTO ""ProductType"" (""ProductTypeID"", ""ProductType"") VALUES (1, 'Meat');" &
            "INSERT INTO ""Product"" (""ProductID"", ""ProductPLUCode"", ""ProductTypeID"") VALUES (1, 'P1', 1), (2, 'P2', NULL);" &
            "INSERT INTO ""ProductException"" (""CompanyID"", ""ProductID"", ""ExceptionPrice"") VALUES (1, 1, 5), (1, 2, 6), (2, 1, 7);" &
            "INSERT INTO ""Orders"" (""OrderID"", ""CompanyID"") VALUES (1, 1), (2, 2);" &
            "INSERT INTO ""OrdersDetails"" (""OrderID"", ""ProductID"", ""OrderItemWeightBased"", ""ItemUnitPrice"", ""ItemQuantity"", ""OrderItemWeight"") VALUES " &
            "(1, 1, false, 3, 2, 0.5), (1, 2, true, 10, 1, 1.5), (2, 1, false, 4, 1, 0)")
    End Sub

    ''' <summary>
    ''' Each row gives a wrapper class, the column to read, the values expected in the shown order
    ''' joined by commas, and an optional Name=value property. The contact views leave out Carl, so
    ''' their company names read Alpha, Alpha, Gamma. The company views leave out Gamma, and both
    ''' remaining companies are in state 1. Order 1's P2 line has no product type, hence the empty
    ''' entry after Meat. Bob is the only contact marked for Sunday. Ann is the active contact whose
    ''' next call is today.
    ''' </summary>
    <Theory>
    <InlineData("CompanyUserDataGrid", "CompanyName", "Alpha,Beta,Gamma", "")>
    <InlineData("dgCompanyUserDataGrid", "CompanyName", "Alpha,Beta,Gamma", "")>
    <InlineData("CompanyContactUserDataGrid", "CompanyContactFirstName", "Ann,Bob,Carl,Dan", "")>
    <InlineData("dgCompanyContactUserDataGrid", "CompanyContactFirstName", "Ann,Bob,Carl,Dan", "")>
    <InlineData("CompanyContactViewUserDataGrid", "CompanyContactFirstName", "Ann,Bob,Dan", "")>
    <InlineData("dgCompanyContactViewUserDataGrid", "CompanyName", "Alpha,Alpha,Gamma", "")>
    <InlineData("CompanyExceptionsUserDataGrid", "ProductPLUCode", "P1,P2,P1", "")>
    <InlineData("dgCompanyTypeUserDataGrid", "CompanyTypeDesc", "Cafe,Hotel", "")>
    <InlineData("CompanyViewUserDataGrid", "CompanyName", "Alpha,Beta", "")>
    <InlineData("dgCompanyViewUserDataGrid", "StateName", "NSW,NSW", "")>
    <InlineData("DailyCallUserDataGrid", "CompanyContactFirstName", "Bob", "")>
    <InlineData("DailyCallsOrderDetailsViewUserDataGrid", "ProductType", "Meat,", "ParameterintOrderID=1")>
    <InlineData("dgDailyCallsOrderDetailsViewUserDataGrid", "ProductPLUCode", "P1", "ParameterintOrderID=2")>
    <InlineData("DailyExtraCallUserDataGrid", "CompanyContactFirstName", "Ann", "")>
    <InlineData("dgCallTransactionUserDataGrid", "CallNote", "first,second,third", "")>
    Public Sub EachWrapperShowsItsRowsAfterLoad(ByVal wrapperName As String, ByVal column As String, ByVal expected As String, ByVal setting As String)
        ' The type is looked up by name in the assembly holding CompanyUserDataGrid. Passing True
        ' makes a misspelt name throw TypeLoadException instead of handing Nothing to
        ' CreateInstance.
        Dim wrapper As Object = Activator.CreateInstance(GetType(SelveDor.Components.CompanyUserDataGrid).Assembly.GetType("SelveDor.Components." & wrapperName, True))
        ' The setting is split at '=' into a property name and its text. CallByName with
        ' CallType.Let assigns the text late-bound, leaving Visual Basic to convert "1" to the
        ' property's type.
        If setting <> "" Then CallByName(wrapper, setting.Split("="c)(0), CallType.Let, setting.Split("="c)(1))
        Using Ui.Show(DirectCast(wrapper, Control))
            ' wrapper is typed Object, so DataView is resolved late-bound at run time.
            Assert.Equal(expected, Ui.Shown(wrapper.DataView, column))
        End Using
    End Sub

    ''' <summary>
    ''' Each row gives a FillBy method, the grid property carrying its filter, the value, and the
    ''' companies it matches. Group 1 holds Alpha and Gamma, company type 2 Beta and Gamma, state 1
    ''' Alpha and Beta, suburb 1 Alpha and Gamma.
    ''' </summary>
    <Theory>
    <InlineData("FillByGroupID", "FillByGroupIDgroupID", 1, "Alpha,Gamma")>
    <InlineData("FillByCompanyTypeID", "FillByCompanyTypeIDcompanyTypeID", 2, "Beta,Gamma")>
    <InlineData("FillByStateID", "FillByStateIDstateID", 1, "Alpha,Beta")>
    <InlineData("FillBySuburbID", "FillBySuburbIDsuburbID", 1, "Alpha,Gamma")>
    Public Sub CompaniesLoadByEachFilterPagedAndUnpaged(ByVal fillMethod As String, ByVal filter As String, ByVal value As Integer, ByVal expected As String)
        ' With PageSize 1 the first load is expected to show only the first of the two matching
        ' companies, hence the first name of expected.
        Dim wrapper As New SelveDor.Components.CompanyUserDataGrid With {.FillMethod = fillMethod, .PageSize = 1}
        CallByName(wrapper, filter, CallType.Let, value)
        Using Ui.Show(wrapper)
            Assert.Equal(expected.Split(","c)(0), Ui.Shown(wrapper.DataView, "CompanyName"))
            ' With one row per page, ReFill(1) is expected to bring in the second matching company
            ' as well.
            wrapper.DataGrid.ReFill(1)
            Assert.Equal(expected, Ui.Shown(wrapper.DataView, "CompanyName"))
            ' With FillByPage off, the Fill that follows is expected to load every matching row at
            ' once.
            wrapper.FillByPage = False
            wrapper.DataGrid.Fill()
            Assert.Equal(expected, Ui.Shown(wrapper.DataView, "CompanyName"))
            ' 0 sets no filter.
            CallByName(wrapper, filter, CallType.Let, 0)
            wrapper.DataGrid.Fill()
            ' All three come back, so this grid does not leave out the inactive Gamma.
            Assert.Equal("Alpha,Beta,Gamma", Ui.Shown(wrapper.DataView, "CompanyName"))
        End Using
    End Sub

    <Fact>
    Public Sub ContactsOfOneCompany()
        ' Company 1 has the contacts Ann and Bob.
        Dim wrapper As New SelveDor.Components.dgCompanyContactUserDataGrid With {.FillMethod = "FillByCompanyID", .FillByCompanyIDcompanyID = 1}
        Using Ui.Show(wrapper)
            Assert.Equal("Ann,Bob", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
            wrapper.FillByPage = False
            ' Company 2's only contact is Carl, who is inactive, so this grid keeps inactive
            ' contacts.
            wrapper.FillByCompanyIDcompanyID = 2
            wrapper.DataGrid.Fill()
            Assert.Equal("Carl", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub CallsByEmployeeAndByContact()
        ' Employee 1 made the calls noted first and third.
        Dim wrapper As New SelveDor.Components.dgCallTransactionUserDataGrid With {.FillMethod = "FillByEmployeeID", .FillByEmployeeIDemployeeID = 1}
        Using Ui.Show(wrapper)
            Assert.Equal("first,third", Ui.Shown(wrapper.DataView, "CallNote"))
            ' FillMethod and its property are both changed before Fill. Contact 1 received the
            ' calls noted first and second.
            wrapper.FillMethod = "FillByCompanyContactID"
            wrapper.FillByCompanyContactIDcompanyContactID = 1
            wrapper.DataGrid.Fill()
            Assert.Equal("first,second", Ui.Shown(wrapper.DataView, "CallNote"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyViewParametersSelectCompanies()
        ' Only Gamma contains gam, stored with a capital G, so the name filter is expected to
        ' ignore case. The default load in the Theory leaves the inactive Gamma out, so
        ' ParameterblnInactive True is what lets it through.
        Dim wrapper As New SelveDor.Components.dgCompanyViewUserDataGrid With {.ParameterstrCompanyName = "gam", .ParameterblnInactive = True}
        Using Ui.Show(wrapper)
            Assert.Equal("Gamma", Ui.Shown(wrapper.DataView, "CompanyName"))
            wrapper.ParameterstrCompanyName = ""
            wrapper.ParameterblnInactive = False
            ' Beta is the only company on truck run 2.
            wrapper.ParameterintTruckRunNo = 2
            wrapper.DataGrid.Fill()
            Assert.Equal("Beta", Ui.Shown(wrapper.DataView, "CompanyName"))
            ' Alpha is on truck run 1 yet is selected once the run is 0, so 0 turns that filter
            ' off. Alpha is also the only company with delivery priority 2.
            wrapper.ParameterintTruckRunNo = 0
            wrapper.ParameterintDeliveryPriority = 2
            wrapper.DataGrid.Fill()
            Assert.Equal("Alpha", Ui.Shown(wrapper.DataView, "CompanyName"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyContactViewParametersSelectContacts()
        ' ALP matches Alpha only if case is ignored. Alpha's contacts are Ann and Bob.
        Dim wrapper As New SelveDor.Components.CompanyContactViewUserDataGrid With {.ParameterstrCompanyName = "ALP"}
        Using Ui.Show(wrapper)
            Assert.Equal("Ann,Bob", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
            wrapper.ParameterstrCompanyName = ""
            ' jo matches only Bob's last name, Jones.
            wrapper.ParameterstrLastName = "jo"
            wrapper.DataGrid.Fill()
            Assert.Equal("Bob", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
            wrapper.ParameterstrLastName = ""
            ' Carl is the only first name containing c, and he is inactive. The default load
            ' leaves him out, so ParameterblnInactive True is what brings him in.
            wrapper.ParameterstrFirstName = "c"
            wrapper.ParameterblnInactive = True
            wrapper.DataGrid.Fill()
            Assert.Equal("Carl", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyExceptionsByCompanyAndByProduct()
        ' Company 2 has one exception price, 7. Formatting with F2 keeps the text the same
        ' whatever scale the decimal read from the database carries.
        Dim wrapper As New SelveDor.Components.CompanyExceptionsUserDataGrid With {.ParameterlngCompanyID = 2}
        Using Ui.Show(wrapper)
            Assert.Equal("7.00", String.Join(",", Ui.Column(wrapper.DataView, "ExceptionPrice").Select(Function(v) CDec(v).ToString("F2"))))
            ' With the company at 0 only the product filter applies, and company 1's P2 exception
            ' is the one row for product 2.
            wrapper.ParameterlngCompanyID = 0
            wrapper.ParameterlngProductID = 2
            wrapper.DataGrid.Fill()
            Assert.Equal("P2", Ui.Shown(wrapper.DataView, "ProductPLUCode"))
        End Using
    End Sub

    <Fact>
    Public Sub DailyCallsAreTheActiveContactsOfTheDay()
        Dim wrapper As New SelveDor.Components.DailyCallUserDataGrid With {.ParameterDailyCall = DayOfWeek.Monday}
        Using Ui.Show(wrapper)
            ' Carl is inactive and Dan's company is.
            Assert.Equal("Ann", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
            ' The seed sets only the Sunday and Monday columns, and no contact is expected for
            ' Tuesday.
            wrapper.ParameterDailyCall = DayOfWeek.Tuesday
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OrderLinesOfOneOrderWithTheirTotals()
        ' For order 1 the expected totals are 3 × 2 = 6 from quantity 2, and 10 × 1.5 = 15 from
        ' weight 1.5. Using that line's quantity of 1 would give 10.
        Dim wrapper As New SelveDor.Components.DailyCallsOrderDetailsViewUserDataGrid With {.ParameterintOrderID = 1}
        Using Ui.Show(wrapper)
            ' By quantity for the first line, by weight for the weight-based second.
            Assert.Equal(New Decimal() {6D, 15D}, Ui.Column(wrapper.DataView, "ItemTotalPrice").Cast(Of Decimal)())
            ' Order ID 0 selects nothing here, unlike the 0 that turns a filter off in the company
            ' grids.
            wrapper.ParameterintOrderID = 0
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExtraCallsFromTheStartDayToTheEndDay()
        ' Bob's next call is at 09:00 on this day, so a range whose start and end are the same
        ' date is expected to cover the whole day.
        Dim day As New DateTime(2024, 3, 6)
        Dim wrapper As New SelveDor.Components.DailyExtraCallUserDataGrid With {.ParameterdtCallDateTimeStart = day, .ParameterdtCallDateTimeEnd = day}
        Using Ui.Show(wrapper)
            Assert.Equal("Bob", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
            ' Widening the range to today adds Ann, whose next call is today. Carl's is also today
            ' but he is inactive, and Dan has none.
            wrapper.ParameterdtCallDateTimeStart = New DateTime(2024, 3, 1)
            wrapper.ParameterdtCallDateTimeEnd = DateTime.Today
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann,Bob", Ui.Shown(wrapper.DataView, "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyEditWithAClearedDateIsSavedWithNull()
        Dim wrapper As New SelveDor.Components.CompanyUserDataGrid
        Using Ui.Show(wrapper)
            Dim grid As SelveDor.Components.CompanyDataGrid = wrapper.DataGrid
            Dim style As DataGridTableStyle = grid.TableStyles("Company")
            Dim dateColumn As Deklarit.WinHelper.DataGridDateTimePickerColumn = DirectCast(style.GridColumnStyles("CompanyEditDate"), Deklarit.WinHelper.DataGridDateTimePickerColumn)
            ' Making a cell of the date column current starts its Edit, which loads Alpha's edit
            ' date into the picker and checks its box. Unticking the box then changes what Commit
            ' sees.
            grid.CurrentCell = New DataGridCell(0, style.GridColumnStyles.IndexOf(dateColumn))
            dateColumn.Picker.Checked = False
            ' Leaving the cell commits the date column. The NULL asserted at the end arises only
            ' if this column's picker shows its check box, since Commit otherwise writes the
            ' picker's date.
            grid.CurrentCell = New DataGridCell(0, 1)
            ' Row 0 is Alpha. Its name is changed as well, and EndEdit ends the row edit before
            ' the adapter writes the data set back.
            wrapper.DataView(0)("CompanyName") = "Alpha Foods"
            wrapper.DataView(0).EndEdit()
            grid.DataAdapter.Update(grid.DataSet)
        End Using
        ' count(*) is bigint in PostgreSQL, so the expected value is the Long 1.
        Assert.Equal(1L, Db.Execute("SELECT count(*) FROM ""Company"" WHERE ""CompanyID"" = 1 AND ""CompanyName"" = 'Alpha Foods' AND ""CompanyEditDate"" IS NULL"))
    End Sub
End Class
