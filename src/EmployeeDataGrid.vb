' Shows the Employee table of an EmployeeDataSet in a mostly editable grid, loaded by one of three
' fill methods and, when paging is on, a page at a time as the user scrolls. The constructor gets
' an adapter from DataAdapterFactory, binds a DataView over the table, publishes the fill method
' names and hooks the vertical scroll bar. InitLayout then, outside the designer, builds column
' styles and calls myLoadData. Fill and ReFill call the adapter's Fill or FillPage directly when
' FillMethod is "Fill", and otherwise look up the matching adapter method by name through
' reflection and hand it to InvokeFillByMethod.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports SMS
Imports Deklarit.Components

Public Class EmployeeDataGrid
    Inherits DeklaritDataGrid

#Region "DataSet, DataAdapter, DataTable, etc. Declarations Block"

    'Declaration of DataSet and DataAdapter in its original location

    Protected dsEmployeeDataSet1 As EmployeeDataSet
    ''' <summary>
    ''' Adapter used by both fill paths; its runtime type is searched by name for the FillBy and
    ''' FillPageBy methods, and GetMethod with a name alone finds only public methods.
    ''' </summary>
    Protected daEmployeeDataAdapter1 As IEmployeeDataAdapter

    'Declaration of DataView

    Protected dv1 As DataView

    ''' <summary>
    ''' Name of the fill to run: "Fill" uses the adapter's direct calls, and any other value must
    ''' start with "FillBy", because Fill and ReFill drop its first six characters to build the
    ''' paged method name.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    ''' <summary>
    ''' Argument values for the FillBySecurityLevelID and FillByEmployeePositionID choices, settable
    ''' through their properties; both start at 0.
    ''' </summary>
    Protected m_FillBySecurityLevelIDsecurityLevelID As Integer
    Protected m_FillByEmployeePositionIDemployeePositionID As Integer
    ''' <summary>
    ''' Paging state: with m_FillByPage True rows are asked for m_PageSize at a time, and m_StartRow
    ''' is the first row of the latest page, reset by Fill and advanced by m_PageSize on each scroll
    ''' to the end.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    Protected m_StartRow As Integer = 0

#End Region

#Region "Form: Grids, Pages, DropDowns, Buttons, etc. Declarations Block"

#End Region
#Region "New Default Form Emulation Block"

    Public Sub New()
        MyBase.New()

        'Emulation of New Default Form: Posting and Locating Data Access Components Block

        If DataAdapterFactory.Provider Is Nothing Then
            ' A SimpleDataAdapterFactory is registered only when no provider exists, so one set
            ' earlier by the host is kept.
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If

        If DataAdapterFactory.Provider IsNot Nothing Then
            daEmployeeDataAdapter1 = DataAdapterFactory.GetEmployeeDataAdapter
        End If

        dsEmployeeDataSet1 = New EmployeeDataSet

        ' The view is bound to the Employee table before becoming the DataSource, so the grid
        ' shows that table from the start.
        dv1 = New DataView
        dv1.Table = dsEmployeeDataSet1.Employee
        Me.DataSource = dv1

        ' Emulation of New Default Form: Property Initialization Block


        ' Emulation of New Default Form: Grids, Pages, DropDowns, Buttons, etc. Initialization And Locating Block


        ' Emulation of New Default Form: Linkages Initialization Block


        ' Emulation of New Default Form: Details Grid Properties Initialization Block


        ' Emulation of New Default Form: Initial Defaults Block

        Me.SetGridProperties(Me.daEmployeeDataAdapter1, Me.dsEmployeeDataSet1)

        ' The list is set through the base type name, so it is shared by all DeklaritDataGrid
        ' instances and each new grid of this kind replaces it; its entries are the FillMethod
        ' values that Fill and ReFill handle.
        DeklaritDataGrid.myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Fill", "FillBySecurityLevelID", "FillByEmployeePositionID"})

        ' Emulation of New Default Form: Custom Block

        AddHandler MyBase.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged

    End Sub


#End Region

