' A Windows Forms data grid that shows the Orders table of an OrderViewDataSet and loads it
' through an adapter taken from DataAdapterFactory. The constructor chains dataset, DataView and
' grid DataSource, then hooks the vertical scroll bar. InitLayout builds the column style and, at
' run time, may call Fill. Fill clears the dataset and loads either the first page or every
' matching row, filtered by the Parameter properties. When the user scrolls to the bottom, ReFill
' requests the next page without clearing. Setting a Parameter property only stores it; the value
' takes effect on the next Fill or ReFill.
Imports Deklarit.Components
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Deklarit.WinHelper

Imports SMS

Public Class OrderViewDataGrid
    Inherits DeklaritDataGrid


    ''' <summary>
    ''' Holds the rows loaded by Fill and ReFill; the DataSet property can replace it.
    ''' </summary>
    Protected dsOrderViewDataSet1 As OrderViewDataSet
    ''' <summary>
    ''' Adapter used for every load; Fill fetches it again from the factory, but ReFill uses
    ''' whatever Fill last stored.
    ''' </summary>
    Protected daOrderViewDataAdapter1 As IOrderViewDataAdapter
    ''' <summary>
    ''' The grid binds to this view rather than to the table, so the DataSet setter can point the
    ''' view at a new table without rebinding the grid.
    ''' </summary>
    Protected dv1 As DataView

    Public Sub New()
        MyBase.New()
        ' Installs a default factory only when none exists, so a provider configured earlier is
        ' kept and the adapter request below has a source.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daOrderViewDataAdapter1 = DataAdapterFactory.GetOrderViewDataAdapter()
        End If
        dsOrderViewDataSet1 = New OrderViewDataSet()
        dv1 = New DataView()
        ' Binds the view to the Orders table; the "Orders" MappingName in GetTableStyleOrders must
        ' match this table's name, or the grid ignores the style.
        dv1.Table = dsOrderViewDataSet1.Orders
        DataSource = dv1
        SetGridProperties(daOrderViewDataAdapter1, dsOrderViewDataSet1)
        ' Scrolling drives paging: VertScrollBar_ValueChanged loads further pages when the thumb
        ' reaches the bottom.
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As OrderViewDataSet
        Get
            Return dsOrderViewDataSet1
        End Get
        Set(ByVal Value As OrderViewDataSet)
            dsOrderViewDataSet1 = Value
            ' When Value is Nothing the field becomes Nothing, while the view keeps showing the
            ' previous table.
            If Not Value Is Nothing Then dv1.Table = dsOrderViewDataSet1.Orders
        End Set
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IOrderViewDataAdapter
        Get
            ' Returns the adapter last assigned, which Fill may have swapped since construction.
            Return daOrderViewDataAdapter1
        End Get
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property

    ''' <summary>
    ''' FillByPage chooses between FillPage and a single full Fill; these initial values match the
    ''' DefaultValue attributes below.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    ''' <summary>
    ''' PageSize is the row count of each page and also the step by which m_StartRow advances, so
    ''' the two stay in step.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    <DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Each Parameter field is passed to the adapter on every Fill and ReFill. The location ID is
    ''' declared first but passed last in those calls.
    ''' </summary>
    Protected m_ParameterintOrdersLocationID As Short = 0
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterintOrdersLocationID() As Short
        Get
            Return m_ParameterintOrdersLocationID
        End Get
        Set(ByVal Value As Short)
            m_ParameterintOrdersLocationID = Value
        End Set
    End Property

    Protected m_ParameterlngOrderID As Integer = 0
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterlngOrderID() As Integer
        Get
            Return m_ParameterlngOrderID
        End Get
        Set(ByVal Value As Integer)
            m_ParameterlngOrderID = Value
        End Set
    End Property

    Protected m_ParameterstrOrderNo As String = ""
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrOrderNo() As String
        Get
            Return m_ParameterstrOrderNo
        End Get
        Set(ByVal Value As String)
            m_ParameterstrOrderNo = Value
        End Set
    End Property

    Protected m_ParameterstrCompanyName As String = ""
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return m_ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            m_ParameterstrCompanyName = Value
        End Set
    End Property

    ''' <summary>
    ''' Both checkout-date bounds default to the moment the control is created. Each initializer
    ''' reads Date.Now separately, so the end bound may be a few ticks later than the start.
    ''' </summary>
    Protected m_ParameterdteStartCheckoutDate As Date = Date.Now
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterdteStartCheckoutDate() As Date
        Get
            Return m_ParameterdteStartCheckoutDate
        End Get
        Set(ByVal Value As Date)
            m_ParameterdteStartCheckoutDate = Value
        End Set
    End Property

    Protected m_ParameterdteEndCheckoutDate As Date = Date.Now
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterdteEndCheckoutDate() As Date
        Get
            Return m_ParameterdteEndCheckoutDate
        End Get
        Set(ByVal Value As Date)
            m_ParameterdteEndCheckoutDate = Value
        End Set
    End Property

    Protected m_ParameterblnUnpackaged As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnUnpackaged() As Boolean
        Get
            Return m_ParameterblnUnpackaged
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnUnpackaged = Value
        End Set
    End Property

    Protected m_ParameterblnHalfPackaged As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnHalfPackaged() As Boolean
        Get
            Return m_ParameterblnHalfPackaged
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnHalfPackaged = Value
        End Set
    End Property

    Protected m_ParameterblnPackaged As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnPackaged() As Boolean
        Get
            Return m_ParameterblnPackaged
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnPackaged = Value
        End Set
    End Property

    Protected m_ParameterblnOrderInactive As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnOrderInactive() As Boolean
        Get
            Return m_ParameterblnOrderInactive
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnOrderInactive = Value
        End Set
    End Property

    Protected m_ParameterblnExported As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnExported() As Boolean
        Get
            Return m_ParameterblnExported
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnExported = Value
        End Set
    End Property

    Protected m_ParameterblnReady As Boolean = False
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnReady() As Boolean
        Get
            Return m_ParameterblnReady
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnReady = Value
        End Set
    End Property

    Protected m_ParameterintTruckRun As Short = 0
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterintTruckRun() As Short
        Get
            Return m_ParameterintTruckRun
        End Get
        Set(ByVal Value As Short)
            m_ParameterintTruckRun = Value
        End Set
    End Property

    Protected m_ParameterstrInvoiceNo As String = ""
    <Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrInvoiceNo() As String
        Get
            Return m_ParameterstrInvoiceNo
        End Get
        Set(ByVal Value As String)
            m_ParameterstrInvoiceNo = Value
        End Set
    End Property


    ''' <summary>
    ''' First row of the most recently requested page. Fill resets it to 0 and each bottom-scroll
    ''' adds PageSize: with 60, the first Fill covers rows 0 to 59, and the next scroll requests
    ''' from row 60, then 120.
    ''' </summary>
    Protected m_StartRow As Integer = 0
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        ' Skipped in the designer, so opening the form at design time builds no styles and runs no
        ' query.
        If Not DesignMode Then
            ' Styles are built before loading, so the first rows show with these columns.
            CreateGridTablesStyles()
            myLoadData()
        End If
    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
        ' Only adds a style when none exists, so calling this again, or styles the caller added,
        ' are left as they are.
        If TableStyles.Count = 0 Then
            Me.TableStyles.Clear()
            Dim ts1 As DataGridTableStyle = GetTableStyleOrders(dataGrid1)
            Me.TableStyles.Add(ts1)
        End If
    End Sub

    Public Sub CreateGridTablesStyles()
        ' When CreateTableStyles is False, no style is added here and the grid uses any styles the
        ' caller added or its own generated columns.
        If Not CreateTableStyles Then Exit Sub
        SetDataGridStyle(Me)
    End Sub

    ''' <summary>
    ''' Builds one style mapped to "Orders" with one column per field, each read-only, in display
    ''' order.
    ''' </summary>
    Private Function GetTableStyleOrders(ByVal dataGrid As DataGrid) As System.Windows.Forms.DataGridTableStyle
        Dim grdTableStyleOrders As New DataGridTableStyle
        grdTableStyleOrders.MappingName = "Orders"
        Dim grdColumnStyle As DataGridColumnStyle = Nothing
        ' Every column below is set ReadOnly, so cells show data only and edits are not made
        ' through this grid.
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.Alignment = HorizontalAlignment.Right
        grdColumnStyle.HeaderText = "Order ID"
        grdColumnStyle.MappingName = "OrderID"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 72
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Employee First Name"
        grdColumnStyle.MappingName = "EmployeeFirstName"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 450
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Employee Last Name"
        grdColumnStyle.MappingName = "EmployeeLastName"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 450
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Company Name"
        grdColumnStyle.MappingName = "CompanyName"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 450
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Company Phone"
        grdColumnStyle.MappingName = "CompanyTel"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 450
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Order No"
        grdColumnStyle.MappingName = "OrderNo"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 90
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        Dim dtpColumn As DataGridDateTimePickerColumn

        dtpColumn = New DataGridDateTimePickerColumn

        ' Day without a leading zero, two-digit month, four-digit year and 12-hour time with AM/PM
        ' designator.
        dtpColumn.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        dtpColumn.Picker.Format = DateTimePickerFormat.Custom

        ' Assigned to the shared variable so the common header, mapping, read-only and width steps
        ' match the other columns.
        grdColumnStyle = dtpColumn
        grdColumnStyle.HeaderText = "Ordered Date"
        grdColumnStyle.MappingName = "OrderedDate"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 153
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.Alignment = HorizontalAlignment.Right
        ' The cast is needed because Format exists on DataGridTextBoxColumn, not on the base
        ' column type. "F2" shows two fixed decimals, so 12.5 displays as 12.50.
        CType(grdColumnStyle, DataGridTextBoxColumn).Format = "F2"
        grdColumnStyle.HeaderText = "Order Total Weight"
        grdColumnStyle.MappingName = "OrderTotalWeight"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 162
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.Alignment = HorizontalAlignment.Right
        CType(grdColumnStyle, DataGridTextBoxColumn).Format = "F2"
        grdColumnStyle.HeaderText = "Order Total Cost"
        grdColumnStyle.MappingName = "OrderTotalCost"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 144
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        ' Boolean fields use check-box columns.
        grdColumnStyle = New DataGridBoolColumn
        grdColumnStyle.HeaderText = "Order Packaged"
        grdColumnStyle.MappingName = "OrderPackaged"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 126
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridBoolColumn
        grdColumnStyle.HeaderText = "Order Half Packaged"
        grdColumnStyle.MappingName = "OrderHalfPackaged"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 171
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)

        dtpColumn = New DataGridDateTimePickerColumn

        dtpColumn.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        dtpColumn.Picker.Format = DateTimePickerFormat.Custom

        grdColumnStyle = dtpColumn
        grdColumnStyle.HeaderText = "Order Checkout Date"
        grdColumnStyle.MappingName = "OrderCheckoutDate"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 171
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.Alignment = HorizontalAlignment.Right
        grdColumnStyle.HeaderText = "Company Truck Run No"
        grdColumnStyle.MappingName = "CompanyTruckRunNo"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 180
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridBoolColumn
        grdColumnStyle.HeaderText = "Order Inactive"
        grdColumnStyle.MappingName = "OrderInactive"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 126
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridBoolColumn
        grdColumnStyle.HeaderText = "Order Ready"
        grdColumnStyle.MappingName = "OrderReady"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 99
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridBoolColumn
        grdColumnStyle.HeaderText = "Order Exported"
        grdColumnStyle.MappingName = "OrderExported"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 126
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        grdColumnStyle = New DataGridTextBoxColumn
        grdColumnStyle.HeaderText = "Order Account ID"
        grdColumnStyle.MappingName = "OrderAccountID"
        grdColumnStyle.ReadOnly = True
        grdColumnStyle.Width = 450
        grdTableStyleOrders.GridColumnStyles.Add(grdColumnStyle)
        ' Appearance values are copied from the grid when the style is built; changes to the grid
        ' after this point do not carry into the style.
        grdTableStyleOrders.AlternatingBackColor = dataGrid.AlternatingBackColor
        grdTableStyleOrders.BackColor = dataGrid.BackColor
        grdTableStyleOrders.ForeColor = dataGrid.ForeColor
        grdTableStyleOrders.GridLineColor = dataGrid.GridLineColor
        grdTableStyleOrders.HeaderBackColor = dataGrid.HeaderBackColor
        grdTableStyleOrders.HeaderFont = dataGrid.HeaderFont
        grdTableStyleOrders.HeaderForeColor = dataGrid.HeaderForeColor
        grdTableStyleOrders.LinkColor = dataGrid.LinkColor
        grdTableStyleOrders.SelectionBackColor = dataGrid.SelectionBackColor
        grdTableStyleOrders.SelectionForeColor = dataGrid.SelectionForeColor
        grdTableStyleOrders.AllowSorting = dataGrid.AllowSorting
        grdTableStyleOrders.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        grdTableStyleOrders.GridLineStyle = dataGrid.GridLineStyle
        ' The style's read-only flag follows the grid as well, on top of each column's own
        ' ReadOnly setting.
        grdTableStyleOrders.ReadOnly = dataGrid.ReadOnly
        grdTableStyleOrders.RowHeadersVisible = dataGrid.RowHeadersVisible




        Return grdTableStyleOrders

    End Function

    Public Overridable Sub myLoadData()
        ' Loads only when the base grid's FillAtStartup is set; otherwise the caller must call
        ' Fill.
        If FillAtStartup Then
            Fill()
        End If
    End Sub

    Public Overridable Sub Fill()
        Try
            ' The adapter is fetched again on each Fill, so a provider changed after construction
            ' is used from the next Fill on.
            If Not DataAdapterFactory.Provider Is Nothing Then
                daOrderViewDataAdapter1 = DataAdapterFactory.GetOrderViewDataAdapter()
            End If
            ' A new query starts from an empty dataset and from row 0, so the paging offset
            ' matches the fresh first page.
            dsOrderViewDataSet1.Clear()
            m_StartRow = 0
            If FillByPage Then
                ' The first page starts at row 0 and asks for PageSize rows; later pages come
                ' through ReFill.
                daOrderViewDataAdapter1.FillPage(dsOrderViewDataSet1, m_ParameterlngOrderID, m_ParameterstrOrderNo, m_ParameterstrCompanyName, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate, m_ParameterblnUnpackaged, m_ParameterblnHalfPackaged, m_ParameterblnPackaged, m_ParameterblnOrderInactive, m_ParameterblnExported, m_ParameterblnReady, m_ParameterintTruckRun, m_ParameterstrInvoiceNo, m_ParameterintOrdersLocationID, 0, PageSize)
            Else
                ' A full load ignores PageSize. Because ReFill does nothing when FillByPage is
                ' False, scrolling then loads no more rows.
                daOrderViewDataAdapter1.Fill(dsOrderViewDataSet1, m_ParameterlngOrderID, m_ParameterstrOrderNo, m_ParameterstrCompanyName, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate, m_ParameterblnUnpackaged, m_ParameterblnHalfPackaged, m_ParameterblnPackaged, m_ParameterblnOrderInactive, m_ParameterblnExported, m_ParameterblnReady, m_ParameterintTruckRun, m_ParameterstrInvoiceNo, m_ParameterintOrdersLocationID)
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is caught and shown through ShowMessage; other exceptions
            ' reach the caller. The dataset was already cleared, so a failed load leaves the grid
            ' empty.
            ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requests the page starting at startRow without clearing the dataset or changing m_StartRow;
    ''' it does nothing when FillByPage is False.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try
            If FillByPage Then
                daOrderViewDataAdapter1.FillPage(dsOrderViewDataSet1, m_ParameterlngOrderID, m_ParameterstrOrderNo, m_ParameterstrCompanyName, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate, m_ParameterblnUnpackaged, m_ParameterblnHalfPackaged, m_ParameterblnPackaged, m_ParameterblnOrderInactive, m_ParameterblnExported, m_ParameterblnReady, m_ParameterintTruckRun, m_ParameterstrInvoiceNo, m_ParameterintOrdersLocationID, startRow, PageSize)
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Any VScrollBar passes this check, a subclass of it too (Mono's grid uses one).
        If Not TypeOf sender Is System.Windows.Forms.VScrollBar Then Exit Sub
        Dim myScrollBar As System.Windows.Forms.ScrollBar = sender
        ' Kept so the thumb position can be put back after loading changes the row count.
        Dim savedPosition As Integer = myScrollBar.Value
        ' True when the thumb touches the bottom, that is when Value + LargeChange >= Maximum.
        ' With Maximum 100 and LargeChange 20, Value 80 gives 100 and loads a page, while Value 79
        ' gives 99 and does nothing.
        If Not myScrollBar.Value + myScrollBar.LargeChange < myScrollBar.Maximum Then
            ' The offset moves before the request, so each bottom-reaching change asks for the
            ' page after the last one requested.
            m_StartRow += m_PageSize
            ReFill(m_StartRow)
        End If
        ' Putting the thumb back keeps the user's place after the row count grows. If the value
        ' differs, setting it raises ValueChanged again and this check runs once more.
        myScrollBar.Value = savedPosition
    End Sub
End Class
