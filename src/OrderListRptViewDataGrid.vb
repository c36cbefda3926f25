' Shows the OrdersDetails rows of an order list report in a read-only grid, limited by a start and
' an end order date. The constructor binds the grid to a DataView over that table and hooks the
' vertical scrollbar. At run-time layout, InitLayout builds the column style and then calls Fill
' if FillAtStartup is set. Fill clears the dataset and loads either the first page or every row
' through an adapter from the shared SMS.DataAdapterFactory. Scrolling to the bottom then calls
' ReFill with the next page offset.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports Deklarit.WinHelper
Imports Deklarit.Components
Imports System.Windows.Forms


Public Class OrderListRptViewDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

#Region "Declarations"
    ''' <summary>
    ''' Dataset whose OrdersDetails table every fetch writes into. Replacing it through the DataSet
    ''' property also re-points dv1.
    ''' </summary>
    Protected dsOrderListRptViewDataSet1 As SMS.OrderListRptViewDataSet 
    ''' <summary>
    ''' Adapter taken from SMS.DataAdapterFactory. Fill fetches a fresh one from the factory on each
    ''' call, while ReFill reuses whatever is held here.
    ''' </summary>
    Protected daOrderListRptViewDataAdapter1 As SMS.IOrderListRptViewDataAdapter 
    ''' <summary>
    ''' View over OrdersDetails that serves as the grid's DataSource, so the grid shows the table
    ''' through this view.
    ''' </summary>
    Protected dv1 As System.Data.DataView
#End Region
#Region "Parameters"

''' <summary>
''' Both dates start as the time of construction unless they are set through their properties. Each
''' fetch reads the fields directly, so a change takes effect on the next Fill or ReFill.
''' </summary>
Protected m_ParameterdtStartOrderDate As Date = Date.Now
Protected m_ParameterdtEndOrderDate As Date = Date.Now
''' <summary>
''' When True, rows arrive one page at a time and scrolling loads more. When False, Fill loads every
''' matching row and ReFill fetches nothing.
''' </summary>
Protected m_FillByPage As Boolean = true
''' <summary>
''' Rows asked for per fetch. The value 60 matches the DefaultValue attribute on PageSize, so the
''' designer treats it as unchanged.
''' </summary>
Protected m_PageSize As Integer = 60
''' <summary>
''' Offset of the last page requested. Fill resets it to 0, and each scroll to the bottom adds
''' PageSize, so with 60 it runs 0, 60, 120.
''' </summary>
Protected m_StartRow As Integer = 0 


#End Region


''' <summary>
''' Sets up the adapter, dataset and view before layout, so InitLayout can style and fill them.
''' </summary>
Public Sub New()
MyBase.New()

' Provider is shared through the factory type, so a default SimpleDataAdapterFactory is installed
' only when no provider has been set yet.
If SMS.DataAdapterFactory.Provider Is Nothing Then
SMS.DataAdapterFactory.Provider = new SMS.SimpleDataAdapterFactory()
End If
        If SMS.DataAdapterFactory.Provider IsNot Nothing Then daOrderListRptViewDataAdapter1 = SMS.DataAdapterFactory.GetOrderListRptViewDataAdapter()

dsOrderListRptViewDataSet1 = New SMS.OrderListRptViewDataSet()

dv1 = New System.Data.DataView
dv1.Table = dsOrderListRptViewDataSet1.OrdersDetails
' The grid is bound to the view rather than to the dataset, so a sort or filter set on dv1 shows
' in the grid.
Me.DataSource = dv1

SetGridProperties(daOrderListRptViewDataAdapter1, dsOrderListRptViewDataSet1)

' This handler drives paging: reaching the bottom of the grid's own scrollbar loads the next page.
AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
End Sub

<Browsable(False)> _
 <Category("Deklarit Work With ")> _
Public Overridable Property [DataSet]() As SMS.OrderListRptViewDataSet
Get
Return dsOrderListRptViewDataSet1
End Get
Set(ByVal value As SMS.OrderListRptViewDataSet)
dsOrderListRptViewDataSet1 = value
' When value is Nothing, the field becomes Nothing but dv1 keeps showing the previous table.
If value IsNot Nothing Then dv1.Table = dsOrderListRptViewDataSet1.OrdersDetails
End Set
End Property

<Browsable(False)> _
<Category("Deklarit Work With ")> _
Public Overridable ReadOnly Property [DataAdapter]() As SMS.IOrderListRptViewDataAdapter
Get
Return daOrderListRptViewDataAdapter1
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
''' DefaultValue only affects designer serialization; the runtime default comes from the field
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

<Category("DeKlarit Data Provider Parameters")> _
Public Overridable Property [ParameterdtStartOrderDate]() As Date
Get
Return m_ParameterdtStartOrderDate
End Get
Set(ByVal Value As Date)
m_ParameterdtStartOrderDate = Value
End Set
End Property

<Category("DeKlarit Data Provider Parameters")> _
Public Overridable Property [ParameterdtEndOrderDate]() As Date
Get
Return m_ParameterdtEndOrderDate
End Get
Set(ByVal Value As Date)
m_ParameterdtEndOrderDate = Value
End Set
End Property

