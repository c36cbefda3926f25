' Three Windows Forms grid controls each bind a DataView over one table of a typed SMS data set
' and load that table through an adapter obtained from SMS.DataAdapterFactory. Construction makes
' sure the factory has a provider, fetches an adapter, builds the data set and view, and hooks the
' vertical scroll bar. When layout is initialised outside the designer, a grid adds its table
' style and, if FillAtStartup is set, calls Fill. Fill clears the data set and loads the first
' page, or everything when FillByPage is False; scrolling to the bottom calls ReFill with the next
' start row to append another page. EmployeeViewDataGrid passes its five Parameter properties to
' the adapter, while the other two can route loading through a FillMethod name resolved by
' reflection.
Imports System.ComponentModel

''' <summary>
''' Grid over the EmployeePosition table; m_StartRow is shared between Fill, which resets it to 0,
''' and the scroll handler, which moves it forward one page per trip to the bottom.
''' </summary>
Public Class EmployeePositionDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	Protected dsEmployeePositionDataSet1 As SMS.EmployeePositionDataSet
	Protected daEmployeePositionDataAdapter1 As SMS.IEmployeePositionDataAdapter
	''' <summary>
	''' The view wraps the data set's EmployeePosition table and is the grid's DataSource, so
	''' replacing the data set through the DataSet property must also repoint this view.
	''' </summary>
	Protected dv1 As DataView

	''' <summary>
	''' "Fill" selects the adapter's own Fill or FillPage; any other value must be at least six
	''' characters, because paging rewrites it to "FillPageBy" followed by everything after its
	''' sixth character.
	''' </summary>
	Protected m_FillMethod As String = "Fill"
	Protected m_FillByPage As Boolean = True
	''' <summary>
	''' Rows requested per page; with 60 the first Fill asks for rows from 0 and each scroll to the
	''' bottom asks for the next 60.
	''' </summary>
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Start row of the most recently requested page; only Fill sets it back to 0.
	''' </summary>
	Protected m_StartRow As Integer = 0

	Public Sub New()
		' Provider is read and set on SMS.DataAdapterFactory itself, so a provider installed
		' earlier is kept and one is supplied only when none exists.
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			' The factory type is created by assembly and type name through Activator, then
			' unwrapped and cast to SMS.IDataAdapterFactory; if it cannot be loaded the
			' constructor throws.
			SMS.DataAdapterFactory.Provider = CType(Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory").Unwrap, SMS.IDataAdapterFactory)
		End If
		daEmployeePositionDataAdapter1 = SMS.DataAdapterFactory.GetEmployeePositionDataAdapter
		dsEmployeePositionDataSet1 = New SMS.EmployeePositionDataSet
		dv1 = New DataView
		dv1.Table = dsEmployeePositionDataSet1.EmployeePosition
		Me.DataSource = dv1
		Me.SetGridProperties(daEmployeePositionDataAdapter1, dsEmployeePositionDataSet1)
		' The handler turns reaching the bottom of the scroll range into loading the next page.
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

	<Category("Deklarit Work With "), Browsable(False)> Overridable Property DataSet() As SMS.EmployeePositionDataSet
		Get
			Return dsEmployeePositionDataSet1
		End Get
		Set(ByVal Value As SMS.EmployeePositionDataSet)
			dsEmployeePositionDataSet1 = Value
			' A Nothing value clears the field but leaves the view on the previous table.
			If Not Value Is Nothing Then dv1.Table = dsEmployeePositionDataSet1.EmployeePosition
		End Set
	End Property

	<Category("Deklarit Work With "), Browsable(False)> Overridable ReadOnly Property DataAdapter() As SMS.IEmployeePositionDataAdapter
		Get
			Return daEmployeePositionDataAdapter1
		End Get
	End Property

	<Category("Deklarit Work With "), Browsable(False)> ReadOnly Overridable Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property

	<DefaultValue(True)> _
		Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set(ByVal Value As Boolean)
			m_FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
		Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set(ByVal Value As Integer)
			' No range check is made; the value goes straight to FillPage and is also the step
			' added to m_StartRow on each scroll.
			m_PageSize = Value
		End Set
	End Property

	''' <summary>
	''' Whatever string is stored is resolved by name on the adapter's runtime type each time Fill
	''' or ReFill runs.
	''' </summary>
	<DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(FillMethodsConverter))> _
		 Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get
		Set(ByVal Value As String)
			m_FillMethod = Value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' Styling and loading are skipped in design mode, so placing the control on a form in the
		' designer does not query data.
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub

	Public Sub CreateGridTablesStyles()
		' The base's CreateTableStyles flag decides whether the generated style is added at all;
		' SetDataGridStyle then skips it if a style already exists.
		If Me.CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

	Overridable Sub myLoadData()
		' When FillAtStartup is off, nothing is loaded until the caller invokes Fill.
		If Me.FillAtStartup Then Me.Fill()
	End Sub

	Overridable Sub Fill()
		Try
			' The adapter is fetched again on each Fill, so a provider swapped on the factory
			' after construction takes effect here; ReFill reuses whatever adapter the last Fill
			' left.
			If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
				daEmployeePositionDataAdapter1 = SMS.DataAdapterFactory.GetEmployeePositionDataAdapter
			End If
			' Clearing first makes Fill a replacement rather than an append, and resetting
			' m_StartRow puts scroll paging back on the first page.
			dsEmployeePositionDataSet1.Clear()
			m_StartRow = 0
			If Me.FillByPage Then
				If FillMethod = "Fill" Then
					daEmployeePositionDataAdapter1.FillPage(dsEmployeePositionDataSet1, 0, Me.PageSize)
				Else
					' Example: FillMethod "FillByName" gives Substring(6) = "Name", so the method
					' looked up is "FillPageByName"; GetMethod returns Nothing when no public
					' method has that name, and the result is handed to InvokeFillByMethod as is.
					Dim FillByMethod As Reflection.MethodInfo = daEmployeePositionDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, daEmployeePositionDataAdapter1, dsEmployeePositionDataSet1, FillByMethod, 0, Me.PageSize)
				End If
			Else
				If FillMethod = "Fill" Then
					daEmployeePositionDataAdapter1.Fill(dsEmployeePositionDataSet1)
				Else
					' Without paging the stored name itself is looked up, e.g. "FillByName", and
					' invoked with no start row or page size.
					Dim FillByMethod As Reflection.MethodInfo = daEmployeePositionDataAdapter1.GetType.GetMethod(Me.FillMethod)
					Me.InvokeFillByMethod(Me.FillMethod, daEmployeePositionDataAdapter1, dsEmployeePositionDataSet1, FillByMethod)
				End If
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Loads the page beginning at startRow into the existing data set without clearing it, so rows
	''' accumulate; with FillByPage False it loads nothing.
	''' </summary>
	Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If Me.FillByPage Then
				If FillMethod = "Fill" Then
					daEmployeePositionDataAdapter1.FillPage(dsEmployeePositionDataSet1, startRow, Me.PageSize)
				Else
					Dim FillByMethod As Reflection.MethodInfo = daEmployeePositionDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, daEmployeePositionDataAdapter1, dsEmployeePositionDataSet1, FillByMethod, startRow, Me.PageSize)
				End If
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		' Any VScrollBar reacts, a subclass of it too (Mono's grid uses one).
		If TypeOf sender Is VScrollBar Then
			Dim vBar As ScrollBar = CType(sender, ScrollBar)
			Dim currentValue As Integer = vBar.Value
			' Example: Maximum 200 and LargeChange 20 make any Value of 180 or more the bottom;
			' m_StartRow then moves from 0 to 60 and rows from 60 on are appended.
			If (vBar.Value + vBar.LargeChange) >= vBar.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If
			' The value read before ReFill is written back, because appending rows can change the
			' bar's range while the handler runs.
			vBar.Value = currentValue
		End If

	End Sub
	' Sets the DataGridTableStyle of the grid
	' when it has none yet.
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

		If Me.TableStyles.Count = 0 Then

			Me.TableStyles.Clear()

			'<---EmployeePosition --->
			Dim dgTableStyleEmployeePosition As DataGridTableStyle = GetTableStyleEmployeePosition(dataGrid1)
			' Added only when the collection was empty, so repeated calls keep the first style.
			Me.TableStyles.Add(dgTableStyleEmployeePosition)
		End If

	End Sub

