' A Windows Forms grid that loads order item rows from a search data adapter into a typed dataset
' and shows them through a DataView set as its data source. The constructor gets the adapter from
' DataAdapterFactory, installing a SimpleDataAdapterFactory provider if none is set. It then
' builds the dataset and view and hooks the vertical scroll bar. At layout time outside design
' mode it builds one table style and, when FillAtStartup is set, calls Fill. Fill clears the
' dataset and loads either the first page or the whole result using the four search parameter
' fields. Scrolling near the bottom advances the start row by the page size and loads the next
' page into the same dataset through ReFill.
Option Strict Off
Option Explicit On 
Imports SMS
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Windows.Forms
Imports System.Drawing

Imports Deklarit.Components
Imports Deklarit.WinHelper
Public Class SearchOrderItemsDataGrid
	Inherits DeklaritDataGrid

#Region " Class Definition "
	Protected dsSearchOrderItemsDataSet1 As SearchOrderItemsDataSet
	''' <summary>
	''' Replaced by a fresh adapter from the factory at the start of every Fill, so the instance
	''' held here can change over the grid's lifetime.
	''' </summary>
	Protected daSearchOrderItemsDataAdapter1 As ISearchOrderItemsDataAdapter
	''' <summary>
	''' The grid binds to this view rather than to the table directly, so assigning a new DataSet
	''' must retarget the view for the grid to show the new rows.
	''' </summary>
	Protected dv1 As DataView

	''' <summary>
	''' These four values are passed unchanged to every Fill and FillPage call; both dates start at
	''' the moment the grid is constructed, so until they are set the date range has equal bounds.
	''' </summary>
	Protected m_ParameterstrSearchData As String = ""
	Protected m_ParameterstrProductCode As String = ""
	Protected m_ParameterdteStartCheckoutDate As Date = DateTime.Now
	Protected m_ParameterdteEndCheckoutDate As Date = DateTime.Now

	'Page fill attribute
	Protected m_FillByPage As Boolean = True
	''' <summary>
	''' Used both as the row count for each FillPage call and as the step added to m_StartRow when
	''' the user scrolls near the bottom.
	''' </summary>
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Offset of the most recently requested page: Fill resets it to 0 and each near-bottom scroll
	''' adds m_PageSize, so with the default 60 two such scrolls leave it at 120.
	''' </summary>
	Protected m_StartRow As Integer = 0

	Public Sub New()
		If DataAdapterFactory.Provider Is Nothing Then
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory
		End If
		
		' Call GetXXXXDataAdapter method on class DataAdapterFactory  to get the data adapter
		
		If Not DataAdapterFactory.Provider Is Nothing Then
			daSearchOrderItemsDataAdapter1 = DataAdapterFactory.GetSearchOrderItemsDataAdapter()
		End If
		
		dsSearchOrderItemsDataSet1 = New SearchOrderItemsDataSet()
		
		dv1 = New DataView()
		' The view must point at OrdersDetails before it becomes the DataSource so the grid binds
		' to that table.
		dv1.Table = dsSearchOrderItemsDataSet1.OrdersDetails
		
		DataSource = dv1
		' Hands the adapter and dataset to the base grid setup; it runs after DataSource is
		' assigned.
		SetGridProperties(daSearchOrderItemsDataAdapter1, dsSearchOrderItemsDataSet1)
		' This handler is what drives page-by-page loading after the first Fill.
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

#End Region

#Region " Design Time Properites"
	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable Property DataSet() As SearchOrderItemsDataSet
		Get
			Return dsSearchOrderItemsDataSet1
		End Get

		Set(ByVal Value As SearchOrderItemsDataSet)
			dsSearchOrderItemsDataSet1 = Value
			' When Value is Nothing the field is cleared but the view keeps pointing at the
			' previous table.
			If Not Value Is Nothing Then dv1.Table = dsSearchOrderItemsDataSet1.OrdersDetails
		End Set
	End Property

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As ISearchOrderItemsDataAdapter
		Get
			Return daSearchOrderItemsDataAdapter1
		End Get

	End Property

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property

	<DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get

		Set(ByVal Value As Boolean)
			m_FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get

		Set(ByVal Value As Integer)
			' Changing the size after paging has begun affects only later steps; offsets already
			' added to m_StartRow are kept.
			m_PageSize = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrSearchData() As String
		Get
			Return m_ParameterstrSearchData
		End Get
		Set(ByVal Value As String)
			m_ParameterstrSearchData = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrProductCode() As String
		Get
			Return m_ParameterstrProductCode
		End Get
		Set(ByVal Value As String)
			m_ParameterstrProductCode = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdteStartCheckoutDate() As Date
		Get
			Return m_ParameterdteStartCheckoutDate
		End Get
		Set(ByVal Value As Date)
			m_ParameterdteStartCheckoutDate = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterdteEndCheckoutDate() As Date
		Get
			Return m_ParameterdteEndCheckoutDate
		End Get
		Set(ByVal Value As Date)
			m_ParameterdteEndCheckoutDate = Value
		End Set
	End Property

