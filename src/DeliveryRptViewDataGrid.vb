' Shows delivery report rows, all in read-only columns, in a Windows Forms DataGrid bound through
' a DataView to the DeliveryDetails table of a DeliveryRptViewDataSet. Four filter values are held
' in properties and passed unchanged to every Fill and FillPage call on the adapter: driver first
' name, driver last name, car plate and delivery date. InitLayout builds a single table style and,
' when FillAtStartup is set, calls Fill. Fill clears the data set and loads every row or only the
' first page. The vertical scroll handler then loads further pages through ReFill, advancing
' m_StartRow by PageSize each time.
Imports system
Imports SMS
Imports System.Data
Imports System.Data.SqlClient
Imports system.Reflection
Imports Deklarit.WinHelper
Imports System.Windows.Forms


Public Class DeliveryRptViewDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

#Region "Constructor"
	Public Sub New()
		MyBase.New()
		' When no provider is registered, a SimpleDataAdapterFactory is created and registered on
		' SMS.DataAdapterFactory, where later lookups also find it.
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			SMS.DataAdapterFactory.Provider = new SMS.SimpleDataAdapterFactory()
		End If
		If Not SMS.DataAdapterFactory.Provider Is Nothing Then
			' If the provider were still Nothing, the adapter would stay Nothing and the first
			' Fill would fail when calling it.
			daDeliveryRptViewDataAdapter1 = SMS.DataAdapterFactory.GetDeliveryRptViewDataAdapter()
		End If
		dsDeliveryRptViewDataSet1 = New SMS.DeliveryRptViewDataSet()
		dv1 = new System.Data.DataView()
		' The grid binds to the view, not the table, so the DataView property shows exactly the
		' rows on screen.
		dv1.Table = dsDeliveryRptViewDataSet1.DeliveryDetails
		Me.DataSource = dv1
		Me.SetGridProperties( daDeliveryRptViewDataAdapter1, dsDeliveryRptViewDataSet1 )
		AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub
#End Region

#Region "Declare the objects"
	Protected dsDeliveryRptViewDataSet1 As SMS.DeliveryRptViewDataSet
	Protected daDeliveryRptViewDataAdapter1 As SMS.IDeliveryRptViewDataAdapter
	Protected dv1 As System.Data.DataView

#End Region

#Region "Properties"
	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataSet() As SMS.DeliveryRptViewDataSet
		Get
			Return dsDeliveryRptViewDataSet1
		End Get
		Set(ByVal Value As SMS.DeliveryRptViewDataSet)
			dsDeliveryRptViewDataSet1 = Value
			' Assigning Nothing stores Nothing but leaves the view on the previous table, so the
			' old rows remain visible.
			If Not Value Is Nothing Then dv1.Table = dsDeliveryRptViewDataSet1.DeliveryDetails
		End Set
	End Property


	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As SMS.IDeliveryRptViewDataAdapter
		Get
			Return daDeliveryRptViewDataAdapter1
		End Get
	End Property


	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As System.Data.DataView
		Get
			Return dv1
		End Get
	End Property
#End Region

#Region "Properties used by fill method"

	''' <summary>
	''' When True, Fill loads only the first PageSize rows and scrolling fetches more. When False,
	''' Fill loads everything and ReFill does nothing.
	''' </summary>
	<System.ComponentModel.DefaultValue(True)> _
		Public Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set(ByVal Value As Boolean)
			m_FillByPage = value
		End Set
	End Property

	Protected m_FillByPage As Boolean = True


	''' <summary>
	''' Rows per page and the step for m_StartRow. With 60, pages start at rows 0, 60, 120 and so
	''' on.
	''' </summary>
	<System.ComponentModel.DefaultValue(60)> _
		Public Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set(ByVal Value As Integer)
			m_PageSize = value
		End Set
	End Property

	Protected m_PageSize As Integer = 60


	''' <summary>
	''' The filter strings default to empty and are passed as they are, so what an empty value
	''' selects is decided by the adapter.
	''' </summary>
	Protected m_ParameterstrDriverFirstName As String = ""

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
		Public Overridable Property ParameterstrDriverFirstName() As String
		Get
			Return m_ParameterstrDriverFirstName
		End Get
		Set(ByVal Value As String)
			m_ParameterstrDriverFirstName = value
		End Set
	End Property

	Protected m_ParameterstrDriverLastName As String = ""

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
		Public Overridable Property ParameterstrDriverLastName() As String
		Get
			Return m_ParameterstrDriverLastName
		End Get
		Set(ByVal Value As String)
			m_ParameterstrDriverLastName = value
		End Set
	End Property

	Protected m_ParameterstrCarPlate As String = ""

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
		Public Overridable Property ParameterstrCarPlate() As String
		Get
			Return m_ParameterstrCarPlate
		End Get
		Set(ByVal Value As String)
			m_ParameterstrCarPlate = value
		End Set
	End Property

	''' <summary>
	''' The initializer captures the date and time when the grid is constructed, not when Fill runs,
	''' so a grid left open keeps that value until the property is set.
	''' </summary>
	Protected m_ParameterdtDeliveryDate As Date = Date.Now

	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
		Public Overridable Property ParameterdtDeliveryDate() As Date
		Get
			Return m_ParameterdtDeliveryDate
		End Get
		Set(ByVal Value As Date)
			m_ParameterdtDeliveryDate = value
		End Set
	End Property