#Region "Form: Grids, Pages, DropDowns, Buttons, etc. Properties Block"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As EmployeeDataSet
        Get
            Return dsEmployeeDataSet1
        End Get
        Set(ByVal Value As EmployeeDataSet)
            dsEmployeeDataSet1 = Value
            ' A Nothing value is stored but leaves dv1 on the earlier table.
            If Value IsNot Nothing Then
                dv1.Table = Value.Employee
            End If
        End Set
    End Property
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IEmployeeDataAdapter
        Get
            Return daEmployeeDataAdapter1
        End Get
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property
    ''' <summary>
    ''' When True, fills ask for PageSize rows at a time and scrolling asks for more; when False,
    ''' Fill loads everything in one call and ReFill does nothing.
    ''' </summary>
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' Rows per page and the step for m_StartRow; with 60, pages begin at rows 0, 60 and 120.
    ''' </summary>
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property
    ''' <summary>
    ''' FillMethodsConverter lets the designer offer names from a fixed list; the chosen value
    ''' decides which adapter method Fill and ReFill call.
    ''' </summary>
    <DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' Argument for the FillBySecurityLevelID choice; this class only stores it.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillBySecurityLevelIDsecurityLevelID() As Integer
        Get
            Return Me.m_FillBySecurityLevelIDsecurityLevelID
        End Get
        Set(ByVal Value As Integer)
            Me.m_FillBySecurityLevelIDsecurityLevelID = Value
        End Set
    End Property

    ''' <summary>
    ''' Argument for the FillByEmployeePositionID choice; this class only stores it.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByEmployeePositionIDemployeePositionID() As Integer
        Get
            Return Me.m_FillByEmployeePositionIDemployeePositionID
        End Get
        Set(ByVal Value As Integer)
            Me.m_FillByEmployeePositionIDemployeePositionID = Value
        End Set
    End Property
#End Region

#Region "Form Initialization And Loading Block"

    ''' <summary>
    ''' Called when the control is added to its container; outside the designer, styles are built
    ''' first and data is loaded after, so no adapter call happens at design time.
    ''' </summary>
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()

        ' Posting and Locating Data Access Components Block

        ' Grids, Pages, DropDowns, Buttons, etc. Initialization And Locating Block

        ' Load Data Block

        If Me.DesignMode = False Then

            CreateGridTablesStyles()

            Me.myLoadData()

        End If

    End Sub

#Region "Set Data Grid Style Block"
    ''' <summary>
    ''' Adds the Employee table style only when the base CreateTableStyles flag is set.
    ''' </summary>
    Public Sub CreateGridTablesStyles()
        If MyBase.CreateTableStyles Then
            Me.SetDataGridStyle(Me)
        End If
    End Sub
#End Region

#Region "Quick FillData Block"

    ''' <summary>
    ''' Fills at start-up only when FillAtStartup is set, so a host can first set FillMethod and its
    ''' argument and then call Fill itself.
    ''' </summary>
    Public Overridable Sub myLoadData()

        If MyBase.FillAtStartup Then
            Me.Fill()
        End If

    End Sub

#End Region

#End Region

#Region "FillData Block"

    ''' <summary>
    ''' Full reload: clears the dataset, restarts paging at 0 and picks one of four paths from
    ''' FillByPage and FillMethod. Only Deklarit.Exception is caught and shown; other exceptions
    ''' reach the caller.
    ''' </summary>
    Public Overridable Sub Fill()

        Try

            If DataAdapterFactory.Provider IsNot Nothing Then
                daEmployeeDataAdapter1 = DataAdapterFactory.GetEmployeeDataAdapter
            End If

            Me.dsEmployeeDataSet1.Clear()

            m_StartRow = 0

            If Me.FillByPage Then

                If Me.FillMethod = "Fill" Then
                    daEmployeeDataAdapter1.FillPage(dsEmployeeDataSet1, 0, Me.PageSize)
                Else
                    ' The paged method name is built from the fill name:
                    ' "FillBySecurityLevelID".Substring(6) is "SecurityLevelID", giving
                    ' "FillPageBySecurityLevelID". GetMethod returns Nothing when the adapter has
                    ' no public method of that name, and that value is passed on unchanged.
                    Dim mi As MethodInfo = daEmployeeDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))
                    Me.InvokeFillByMethod(Me.FillMethod, daEmployeeDataAdapter1, Me.dsEmployeeDataSet1, mi, 0, Me.PageSize)
                End If

            Else

                If Me.FillMethod = "Fill" Then
                    daEmployeeDataAdapter1.Fill(dsEmployeeDataSet1)
                Else
                    ' The unpaged method is looked up by the fill name itself, such as
                    ' "FillByEmployeePositionID", and is called with no start row or page size.
                    Dim mi As MethodInfo = daEmployeeDataAdapter1.GetType.GetMethod(Me.FillMethod)
                    Me.InvokeFillByMethod(Me.FillMethod, daEmployeeDataAdapter1, Me.dsEmployeeDataSet1, mi)
                End If

            End If

        Catch ex As Deklarit.Exception
            Me.ShowMessage(ex.Message)
        End Try

    End Sub
#End Region

#Region "ReFill Data Block"

    ''' <summary>
    ''' Loads the page from startRow with the same method choice as Fill but without clearing the
    ''' dataset first; does nothing when FillByPage is False.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If Me.FillByPage Then
                If Me.FillMethod = "Fill" Then
                    daEmployeeDataAdapter1.FillPage(dsEmployeeDataSet1, startRow, Me.PageSize)
                Else
                    Dim mi As MethodInfo = daEmployeeDataAdapter1.GetType.GetMethod("FillPageBy" & Me.FillMethod.Substring(6))

                    InvokeFillByMethod(Me.FillMethod, daEmployeeDataAdapter1, Me.dsEmployeeDataSet1, mi, startRow, Me.PageSize)
                End If

            End If


        Catch ex As Deklarit.Exception
            Me.ShowMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Pages in more rows when the bar's visible window reaches its maximum: with Value 45,
    ''' LargeChange 15 and Maximum 60, 45 + 15 &gt;= 60 holds, so m_StartRow moves on by PageSize
    ''' and ReFill runs.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        If TypeOf sender Is VScrollBar Then
            Dim b As ScrollBar = CType(sender, ScrollBar)
            ' Read before ReFill and written back after it, so new rows do not move the user's
            ' scroll position.
            Dim grid_pos As Integer = b.Value

            If b.Value + b.LargeChange >= b.Maximum Then
                m_StartRow += m_PageSize
                ReFill(m_StartRow)
            End If
            b.Value = grid_pos
        End If

    End Sub

