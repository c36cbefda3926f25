' Shows the OrdersDetails rows of an order report in a read-only grid, selected by a company ID
' and an ordered date. The constructor binds the grid to a DataView over that table and hooks the
' vertical scrollbar. At run-time layout, InitLayout builds the column style and then calls Fill
' when FillAtStartup is set. Fill clears the dataset and loads the first page or every row through
' an adapter from the shared SMS.DataAdapterFactory. Scrolling to the bottom then calls ReFill
' with the next offset.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports Deklarit.WinHelper
Imports Deklarit.Components
Imports System.Windows.Forms


Public Class OrderRptViewDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

#Region "Declarations"
    ''' <summary>
    ''' Dataset whose OrdersDetails table every fetch fills. Setting the DataSet property swaps it
    ''' and re-points dv1 at the new table.
    ''' </summary>
    Protected dsOrderRptViewDataSet1 As SMS.OrderRptViewDataSet 
    ''' <summary>
    ''' Adapter from SMS.DataAdapterFactory. Fill replaces it with a fresh one from the factory on
    ''' each call; ReFill uses the one held here.
    ''' </summary>
    Protected daOrderRptViewDataAdapter1 As SMS.IOrderRptViewDataAdapter 
    ''' <summary>
    ''' View over OrdersDetails that is the grid's DataSource, so the grid sees the table only
    ''' through this view.
    ''' </summary>
    Protected dv1 As System.Data.DataView
#End Region
#Region "Parameters"

''' <summary>
''' Starts at 0 and is passed to the adapter unchanged unless it is set through
''' ParameterintCompanyID before a fetch.
''' </summary>
Protected m_ParameterintCompanyID As Integer = 0
''' <summary>
''' Defaults to the time the control is constructed. Each fetch reads this field directly, so a new
''' value applies from the next Fill or ReFill.
''' </summary>
Protected m_ParameterdtOrderedDate As Date = Date.Now
''' <summary>
''' True means rows come one page at a time with more loaded on scrolling. False means Fill loads
''' every matching row and ReFill fetches nothing.
''' </summary>
Protected m_FillByPage As Boolean = true
''' <summary>
''' Rows asked for per fetch. It equals the DefaultValue of 60 on PageSize, so the designer does not
''' serialize it.
''' </summary>
Protected m_PageSize As Integer = 60
''' <summary>
''' Offset of the last page requested. Fill sets it to 0, and each scroll to the bottom adds
''' PageSize, for example 0, then 60, then 120.
''' </summary>
Protected m_StartRow As Integer = 0 


#End Region


''' <summary>
''' Creates the adapter, dataset and view ahead of layout, so that InitLayout can style and fill
''' them.
''' </summary>
Public Sub New()
MyBase.New()

' Provider lives on the factory type and is shared, so a default SimpleDataAdapterFactory is set
' only if no provider exists yet.
If SMS.DataAdapterFactory.Provider Is Nothing Then
SMS.DataAdapterFactory.Provider = new SMS.SimpleDataAdapterFactory()
End If
        If SMS.DataAdapterFactory.Provider IsNot Nothing Then daOrderRptViewDataAdapter1 = SMS.DataAdapterFactory.GetOrderRptViewDataAdapter()

dsOrderRptViewDataSet1 = New SMS.OrderRptViewDataSet()

dv1 = New System.Data.DataView
dv1.Table = dsOrderRptViewDataSet1.OrdersDetails
' Binding to the view rather than to the dataset means any sort or filter applied to dv1 shows in
' the grid.
Me.DataSource = dv1

SetGridProperties(daOrderRptViewDataAdapter1, dsOrderRptViewDataSet1)

' Listening to the grid's own vertical scrollbar is what makes scrolling load further pages.
AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
End Sub

<Browsable(False)> _
 <Category("Deklarit Work With ")> _
Public Overridable Property [DataSet]() As SMS.OrderRptViewDataSet
Get
Return dsOrderRptViewDataSet1
End Get
Set(ByVal value As SMS.OrderRptViewDataSet)
dsOrderRptViewDataSet1 = value
' A Nothing value clears the field, but dv1 keeps the table it had before.
If value IsNot Nothing Then dv1.Table = dsOrderRptViewDataSet1.OrdersDetails
End Set
End Property

