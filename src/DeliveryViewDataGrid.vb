' Shows the DeliveryDetails table of a DeliveryViewDataSet in a grid whose columns are all
' read-only, and loads its rows a page at a time as the user scrolls. The constructor gets an
' adapter from DataAdapterFactory, binds a DataView over the table and hooks the vertical scroll
' bar. InitLayout then, outside the designer, builds the column styles and calls myLoadData, which
' calls Fill when FillAtStartup is set. Fill clears the dataset and loads the first page, or all
' rows when FillByPage is off. Each time the scroll bar nears its end, VertScrollBar_ValueChanged
' moves m_StartRow on by PageSize and ReFill loads the page starting there.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports SMS
Imports Deklarit.Components
Imports Deklarit.WinHelper

Public Class DeliveryViewDataGrid
    Inherits DeklaritDataGrid

#Region "DataSet, DataAdapter, DataTable, etc. Declarations Block"

    'Declaration of DataSet and DataAdapter in its original location

    Protected dsDeliveryViewDataSet1 As DeliveryViewDataSet
    ''' <summary>
    ''' Adapter used by Fill and ReFill to load dsDeliveryViewDataSet1; Fill fetches it again from
    ''' DataAdapterFactory on each call, so it follows a provider registered after construction.
    ''' </summary>
    Protected daDeliveryViewDataAdapter1 As IDeliveryViewDataAdapter

    'Declaration of DataView

    Protected dv1 As DataView

    ''' <summary>
    ''' Paging state: when m_FillByPage is True, rows are asked for m_PageSize at a time, and
    ''' m_StartRow is the first row of the latest page asked for, reset to 0 by Fill and advanced by
    ''' m_PageSize on each scroll to the end.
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
            ' A default SimpleDataAdapterFactory is registered only when no provider exists yet,
            ' so a provider the host set before the first grid was built is kept; the provider
            ' lives on DataAdapterFactory itself, so later callers get this one too.
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If

        If DataAdapterFactory.Provider IsNot Nothing Then
            daDeliveryViewDataAdapter1 = DataAdapterFactory.GetDeliveryViewDataAdapter
        End If

        dsDeliveryViewDataSet1 = New DeliveryViewDataSet

        ' dv1 is the grid's DataSource rather than the dataset, so sorting or filtering set on
        ' this view shows in the grid; it is pointed at DeliveryDetails before being bound, so the
        ' grid shows that table from the start.
        dv1 = New DataView
        dv1.Table = dsDeliveryViewDataSet1.DeliveryDetails
        Me.DataSource = dv1

        ' Emulation of New Default Form: Property Initialization Block


        ' Emulation of New Default Form: Grids, Pages, DropDowns, Buttons, etc. Initialization And Locating Block


        ' Emulation of New Default Form: Linkages Initialization Block


        ' Emulation of New Default Form: Details Grid Properties Initialization Block


        ' Emulation of New Default Form: Initial Defaults Block

        Me.SetGridProperties(Me.daDeliveryViewDataAdapter1, Me.dsDeliveryViewDataSet1)

        ' Emulation of New Default Form: Custom Block

        AddHandler MyBase.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged

    End Sub


#End Region