#End Region

#Region "Set Data Grid Style Block"

    ''' <summary>
    ''' Adds the single Employee style only while the grid has no table style.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        If Me.TableStyles.Count = 0 Then

            Me.TableStyles.Clear()

            Dim ts1 As DataGridTableStyle = Me.GetTableStyleEmployee(dataGrid1)
            Me.TableStyles.Add(ts1)
        End If

    End Sub

    ''' <summary>
    ''' Builds the Employee table style. Each MappingName must equal a column name in the table; for
    ''' example, EmployeeDomainUser keeps its column name as the mapping even though its header text
    ''' differs. EmployeePosition and SecurityLevelDescription are read-only, and every other column
    ''' is editable.
    ''' </summary>
    Private Function GetTableStyleEmployee(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim ts As New DataGridTableStyle
        ts.MappingName = "Employee"

        Dim cs As DataGridColumnStyle = Nothing

        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee First Name"
        cs.MappingName = "EmployeeFirstName"
        cs.ReadOnly = False
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Last Name"
        cs.MappingName = "EmployeeLastName"
        cs.ReadOnly = False
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Phone"
        cs.MappingName = "EmployeePhone"
        cs.ReadOnly = False
        cs.Width = 135
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Employee Position ID"
        cs.MappingName = "EmployeePositionID"
        cs.ReadOnly = False
        cs.Width = 180
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Position"
        cs.MappingName = "EmployeePosition"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Note"
        cs.MappingName = "EmployeeNote"
        cs.ReadOnly = False
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Domain Name"
        cs.MappingName = "EmployeeDomainUser"
        cs.ReadOnly = False
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Security Level ID"
        cs.MappingName = "SecurityLevelID"
        cs.ReadOnly = False
        cs.Width = 153
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Security Level Description"
        cs.MappingName = "SecurityLevelDescription"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        ' Boolean columns are drawn as checkboxes.
        cs = New DataGridBoolColumn
        cs.HeaderText = "Employee Master"
        cs.MappingName = "EmployeeMaster"
        cs.ReadOnly = False
        cs.Width = 135
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridBoolColumn
        cs.HeaderText = "Employee Inactive"
        cs.MappingName = "EmployeeInactive"
        cs.ReadOnly = False
        cs.Width = 153
        ts.GridColumnStyles.Add(cs)


        ' The grid's appearance is copied into the style because the grid draws with the style's
        ' settings once it is in use; ReadOnly copied from the grid applies on top of the
        ' per-column flags.
        ts.AlternatingBackColor = dataGrid.AlternatingBackColor
        ts.BackColor = dataGrid.BackColor
        ts.ForeColor = dataGrid.ForeColor
        ts.GridLineColor = dataGrid.GridLineColor
        ts.HeaderBackColor = dataGrid.HeaderBackColor
        ts.HeaderFont = dataGrid.HeaderFont
        ts.HeaderForeColor = dataGrid.HeaderForeColor
        ts.LinkColor = dataGrid.LinkColor
        ts.SelectionBackColor = dataGrid.SelectionBackColor
        ts.SelectionForeColor = dataGrid.SelectionForeColor
        ts.AllowSorting = dataGrid.AllowSorting
        ts.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        ts.GridLineStyle = dataGrid.GridLineStyle
        ts.ReadOnly = dataGrid.ReadOnly
        ts.RowHeadersVisible = dataGrid.RowHeadersVisible


        Return ts

    End Function

#End Region
End Class