#Region "Table Style For EmployeePosition"
	' Creates a DataGridTableStyle for the EmployeePosition
	Private Function GetTableStyleEmployeePosition(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim dgTable As DataGridTableStyle = New DataGridTableStyle
		' The DataGrid applies a table style only when its MappingName equals the bound table's
		' name; each column MappingName likewise names a DataColumn.
		dgTable.MappingName = "EmployeePosition"
		Dim dgColumn As DataGridColumnStyle = Nothing

		' Adds the columns to the DataGridTableStyle and 
		' specifies which DataColumn object they are mapped to.  
		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee Position"
		dgColumn.MappingName = "EmployeePosition"
		' The only column is editable, and widths here are in pixels.
		dgColumn.ReadOnly = False
		dgColumn.Width = 153
		dgTable.GridColumnStyles.Add(dgColumn)

		' Once a table style applies, its own colours, font and flags govern the grid, so copying
		' the grid's current settings keeps what was set on the control in effect.
		dgTable.AlternatingBackColor = dataGrid.AlternatingBackColor
		dgTable.BackColor = dataGrid.BackColor
		dgTable.ForeColor = dataGrid.ForeColor
		dgTable.GridLineColor = dataGrid.GridLineColor
		dgTable.HeaderBackColor = dataGrid.HeaderBackColor
		dgTable.HeaderFont = dataGrid.HeaderFont
		dgTable.HeaderForeColor = dataGrid.HeaderForeColor
		dgTable.LinkColor = dataGrid.LinkColor
		dgTable.SelectionBackColor = dataGrid.SelectionBackColor
		dgTable.SelectionForeColor = dataGrid.SelectionForeColor
		dgTable.AllowSorting = dataGrid.AllowSorting
		dgTable.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		dgTable.GridLineStyle = dataGrid.GridLineStyle
		dgTable.ReadOnly = dataGrid.ReadOnly
		dgTable.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return dgTable
	End Function

#End Region

End Class
#Region " EmployeeViewDataGrid Class "

''' <summary>
''' Grid over the Employee table of SMS.EmployeeViewDataSet, loaded with filter values from the five
''' Parameter properties instead of a FillMethod name.
''' </summary>
Public Class EmployeeViewDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	Protected dsEmployeeViewDataSet1 As SMS.EmployeeViewDataSet
	Protected daEmployeeViewDataAdapter1 As SMS.IEmployeeViewDataAdapter
	Protected dv1 As DataView

	''' <summary>
	''' Filter values are passed to the adapter's Fill and FillPage in this order: first name, last
	''' name, position, inactive flag, master flag; they default to empty strings and False.
	''' </summary>
	Protected m_ParameterstrFirstName As String = ""
	Protected m_ParameterstrLastName As String = ""
	Protected m_ParameterstrEmployeePosition As String = ""
	Protected m_ParameterblnInactive As Boolean = False
	Protected m_ParameterblnMaster As Boolean = False
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	Protected m_StartRow As Integer = 0

	Public Sub New()
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			' Here the default provider is constructed directly with New rather than through
			' Activator.
			SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
		End If
		If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
			daEmployeeViewDataAdapter1 = SMS.DataAdapterFactory.GetEmployeeViewDataAdapter
		End If
		dsEmployeeViewDataSet1 = New SMS.EmployeeViewDataSet
		dv1 = New DataView
		dv1.Table = dsEmployeeViewDataSet1.Employee
		Me.DataSource = dv1
		Me.SetGridProperties(daEmployeeViewDataAdapter1, dsEmployeeViewDataSet1)
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

	<Category("Deklarit Work With "), Browsable(False)> Overridable Property DataSet() As SMS.EmployeeViewDataSet
		Get
			Return dsEmployeeViewDataSet1
		End Get
		Set(ByVal Value As SMS.EmployeeViewDataSet)
			dsEmployeeViewDataSet1 = Value
			' As with the other grids, a Nothing value leaves the view on its previous table.
			If Not Value Is Nothing Then dv1.Table = dsEmployeeViewDataSet1.Employee
		End Set
	End Property


	<Category("Deklarit Work With "), Browsable(False)> Overridable ReadOnly Property DataAdapter() As SMS.IEmployeeViewDataAdapter
		Get
			Return daEmployeeViewDataAdapter1
		End Get
	End Property

	<Category("Deklarit Work With "), Browsable(False)> ReadOnly Overridable Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property

	<DefaultValue(True)> _
		Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set(ByVal Value As Boolean)
			m_FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
		Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set(ByVal Value As Integer)
			m_PageSize = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
		Overridable Property ParameterstrFirstName() As String
		Get
			Return m_ParameterstrFirstName
		End Get
		Set(ByVal Value As String)
			m_ParameterstrFirstName = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
		Overridable Property ParameterstrLastName() As String
		Get
			Return m_ParameterstrLastName
		End Get
		Set(ByVal Value As String)
			m_ParameterstrLastName = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Overridable Property ParameterstrEmployeePosition() As String
		Get
			Return m_ParameterstrEmployeePosition
		End Get
		Set(ByVal Value As String)
			m_ParameterstrEmployeePosition = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Overridable Property ParameterblnInactive() As Boolean
		Get
			Return m_ParameterblnInactive
		End Get
		Set(ByVal Value As Boolean)
			m_ParameterblnInactive = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
		Overridable Property ParameterblnMaster() As Boolean
		Get
			Return m_ParameterblnMaster
		End Get
		Set(ByVal Value As Boolean)
			m_ParameterblnMaster = Value
		End Set
	End Property


	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub


	Public Sub CreateGridTablesStyles()
		If Me.CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

	Overridable Sub myLoadData()
		If Me.FillAtStartup Then Me.Fill()
	End Sub

	Overridable Sub Fill()
		Try
			' The adapter is refreshed from the factory on each Fill, as in the position grid.
			If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
				daEmployeeViewDataAdapter1 = SMS.DataAdapterFactory.GetEmployeeViewDataAdapter
			End If
			' Clearing and resetting m_StartRow make each Fill restart from the first page under
			' the current parameters.
			dsEmployeeViewDataSet1.Clear()
			m_StartRow = 0
			If Me.FillByPage Then
				' Paging passes start row 0 and PageSize after the five filter values; the
				' non-paged Fill below takes the filters alone.
				daEmployeeViewDataAdapter1.FillPage(dsEmployeeViewDataSet1, m_ParameterstrFirstName, m_ParameterstrLastName, m_ParameterstrEmployeePosition, m_ParameterblnInactive, m_ParameterblnMaster, 0, Me.PageSize)
			Else
				daEmployeeViewDataAdapter1.Fill(dsEmployeeViewDataSet1, m_ParameterstrFirstName, m_ParameterstrLastName, m_ParameterstrEmployeePosition, m_ParameterblnInactive, m_ParameterblnMaster)
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Appends the page at startRow without clearing; when FillByPage is False it loads nothing,
	''' though the scroll handler still advances m_StartRow.
	''' </summary>
	Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If Me.FillByPage Then
				' Parameters are read again here, so changing them after Fill without calling Fill
				' makes later pages use the new filter while earlier rows stay.
				daEmployeeViewDataAdapter1.FillPage(dsEmployeeViewDataSet1, m_ParameterstrFirstName, m_ParameterstrLastName, m_ParameterstrEmployeePosition, m_ParameterblnInactive, m_ParameterblnMaster, startRow, Me.PageSize)
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		If TypeOf sender Is VScrollBar Then
			Dim vBar As ScrollBar = CType(sender, ScrollBar)
			Dim currentValue As Integer = vBar.Value
			' Same bottom test as the other grids: Value plus LargeChange at or past Maximum
			' triggers the next page of PageSize rows.
			If (vBar.Value + vBar.LargeChange) >= vBar.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If
			' Restores the position read before the reload, since new rows can change the bar's
			' range.
			vBar.Value = currentValue
		End If

	End Sub
	' Sets the DataGridTableStyle of the grid
	' when it has none yet.
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

		If Me.TableStyles.Count = 0 Then

			Me.TableStyles.Clear()

			'<---Employee View--->
			Dim dgTableStyleEmployee As DataGridTableStyle = GetTableStyleEmployee(dataGrid1)
			Me.TableStyles.Add(dgTableStyleEmployee)
		End If

	End Sub

#Region "Table Style For Employee View"
	' Creates a DataGridTableStyle for the Employee View
	Private Function GetTableStyleEmployee(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim dgTable As DataGridTableStyle = New DataGridTableStyle
		' Must equal the name of the table bound through dv1 for the style to apply.
		dgTable.MappingName = "Employee"
		Dim dgColumn As DataGridColumnStyle = Nothing

		' Adds the columns to the DataGridTableStyle and 
		' specifies which DataColumn object they are mapped to.  
		dgColumn = New DataGridTextBoxColumn
		dgColumn.Alignment = HorizontalAlignment.Right
		dgColumn.HeaderText = "Employee ID"
		dgColumn.MappingName = "EmployeeID"
		' Every column of this view is read-only in the grid.
		dgColumn.ReadOnly = True
		dgColumn.Width = 99
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee First Name"
		dgColumn.MappingName = "EmployeeFirstName"
		dgColumn.ReadOnly = True
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee Last Name"
		dgColumn.MappingName = "EmployeeLastName"
		dgColumn.ReadOnly = True
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee Phone"
		dgColumn.MappingName = "EmployeePhone"
		dgColumn.ReadOnly = True
		dgColumn.Width = 135
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.Alignment = HorizontalAlignment.Right
		dgColumn.HeaderText = "Employee Position ID"
		dgColumn.MappingName = "EmployeePositionID"
		dgColumn.ReadOnly = True
		dgColumn.Width = 180
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee Position"
		dgColumn.MappingName = "EmployeePosition"
		dgColumn.ReadOnly = True
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee Note"
		dgColumn.MappingName = "EmployeeNote"
		dgColumn.ReadOnly = True
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		' DataGridBoolColumn shows the Boolean column as a check box instead of text.
		dgColumn = New DataGridBoolColumn
		dgColumn.HeaderText = "Employee Inactive"
		dgColumn.MappingName = "EmployeeInactive"
		dgColumn.ReadOnly = True
		dgColumn.Width = 153
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Employee User Name"
		dgColumn.MappingName = "EmployeeDomainUser"
		dgColumn.ReadOnly = True
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridBoolColumn
		dgColumn.HeaderText = "Employee Pa"
		dgColumn.MappingName = "EmployeeMaster"
		dgColumn.ReadOnly = True
		dgColumn.Width = 99
		dgTable.GridColumnStyles.Add(dgColumn)

		' The grid's own appearance settings are copied so the style does not replace them.
		dgTable.AlternatingBackColor = dataGrid.AlternatingBackColor
		dgTable.BackColor = dataGrid.BackColor
		dgTable.ForeColor = dataGrid.ForeColor
		dgTable.GridLineColor = dataGrid.GridLineColor
		dgTable.HeaderBackColor = dataGrid.HeaderBackColor
		dgTable.HeaderFont = dataGrid.HeaderFont
		dgTable.HeaderForeColor = dataGrid.HeaderForeColor
		dgTable.LinkColor = dataGrid.LinkColor
		dgTable.SelectionBackColor = dataGrid.SelectionBackColor
		dgTable.SelectionForeColor = dataGrid.SelectionForeColor
		dgTable.AllowSorting = dataGrid.AllowSorting
		dgTable.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		dgTable.GridLineStyle = dataGrid.GridLineStyle
		dgTable.ReadOnly = dataGrid.ReadOnly
		dgTable.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return dgTable
	End Function

#End Region

End Class

#End Region '  EmployeeViewDataGrid class
''' <summary>
''' Grid over the Group table of SMS.GroupDataSet, with the same paging and FillMethod handling as
''' EmployeePositionDataGrid and a two-column style.
''' </summary>
Public Class GroupDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	Protected dsGroupDataSet1 As SMS.GroupDataSet
	Protected daGroupDataAdapter1 As SMS.IGroupDataAdapter
	Protected dv1 As DataView

	''' <summary>
	''' Any value other than "Fill" must be at least six characters; paged loads look up
	''' "FillPageBy" plus everything after the sixth character.
	''' </summary>
	Protected m_FillMethod As String = "Fill"
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	Protected m_StartRow As Integer = 0

	Public Sub New()
		If SMS.DataAdapterFactory.Provider Is Nothing Then
			' The default provider is created with New when none is installed on the factory.
			SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
		End If
		If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
			daGroupDataAdapter1 = SMS.DataAdapterFactory.GetGroupDataAdapter
		End If
		dsGroupDataSet1 = New SMS.GroupDataSet
		dv1 = New DataView
		dv1.Table = dsGroupDataSet1.Group
		Me.DataSource = dv1
		Me.SetGridProperties(daGroupDataAdapter1, dsGroupDataSet1)
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

	<Category("Deklarit Work With "), Browsable(False)> Overridable Property DataSet() As SMS.GroupDataSet
		Get
			Return dsGroupDataSet1
		End Get
		Set(ByVal Value As SMS.GroupDataSet)
			dsGroupDataSet1 = Value
			' A Nothing value leaves the view on the previous Group table.
			If Not Value Is Nothing Then dv1.Table = dsGroupDataSet1.Group
		End Set
	End Property

	<Category("Deklarit Work With "), Browsable(False)> Overridable ReadOnly Property DataAdapter() As SMS.IGroupDataAdapter
		Get
			Return daGroupDataAdapter1
		End Get
	End Property

	<Category("Deklarit Work With "), Browsable(False)> ReadOnly Overridable Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property

	<DefaultValue(True)> _
		Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set(ByVal Value As Boolean)
			m_FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
		Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set(ByVal Value As Integer)
			m_PageSize = Value
		End Set
	End Property

	<DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(FillMethodsConverter))> _
		 Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get
		Set(ByVal Value As String)
			m_FillMethod = Value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		If Not Me.DesignMode Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub

	Public Sub CreateGridTablesStyles()
		If Me.CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

	Overridable Sub myLoadData()
		If Me.FillAtStartup Then Me.Fill()
	End Sub

	Overridable Sub Fill()
		Try
			If Not (SMS.DataAdapterFactory.Provider Is Nothing) Then
				daGroupDataAdapter1 = SMS.DataAdapterFactory.GetGroupDataAdapter
			End If
			' Clearing the data set and resetting m_StartRow make Fill start over from the first
			' page.
			dsGroupDataSet1.Clear()
			m_StartRow = 0
			If Me.FillByPage Then
				If FillMethod = "Fill" Then
					daGroupDataAdapter1.FillPage(dsGroupDataSet1, 0, Me.PageSize)
				Else
					' As in the position grid, "FillByName" would be looked up as "FillPageByName"
					' on the adapter's runtime type.
					Dim FillByMethod As Reflection.MethodInfo = daGroupDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, daGroupDataAdapter1, dsGroupDataSet1, FillByMethod, 0, Me.PageSize)
				End If
			Else
				If FillMethod = "Fill" Then
					daGroupDataAdapter1.Fill(dsGroupDataSet1)
				Else
					' Non-paged loads look up the stored name unchanged.
					Dim FillByMethod As Reflection.MethodInfo = daGroupDataAdapter1.GetType.GetMethod(Me.FillMethod)
					Me.InvokeFillByMethod(Me.FillMethod, daGroupDataAdapter1, dsGroupDataSet1, FillByMethod)
				End If
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Appends the page at startRow to the existing rows; nothing is loaded when FillByPage is
	''' False.
	''' </summary>
	Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If Me.FillByPage Then
				If FillMethod = "Fill" Then
					daGroupDataAdapter1.FillPage(dsGroupDataSet1, startRow, Me.PageSize)
				Else
					Dim FillByMethod As Reflection.MethodInfo = daGroupDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, daGroupDataAdapter1, dsGroupDataSet1, FillByMethod, startRow, Me.PageSize)
				End If
			End If
		Catch ex As Deklarit.Exception
			ShowMessage(ex.Message)
		End Try
	End Sub
	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		If TypeOf sender Is VScrollBar Then
			Dim vBar As ScrollBar = CType(sender, ScrollBar)
			Dim currentValue As Integer = vBar.Value
			' At the bottom of the range the next PageSize rows are requested, e.g. start row 60,
			' then 120.
			If (vBar.Value + vBar.LargeChange) >= vBar.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If
			' Writes back the position read before ReFill, since the range can change as rows are
			' added.
			vBar.Value = currentValue
		End If

	End Sub
	' Sets the DataGridTableStyle of the grid
	' when it has none yet.
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

		If Me.TableStyles.Count = 0 Then

			Me.TableStyles.Clear()

			'<---Group --->
			Dim dgTableStyleGroup As DataGridTableStyle = GetTableStyleGroup(dataGrid1)
			Me.TableStyles.Add(dgTableStyleGroup)
		End If

	End Sub