#End Region

#Region " Page Events "

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()

		' Skipping this in design mode keeps the designer from building styles and querying data.
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub

#End Region


#Region " CreateGridTablesStyles "
	'This public subroutine will be called in the case we don't want to
	'Wait the Form_Load event to create the table styles
	Public Sub CreateGridTablesStyles()
		' SetDataGridStyle adds styles only when the grid has none, so calling this again does not
		' duplicate them.
		If CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

#End Region

#Region " Load and LoadPage "

	Public Overridable Sub myLoadData()
		' With FillAtStartup off, the grid stays empty until Fill is called by the host.
		If FillAtStartup Then
			Fill()
		End If
	End Sub
	Public Overridable Sub Fill()
		Try
			' Call GetXXXXDataAdapter method on class DataAdapterFactory  to get the data adapter
			If Not DataAdapterFactory.Provider Is Nothing Then
				' Fetching the adapter again lets a provider set after construction take effect on
				' the next load.
				daSearchOrderItemsDataAdapter1 = DataAdapterFactory.GetSearchOrderItemsDataAdapter()
			End If
			'We must clear the DataSet
			dsSearchOrderItemsDataSet1.Clear()
			' Restarting at 0 keeps the scroll paging in step with a dataset that has just been
			' cleared.
			m_StartRow = 0
			If FillByPage Then

				' Loads rows 0 to PageSize - 1 of the result; with the default 60 that is the
				' first 60 rows.
				daSearchOrderItemsDataAdapter1.FillPage(dsSearchOrderItemsDataSet1, m_ParameterstrSearchData, m_ParameterstrProductCode, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate, 0, PageSize)
			Else

				daSearchOrderItemsDataAdapter1.Fill(dsSearchOrderItemsDataSet1, m_ParameterstrSearchData, m_ParameterstrProductCode, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate)
			End If
		Catch de As Deklarit.Exception
			' Only Deklarit.Exception is caught and shown as a message; any other exception leaves
			' this method.
			ShowMessage(de.Message)
		End Try
	End Sub

	''' <summary>
	''' The dataset is not cleared here, so the requested page is loaded on top of the rows already
	''' present; when FillByPage is False nothing happens, since Fill already loaded the whole
	''' result.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try

			If FillByPage Then

				daSearchOrderItemsDataAdapter1.FillPage(dsSearchOrderItemsDataSet1, m_ParameterstrSearchData, m_ParameterstrProductCode, m_ParameterdteStartCheckoutDate, m_ParameterdteEndCheckoutDate, startRow, PageSize)
			End If
		Catch de As Deklarit.Exception
			ShowMessage(de.Message)
		End Try
	End Sub

#End Region

#Region " Scrollbar Value Changed "
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Only a VScrollBar sender, a subclass included, is handled. Other senders are ignored.
		If TypeOf sender Is Windows.Forms.VScrollBar Then
			Dim verSB As ScrollBar = DirectCast(sender, ScrollBar)
			' The position is saved before any loading so it can be written back after ReFill.
			Dim prevValue As Integer = verSB.Value
			' Near-bottom test: with Maximum 100 and LargeChange 20, a Value of 80 gives 100 and
			' loads the next page, while 79 gives 99 and does nothing.
			If (verSB.Value + verSB.LargeChange) >= verSB.Maximum Then
				m_StartRow = m_StartRow + m_PageSize
				ReFill(m_StartRow)
			End If
			' Writing back the saved value keeps the thumb where the user left it after new rows
			' change the range; if the value is unchanged the setter raises no further
			' ValueChanged.
			verSB.Value = prevValue
		End If
	End Sub
#End Region

#Region "SetDataGridStyle Sub"

	'Then one or more tables are visibles in the dataset,
	'construct the DataGridTableStyle().

	Private Sub SetDataGridStyle(ByVal dataGrid1 As Windows.Forms.DataGrid)
		If TableStyles.Count = 0 Then
			' The style collection is already empty at this point, so this clear removes nothing.
			TableStyles.Clear()

			' Create the Master Table Style 
			Dim dgTableStyleMaster As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)

			TableStyles.Add(dgTableStyleMaster)
		End If

	End Sub
