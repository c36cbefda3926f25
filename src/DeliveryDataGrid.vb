' Shows Delivery rows in a Windows Forms DataGrid that is bound to a DataView over the data set's
' Delivery table, with rows loaded through an adapter from SMS.DataAdapterFactory. The constructor
' wires up the adapter, data set, view and scroll-bar handler. InitLayout then builds the table
' styles and, when FillAtStartup is set, calls Fill. Fill clears the data set and loads all rows
' or only the first page, as set by FillByPage and by the FillMethod name; any name other than
' "Fill" is looked up on the adapter by reflection. Further pages are loaded by ReFill when the
' vertical scroll bar reaches its end, and m_StartRow holds the page offset shared by Fill, the
' handler and ReFill.
Imports system
Imports SMS
Imports System.Data
Imports System.Data.SqlClient
Imports system.Reflection
Imports Deklarit.WinHelper
Imports System.Windows.Forms


Public Class DeliveryDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

#Region "Constructor"
	Public Sub New()
		MyBase.New()
		' When no provider is registered, one is created by assembly and type name through
		' Activator.CreateInstance and registered for later lookups. The returned ObjectHandle
		' must be unwrapped before the cast to SMS.IDataAdapterFactory.
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			Dim h As System.Runtime.Remoting.ObjectHandle = Activator.CreateInstance("SMSBusinessFramework","SMS.SimpleDataAdapterFactory")
			SMS.DataAdapterFactory.Provider = CType(h.Unwrap(), SMS.IDataAdapterFactory)
		End If
		' The adapter, data set and view must exist before DataSource and SetGridProperties use
		' them. The grid is bound to the view rather than to the table, so the DataView property
		' exposes exactly the rows the grid shows.
		daDeliveryDataAdapter1 = SMS.DataAdapterFactory.GetDeliveryDataAdapter()
		dsDeliveryDataSet1 = New SMS.DeliveryDataSet()
		dv1 = new System.Data.DataView()
		dv1.Table = dsDeliveryDataSet1.Delivery
		Me.DataSource = dv1
		Me.SetGridProperties( daDeliveryDataAdapter1, dsDeliveryDataSet1 )
		' Lists the names FillMethod may take. "Fill" calls the adapter directly, while the two
		' FillBy names are resolved on the adapter by reflection in Fill and ReFill.
		Deklarit.Components.DeklaritDataGrid.myFillMethods = new System.ComponentModel.TypeConverter.StandardValuesCollection(new String() { "Fill", "FillByEmployeeID", "FillByVehicleID"}) 
		' This handler drives paging: reaching the end of the vertical scroll bar loads the next
		' page.
		AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub
#End Region

#Region "Declare the objects"
	''' <summary>
	''' Holds the loaded rows. It is cleared at the start of every Fill and can be replaced through
	''' the DataSet property.
	''' </summary>
	Protected dsDeliveryDataSet1 As SMS.DeliveryDataSet
	''' <summary>
	''' Fetched again from the factory by each Fill while a provider is registered, so the instance
	''' created here may be replaced.
	''' </summary>
	Protected daDeliveryDataAdapter1 As SMS.IDeliveryDataAdapter
	''' <summary>
	''' The grid's DataSource for its whole life; only its Table is re-pointed when DataSet is
	''' assigned.
	''' </summary>
	Protected dv1 As System.Data.DataView

#End Region

