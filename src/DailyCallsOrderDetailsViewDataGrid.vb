' Shows a read-only, paged list of OrdersDetails rows from a DailyCallsOrderDetailsViewDataSet in
' a Deklarit data grid, filtered by an integer order parameter. The constructor takes an adapter
' from the shared DataAdapterFactory, creates an empty data set and binds the grid to a DataView
' over the OrdersDetails table. At run time InitLayout adds the column styles and, when the
' inherited startup flag is set, calls Fill. Fill clears the data set, resets the row cursor and
' loads the first page or the whole result. Scrolling to the bottom advances the cursor by
' PageSize and calls ReFill, which loads the next page into the same data set without clearing it.
Option Strict Off
Option Explicit On
Imports SMS

Public Class DailyCallsOrderDetailsViewDataGrid
Inherits Deklarit.Components.DeklaritDataGrid
#Region "Protected Attributes"
	''' <summary>
	''' The data set is owned by this grid. Assigning a new one through DataSet repoints dv1 at its
	''' OrdersDetails table unless the value is Nothing.
	''' </summary>
	Protected dsDailyCallsOrderDetailsViewDataSet1 As DailyCallsOrderDetailsViewDataSet
	''' <summary>
	''' The adapter comes from the factory in the constructor and is fetched again by every Fill;
	''' ReFill reuses the most recently fetched one.
	''' </summary>
	Protected daDailyCallsOrderDetailsViewDataAdapter1 As IDailyCallsOrderDetailsViewDataAdapter
	
	''' <summary>
	''' The grid's DataSource is this view over the OrdersDetails table itself, so rows loaded later
	''' show without rebinding.
	''' </summary>
	Protected dv1 As DataView
	
	
	''' <summary>
	''' This order filter is passed to every Fill and FillPage call. It is 0 until set.
	''' </summary>
	Protected m_ParameterintOrderID As Integer = 0
	Protected m_FillByPage As Boolean = True
	''' <summary>
	''' Sets the rows requested per page, and the step the scroll handler adds to m_StartRow.
	''' </summary>
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Holds the start row of the last page requested. Fill sets it to 0 and each scroll to the end
	''' adds PageSize, giving 0, 60, 120 with the default.
	''' </summary>
	Protected m_StartRow As Integer = 0
	