<Browsable(False)> _
<Category("Deklarit Work With ")> _
Public Overridable ReadOnly Property [DataAdapter]() As SMS.IOrderRptViewDataAdapter
Get
Return daOrderRptViewDataAdapter1
End Get
End Property

<Browsable(False)> _
<Category("Deklarit Work With ")> _
Public Overridable ReadOnly Property [DataView]() As DataView
Get
Return dv1
End Get
End Property

''' <summary>
''' DefaultValue only guides designer serialization; the runtime default comes from the field
''' initializer.
''' </summary>
<DefaultValue(True)> _
Public Overridable Property [FillByPage]() As Boolean
Get
Return m_FillByPage
End Get
Set(ByVal value As Boolean)
m_FillByPage = value
End Set
End Property

<DefaultValue(60)> _
Public Overridable Property [PageSize]() As Integer
Get
Return m_PageSize
End Get
Set(ByVal value As Integer)
m_PageSize = Value
End Set
End Property

''' <summary>
''' Listed under the data provider parameters in the property grid. It is read at each Fill and
''' ReFill, not stored in the adapter.
''' </summary>
<Category("DeKlarit Data Provider Parameters")> _
Public Overridable Property [ParameterintCompanyID]() As Integer
Get
Return m_ParameterintCompanyID
End Get
Set(ByVal Value As Integer)
m_ParameterintCompanyID = Value
End Set
End Property

<Category("DeKlarit Data Provider Parameters")> _
Public Overridable Property [ParameterdtOrderedDate]() As Date
Get
Return m_ParameterdtOrderedDate
End Get
Set(ByVal Value As Date)
m_ParameterdtOrderedDate = Value
End Set
End Property

''' <summary>
''' Design mode is skipped so the designer does not build styles or query data. Styles come first,
''' so the loaded rows already display with them.
''' </summary>
Protected Overrides Sub InitLayout()
MyBase.InitLayout()
If Not Me.DesignMode  Then
Me.CreateGridTablesStyles()
Me.myLoadData()
End If
End Sub

''' <summary>
''' Acts only when the base-class flag CreateTableStyles is True. Otherwise the grid keeps its
''' existing styles, or generates its own columns if it has none.
''' </summary>
Public Sub CreateGridTablesStyles()
If CreateTableStyles Then
SetDataGridStyle(Me)
End If
End Sub

''' <summary>
''' The first load happens only when FillAtStartup is True. The method is Overridable, so a subclass
''' can change or skip it.
''' </summary>
Public Overridable Sub myLoadData()
If FillAtStartup Then
Fill()
End If
End Sub

 ''' <summary>
 ''' Reloads from scratch: the dataset is cleared and the offset goes back to 0, so paging by scroll
 ''' restarts after the first page.
 ''' </summary>
 Public Overridable sub Fill() 
        Try

' Taking the adapter again here picks up a provider installed after construction.
If SMS.DataAdapterFactory.Provider IsNot Nothing Then daOrderRptViewDataAdapter1 = SMS.DataAdapterFactory.GetOrderRptViewDataAdapter()
            dsOrderRptViewDataSet1.Clear
m_StartRow = 0
If FillByPage Then				
	' Asks for PageSize rows from row 0 using the current company ID and ordered date.
	daOrderRptViewDataAdapter1.FillPage(dsOrderRptViewDataSet1, m_ParameterintCompanyID, m_ParameterdtOrderedDate, 0, Me.PageSize)
Else				
	daOrderRptViewDataAdapter1.Fill(dsOrderRptViewDataSet1, m_ParameterintCompanyID, m_ParameterdtOrderedDate)
End If
                       
            Catch Ex As Deklarit.Exception
                ' Only Deklarit.Exception is caught and reported through ShowMessage; other
                ' exceptions propagate. A failure after Clear leaves the grid empty.
                ShowMessage(Ex.Message)
        End Try
 End Sub

 ''' <summary>
 ''' Fetches PageSize rows starting at startRow into the existing dataset without clearing it. It
 ''' has no effect when FillByPage is False.
 ''' </summary>
 Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try

If FillByPage Then				
	daOrderRptViewDataAdapter1.FillPage(dsOrderRptViewDataSet1, m_ParameterintCompanyID, m_ParameterdtOrderedDate, startRow, Me.PageSize)
End If
        Catch Ex As Deklarit.Exception
            ShowMessage(Ex.Message)
        End Try
 End Sub