#Region "Properties"
	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataSet() As SMS.DeliveryDataSet
		Get
			Return dsDeliveryDataSet1
		End Get
		Set(ByVal Value As SMS.DeliveryDataSet)
			' Assigning Nothing stores Nothing but leaves the view on the previous table, so the
			' grid keeps showing the old rows.
			dsDeliveryDataSet1 = Value
			If Not Value Is Nothing Then dv1.Table = dsDeliveryDataSet1.Delivery
		End Set
	End Property


	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As SMS.IDeliveryDataAdapter
		Get
			Return daDeliveryDataAdapter1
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

	' Fill method implementation
	Protected m_FillMethod As String = "Fill"

	' Properties for parameters passed to SqlProcedure
	Protected m_FillByEmployeeIDemployeeID As Integer

	' Properties for parameters passed to SqlProcedure
	Protected m_FillByVehicleIDvehicleID As Integer


	''' <summary>
	''' When True, Fill loads only the first PageSize rows and scrolling loads more. When False,
	''' Fill loads every row at once and ReFill does nothing.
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
	''' Rows requested per page, and the step by which the scroll handler advances m_StartRow. With
	''' 60, successive pages start at rows 0, 60 and 120.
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
	''' Must be "Fill" or begin with the six characters "FillBy". The paged path drops those six
	''' characters, so "FillByVehicleID" becomes "FillPageByVehicleID"; the unpaged path calls a
	''' method with exactly this name.
	''' </summary>
	<System.ComponentModel.Category("Deklarit Work With "), _
	System.ComponentModel.DefaultValue("Fill"), _
	System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
	Public Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get
		Set(ByVal Value As String)
			m_FillMethod = value
		End Set
	End Property


	''' <summary>
	''' Fill and ReFill do not read this value themselves; they pass only the method name, adapter,
	''' data set and MethodInfo to InvokeFillByMethod.
	''' </summary>
	<System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable Property  FillByEmployeeIDemployeeID() As Integer 
	Get
		Return m_FillByEmployeeIDemployeeID
	End Get
	Set (Value As Integer)
		m_FillByEmployeeIDemployeeID = Value
	End Set
	End Property


	<System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable Property  FillByVehicleIDvehicleID() As Integer 
	Get
		Return m_FillByVehicleIDvehicleID
	End Get
	Set (Value As Integer)
		m_FillByVehicleIDvehicleID = Value
	End Set
	End Property

#End Region

#Region "Initialize Grid Layout"

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout() 

		' Skipped in design mode, so the designer neither builds styles nor runs Fill. Styles are
		' built before the data is loaded.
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
		' If FillAtStartup is off, nothing is loaded until the caller invokes Fill.
		If FillAtStartup Then
			Fill()
		End If
	End Sub

#End Region

#Region "Fill Method"
     ''' <summary>
     ''' Reloads from row 0: clears the data set, resets m_StartRow and fills according to
     ''' FillByPage and FillMethod. Only Deklarit.Exception is caught and shown with ShowMessage;
     ''' any other exception reaches the caller, possibly after the data set was cleared.
     ''' </summary>
     Public Overridable Sub Fill()
		Try
			' The empty branch keeps the adapter already held when no provider is registered.
			If SMS.DataAdapterFactory.Provider  Is Nothing Then
			Else
			daDeliveryDataAdapter1 = SMS.DataAdapterFactory.GetDeliveryDataAdapter()
			End If
			dsDeliveryDataSet1.Clear()
			m_StartRow = 0

			If FillByPage Then
				If FillMethod = "Fill" Then
					daDeliveryDataAdapter1.FillPage(dsDeliveryDataSet1, 0, PageSize)
				Else
					' For FillMethod "FillByEmployeeID", Substring(6) is "EmployeeID", so the
					' paged method looked up is "FillPageByEmployeeID". The start row 0 and
					' PageSize follow as extra arguments.
					Dim m As MethodInfo = Me.daDeliveryDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daDeliveryDataAdapter1, dsDeliveryDataSet1, m, 0, PageSize)
				End If
			Else
				If FillMethod = "Fill" Then
					daDeliveryDataAdapter1.Fill(dsDeliveryDataSet1)
				Else
					Dim m As MethodInfo = Me.daDeliveryDataAdapter1.GetType().GetMethod(FillMethod)
					InvokeFillByMethod(FillMethod, daDeliveryDataAdapter1, dsDeliveryDataSet1, m)
				End If
			End If
		Catch dke As Deklarit.Exception
			ShowMessage(dke.Message)
		End Try

	End Sub


	''' <summary>
	''' Loads the page that begins at startRow without clearing the data set, so rows from earlier
	''' pages stay in the grid.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If FillByPage Then
				If FillMethod = "Fill" Then
					daDeliveryDataAdapter1.FillPage(dsDeliveryDataSet1, startRow, PageSize)
				Else
					Dim m As MethodInfo = Me.daDeliveryDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daDeliveryDataAdapter1, dsDeliveryDataSet1, m, startRow, PageSize)
				End If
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

			' Example: with Maximum 100, LargeChange 20 and Value 80, 80 + 20 >= 100, so
			' m_StartRow goes from 0 to 60 and rows from 60 onward are requested.
			If s.Value + s.LargeChange >= s.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If

			s.Value = scrollValue
		End If
	End Sub

	''' <summary>
	''' Start row of the last page requested.
	''' </summary>
	Private m_StartRow As Integer = 0
