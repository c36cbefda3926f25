' Shows company rows in an editable Windows Forms data grid, loads them a page at a time as the
' user scrolls, and lets the query be chosen by name. The constructor creates one data set and a
' DataView over its Company table, binds the grid to that view, and registers the five fill method
' names that FillMethod may hold. Fill clears the data set and runs either the adapter's plain
' Fill or FillPage or, for any other FillMethod, a method found by reflection and run through
' InvokeFillByMethod. The scroll handler advances m_StartRow by PageSize and calls ReFill, which
' fetches the next page by the same route without clearing.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Imports SMS

Public Class CompanyDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	Protected dsCompanyDataSet1 As SMS.CompanyDataSet
	''' <summary>
	''' Taken again from SMS.DataAdapterFactory at each Fill; ReFill and the DataAdapter property
	''' use whatever instance is current at that moment.
	''' </summary>
	Protected daCompanyDataAdapter1 As SMS.ICompanyDataAdapter
	Protected dv1 As DataView

	''' <summary>
	''' Selects the query. "Fill" means the adapter's unfiltered Fill or FillPage; any other value
	''' is resolved by name when filling, so it must name an adapter method and, when paging, a
	''' matching FillPageBy method.
	''' </summary>
	Protected m_FillMethod As String = "Fill"
	''' <summary>
	''' Arguments for the FillBy methods. Each name joins a method name to its parameter name, as
	''' FillByGroupID plus groupID. Fill never reads these fields itself; it only hands the method
	''' name to InvokeFillByMethod.
	''' </summary>
	Protected m_FillByGroupIDgroupID As Int32
	''' <summary>
	''' Unlike the other three arguments this one is Int16, so its value must fit between -32768 and
	''' 32767.
	''' </summary>
	Protected m_FillByCompanyTypeIDcompanyTypeID As Int16
	Protected m_FillByStateIDstateID As Int32
	Protected m_FillBySuburbIDsuburbID As Int32

	''' <summary>
	''' Paging state shared by Fill and the scroll handler: Fill resets m_StartRow to 0, and the
	''' handler adds m_PageSize before each ReFill, giving 0, 60, 120 with the default size.
	''' </summary>
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Int32 = 60
	Protected m_StartRow As Int32 = 0


	Public Sub New()

           ' A provider that is already installed is kept; SimpleDataAdapterFactory is only a
           ' fallback for when none is set.
           If (SMS.DataAdapterFactory.Provider Is Nothing) Then SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory

		If (Not SMS.DataAdapterFactory.Provider Is Nothing) Then
			Me.daCompanyDataAdapter1 = SMS.DataAdapterFactory.GetCompanyDataAdapter
		End If

		Me.dsCompanyDataSet1 = New SMS.CompanyDataSet
		Me.dv1 = New DataView
		Me.dv1.Table = Me.dsCompanyDataSet1.Company

		' The grid binds to the view rather than to the data set, so it shows whichever table dv1
		' points at, after the view's sorting and row filter.
		Me.DataSource = Me.dv1
		Me.SetGridProperties(Me.daCompanyDataAdapter1, Me.dsCompanyDataSet1)

		' These are exactly the names Fill handles: "Fill" directly and the other four by
		' reflection. Keep this list in step with the adapter methods that Fill can reach by name.
		Deklarit.Components.DeklaritDataGrid.myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection( _
			New String() {"Fill", "FillByGroupID", "FillByCompanyTypeID", "FillByStateID", "FillBySuburbID"})

		AddHandler Me.VertScrollBar.ValueChanged, New EventHandler(AddressOf VertScrollBar_ValueChanged)
	End Sub

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable Property DataSet() As SMS.CompanyDataSet
		Get
			Return Me.dsCompanyDataSet1
		End Get
		Set(ByVal Value As SMS.CompanyDataSet)
			Me.dsCompanyDataSet1 = Value
			' Assigning Nothing stores Nothing but leaves dv1 on the old table, so the grid keeps
			' showing the previous rows.
			If Not Value Is Nothing Then Me.dv1.Table = Me.dsCompanyDataSet1.Company
		End Set
	End Property

	<Category("Deklarit Work With "), _
		Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As SMS.ICompanyDataAdapter
		Get
			Return Me.daCompanyDataAdapter1
		End Get
	End Property

	<Category("Deklarit Work With "), _
		Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return Me.dv1
		End Get
	End Property

	<DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return Me.m_FillByPage
		End Get
		Set(ByVal Value As Boolean)
			Me.m_FillByPage = Value
		End Set
	End Property

	<DefaultValue(60)> _
	Public Overridable Property PageSize() As Int32
		Get
			Return Me.m_PageSize
		End Get
		Set(ByVal Value As Int32)
			Me.m_PageSize = Value
		End Set
	End Property

	<DefaultValue("Fill"), _
		Category("Deklarit Work With "), _
		TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
	Public Overridable Property FillMethod() As String
		Get
			Return Me.m_FillMethod
		End Get
		Set(ByVal Value As String)
			Me.m_FillMethod = Value
		End Set
	End Property

	<Category("Deklarit Work With ")> _
	Public Overridable Property FillByGroupIDgroupID() As Int32
		Get
			Return Me.m_FillByGroupIDgroupID
		End Get
		Set(ByVal Value As Int32)
			Me.m_FillByGroupIDgroupID = Value
		End Set
	End Property

	<Category("Deklarit Work With ")> _
	Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Int16
		Get
			Return Me.m_FillByCompanyTypeIDcompanyTypeID
		End Get
		Set(ByVal Value As Int16)
			Me.m_FillByCompanyTypeIDcompanyTypeID = Value
		End Set
	End Property

	<Category("Deklarit Work With ")> _
	Public Overridable Property FillByStateIDstateID() As Int32
		Get
			Return Me.m_FillByStateIDstateID
		End Get
		Set(ByVal Value As Int32)
			Me.m_FillByStateIDstateID = Value
		End Set
	End Property

	<Category("Deklarit Work With ")> _
	Public Overridable Property FillBySuburbIDsuburbID() As Int32
		Get
			Return Me.m_FillBySuburbIDsuburbID
		End Get
		Set(ByVal Value As Int32)
			Me.m_FillBySuburbIDsuburbID = Value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' At design time nothing is styled or filled. At run time the styles come first, so the
		' first fill appears with the configured columns.
		If Not (Me.DesignMode()) Then
			Me.CreateGridTablesStyles()
			Me.myLoadData()
		End If
	End Sub

	Public Sub CreateGridTablesStyles()
		If (Me.CreateTableStyles) Then
			Me.SetDataGridStyle(Me)
		End If
	End Sub

	Public Overridable Sub myLoadData()
		If (Me.FillAtStartup()) Then
			Me.Fill()
		End If
	End Sub

	Public Overridable Sub Fill()
		Try
			If (Not SMS.DataAdapterFactory.Provider Is Nothing) Then
				Me.daCompanyDataAdapter1 = SMS.DataAdapterFactory.GetCompanyDataAdapter
			End If

			' Clearing the data set and resetting m_StartRow makes each Fill restart paging at row
			' 0, with the current FillMethod and its arguments.
			Me.dsCompanyDataSet1.Clear()
			m_StartRow = 0
			If (Me.FillByPage) Then
				If Me.FillMethod = "Fill" Then
					Me.daCompanyDataAdapter1.FillPage(Me.dsCompanyDataSet1, 0, Me.PageSize())
				Else
					' Builds the paged method name by dropping the six-character "FillBy" prefix:
					' "FillByGroupID".Substring(6) is "GroupID", giving "FillPageByGroupID". A
					' FillMethod other than "Fill" that is shorter than six characters makes
					' Substring throw ArgumentOutOfRangeException, which the Deklarit.Exception
					' handler below does not catch.
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					' The start row 0 and PageSize select the first page; InvokeFillByMethod
					' receives both the FillMethod name and the MethodInfo found for it.
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyDataAdapter1, Me.dsCompanyDataSet1, mi, 0, Me.PageSize)
				End If
			Else
				If Me.FillMethod = "Fill" Then
					Me.daCompanyDataAdapter1.Fill(Me.dsCompanyDataSet1)
				Else
					' Without paging, the FillMethod name itself is looked up, e.g.
					' "FillByStateID". GetMethod matches on the name alone, so if the adapter type
					' overloads that name it throws AmbiguousMatchException.
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyDataAdapter1.GetType.GetMethod(Me.FillMethod)
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyDataAdapter1, Me.dsCompanyDataSet1, mi)
				End If
			End If
		Catch ex As Deklarit.Exception
			Me.ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Fetches one more page, starting at startRow, into the existing data set by the same
	''' FillMethod route that Fill uses. When FillByPage is off it does nothing.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Int32)
		Try
			If (Me.FillByPage) Then
				If Me.FillMethod = "Fill" Then
					Me.daCompanyDataAdapter1.FillPage(Me.dsCompanyDataSet1, startRow, Me.PageSize())
				Else
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyDataAdapter1, Me.dsCompanyDataSet1, mi, startRow, Me.PageSize)
				End If
			End If
		Catch ex As Deklarit.Exception
			Me.ShowMessage(ex.Message)
		End Try
	End Sub

#Region " Users code "

	Private Sub VertScrollBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		' Any VScrollBar passes this check, a subclass of it too (Mono's grid uses one).
		If TypeOf sender Is System.Windows.Forms.VScrollBar Then
			Dim vsb As ScrollBar = CType(sender, ScrollBar)
			Dim val As Integer = vsb.Value
			' Fires once Value plus LargeChange reaches Maximum. With Maximum 100 and LargeChange
			' 20, a Value of 80 requests the next page and a Value of 79 does not.
			If Not (vsb.Value + vsb.LargeChange < vsb.Maximum) Then
				m_StartRow = m_StartRow + m_PageSize
				Me.ReFill(m_StartRow)
			End If
			' Restores the position read before ReFill, in case the newly loaded rows moved it.
			vsb.Value = val
		End If
	End Sub


#End Region

	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' The style is added only when the grid has no table styles yet, so any styles already
		' present are kept.
		If Me.TableStyles.Count = 0 Then
			Me.TableStyles.Clear()
			Dim GridTableStyleCompany As DataGridTableStyle = Me.GetTableStyleCompany(dataGrid1)
			Me.TableStyles.Add(GridTableStyleCompany)
		End If
	End Sub

	''' <summary>
	''' The style's MappingName must match the name of the bound table or the DataGrid ignores the
	''' style, and each column's MappingName must equal a column name. Header text is free, as with
	''' CompanyTel shown as "Company Phone" and CompanyStatus shown as "Company CR Hold".
	''' </summary>
	Private Function GetTableStyleCompany( _
			ByVal dataGrid As DataGrid) As DataGridTableStyle

		Dim tsCompany As New DataGridTableStyle
		tsCompany.MappingName = "Company"
		Dim colStyle As DataGridColumnStyle = Nothing

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Name"
		colStyle.MappingName = "CompanyName"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Address"
		colStyle.MappingName = "CompanyAddress"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Suburb ID"
		colStyle.MappingName = "SuburbID"
		colStyle.ReadOnly = False
		colStyle.Width = 81
		tsCompany.GridColumnStyles.Add(colStyle)

		' The suburb, state, company type and group name columns are read-only, while the ID
		' columns beside them can be edited.
		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Suburb Name"
		colStyle.MappingName = "SuburbName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Suburb Postcode"
		colStyle.MappingName = "SuburbPostcode"
		colStyle.ReadOnly = True
		colStyle.Width = 135
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "State ID"
		colStyle.MappingName = "StateID"
		colStyle.ReadOnly = False
		colStyle.Width = 72
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "State Name"
		colStyle.MappingName = "StateName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Postal Address"
		colStyle.MappingName = "CompanyPostalAddress"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Website"
		colStyle.MappingName = "CompanyWebsite"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Phone"
		colStyle.MappingName = "CompanyTel"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Fax"
		colStyle.MappingName = "CompanyFax"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Email Address"
		colStyle.MappingName = "CompanyEmailAddress"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Type ID"
		colStyle.MappingName = "CompanyTypeID"
		colStyle.ReadOnly = False
		colStyle.Width = 135
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Type"
		colStyle.MappingName = "CompanyTypeDesc"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Group ID"
		colStyle.MappingName = "GroupID"
		colStyle.ReadOnly = False
		colStyle.Width = 72
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Group Name"
		colStyle.MappingName = "GroupName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Pricing Level"
		colStyle.MappingName = "CompanyPricingLevel"
		colStyle.ReadOnly = False
		colStyle.Width = 189
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Inactive"
		colStyle.MappingName = "CompanyInactive"
		colStyle.ReadOnly = False
		colStyle.Width = 144
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Truck Run No"
		colStyle.MappingName = "CompanyTruckRunNo"
		colStyle.ReadOnly = False
		colStyle.Width = 180
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Delivery Priority"
		colStyle.MappingName = "CompanyDeliveryPriority"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Terminal No"
		colStyle.MappingName = "CompanyTerminalNo"
		colStyle.ReadOnly = False
		colStyle.Width = 171
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		' "F2" shows the rebate with two decimal places, so 12.5 appears as 12.50.
		DirectCast(colStyle, System.Windows.Forms.DataGridTextBoxColumn).Format = "F2"
		colStyle.HeaderText = "Company Rebate"
		colStyle.MappingName = "CompanyRebate"
		colStyle.ReadOnly = False
		colStyle.Width = 126
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Code"
		colStyle.MappingName = "CompanyCode"
		colStyle.ReadOnly = False
		colStyle.Width = 180
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New Deklarit.WinHelper.DataGridDateTimePickerColumn
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).ShowCheckBox = True
		' The custom format shows the day without a leading zero, a two-digit month, a four-digit
		' year, and a 12-hour time with its AM/PM designator; it takes effect only because Format
		' is set to Custom on the next line.
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Custom
		colStyle.HeaderText = "Company Edit Date"
		colStyle.MappingName = "CompanyEditDate"
		colStyle.ReadOnly = False
		colStyle.Width = 153
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company CR Hold"
		colStyle.MappingName = "CompanyStatus"
		colStyle.ReadOnly = False
		colStyle.Width = 135
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Credit Days"
		colStyle.MappingName = "CompanyCreditDays"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Note"
		colStyle.MappingName = "CompanyNote"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Requires Order No"
		colStyle.MappingName = "CompanyRequiresOrderNo"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Standing Order No"
		colStyle.MappingName = "CompanyStandingOrderNo"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New Deklarit.WinHelper.DataGridDateTimePickerColumn
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).ShowCheckBox = True
		' Unlike the edit date, this picker uses the current culture's short date format and shows
		' no time.
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Short
		colStyle.HeaderText = "Company Standing Order No Date"
		colStyle.MappingName = "CompanyStandingOrderNoDate"
		colStyle.ReadOnly = False
		colStyle.Width = 270
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Custom Text1"
		colStyle.MappingName = "CompanyCustomText1"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Custom Text2"
		colStyle.MappingName = "CompanyCustomText2"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Custom Text3"
		colStyle.MappingName = "CompanyCustomText3"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Custom Text4"
		colStyle.MappingName = "CompanyCustomText4"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Custom Text5"
		colStyle.MappingName = "CompanyCustomText5"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompany.GridColumnStyles.Add(colStyle)

		' An applied table style replaces the grid's own appearance settings, so these are copied
		' from the grid to keep its colours, fonts, sorting, read-only state and header
		' visibility.
		tsCompany.AlternatingBackColor = dataGrid.AlternatingBackColor
		tsCompany.BackColor = dataGrid.BackColor
		tsCompany.ForeColor = dataGrid.ForeColor
		tsCompany.GridLineColor = dataGrid.GridLineColor
		tsCompany.HeaderBackColor = dataGrid.HeaderBackColor
		tsCompany.HeaderFont = dataGrid.HeaderFont
		tsCompany.HeaderForeColor = dataGrid.HeaderForeColor
		tsCompany.LinkColor = dataGrid.LinkColor
		tsCompany.SelectionBackColor = dataGrid.SelectionBackColor
		tsCompany.SelectionForeColor = dataGrid.SelectionForeColor
		tsCompany.AllowSorting = dataGrid.AllowSorting
		tsCompany.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		tsCompany.GridLineStyle = dataGrid.GridLineStyle
		tsCompany.ReadOnly = dataGrid.ReadOnly
		tsCompany.RowHeadersVisible = dataGrid.RowHeadersVisible

		Return tsCompany

	End Function


End Class