''' <summary>
''' Runs on every change of the grid's vertical scrollbar. It requests the next page only when the
''' view reaches the end of the scroll range.
''' </summary>
Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
' Subclasses of VScrollBar pass too, as Mono's grid uses one.
If TypeOf sender Is System.Windows.Forms.VScrollBar Then
Dim scroll As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)
Dim tmp As Integer = scroll.Value
' The end is reached when Value + LargeChange is not below Maximum. For example, Value 50,
' LargeChange 10 and Maximum 60 give 60, which is not below 60, so the offset moves by PageSize
' and ReFill runs.
If (Not scroll.Value + scroll.LargeChange < scroll.Maximum) Then
	m_StartRow = m_StartRow + m_PageSize
	ReFill(m_StartRow)
End If
' Writing the saved value back keeps the user's scroll position after ReFill has changed the rows.
scroll.Value = tmp
End If

End Sub

''' <summary>
''' Builds a style only when TableStyles is empty, so an existing style, whether designed or from an
''' earlier call, is kept and never added twice.
''' </summary>
Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
If TableStyles.Count = 0 Then
TableStyles.Clear()
Dim ts1 As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)
TableStyles.Add(ts1)

End If
End Sub

''' <summary>
''' Returns one style with a fixed, read-only column per field. MappingName must be the DataTable
''' name OrdersDetails, and each column MappingName must match a column name, or the grid ignores
''' that style or column.
''' </summary>
Private Function GetTableStyleOrdersDetails(ByVal dataGrid As DataGrid) As DataGridTableStyle
Dim tableStyle As DataGridTableStyle = new DataGridTableStyle()
        tableStyle.MappingName = "OrdersDetails"
Dim columnStyle As DataGridColumnStyle = Nothing

        ' ID columns are right-aligned; text columns without an Alignment setting stay
        ' left-aligned.
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
columnStyle.HeaderText = "Order ID" 
columnStyle.MappingName = "OrderID" 
columnStyle.ReadOnly = True 
columnStyle.Width = 72 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
columnStyle.HeaderText = "Employee ID" 
columnStyle.MappingName = "EmployeeID" 
columnStyle.ReadOnly = True 
columnStyle.Width = 99 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
columnStyle.HeaderText = "Company ID" 
columnStyle.MappingName = "CompanyID" 
columnStyle.ReadOnly = True 
columnStyle.Width = 90 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Company Name" 
columnStyle.MappingName = "CompanyName" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Order No" 
columnStyle.MappingName = "OrderNo" 
columnStyle.ReadOnly = True 
columnStyle.Width = 90 
tableStyle.GridColumnStyles.Add(columnStyle)
         
        ' Date fields use a date-time picker column with the custom format d/MM/yyyy h:mm tt. That
        ' gives the day without a leading zero, a two-digit month, a four-digit year, and 12-hour
        ' time with AM or PM.
        Dim DataGridDateTimePickerOrderedDate As DataGridDateTimePickerColumn  = New DataGridDateTimePickerColumn()
        DataGridDateTimePickerOrderedDate.ShowCheckBox = true
        DataGridDateTimePickerOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        DataGridDateTimePickerOrderedDate.Picker.Format = DateTimePickerFormat.Custom
        columnStyle = DataGridDateTimePickerOrderedDate
columnStyle.HeaderText = "Ordered Date" 
columnStyle.MappingName = "OrderedDate" 
columnStyle.ReadOnly = True 
columnStyle.Width = 153 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Order Instructions" 
columnStyle.MappingName = "OrderInstructions" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Order Note" 
columnStyle.MappingName = "OrderNote" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        ' Boolean fields appear as check box columns.
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Order Half Packaged" 
columnStyle.MappingName = "OrderHalfPackaged" 
columnStyle.ReadOnly = True 
columnStyle.Width = 171 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Order Packaged" 
columnStyle.MappingName = "OrderPackaged" 
columnStyle.ReadOnly = True 
columnStyle.Width = 126 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Order Pickup" 
columnStyle.MappingName = "OrderPickup" 
columnStyle.ReadOnly = True 
columnStyle.Width = 108 
tableStyle.GridColumnStyles.Add(columnStyle)
         
        Dim DataGridDateTimePickerOrderCheckoutDate As DataGridDateTimePickerColumn  = New DataGridDateTimePickerColumn()
        DataGridDateTimePickerOrderCheckoutDate.ShowCheckBox = true
        DataGridDateTimePickerOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        DataGridDateTimePickerOrderCheckoutDate.Picker.Format = DateTimePickerFormat.Custom
        columnStyle = DataGridDateTimePickerOrderCheckoutDate
columnStyle.HeaderText = "Order Checkout Date" 
columnStyle.MappingName = "OrderCheckoutDate" 
columnStyle.ReadOnly = True 
columnStyle.Width = 171 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Order Inactive" 
columnStyle.MappingName = "OrderInactive" 
columnStyle.ReadOnly = True 
columnStyle.Width = 126 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
columnStyle.HeaderText = "Product ID" 
columnStyle.MappingName = "ProductID" 
columnStyle.ReadOnly = True 
columnStyle.Width = 90 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Product PLU Code" 
columnStyle.MappingName = "ProductPLUCode" 
columnStyle.ReadOnly = True 
columnStyle.Width = 144 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Product Description" 
columnStyle.MappingName = "ProductDescription" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Product Type" 
columnStyle.MappingName = "ProductType" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Product Packaging" 
columnStyle.MappingName = "ProductPackaging" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        ' Check box column for the ProductPick field, placed between the product text columns and
        ' the order item columns.
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Product Pick" 
columnStyle.MappingName = "ProductPick" 
columnStyle.ReadOnly = True 
columnStyle.Width = 108 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Order Item Type" 
columnStyle.MappingName = "OrderItemType" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
' Option Strict Off lets the column style be assigned to a text box column variable without a
' cast, so its Format can be set.
Dim textColumn As DataGridTextBoxColumn = columnStyle
' F2 gives fixed-point text with two decimals: 3.5 shows as 3.50 and 12 as 12.00.
textColumn.Format = "F2"
columnStyle.HeaderText = "Item Unit Price" 
columnStyle.MappingName = "ItemUnitPrice" 
columnStyle.ReadOnly = True 
columnStyle.Width = 135 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
textColumn = columnStyle
textColumn.Format = "F2"
columnStyle.HeaderText = "Item Quantity" 
columnStyle.MappingName = "ItemQuantity" 
columnStyle.ReadOnly = True 
columnStyle.Width = 117 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
textColumn = columnStyle
textColumn.Format = "F2"
columnStyle.HeaderText = "Item Total Price" 
columnStyle.MappingName = "ItemTotalPrice" 
columnStyle.ReadOnly = True 
columnStyle.Width = 144 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
textColumn = columnStyle
textColumn.Format = "F2"
columnStyle.HeaderText = "Order Item Weight" 
columnStyle.MappingName = "OrderItemWeight" 
columnStyle.ReadOnly = True 
columnStyle.Width = 153 
tableStyle.GridColumnStyles.Add(columnStyle)
        ' Last column: a check box for OrderItemWeightBased, after the numeric weight column.
        columnStyle = new DataGridBoolColumn()
        
columnStyle.HeaderText = "Order Item Weight Based" 
columnStyle.MappingName = "OrderItemWeightBased" 
columnStyle.ReadOnly = True 
columnStyle.Width = 207 
tableStyle.GridColumnStyles.Add(columnStyle)
' A table style has its own colors and flags, so the grid's values are copied in, and the style
' matches the grid's look and its sorting, header and read-only settings.
tableStyle.AlternatingBackColor = DataGrid.AlternatingBackColor
tableStyle.BackColor = DataGrid.BackColor
tableStyle.ForeColor = DataGrid.ForeColor
tableStyle.GridLineColor = DataGrid.GridLineColor
tableStyle.HeaderBackColor = DataGrid.HeaderBackColor
tableStyle.HeaderFont = DataGrid.HeaderFont
tableStyle.HeaderForeColor = DataGrid.HeaderForeColor
tableStyle.LinkColor = DataGrid.LinkColor
tableStyle.SelectionBackColor = DataGrid.SelectionBackColor
tableStyle.SelectionForeColor = DataGrid.SelectionForeColor
tableStyle.AllowSorting = DataGrid.AllowSorting
tableStyle.ColumnHeadersVisible = DataGrid.ColumnHeadersVisible
tableStyle.GridLineStyle = DataGrid.GridLineStyle
tableStyle.ReadOnly = DataGrid.ReadOnly
tableStyle.RowHeadersVisible = DataGrid.RowHeadersVisible
        
Return tableStyle
End Function

End Class