#End Region

#Region "Initialize Grid Layout"

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout() 

		' Skipped in design mode, so the designer builds no styles and runs no query. Styles come
		' before the data.
		If Not Me.DesignMode Then
					' Create grid styles for the grid columns.
					CreateGridTablesStyles()

					' Load the data into the grid.
					myLoadData()
		End If
	End Sub

	' We will automatically create a DataGridTableStyle when CreateGridTableStyles calls SetDataGridStyle
	Public Sub CreateGridTablesStyles()
	If CreateTableStyles Then
	SetDataGridStyle(Me)
	End If
	End Sub


	Public Overridable Sub myLoadData() 
		' Without FillAtStartup, the caller must invoke Fill to load any rows.
		If FillAtStartup Then
			Fill()
		End If
	End Sub

#End Region

#Region "Fill Method"
     ''' <summary>
     ''' Reloads from row 0: the data set is cleared, m_StartRow is reset, and the adapter is called
     ''' with the four filters. Only Deklarit.Exception is caught and shown with ShowMessage; other
     ''' exceptions reach the caller after the data set may already have been cleared.
     ''' </summary>
     Public Overridable Sub Fill()
		Try
			' The empty branch keeps the current adapter; otherwise a fresh one is taken from the
			' factory on each Fill.
			If SMS.DataAdapterFactory.Provider  Is Nothing Then
			Else
			daDeliveryRptViewDataAdapter1 = SMS.DataAdapterFactory.GetDeliveryRptViewDataAdapter()
			End If
			dsDeliveryRptViewDataSet1.Clear()
			m_StartRow = 0

			If FillByPage Then
				' With PageSize 60, this asks for the 60 rows starting at row 0 that match the
				' four filter values.
				daDeliveryRptViewDataAdapter1.FillPage(dsDeliveryRptViewDataSet1, m_ParameterstrDriverFirstName, m_ParameterstrDriverLastName, m_ParameterstrCarPlate, m_ParameterdtDeliveryDate, 0, PageSize)
			Else
				daDeliveryRptViewDataAdapter1.Fill(dsDeliveryRptViewDataSet1, m_ParameterstrDriverFirstName, m_ParameterstrDriverLastName, m_ParameterstrCarPlate, m_ParameterdtDeliveryDate)
			End If
		Catch dke As Deklarit.Exception
			ShowMessage(dke.Message)
		End Try

	End Sub


	''' <summary>
	''' Requests the page at startRow with the same filters and does not clear the data set, so
	''' earlier pages stay visible. When FillByPage is False, nothing happens.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If FillByPage Then
				daDeliveryRptViewDataAdapter1.FillPage(dsDeliveryRptViewDataSet1, m_ParameterstrDriverFirstName, m_ParameterstrDriverLastName, m_ParameterstrCarPlate, m_ParameterdtDeliveryDate, startRow, PageSize)
			End If
		Catch dke As Deklarit.Exception
			ShowMessage(dke.Message)
		End Try

	End Sub

	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		' A subclass of VScrollBar triggers paging too (Mono's grid uses one).
		If TypeOf sender Is VScrollbar Then
			Dim s As ScrollBar = CType(sender, ScrollBar)
			' The position is saved so it can be restored after loading, keeping the thumb where
			' the user left it even if the added rows changed the bar.
			Dim scrollValue As Integer = s.Value

			' Example: with Maximum 200, LargeChange 25 and Value 180, 180 + 25 >= 200, so
			' m_StartRow goes from 60 to 120 and ReFill(120) runs.
			If s.Value + s.LargeChange >= s.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If

			s.Value = scrollValue
		End If
	End Sub

	''' <summary>
	''' Offset of the last page requested; Fill sets it to 0 and the scroll handler adds PageSize.
	''' </summary>
	Private m_StartRow As Integer = 0
#End Region

#Region "SetDataGridStyle"

	Private Sub SetDataGridStyle(dataGrid1 As DataGrid)
		' Add table styles in the Deklarit.Components.DeklaritDataGrid grid
		if TableStyles.Count = 0 Then
			' Added only when no styles exist yet, so designer styles are kept and repeated calls
			' add no duplicates.
			TableStyles.Clear
			Dim deliveryDetailsDataGridTableStyle As DataGridTableStyle = GetTableStyleDeliveryDetails(dataGrid1)
			TableStyles.Add(deliveryDetailsDataGridTableStyle)
		End If
	End Sub

#End Region


#Region "GetTableStyleDeliveryDetails"

	''' <summary>
	''' All thirteen columns are read-only whatever the grid's ReadOnly setting. Numeric columns are
	''' right-aligned, and the date uses a short-format picker column.
	''' </summary>
	Private Function GetTableStyleDeliveryDetails(dataGrid As DataGrid) As DataGridTableStyle
		Dim dataGridTableStyle As New DataGridTableStyle With{ _
			.MappingName = "DeliveryDetails" _
		}
		Dim column As DataGridColumnStyle = nothing
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Delivery ID", _
		.MappingName = "DeliveryID", _
		.ReadOnly = True, _
		.Width = 99 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		Dim DataGridDateTimeColumn As New DataGridDateTimePickerColumn
		DataGridDateTimeColumn.ShowCheckBox = True
		' Picker and ShowCheckBox are set through the concrete type, since the DataGridColumnStyle
		' variable the column is then stored in cannot reach them.
		DataGridDateTimeColumn.Picker.Format = DateTimePickerFormat.Short
		column = DataGridDateTimeColumn
		column.HeaderText = "Delivery Date"
		column.MappingName = "DeliveryDate"
		column.ReadOnly = True
		column.Width = 117
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Car Plate", _
		.MappingName = "CarPlate", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Employee First Name", _
		.MappingName = "EmployeeFirstName", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Employee Last Name", _
		.MappingName = "EmployeeLastName", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Delivery Priority", _
		.MappingName = "DeliveryPriority", _
		.ReadOnly = True, _
		.Width = 153 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Delivery Instructions", _
		.MappingName = "DeliveryInstructions", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Order ID", _
		.MappingName = "OrderID", _
		.ReadOnly = True, _
		.Width = 72 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Order No", _
		.MappingName = "OrderNo", _
		.ReadOnly = True, _
		.Width = 90 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Company Name", _
		.MappingName = "CompanyName", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Company Address", _
		.MappingName = "CompanyAddress", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Suburb Name", _
		.MappingName = "SuburbName", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "State Name", _
		.MappingName = "StateName", _
		.ReadOnly = True, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Suburb Postcode", _
		.MappingName = "SuburbPostcode", _
		.ReadOnly = True, _
		.Width = 135 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		' Copies the grid's appearance onto the style, because an applied table style's colours,
		' fonts and flags replace the grid's own.
		dataGridTableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
		dataGridTableStyle.BackColor = dataGrid.BackColor
		dataGridTableStyle.ForeColor = dataGrid.ForeColor
		dataGridTableStyle.GridLineColor = dataGrid.GridLineColor
		dataGridTableStyle.HeaderBackColor = dataGrid.HeaderBackColor
		dataGridTableStyle.HeaderFont = dataGrid.HeaderFont
		dataGridTableStyle.HeaderForeColor = dataGrid.HeaderForeColor
		dataGridTableStyle.LinkColor = dataGrid.LinkColor
		dataGridTableStyle.SelectionBackColor = dataGrid.SelectionBackColor
		dataGridTableStyle.SelectionForeColor = dataGrid.SelectionForeColor
		dataGridTableStyle.AllowSorting = dataGrid.AllowSorting
		dataGridTableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		dataGridTableStyle.GridLineStyle = dataGrid.GridLineStyle
		dataGridTableStyle.ReadOnly = dataGrid.ReadOnly
		dataGridTableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return dataGridTableStyle
	End function


#End Region


End Class  ' DeliveryRptViewDataGrid
