Imports SelveDor.Components

''' <summary>
''' The grids of employees, security levels, log, config, cypher, state, suburb and vehicle,
''' through their wrappers and the database.
''' </summary>
Public Class StaffAndSettingsTests
    ''' <summary>
    ''' Keys returned by the constructor's inserts. Tests match on these rather than on fixed
    ''' numbers, because TRUNCATE without RESTART IDENTITY leaves the key sequences running.
    ''' </summary>
    Private ReadOnly driver, packer, admin, clerk, loginType, orderType, ann As Integer

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from freshly truncated and
    ''' reseeded tables. The Db module's assembly attribute makes these tests run one at a time on
    ''' the shared database.
    ''' </summary>
    Public Sub New()
        ' CASCADE also empties any tables that reference these ones. It runs before the seeding
        ' below, so only the rows inserted here exist when a test starts.
        Db.Execute("TRUNCATE ""Log"", ""LogType"", ""Employee"", ""EmployeePosition"", ""SecurityLevelDetails"", ""SecurityLevel"", " &
            """Config"", ""Cypher"", ""State"", ""Suburb"", ""Vehicle"" CASCADE")
        ' Driver is inserted before Packer, so Driver gets the lower EmployeePositionID. The last
        ' assertion of EmployeeEditIsSavedWithoutItsLookupColumns relies on that order.
        driver = Db.NewId("INSERT INTO ""EmployeePosition"" (""EmployeePosition"") VALUES ('Driver') RETURNING ""EmployeePositionID""")
        packer = Db.NewId("INSERT INTO ""EmployeePosition"" (""EmployeePosition"") VALUES ('Packer') RETURNING ""EmployeePositionID""")
        admin = Db.NewId("INSERT INTO ""SecurityLevel"" (""SecurityLevelDescription"", ""SecurityLevelActive"") VALUES ('Admin', true) RETURNING ""SecurityLevelID""")
        clerk = Db.NewId("INSERT INTO ""SecurityLevel"" (""SecurityLevelDescription"", ""SecurityLevelActive"") VALUES ('Clerk', true) RETURNING ""SecurityLevelID""")
        ' The insert has no column list, so the values follow the table's column order. The Admin
        ' level gets two form rows and Clerk gets one, which
        ' SecurityLevelShowsTheDetailsOfItsPagedLevels counts.
        Db.Execute("INSERT INTO ""SecurityLevelDetails"" VALUES (@p0, 'frmOrders', 'all'), (@p0, 'frmProducts', 'none'), (@p1, 'frmOrders', 'read')", admin, clerk)
        ' Three employees: driver/Admin, packer/Clerk and driver/Clerk. The expected strings of
        ' the theory's first two rows follow from these pairs.
        ann = Db.NewId("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"", ""EmployeePositionID"", ""SecurityLevelID"") VALUES ('Ann', 'Smith', @p0, @p1) RETURNING ""EmployeeID""", driver, admin)
        Dim bob As Integer = Db.NewId("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"", ""EmployeePositionID"", ""SecurityLevelID"") VALUES ('Bob', 'Jones', @p0, @p1) RETURNING ""EmployeeID""", packer, clerk)
        Dim carl As Integer = Db.NewId("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"", ""EmployeePositionID"", ""SecurityLevelID"") VALUES ('Carl', 'Brown', @p0, @p1) RETURNING ""EmployeeID""", driver, clerk)
        loginType = Db.NewId("INSERT INTO ""LogType"" (""fldLogTypeDescription"", ""fldLogTypeActive"") VALUES ('Login', true) RETURNING ""fldLogTypeID""")
        orderType = Db.NewId("INSERT INTO ""LogType"" (""fldLogTypeDescription"", ""fldLogTypeActive"") VALUES ('Order', true) RETURNING ""fldLogTypeID""")
        ' @p0 to @p4 bind to loginType, orderType, ann, bob and carl. The order type has the
        ' second and third rows, and ann has the first and third. The late login lies on the day
        ' before the others, at 23:30.
        Db.Execute("INSERT INTO ""Log"" (""fldLogDateTime"", ""fldLogTypeID"", ""fldLogDescription"", ""EmployeeID"") VALUES " &
            "('2012-07-21 13:00', @p0, 'Logged in', @p2), ('2012-07-21 15:00', @p1, 'Order 15 printed', @p3), " &
            "('2012-07-22 09:00', @p1, 'Order 16 saved', @p2), ('2012-07-20 23:30', @p0, 'Late login', @p4)", loginType, orderType, ann, bob, carl)
        ' The theory expects this grid's values in the reverse of insertion order. The same holds
        ' for the cypher rows below, so the grid's own ordering is what gets checked.
        Db.Execute("INSERT INTO ""Config"" VALUES ('Printer', 'Laser'), ('Company', 'SelveDor')")
        Db.Execute("INSERT INTO ""Cypher"" VALUES ('B'), ('A')")
        Db.Execute("INSERT INTO ""State"" (""StateName"") VALUES ('NSW'), ('VIC')")
        ' Two names start with "Pa", which SuburbSearchByTheStartOfTheName relies on. The
        ' postcodes match the suburbs' insertion order.
        Db.Execute("INSERT INTO ""Suburb"" (""SuburbName"", ""SuburbPostcode"", ""SuburbState"") VALUES " &
            "('Parramatta', '2150', 'NSW'), ('Paddington', '2021', 'NSW'), ('Richmond', '3121', 'VIC')")
        Db.Execute("INSERT INTO ""Vehicle"" (""CarPlate"", ""VehicleModel"", ""VehicleCapacity"") VALUES ('ABC123', 'Van', 1000), ('XYZ789', 'Truck', 5000)")
    End Sub

    ''' <summary>
    ''' Each row names a wrapper class. The test creates it by reflection from the components
    ''' assembly, shows it so that its load fills it, and compares one column with the expected
    ''' values joined by commas. The log grid's expected names follow the log rows' insertion order.
    ''' </summary>
    <Theory>
    <InlineData("EmployeeUserDataGrid", "SecurityLevelDescription", "Admin,Clerk,Clerk")>
    <InlineData("dgEmployeeUserDataGrid", "EmployeePosition", "Driver,Packer,Driver")>
    <InlineData("SecurityLevelUserDataGrid", "SecurityLevelDescription", "Admin,Clerk")>
    <InlineData("LogUserDataGrid", "EmployeeFirstName", "Ann,Bob,Ann,Carl")>
    <InlineData("LogTypeUserDataGrid", "fldLogTypeDescription", "Login,Order")>
    <InlineData("LogViewUserDataGrid", "fldLogDescription", "Logged in,Order 15 printed")>
    <InlineData("ConfigUserDataGrid", "fldConfigValue", "SelveDor,Laser")>
    <InlineData("dgCypherUserDataGrid", "CyhperType", "A,B")>
    <InlineData("dgStateUserDataGrid", "StateName", "NSW,VIC")>
    <InlineData("dgSuburbUserDataGrid", "SuburbState", "NSW,NSW,VIC")>
    <InlineData("SuburbSearchUserDataGrid", "SuburbPostcode", "2150,2021,3121")>
    <InlineData("VehicleUserDataGrid", "VehicleCapacity", "1000,5000")>
    <InlineData("dgVehicleUserDataGrid", "CarPlate", "ABC123,XYZ789")>
    Public Sub EachWrapperShowsItsRowsAfterLoad(ByVal wrapperName As String, ByVal column As String, ByVal expected As String)
        ' LogViewUserDataGrid starts on the day its designer set, 21 July 2012.
        Dim wrapper As Control = CType(GetType(EmployeeDataGrid).Assembly.CreateInstance("SelveDor.Components." & wrapperName), Control)
        ' Disposing the form also disposes the wrapper it holds. Ui.Show throws if loading brought
        ' up a message box.
        Using Ui.Show(wrapper)
            ' The wrapper type is known only by its name, so its DataView property is read
            ' late-bound.
            Assert.Equal(expected, Ui.Shown(CType(CallByName(wrapper, "DataView", CallType.Get), DataView), column))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeesBySecurityLevelAndByPositionPagedAndUnpaged()
        Dim wrapper As New EmployeeUserDataGrid
        Using Ui.Show(wrapper)
            ' FillMethod picks the query by name, and paging is on until FillByPage is set to
            ' False.
            wrapper.FillMethod = "FillBySecurityLevelID"
            wrapper.FillBySecurityLevelIDsecurityLevelID = clerk
            wrapper.DataGrid.Fill()
            Assert.Equal("Bob,Carl", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            ' A key of 0 drops the filter, so all three employees return.
            wrapper.FillBySecurityLevelIDsecurityLevelID = 0
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann,Bob,Carl", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            wrapper.FillByPage = False
            wrapper.FillBySecurityLevelIDsecurityLevelID = admin
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            ' The security level key is still set to Admin, yet both drivers return, including the
            ' Clerk one. Only the parameter of the chosen fill method applies.
            wrapper.FillMethod = "FillByEmployeePositionID"
            wrapper.FillByEmployeePositionIDemployeePositionID = driver
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann,Carl", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            ' Pages of one: the second page adds Carl, the third is past the end and adds nothing.
            wrapper.FillByPage = True
            wrapper.PageSize = 1
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            ' ReFill appends a page to the rows already loaded rather than replacing them, so the
            ' first driver stays in the view.
            wrapper.DataGrid.ReFill(1)
            wrapper.DataGrid.ReFill(2)
            Assert.Equal("Ann,Carl", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub LogByTypeAndByEmployee()
        Dim wrapper As New LogUserDataGrid
        Using Ui.Show(wrapper)
            ' Both order-type rows return, in the order they were inserted.
            wrapper.FillMethod = "FillByfldLogTypeID"
            wrapper.FillByfldLogTypeIDfldLogTypeID = orderType
            wrapper.DataGrid.Fill()
            Assert.Equal("Order 15 printed,Order 16 saved", Ui.Shown(wrapper.DataView, "fldLogDescription"))
            wrapper.FillByPage = False
            wrapper.FillMethod = "FillByEmployeeID"
            ' FillByPage was turned off above, so this fill returns every matching row.
            wrapper.FillByEmployeeIDemployeeID = ann
            wrapper.DataGrid.Fill()
            Assert.Equal("Logged in,Order 16 saved", Ui.Shown(wrapper.DataView, "fldLogDescription"))
            ' Each log row carries the description of its type, taken from LogType through
            ' fldLogTypeID.
            Assert.Equal("Login,Order", Ui.Shown(wrapper.DataView, "fldLogTypeDescription"))
        End Using
    End Sub

    <Fact>
    Public Sub LogViewByWholeDaysTypeAndNote()
        Dim wrapper As New LogViewUserDataGrid
        Using Ui.Show(wrapper)
            ' Times of day are ignored: the range is from the whole first day to the whole last day.
            wrapper.ParameterdteStartDate = #7/20/2012 11:59:00 PM#
            wrapper.ParameterdteEndDate = #7/21/2012#
            wrapper.DataGrid.Fill()
            Assert.Equal("Logged in,Order 15 printed,Late login", Ui.Shown(wrapper.DataView, "fldLogDescription"))
            ' Restricts the same date range to the order type. Setting it back to 0 below lifts
            ' the restriction.
            wrapper.ParameterintType = orderType
            wrapper.DataGrid.Fill()
            Assert.Equal("Order 15 printed", Ui.Shown(wrapper.DataView, "fldLogDescription"))
            ' The note matches anywhere in the description, whatever its case; an unset end date has no end.
            wrapper.ParameterintType = 0
            ' "DER 1" matches inside "Order 15" and "Order 16", whose letters are in another case.
            wrapper.ParameterstrNote = "DER 1"
            wrapper.ParameterdteEndDate = Nothing
            wrapper.DataGrid.Fill()
            Assert.Equal("Order 15 printed,Order 16 saved", Ui.Shown(wrapper.DataView, "fldLogDescription"))
            ' "%" is matched as typed, not as a wildcard.
            wrapper.ParameterstrNote = "%"
            ' No description contains a percent sign, so nothing matches.
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub SuburbSearchByTheStartOfTheName()
        Dim wrapper As New SuburbSearchUserDataGrid
        Using Ui.Show(wrapper)
            ' "pa" matches both capitalised "Pa" names but not Richmond.
            wrapper.ParametertxtSearchSuburb = "pa"
            wrapper.DataGrid.Fill()
            Assert.Equal("Parramatta,Paddington", Ui.Shown(wrapper.DataView, "SuburbName"))
            ' "dding" occurs inside Paddington but not at its start.
            wrapper.ParametertxtSearchSuburb = "dding"
            wrapper.DataGrid.Fill()
            Assert.Equal(0, wrapper.DataView.Count)
            ' "_" is matched as typed, not as a wildcard.
            Db.Execute("INSERT INTO ""Suburb"" (""SuburbName"", ""SuburbPostcode"", ""SuburbState"") VALUES ('Pa_Village', '2999', 'NSW')")
            ' As a wildcard, "_" would also match Parramatta and Paddington. Only the name with a
            ' literal underscore returns.
            wrapper.ParametertxtSearchSuburb = "pa_"
            wrapper.DataGrid.Fill()
            Assert.Equal("Pa_Village", Ui.Shown(wrapper.DataView, "SuburbName"))
        End Using
    End Sub

    <Fact>
    Public Sub LeavingAnEmptyDateCellUnchangedLeavesItsRowUnchanged()
        ' An undated log row with no employee. Following the insertion order the grid shows, it
        ' lands at index 4.
        Db.Execute("INSERT INTO ""Log"" (""fldLogTypeID"", ""fldLogDescription"") VALUES (@p0, 'Undated')", loginType)
        Dim wrapper As New LogUserDataGrid
        Using Ui.Show(wrapper)
            Dim grid As LogDataGrid = wrapper.DataGrid
            Dim style As DataGridTableStyle = grid.TableStyles("Log")
            ' The date column's index is looked up through its column style in the "Log" table
            ' style. The grid then enters that cell, and the next line leaves it, which ends the
            ' cell's edit.
            grid.CurrentCell = New DataGridCell(4, style.GridColumnStyles.IndexOf(style.GridColumnStyles("fldLogDateTime")))
            grid.CurrentCell = New DataGridCell(0, 0)
            Assert.Equal(DataRowState.Unchanged, wrapper.DataView(4).Row.RowState)
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelShowsTheDetailsOfItsPagedLevels()
        ' The page size is set before Show, so the first load fetches only the Admin level.
        Dim wrapper As New SecurityLevelUserDataGrid With {.PageSize = 1}
        Using Ui.Show(wrapper)
            Assert.Equal("frmOrders,frmProducts", Ui.Shown(wrapper.DataView(0).CreateChildView("SecurityLevelDetails"), "SecurityLevelForm"))
            ' Only the loaded level's details are fetched, so the Clerk level's detail row is
            ' absent until its level is loaded.
            Assert.Equal(2, wrapper.DataGrid.DataSet.Tables("SecurityLevelDetails").Rows.Count)
            ' Loads the second page, the Clerk level, together with its single detail row.
            wrapper.DataGrid.ReFill(1)
            Assert.Equal("read", Ui.Shown(wrapper.DataView(1).CreateChildView("SecurityLevelDetails"), "SecurityLevelFieldsEnabled"))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeEditIsSavedWithoutItsLookupColumns()
        Dim wrapper As New EmployeeUserDataGrid
        Using Ui.Show(wrapper)
            ' Index 1 is the packer/Clerk employee.
            Dim bob As DataRowView = wrapper.DataView(1)
            bob("EmployeeFirstName") = "Robert"
            bob("EmployeePositionID") = driver
            ' The lookup text is overwritten here. After the save and the refill below, it must
            ' come back from the Driver key, not as the typed text.
            bob("EmployeePosition") = "Boss"
            bob("SecurityLevelDescription") = "Boss"
            bob.EndEdit()
            Dim added As DataRowView = wrapper.DataView.AddNew()
            added("EmployeeFirstName") = "Dan"
            ' Only the lookup text is set, with no position or security key. After the reload,
            ' both lookup columns of this row are empty.
            added("EmployeePosition") = "Boss"
            added.EndEdit()
            ' Writes the modified and added rows through the adapter's commands. The refill then
            ' reads the lookup columns back from the database.
            wrapper.DataGrid.DataAdapter.Update(wrapper.DataGrid.DataSet)
            wrapper.DataGrid.Fill()
            Assert.Equal("Ann,Robert,Carl,Dan", Ui.Shown(wrapper.DataView, "EmployeeFirstName"))
            Assert.Equal("Driver,Driver,Driver,", Ui.Shown(wrapper.DataView, "EmployeePosition"))
            Assert.Equal("Admin,Clerk,Clerk,", Ui.Shown(wrapper.DataView, "SecurityLevelDescription"))
        End Using
        ' No "Boss" position was created, so saving the grid left the EmployeePosition table
        ' untouched.
        Assert.Equal("Driver,Packer", Db.Execute("SELECT string_agg(""EmployeePosition"", ',' ORDER BY ""EmployeePositionID"") FROM ""EmployeePosition"""))
    End Sub
End Class