#End Region
	Public Sub New()
		MyBase.New()
		
		'Provider  (default is SimpleDataAdapterFactory)
		If DataAdapterFactory.Provider Is Nothing Then
			' Provider lives on the type, so all grids share it. Only the first grid to find it
			' empty installs the default.
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory()
		End If
		
		'DataAdapters
		If Not DataAdapterFactory.Provider Is Nothing Then
			daDailyCallsOrderDetailsViewDataAdapter1 = DataAdapterFactory.GetDailyCallsOrderDetailsViewDataAdapter()
		End If
		
		
		'DataSets
		dsDailyCallsOrderDetailsViewDataSet1 = New DailyCallsOrderDetailsViewDataSet
		
		dv1 = New DataView
		dv1.Table = dsDailyCallsOrderDetailsViewDataSet1.OrdersDetails
		
		' Binding the view, not the data set, lets the grid open straight on OrdersDetails instead
		' of showing table navigation.
		DataSource = dv1
		
		SetGridProperties(daDailyCallsOrderDetailsViewDataAdapter1, dsDailyCallsOrderDetailsViewDataSet1)
		' Subscribes to the inherited vertical scroll bar so that reaching its end loads more
		' rows.
		AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
	End Sub
	
	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataSet() As DailyCallsOrderDetailsViewDataSet
		Get
			Return dsDailyCallsOrderDetailsViewDataSet1
		End Get
		Set (ByVal Value As DailyCallsOrderDetailsViewDataSet)
			' Assigning Nothing is accepted but leaves dv1 on the old table, so the grid still
			' shows the previous rows.
			dsDailyCallsOrderDetailsViewDataSet1 = Value
			If Not Value Is Nothing Then dv1.Table = dsDailyCallsOrderDetailsViewDataSet1.OrdersDetails
		End Set
	End Property
	
	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As IDailyCallsOrderDetailsViewDataAdapter
		Get
			Return daDailyCallsOrderDetailsViewDataAdapter1
		End Get
	End Property
	
	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property
	
	
	''' <summary>
	''' DefaultValue only guides designer serialization; the field initializer provides the actual
	''' starting value.
	''' </summary>
	<System.ComponentModel.DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set (ByVal Value As Boolean)
			m_FillByPage = Value
		End Set
	End Property
	
	<System.ComponentModel.DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set (ByVal Value As Integer)
			m_PageSize = Value
		End Set
	End Property
	
	''' <summary>
	''' Storing a new order ID does not reload anything; call Fill to load rows for it.
	''' </summary>
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _ 
	Public Overridable Property ParameterintOrderID() As Integer
		Get
			Return m_ParameterintOrderID
		End Get
		Set (ByVal Value As Integer)
			m_ParameterintOrderID = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Runs on every layout initialization, but styles and data are created only outside design
	''' mode, so the designer never calls the adapter.
	''' </summary>
	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
'    Beware that this event may occur many times during design.
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End   Sub
	
	Public Sub CreateGridTablesStyles()
		If CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End   Sub
	
	
	Public Overridable Sub myLoadData()
		' FillAtStartup is inherited. Turning it off lets the form set ParameterintOrderID before
		' calling Fill.
		If FillAtStartup Then
			Fill()
		End If
	End   Sub
	
	Public Overridable Sub Fill()
		Try
			
			If Not DataAdapterFactory.Provider Is Nothing Then
				' Refetching here picks up a provider installed after this grid was constructed.
				daDailyCallsOrderDetailsViewDataAdapter1 = DataAdapterFactory.GetDailyCallsOrderDetailsViewDataAdapter()
			End If
			
			' Clearing first stops rows of a previous order or load from staying in the grid.
			dsDailyCallsOrderDetailsViewDataSet1.Clear()
			
			' Resetting the cursor means the first scroll to the end asks for rows starting at
			' PageSize.
			m_StartRow = 0
			If FillByPage Then
				' Requests from start row 0 with PageSize rows. When paging is off, the else
				' branch loads the whole result for the order in one call.
				daDailyCallsOrderDetailsViewDataAdapter1.FillPage(dsDailyCallsOrderDetailsViewDataSet1, m_ParameterintOrderID, 0, Me.PageSize)
			Else
				daDailyCallsOrderDetailsViewDataAdapter1.Fill(dsDailyCallsOrderDetailsViewDataSet1, m_ParameterintOrderID)
			End If
			
		Catch ex As Deklarit.Exception
			' Only Deklarit.Exception is reported through ShowMessage; other exceptions propagate
			' to the caller.
			ShowMessage(ex.Message)
		End Try
		
	End   Sub


	''' <summary>
	''' Appends another page at startRow to the existing data set, using the adapter from the last
	''' Fill. Nothing happens when FillByPage is off, though m_StartRow still grows.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			
			If FillByPage Then
				daDailyCallsOrderDetailsViewDataAdapter1.FillPage(dsDailyCallsOrderDetailsViewDataSet1, m_ParameterintOrderID, startRow, Me.PageSize)
			End If
			
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
		
	End   Sub
	
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		' A VScrollBar of any derived type passes too, as Mono's grid uses one.
		If TypeOf sender Is System.Windows.Forms.VScrollBar Then
			
			Dim vsb As ScrollBar = sender
			
			Dim v As Integer = vsb.Value
			
			' This triggers once the thumb's bottom reaches Maximum. For example, with Value 100,
			' LargeChange 20 and Maximum 120, 100+20 >= 120, so m_StartRow moves by 60 and ReFill
			' loads the next page.
			If  (vsb.Value + vsb.LargeChange) >= vsb.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If
			
			' Restores the position read before ReFill, which may change the row count and so the
			' thumb.
			vsb.Value = v
			
		End If
	End Sub
	
	
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' A style is added only when the collection is empty, which keeps styles added elsewhere
		' and avoids duplicates when InitLayout runs again.
		If TableStyles.Count = 0 Then
			TableStyles.Clear()
			
			'WWW Grid styles 
			Dim ts1 As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)
			TableStyles.Add(ts1)
			
		End If
	End Sub
	
	
	Private Function GetTableStyleOrdersDetails(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim dgts As DataGridTableStyle = New DataGridTableStyle
		' This must match the bound table's name for the grid to use the style instead of
		' generated columns.
		dgts.MappingName = "OrdersDetails"
		
		
		
		Dim column As DataGridColumnStyle = Nothing
		
		
		column = New DataGridTextBoxColumn
		
		' Identifier, barcode and numeric columns are right-aligned, while descriptive text
		' columns keep the default left alignment.
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		column.HeaderText = "Order ID"
		' Each MappingName binds the column style to the OrdersDetails column of that name.
		column.MappingName = "OrderID"
		column.ReadOnly = true
		column.Width = 72
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		column.HeaderText = "Product ID"
		column.MappingName = "ProductID"
		column.ReadOnly = true
		column.Width = 90
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Product PLU Code"
		column.MappingName = "ProductPLUCode"
		column.ReadOnly = true
		column.Width = 144
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		column.HeaderText = "Product EAN Barcode"
		column.MappingName = "ProductEANBarcode"
		column.ReadOnly = true
		column.Width = 171
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Product Description"
		column.MappingName = "ProductDescription"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Cyhper Type"
		column.MappingName = "CyhperType"
		column.ReadOnly = true
		column.Width = 180
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Product Type"
		column.MappingName = "ProductType"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Product Packaging"
		column.MappingName = "ProductPackaging"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		
		column.HeaderText = "Order Item Type"
		column.MappingName = "OrderItemType"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		
		' The cast is needed because Format exists only on DataGridTextBoxColumn, not on the base
		' column type. F2 shows two decimals, so 12.5 displays as 12.50.
		DirectCast(column,System.Windows.Forms.DataGridTextBoxColumn).Format =  "F2"
		
		column.HeaderText = "Item Unit Price"
		column.MappingName = "ItemUnitPrice"
		column.ReadOnly = true
		column.Width = 135
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		
		' Quantity also uses F2, so a quantity of 3 shows as 3.00.
		DirectCast(column,System.Windows.Forms.DataGridTextBoxColumn).Format =  "F2"
		
		column.HeaderText = "Item Quantity"
		column.MappingName = "ItemQuantity"
		column.ReadOnly = true
		column.Width = 117
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		
		DirectCast(column,System.Windows.Forms.DataGridTextBoxColumn).Format =  "F2"
		
		column.HeaderText = "Item Total Price"
		column.MappingName = "ItemTotalPrice"
		column.ReadOnly = true
		column.Width = 144
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		
		' Weight is formatted with F2 like the money columns.
		DirectCast(column,System.Windows.Forms.DataGridTextBoxColumn).Format =  "F2"
		
		column.HeaderText = "Order Item Weight"
		column.MappingName = "OrderItemWeight"
		column.ReadOnly = true
		column.Width = 153
		dgts.GridColumnStyles.Add(column)
		
		
		' Once a table style applies, it replaces the grid's own appearance settings, so these
		' lines copy the grid's colors, fonts and options into it.
		dgts.AlternatingBackColor = dataGrid.AlternatingBackColor
		dgts.BackColor = dataGrid.BackColor
		dgts.ForeColor = dataGrid.ForeColor
		dgts.GridLineColor = dataGrid.GridLineColor
		dgts.HeaderBackColor = dataGrid.HeaderBackColor
		dgts.HeaderFont = dataGrid.HeaderFont
		dgts.HeaderForeColor = dataGrid.HeaderForeColor
		dgts.LinkColor = dataGrid.LinkColor
		dgts.SelectionBackColor = dataGrid.SelectionBackColor
		dgts.SelectionForeColor = dataGrid.SelectionForeColor
		
		dgts.AllowSorting = dataGrid.AllowSorting
		dgts.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		dgts.GridLineStyle = dataGrid.GridLineStyle
		dgts.ReadOnly = dataGrid.ReadOnly
		dgts.RowHeadersVisible = dataGrid.RowHeadersVisible
		
		Return dgts
	End Function
	
End Class