#Region "Form: Grids, Pages, DropDowns, Buttons, etc. Properties Block"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As DeliveryViewDataSet
        Get
            Return dsDeliveryViewDataSet1
        End Get
        Set(ByVal Value As DeliveryViewDataSet)
            dsDeliveryViewDataSet1 = Value
            ' A Nothing value is stored but leaves dv1 on the earlier table, so the grid keeps
            ' showing the previous rows.
            If Value IsNot Nothing Then dv1.Table = dsDeliveryViewDataSet1.DeliveryDetails
        End Set
    End Property
    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IDeliveryViewDataAdapter
        Get
            Return daDeliveryViewDataAdapter1
        End Get
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property
    ''' <summary>
    ''' When True, Fill loads only the first PageSize rows and scrolling loads more; when False,
    ''' Fill loads every row in one call and ReFill does nothing.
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
    ''' Rows asked for per FillPage call and the step by which m_StartRow advances; with 60, pages
    ''' start at rows 0, 60, 120 and so on.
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
#End Region

#Region "Form Initialization And Loading Block"

    ''' <summary>
    ''' Called when the control is added to its container; styles are built before data is loaded,
    ''' and both steps are skipped in the designer so no adapter is called at design time.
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
    ''' Adds the DeliveryDetails table style only when the base class's CreateTableStyles flag is
    ''' set; otherwise the grid keeps the styles or default columns it already has.
    ''' </summary>
    Public Sub CreateGridTablesStyles()
        If MyBase.CreateTableStyles Then
            Me.SetDataGridStyle(Me)
        End If
    End Sub
#End Region

#Region "Quick FillData Block"

    ''' <summary>
    ''' Start-up load: fills only when FillAtStartup is set, so a host can leave the grid empty and
    ''' call Fill itself later.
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
    ''' Full reload: empties every table of the dataset, restarts paging at row 0 and loads either
    ''' the first page or all rows. Only Deklarit.Exception is caught and shown through ShowMessage;
    ''' any other exception reaches the caller.
    ''' </summary>
    Public Overridable Sub Fill()
        Try

            If DataAdapterFactory.Provider IsNot Nothing Then
                daDeliveryViewDataAdapter1 = DataAdapterFactory.GetDeliveryViewDataAdapter
            End If

            ' Clearing first means the grid shows only the newly fetched rows, not rows left from
            ' an earlier fill.
            Me.dsDeliveryViewDataSet1.Clear()

            ' Resetting the start row keeps the scroll-driven pages that follow in step with the
            ' page just loaded.
            m_StartRow = 0

            If Me.FillByPage Then
                daDeliveryViewDataAdapter1.FillPage(dsDeliveryViewDataSet1, 0, Me.PageSize)
            Else
                daDeliveryViewDataAdapter1.Fill(dsDeliveryViewDataSet1)
            End If


        Catch ex As Deklarit.Exception
            Me.ShowMessage(ex.Message)
        End Try

    End Sub
#End Region