''' <summary>
''' Design mode is skipped so the designer neither builds styles nor queries data. Styles are built
''' before the fill, so the first rows already use them.
''' </summary>
Protected Overrides Sub InitLayout()
MyBase.InitLayout()
If Not Me.DesignMode  Then
Me.CreateGridTablesStyles()
Me.myLoadData()
End If
End Sub

''' <summary>
''' CreateTableStyles is a base-class flag. When it is False, nothing is added and the grid keeps
''' any styles it has, or generates columns itself if it has none.
''' </summary>
Public Sub CreateGridTablesStyles()
If CreateTableStyles Then
SetDataGridStyle(Me)
End If
End Sub

''' <summary>
''' FillAtStartup decides whether InitLayout fetches anything. The method is Overridable, so a
''' derived grid can replace the first load.
''' </summary>
Public Overridable Sub myLoadData()
If FillAtStartup Then
Fill()
End If
End Sub

 ''' <summary>
 ''' Full reload: old rows are cleared and the paging offset returns to 0, so later scroll paging
 ''' starts again after the first page.
 ''' </summary>
 Public Overridable sub Fill() 
        Try

' Re-reading the adapter picks up a provider installed after construction.
If SMS.DataAdapterFactory.Provider IsNot Nothing Then daOrderListRptViewDataAdapter1 = SMS.DataAdapterFactory.GetOrderListRptViewDataAdapter()
            dsOrderListRptViewDataSet1.Clear
m_StartRow = 0
If FillByPage Then				
	daOrderListRptViewDataAdapter1.FillPage(dsOrderListRptViewDataSet1, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, 0, Me.PageSize)
Else				
	daOrderListRptViewDataAdapter1.Fill(dsOrderListRptViewDataSet1, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate)
End If
                       
            Catch Ex As Deklarit.Exception
                ' Only Deklarit.Exception is caught and shown as a message; any other exception
                ' leaves the method. If the error happens after Clear, the grid stays empty.
                ShowMessage(Ex.Message)
        End Try
 End Sub

 ''' <summary>
 ''' Fetches PageSize rows from startRow into the same dataset without clearing it first. It does
 ''' nothing when FillByPage is False.
 ''' </summary>
 Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try

If FillByPage Then				
	daOrderListRptViewDataAdapter1.FillPage(dsOrderListRptViewDataSet1, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, startRow, Me.PageSize)
End If
        Catch Ex As Deklarit.Exception
            ShowMessage(Ex.Message)
        End Try
 End Sub


''' <summary>
''' Paging trigger for the grid's vertical scrollbar. It fetches the next page once the visible area
''' reaches the end of the scroll range.
''' </summary>
Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
' A class derived from VScrollBar matches too, as Mono's grid uses one.
If TypeOf sender Is System.Windows.Forms.VScrollBar Then
Dim scroll As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)
Dim tmp As Integer = scroll.Value
' The end is reached when Value + LargeChange is no longer below Maximum. For example, Value 45,
' LargeChange 15 and Maximum 60 give 60, which is not below 60, so the page at m_StartRow +
' PageSize is fetched.
If (Not scroll.Value + scroll.LargeChange < scroll.Maximum) Then
	m_StartRow = m_StartRow + m_PageSize
	ReFill(m_StartRow)
End If
' The saved value is written back after any refill, so the user's scroll position is kept while
' rows change underneath.
scroll.Value = tmp
End If

End Sub

''' <summary>
''' Adds a style only when none exists, so a style from the designer or an earlier call is neither
''' replaced nor doubled.
''' </summary>
Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
If TableStyles.Count = 0 Then
TableStyles.Clear()
Dim ts1 As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)
TableStyles.Add(ts1)

End If
End Sub

''' <summary>
''' Builds one style with a fixed, read-only column per field. MappingName must equal the DataTable
''' name OrdersDetails, and each column MappingName must equal a column name, or the grid will not
''' apply that style or column.
''' </summary>
Private Function GetTableStyleOrdersDetails(ByVal dataGrid As DataGrid) As DataGridTableStyle
Dim tableStyle As DataGridTableStyle = new DataGridTableStyle()
        tableStyle.MappingName = "OrdersDetails"
Dim columnStyle As DataGridColumnStyle = Nothing

        ' ID columns are right-aligned; plain text columns keep the default left alignment.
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
         
        ' Dates use a date-time picker column in the format d/MM/yyyy h:mm tt. That is the day
        ' without a leading zero, a two-digit month, a four-digit year, and 12-hour time with an
        ' AM or PM designator.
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
        ' Boolean fields are shown as check box columns.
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
        columnStyle = new DataGridTextBoxColumn()
        
columnStyle.HeaderText = "Order Item Type" 
columnStyle.MappingName = "OrderItemType" 
columnStyle.ReadOnly = True 
columnStyle.Width = 450 
tableStyle.GridColumnStyles.Add(columnStyle)
        columnStyle = new DataGridTextBoxColumn()
columnStyle.Alignment = HorizontalAlignment.Right 
' With Option Strict Off, the column style converts implicitly to a text box column so its Format
' can be set.
Dim textColumn As DataGridTextBoxColumn = columnStyle
' F2 shows two decimal places: 3.5 appears as 3.50 and 12 as 12.00.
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
' A table style carries its own colors and flags, so these are copied from the grid to make the
' style look and behave like the grid itself.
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