#Region "Table Style For Group"
	' Creates a DataGridTableStyle for the Group
	Private Function GetTableStyleGroup(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim dgTable As DataGridTableStyle = New DataGridTableStyle
		' Must equal the name of the bound Group table for the style to be used.
		dgTable.MappingName = "Group"
		Dim dgColumn As DataGridColumnStyle = Nothing

		' Adds the columns to the DataGridTableStyle and 
		' specifies which DataColumn object they are mapped to.  
		dgColumn = New DataGridTextBoxColumn
		dgColumn.HeaderText = "Name"
		dgColumn.MappingName = "GroupName"
		' Unlike the employee view, both Group columns are editable in the grid.
		dgColumn.ReadOnly = False
		dgColumn.Width = 450
		dgTable.GridColumnStyles.Add(dgColumn)

		dgColumn = New DataGridBoolColumn
		dgColumn.HeaderText = "Active"
		dgColumn.MappingName = "GroupActive"
		dgColumn.ReadOnly = False
		dgColumn.Width = 54
		dgTable.GridColumnStyles.Add(dgColumn)

		' Copies the grid's appearance so the table style keeps the control's settings.
		dgTable.AlternatingBackColor = dataGrid.AlternatingBackColor
		dgTable.BackColor = dataGrid.BackColor
		dgTable.ForeColor = dataGrid.ForeColor
		dgTable.GridLineColor = dataGrid.GridLineColor
		dgTable.HeaderBackColor = dataGrid.HeaderBackColor
		dgTable.HeaderFont = dataGrid.HeaderFont
		dgTable.HeaderForeColor = dataGrid.HeaderForeColor
		dgTable.LinkColor = dataGrid.LinkColor
		dgTable.SelectionBackColor = dataGrid.SelectionBackColor
		dgTable.SelectionForeColor = dataGrid.SelectionForeColor
		dgTable.AllowSorting = dataGrid.AllowSorting
		dgTable.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		dgTable.GridLineStyle = dataGrid.GridLineStyle
		dgTable.ReadOnly = dataGrid.ReadOnly
		dgTable.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return dgTable
	End Function

#End Region

End Class