#Region "ReFill Data Block"

    ''' <summary>
    ''' Loads the page that begins at startRow without clearing the dataset first, unlike Fill; with
    ''' PageSize 60 and startRow 120 it asks for 60 rows from row 120. It does nothing when
    ''' FillByPage is False, and like Fill it shows only Deklarit.Exception messages.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If Me.FillByPage Then
                daDeliveryViewDataAdapter1.FillPage(dsDeliveryViewDataSet1, startRow, Me.PageSize)
            End If


        Catch ex As Deklarit.Exception
            Me.ShowMessage(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Pages in more rows when the visible window reaches the end of the bar. With Value 40,
    ''' LargeChange 20 and Maximum 60, 40 + 20 &gt;= 60 holds, so m_StartRow goes from 0 to 60 and
    ''' ReFill(60) fetches the next page; at Value 30 nothing loads.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Any VScrollBar sender is handled, a subclass of it too (Mono's grid uses one).
        If TypeOf sender Is VScrollBar Then
            Dim b As ScrollBar = CType(sender, ScrollBar)
            ' The position is read before ReFill and written back afterwards, so loading new rows,
            ' which can change the bar's range, does not move the user's place.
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
    ''' Installs the single table style only while the grid has none, so a second call does not add
    ''' a duplicate.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        If Me.TableStyles.Count = 0 Then

            Me.TableStyles.Clear()

            Dim ts1 As DataGridTableStyle = Me.GetTableStyleDeliveryDetails(dataGrid1)
            Me.TableStyles.Add(ts1)
        End If

    End Sub

    ''' <summary>
    ''' Builds the style for the DeliveryDetails table: the style's MappingName and each column's
    ''' MappingName must equal the table and column names in the dataset, or the grid does not apply
    ''' them. Every column is read-only, numeric IDs are right-aligned and widths are fixed in
    ''' pixels.
    ''' </summary>
    Private Function GetTableStyleDeliveryDetails(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim ts As New DataGridTableStyle
        ts.MappingName = "DeliveryDetails"

        Dim cs As DataGridColumnStyle = Nothing

        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Delivery ID"
        cs.MappingName = "DeliveryID"
        cs.ReadOnly = True
        cs.Width = 99
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Vehicle ID"
        cs.MappingName = "VehicleID"
        cs.ReadOnly = True
        cs.Width = 90
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Car Plate"
        cs.MappingName = "CarPlate"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Employee ID"
        cs.MappingName = "EmployeeID"
        cs.ReadOnly = True
        cs.Width = 99
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee First Name"
        cs.MappingName = "EmployeeFirstName"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Employee Last Name"
        cs.MappingName = "EmployeeLastName"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        ' The column is cast back to its own type to reach ShowCheckBox and Picker, which the base
        ' DataGridColumnStyle lacks; Short format shows the date without the time.
        cs = New DataGridDateTimePickerColumn
        DirectCast(cs, DataGridDateTimePickerColumn).ShowCheckBox = True
        DirectCast(cs, DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Short
        cs.HeaderText = "Delivery Date"
        cs.MappingName = "DeliveryDate"
        cs.ReadOnly = True
        cs.Width = 117
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Order ID"
        cs.MappingName = "OrderID"
        cs.ReadOnly = True
        cs.Width = 72
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Order No"
        cs.MappingName = "OrderNo"
        cs.ReadOnly = True
        cs.Width = 90
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Company ID"
        cs.MappingName = "CompanyID"
        cs.ReadOnly = True
        cs.Width = 90
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Company Name"
        cs.MappingName = "CompanyName"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Company Address"
        cs.MappingName = "CompanyAddress"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Suburb ID"
        cs.MappingName = "SuburbID"
        cs.ReadOnly = True
        cs.Width = 81
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Suburb Name"
        cs.MappingName = "SuburbName"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "State ID"
        cs.MappingName = "StateID"
        cs.ReadOnly = True
        cs.Width = 72
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "State Name"
        cs.MappingName = "StateName"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Suburb Postcode"
        cs.MappingName = "SuburbPostcode"
        cs.ReadOnly = True
        cs.Width = 135
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        ' F2 shows two decimal places, so a weight of 12.5 appears as 12.50 and 3.456 as 3.46.
        DirectCast(cs, DataGridTextBoxColumn).Format = "F2"
        cs.HeaderText = "Order Total Weight"
        cs.MappingName = "OrderTotalWeight"
        cs.ReadOnly = True
        cs.Width = 162
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        DirectCast(cs, DataGridTextBoxColumn).Format = "F2"
        cs.HeaderText = "Order Total Cost"
        cs.MappingName = "OrderTotalCost"
        cs.ReadOnly = True
        cs.Width = 144
        ts.GridColumnStyles.Add(cs)
        ' Boolean columns are drawn as checkboxes.
        cs = New DataGridBoolColumn
        cs.HeaderText = "Order Half Packaged"
        cs.MappingName = "OrderHalfPackaged"
        cs.ReadOnly = True
        cs.Width = 171
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridBoolColumn
        cs.HeaderText = "Order Packaged"
        cs.MappingName = "OrderPackaged"
        cs.ReadOnly = True
        cs.Width = 126
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.Alignment = HorizontalAlignment.Right
        cs.HeaderText = "Delivery Priority"
        cs.MappingName = "DeliveryPriority"
        cs.ReadOnly = True
        cs.Width = 153
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridTextBoxColumn
        cs.HeaderText = "Delivery Instructions"
        cs.MappingName = "DeliveryInstructions"
        cs.ReadOnly = True
        cs.Width = 450
        ts.GridColumnStyles.Add(cs)
        cs = New DataGridBoolColumn
        cs.HeaderText = "Order Pickup"
        cs.MappingName = "OrderPickup"
        cs.ReadOnly = True
        cs.Width = 108
        ts.GridColumnStyles.Add(cs)


        ' Once a table style is in use the grid draws with the style's colours and settings, so
        ' the grid's own values are copied here to keep its configured look; ReadOnly is copied
        ' too and applies on top of each column's own flag.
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