#End Region

#Region "SetDataGridStyle"

	Private Sub SetDataGridStyle(dataGrid1 As DataGrid)
		' Add table styles in the Deklarit.Components.DeklaritDataGrid grid
		if TableStyles.Count = 0 Then
			' Styles are added only to an empty collection, so styles set in the designer are kept
			' and repeated calls add no duplicates.
			TableStyles.Clear
			Dim dataGridTableStyle As DataGridTableStyle = GetTableStyleDelivery(dataGrid1)
			TableStyles.Add(dataGridTableStyle)
			' DataGrid picks a table style by matching MappingName to the table name, so this one
			' applies when the user navigates to a DeliveryDetails child table.
			dataGridTableStyle = GetTableStyleDeliveryDetails(dataGrid1)
			TableStyles.Add(dataGridTableStyle)
		End If
	End Sub

#End Region

#Region "GetTableStyleDelivery"

	''' <summary>
	''' Numeric columns are right-aligned, the date uses a short-format picker column, and the
	''' inactive flag is a check-box column; all four are editable unless the grid itself is
	''' read-only.
	''' </summary>
	Private Function GetTableStyleDelivery(dataGrid As DataGrid) As DataGridTableStyle
		Dim dataGridTableStyle As New DataGridTableStyle With{ _
			.MappingName = "Delivery" _
		}
		Dim column As DataGridColumnStyle = nothing
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Vehicle ID", _
		.MappingName = "VehicleID", _
		.ReadOnly = false, _
		.Width = 90 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Employee ID", _
		.MappingName = "EmployeeID", _
		.ReadOnly = false, _
		.Width = 99 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		Dim DataGridDateTimeColumn As New DataGridDateTimePickerColumn
		' Picker is set through the concrete type, since the DataGridColumnStyle variable it is
		' then stored in cannot reach it.
		DataGridDateTimeColumn.Picker.Format = DateTimePickerFormat.Short
		column = DataGridDateTimeColumn
		column.HeaderText = "Delivery Date"
		column.MappingName = "DeliveryDate"
		column.ReadOnly = false
		column.Width = 117
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridBoolColumn With { _
		.HeaderText = "Delivery Inactive", _
		.MappingName = "DeliveryInactive", _
		.ReadOnly = false, _
		.Width = 153 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		' Copies the grid's own appearance onto the style, because once a table style applies, its
		' colours, fonts and flags are used instead of the grid's. ReadOnly is copied as well, so
		' a read-only grid stays read-only.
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

#Region "GetTableStyleDeliveryDetails"

	''' <summary>
	''' DeliveryID is read-only and the other three columns are editable. The appearance is copied
	''' from the grid in the same way as for the Delivery style.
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
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Order ID", _
		.MappingName = "OrderID", _
		.ReadOnly = false, _
		.Width = 72 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.Alignment = System.Windows.Forms.HorizontalAlignment.Right, _
		.HeaderText = "Delivery Priority", _
		.MappingName = "DeliveryPriority", _
		.ReadOnly = false, _
		.Width = 153 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
		column = new DataGridTextBoxColumn With { _
		.HeaderText = "Delivery Instructions", _
		.MappingName = "DeliveryInstructions", _
		.ReadOnly = false, _
		.Width = 450 _
		}
		dataGridTableStyle.GridColumnStyles.Add(column)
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


End Class  ' DeliveryDataGrid