#End Region

#Region "Functions GetTableStyle"
	'This function construct master table style
	Private Function GetTableStyleOrdersDetails(ByVal dataGrid As Windows.Forms.DataGrid) As DataGridTableStyle

		' Builds the style for the OrdersDetails table with every column read-only; column order
		' here is the display order.
		Dim dgTableStyle As New DataGridTableStyle()
		With dgTableStyle

			'The mapping name is necessary to inform the name 
			'of the table to apply the table style defined
			.MappingName = "OrdersDetails"

			'We create the columns (TextBoxColumn, ComboBoxColumn and normally contains a 
			'link with a primary key in the master tabel style)
			Dim column As DataGridColumnStyle = Nothing


			column = New DataGridTextBoxColumn()
			With column
				.Alignment = HorizontalAlignment.Right
				.HeaderText = "Order ID"
				.MappingName = "OrderID"
				.ReadOnly = True
				.Width = 72
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			' The picker column is created with its check box shown, and its picker is then
			' configured through a cast because the variable is typed as the base column style.
			column = New DataGridDateTimePickerColumn() With {.ShowCheckBox = True}
			' Day without a leading zero, two-digit month, four-digit year, then 12-hour time with
			' an AM/PM designator.
			DirectCast(column, DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
			' The custom format string above takes effect only when Format is Custom.
			DirectCast(column, DataGridDateTimePickerColumn).Picker.Format = Windows.Forms.DateTimePickerFormat.Custom
			With column
				.HeaderText = "Ordered Date"
				.MappingName = "OrderedDate"
				.ReadOnly = True
				.Width = 153
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Order No"
				.MappingName = "OrderNo"
				.ReadOnly = True
				.Width = 90
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridDateTimePickerColumn() With {.ShowCheckBox = True}
			DirectCast(column, DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
			DirectCast(column, DataGridDateTimePickerColumn).Picker.Format = Windows.Forms.DateTimePickerFormat.Custom
			With column
				.HeaderText = "Order Checkout Date"
				.MappingName = "OrderCheckoutDate"
				.ReadOnly = True
				.Width = 171
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Company Name"
				.MappingName = "CompanyName"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Employee First Name"
				.MappingName = "EmployeeFirstName"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Employee Last Name"
				.MappingName = "EmployeeLastName"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Order Note"
				.MappingName = "OrderNote"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Order Instructions"
				.MappingName = "OrderInstructions"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Product PLU Code"
				.MappingName = "ProductPLUCode"
				.ReadOnly = True
				.Width = 144
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.Alignment = HorizontalAlignment.Right
				With DirectCast(column, DataGridTextBoxColumn)
					' F2 shows two decimal places, so a quantity of 3 displays as 3.00 with the
					' current culture's decimal separator.
					.Format = "F2"

				End With
				.HeaderText = "Item Quantity"
				.MappingName = "ItemQuantity"
				.ReadOnly = True
				.Width = 117
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Product Description"
				.MappingName = "ProductDescription"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Order Item Type"
				.MappingName = "OrderItemType"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

			column = New DataGridTextBoxColumn()
			With column
				.HeaderText = "Order Item Note"
				.MappingName = "OrderItemNote"
				.ReadOnly = True
				.Width = 450
			End With
			dgTableStyle.GridColumnStyles.Add(column)

		End With
		' Colours, fonts and flags are copied from the grid once, when the style is created, so
		' later changes to the grid's own properties do not reach this style.
		With dgTableStyle
			.AlternatingBackColor = dataGrid.AlternatingBackColor
			.BackColor = dataGrid.BackColor
			.ForeColor = dataGrid.ForeColor
			.GridLineColor = dataGrid.GridLineColor
			.HeaderBackColor = dataGrid.HeaderBackColor
			.HeaderFont = dataGrid.HeaderFont
			.HeaderForeColor = dataGrid.HeaderForeColor
			.LinkColor = dataGrid.LinkColor
			.SelectionBackColor = dataGrid.SelectionBackColor
			.SelectionForeColor = dataGrid.SelectionForeColor
			.AllowSorting = dataGrid.AllowSorting
			.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
			.GridLineStyle = dataGrid.GridLineStyle
			' The style's ReadOnly follows the grid, while each column above is read-only on its
			' own.
			.ReadOnly = dataGrid.ReadOnly
			.RowHeadersVisible = dataGrid.RowHeadersVisible
		End With

		Return dgTableStyle
	End Function

#End Region

End Class
