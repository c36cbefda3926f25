Imports Deklarit.Components

''' <summary>
''' The grids of DataGrid.vb and their wrappers against the database, and the base grid's rules.
''' </summary>
Public Class FoundationTests
    ''' <summary>
    ''' This runs before every test on a fresh instance. TRUNCATE without RESTART IDENTITY leaves
    ''' the sequences running, so the tests use keys from RETURNING rather than fixed IDs.
    ''' </summary>
    Public Sub New()
        Db.Execute("TRUNCATE ""Employee"", ""EmployeePosition"", ""Group"" CASCADE")
    End Sub

    Private Shared Function AddPosition(ByVal name As String) As Integer
        ' RETURNING hands back the generated key, which the employee inserts then use as their
        ' position.
        Return CInt(Db.Execute("INSERT INTO ""EmployeePosition"" (""EmployeePosition"") VALUES (@p0) RETURNING ""EmployeePositionID""", name))
    End Function

    ''' <summary>An EmployeePosition grid that keeps its messages instead of showing them.</summary>
    Private Class QuietEmployeePositionGrid
        Inherits SelveDor.Components.EmployeePositionDataGrid
        ''' <summary>
        ''' Messages are kept in call order instead of shown, so a test can assert on the first and
        ''' the second.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        Protected Overrides Sub ShowMessage(ByVal message As String)
            Messages.Add(message)
        End Sub
    End Class

    <Fact>
    Public Sub PositionsAppearInTheWrapperAfterLoad()
        AddPosition("Driver")
        AddPosition("Packer")
        Dim wrapper As New SelveDor.Components.dgEmployeePositionUserDataGrid
        Using Ui.Show(wrapper)
            Assert.Equal(New Object() {"Driver", "Packer"}, Ui.Column(wrapper.DataView, "EmployeePosition"))
        End Using
    End Sub

    <Fact>
    Public Sub PagesLoadOnReFillAndOnScrollingToTheEnd()
        ' Seven positions with PageSize 2 make four pages, and the last holds only G.
        For Each name As String In {"A", "B", "C", "D", "E", "F", "G"}
            AddPosition(name)
        Next
        Dim wrapper As New SelveDor.Components.dgEmployeePositionUserDataGrid With {.PageSize = 2}
        Using Ui.Show(wrapper, 90)
            Assert.Equal(New Object() {"A", "B"}, Ui.Column(wrapper.DataView, "EmployeePosition"))
            ' ReFill(2) is expected to leave the first two pages, four rows, in the view.
            wrapper.DataGrid.ReFill(2)
            Assert.Equal(New Object() {"A", "B", "C", "D"}, Ui.Column(wrapper.DataView, "EmployeePosition"))
            ' Scrolling to the end of the grid's own scroll bar loads the page after the first.
            wrapper.DataGrid.Fill()
            ' Pending window messages are processed before the scroll bar is read and moved.
            Application.DoEvents()
            Dim bar As VScrollBar = wrapper.DataGrid.Controls.OfType(Of VScrollBar).First()
            ' Maximum − LargeChange + 1 is the highest Value a user can reach by scrolling a
            ' Windows Forms scroll bar, so it is the end of the bar.
            bar.Value = bar.Maximum - bar.LargeChange + 1
            Assert.Equal(New Object() {"A", "B", "C", "D"}, Ui.Column(wrapper.DataView, "EmployeePosition"))
        End Using
    End Sub

    <Fact>
    Public Sub AGridOnItsOwnShowsTheRowsItFilledWhenLaidOut()
        Db.Execute("INSERT INTO ""Group"" (""GroupName"") VALUES ('Retail'), ('Wholesale'), ('Export')")
        Dim grid As New SelveDor.Components.GroupDataGrid
        Using Ui.Show(grid)
            ' The three rows and the row for a new one.
            Assert.Equal(4, grid.VisibleRowCount)
            ' A data set assigned later is the one shown: its Fill brings the added group too.
            Db.Execute("INSERT INTO ""Group"" (""GroupName"") VALUES ('Import')")
            grid.DataSet = New SMS.GroupDataSet
            grid.Fill()
            ' Count holds data rows only. Retail, Wholesale, Export and the added Import make
            ' four.
            Assert.Equal(4, grid.DataView.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeViewParametersSelectEmployees()
        Dim driver As Integer = AddPosition("Driver")
        Dim packer As Integer = AddPosition("Packer")
        Db.Execute("INSERT INTO ""Employee"" (""EmployeeFirstName"", ""EmployeeLastName"", ""EmployeePositionID"", ""EmployeeInactive"", ""EmployeeMaster"") VALUES " &
            "('Ann', 'Smith', @p0, false, false), ('Anna', 'Jones', @p1, false, true), ('Bob', 'Smithers', @p0, true, false), ('Carl', 'Brown', @p1, false, false)", driver, packer)
        Dim wrapper As New SelveDor.Components.EmployeeViewUserDataGrid
        Using Ui.Show(wrapper)
            ' Bob is inactive and Anna is a master, and the default load shows neither. Ann's
            ' position is Driver.
            Assert.Equal(New Object() {"Ann", "Carl"}, Ui.Column(wrapper.DataView, "EmployeeFirstName"))
            Assert.Equal("Driver", wrapper.DataView(0)("EmployeePosition"))
            wrapper.ParameterstrFirstName = "an"
            ' an matches both Ann and Anna whatever the case, and the master flag narrows that to
            ' Anna.
            wrapper.ParameterblnMaster = True
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"Anna"}, Ui.Column(wrapper.DataView, "EmployeeFirstName"))
            wrapper.ParameterstrFirstName = ""
            wrapper.ParameterblnMaster = False
            wrapper.ParameterstrLastName = "smith"
            ' smith matches Smith and Smithers. With the inactive flag only Bob, the inactive one,
            ' is left.
            wrapper.ParameterblnInactive = True
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"Bob"}, Ui.Column(wrapper.DataView, "EmployeeFirstName"))
            wrapper.ParameterstrLastName = ""
            wrapper.ParameterblnInactive = False
            ' PACK matches Packer whatever the case. Anna and Carl are packers, and Anna is a
            ' master and left out, leaving Carl.
            wrapper.ParameterstrEmployeePosition = "PACK"
            wrapper.DataGrid.Fill()
            Assert.Equal(New Object() {"Carl"}, Ui.Column(wrapper.DataView, "EmployeeFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub GroupEditIsSavedThroughTheGridsAdapter()
        Dim id As Integer = CInt(Db.Execute("INSERT INTO ""Group"" (""GroupName"", ""GroupActive"") VALUES ('Retail', true) RETURNING ""GroupID"""))
        Dim wrapper As New SelveDor.Components.GroupUserDataGrid
        Using Ui.Show(wrapper)
            wrapper.DataView(0)("GroupName") = "Wholesale"
            wrapper.DataView(0)("GroupActive") = False
            wrapper.DataView(0).EndEdit()
            Dim added As DataRowView = wrapper.DataView.AddNew()
            added("GroupName") = "Export"
            added.EndEdit()
            ' Update is expected to write both the edited row and the added one through the grid's
            ' own adapter, as the two queries after the Using block check.
            wrapper.DataGrid.DataAdapter.Update(wrapper.DataGrid.DataSet)
        End Using
        Assert.Equal("Wholesale", Db.Execute("SELECT ""GroupName"" FROM ""Group"" WHERE ""GroupID"" = @p0 AND NOT ""GroupActive""", id))
        Assert.Equal(1L, Db.Execute("SELECT count(*) FROM ""Group"" WHERE ""GroupName"" = 'Export'"))
    End Sub

    <Fact>
    Public Sub AMissingFillMethodOrDatabaseEndsInTheGridsMessage()
        AddPosition("Driver")
        Dim grid As New QuietEmployeePositionGrid With {.FillMethod = "FillByName"}
        grid.Fill()
        Assert.Equal("The data adapter has no method for 'FillByName'.", Assert.Single(grid.Messages))
        ' The provider is shared, so it is saved here and restored in Finally, even when an
        ' assertion fails.
        Dim provider As SMS.IDataAdapterFactory = SMS.DataAdapterFactory.Provider
        ' Port 1 in the otherwise unchanged connection string makes the connection fail, so the
        ' next Fill ends in a data error.
        SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory(New Npgsql.NpgsqlConnectionStringBuilder(Db.ConnectionString) With {.Port = 1}.ConnectionString)
        Try
            grid.FillMethod = "Fill"
            grid.Fill()
            ' The second message, after the missing-method one, is the data error, and no rows are
            ' shown after it.
            Assert.StartsWith("Data error:", grid.Messages(1))
            Assert.Equal(0, grid.DataView.Count)
        Finally
            SMS.DataAdapterFactory.Provider = provider
        End Try
    End Sub
End Class
