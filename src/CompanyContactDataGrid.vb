' Shows company contacts from a CompanyContactDataSet in an editable Windows Forms grid, bound
' through a DataView on the CompanyContact table. Construction ensures the shared adapter factory
' exists, takes a contact adapter from it, and sets up the data set, the view and the list of fill
' methods. InitLayout then builds the column styles and loads data if FillAtStartup allows it.
' Fill empties the data set and, by FillMethod and FillByPage, calls Fill or FillPage directly or
' a FillBy or FillPageBy method by reflection. m_StartRow is shared between Fill, which resets it,
' and the scroll handler, which moves it on by a page before ReFill fetches that page.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Imports SMS

''' <summary>
''' Editable grid of company contacts, bound through a DataView to the CompanyContact table.
''' FillMethod picks the adapter method that loads the rows. With FillByPage on, rows come a page
''' at a time as the user scrolls to the bottom.
''' </summary>
Public Class CompanyContactDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	''' <summary>
	''' Fill and ReFill always load into the data set this field holds when they run; the DataSet
	''' property can replace it.
	''' </summary>
	Protected dsCompanyContactDataSet1 As SMS.CompanyContactDataSet
	''' <summary>
	''' Replaced from the factory on every Fill, so paging through ReFill uses the adapter of the
	''' last full load.
	''' </summary>
	Protected daCompanyContactDataAdapter1 As SMS.ICompanyContactDataAdapter
	''' <summary>
	''' Stays the grid's DataSource for the grid's whole life; only its Table changes when a new
	''' data set is assigned.
	''' </summary>
	Protected dv1 As DataView

	''' <summary>
	''' "Fill" or a "FillBy…" name: the paging code cuts off six characters, "FillBy", and puts
	''' "FillPageBy" in front.
	''' </summary>
	Protected m_FillMethod As String = "Fill"
	Protected m_FillByCompanyIDcompanyID As Int32

	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Int32 = 60
	''' <summary>
	''' Offset of the most recent page requested: 0 after Fill, then 60, 120 and so on with the
	''' default PageSize, one step per scroll to the bottom.
	''' </summary>
	Protected m_StartRow As Int32 = 0


	Public Sub New()

           ' A Provider the host program set before the first grid is built is left in place;
           ' otherwise the connection string named SMS is used.
           If (SMS.DataAdapterFactory.Provider Is Nothing) Then SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory

		If (Not SMS.DataAdapterFactory.Provider Is Nothing) Then
			Me.daCompanyContactDataAdapter1 = SMS.DataAdapterFactory.GetCompanyContactDataAdapter
		End If

		Me.dsCompanyContactDataSet1 = New SMS.CompanyContactDataSet
		Me.dv1 = New DataView
		' The view wraps the data set's CompanyContact table, so the grid shows the rows the
		' adapters load into it.
		Me.dv1.Table = Me.dsCompanyContactDataSet1.CompanyContact

		' Binding to the view rather than the table keeps the same DataSource when the DataSet
		' property swaps the table behind it.
		Me.DataSource = Me.dv1
		Me.SetGridProperties(Me.daCompanyContactDataAdapter1, Me.dsCompanyContactDataSet1)

		' Shared across all DeklaritDataGrid instances, so the grid constructed last replaces the
		' list. "FillByCompanyID" must be a method on the adapter, and with paging
		' "FillPageByCompanyID" must be one as well.
		Deklarit.Components.DeklaritDataGrid.myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection( _
			New String() {"Fill", "FillByCompanyID"})

		' Scrolling to the bottom of this bar is what requests the next page.
		AddHandler Me.VertScrollBar.ValueChanged, New EventHandler(AddressOf VertScrollBar_ValueChanged)
	End Sub

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable Property DataSet() As SMS.CompanyContactDataSet
		Get
			Return Me.dsCompanyContactDataSet1
		End Get
		Set(ByVal Value As SMS.CompanyContactDataSet)
			Me.dsCompanyContactDataSet1 = Value
			' Setting Nothing stores it while the view stays on the old table.
			If Not Value Is Nothing Then Me.dv1.Table = Me.dsCompanyContactDataSet1.CompanyContact
		End Set
	End Property

	<Category("Deklarit Work With "), _
		Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As SMS.ICompanyContactDataAdapter
		Get
			Return Me.daCompanyContactDataAdapter1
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
	Public Overridable Property FillByCompanyIDcompanyID() As Int32
		Get
			Return Me.m_FillByCompanyIDcompanyID
		End Get
		Set(ByVal Value As Int32)
			Me.m_FillByCompanyIDcompanyID = Value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' Design mode skips both the styles and the data load.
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
		' FillAtStartup, from the base grid, decides whether the first load happens as the control
		' lays out.
		If (Me.FillAtStartup()) Then
			Me.Fill()
		End If
	End Sub

	Public Overridable Sub Fill()
		Try
			If (Not SMS.DataAdapterFactory.Provider Is Nothing) Then
				' Fetched anew, so a changed Provider takes effect on this load.
				Me.daCompanyContactDataAdapter1 = SMS.DataAdapterFactory.GetCompanyContactDataAdapter
			End If

			' Rows from earlier loads and pages are dropped, and the offset restarts at 0 to
			' match.
			Me.dsCompanyContactDataSet1.Clear()
			m_StartRow = 0
			If (Me.FillByPage) Then
				If Me.FillMethod = "Fill" Then
					' The first page only: PageSize rows from offset 0.
					Me.daCompanyContactDataAdapter1.FillPage(Me.dsCompanyContactDataSet1, 0, Me.PageSize())
				Else
					' Builds the paged method name from the suffix, so "FillByCompanyID" becomes
					' "FillPageByCompanyID".
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyContactDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					' The method found for the suffix is handed over with offset 0 and PageSize.
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyContactDataAdapter1, Me.dsCompanyContactDataSet1, mi, 0, Me.PageSize)
				End If
			Else
				If Me.FillMethod = "Fill" Then
					Me.daCompanyContactDataAdapter1.Fill(Me.dsCompanyContactDataSet1)
				Else
					' The unpaged variant is looked up by FillMethod unchanged and called without
					' offset or page size.
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyContactDataAdapter1.GetType.GetMethod(Me.FillMethod)
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyContactDataAdapter1, Me.dsCompanyContactDataSet1, mi)
				End If
			End If
		Catch ex As Deklarit.Exception
			' Only Deklarit.Exception is turned into a message; other exceptions are not caught
			' here.
			Me.ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Unlike Fill, neither clears the data set nor takes a fresh adapter.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Int32)
		Try
			' With paging off, nothing is loaded even though the scroll handler has already moved
			' the offset.
			If (Me.FillByPage) Then
				If Me.FillMethod = "Fill" Then
					Me.daCompanyContactDataAdapter1.FillPage(Me.dsCompanyContactDataSet1, startRow, Me.PageSize())
				Else
					Dim mi As System.Reflection.MethodInfo = Me.daCompanyContactDataAdapter1.GetType.GetMethod("FillPageBy" + Me.FillMethod.Substring(6))
					Me.InvokeFillByMethod(Me.FillMethod, Me.daCompanyContactDataAdapter1, Me.dsCompanyContactDataSet1, mi, startRow, Me.PageSize)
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
			' True at the end of the range: Maximum 100 and LargeChange 20 load a page once Value
			' reaches 80.
			If Not (vsb.Value + vsb.LargeChange < vsb.Maximum) Then
				' Moved on before ReFill so that it requests the page after the one already asked
				' for.
				m_StartRow = m_StartRow + m_PageSize
				Me.ReFill(m_StartRow)
			End If
			' Restores the value read before the load, so the thumb doesn't jump when the new rows
			' change the bar.
			vsb.Value = val
		End If
	End Sub


#End Region

	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Only when the grid has no styles yet, so styles added beforehand win over the built-in
		' one.
		If Me.TableStyles.Count = 0 Then
			Me.TableStyles.Clear()
			Dim GridTableStyleCompanyContact As DataGridTableStyle = Me.GetTableStyleCompanyContact(dataGrid1)
			Me.TableStyles.Add(GridTableStyleCompanyContact)
		End If
	End Sub

	Private Function GetTableStyleCompanyContact( _
			ByVal dataGrid As DataGrid) As DataGridTableStyle

		Dim tsCompanyContact As New DataGridTableStyle
		' Must equal the data table's name, or the grid ignores this style.
		tsCompanyContact.MappingName = "CompanyContact"
		Dim colStyle As DataGridColumnStyle = Nothing

		colStyle = New DataGridTextBoxColumn
		' CompanyID is the only right-aligned column here.
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company ID"
		colStyle.MappingName = "CompanyID"
		colStyle.ReadOnly = False
		' Widths are in pixels; the text columns for names and email get 450.
		colStyle.Width = 90
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact First Name"
		colStyle.MappingName = "CompanyContactFirstName"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact Last Name"
		colStyle.MappingName = "CompanyContactLastName"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact No"
		colStyle.MappingName = "CompanyContactNo"
		colStyle.ReadOnly = False
		colStyle.Width = 162
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Fax No"
		colStyle.MappingName = "CompanyFaxNo"
		colStyle.ReadOnly = False
		colStyle.Width = 135
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Email"
		colStyle.MappingName = "CompanyEmail"
		colStyle.ReadOnly = False
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		' The inactive flag, the seven weekday columns and the completed flag are Boolean columns
		' shown as check boxes.
		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Inactive"
		colStyle.MappingName = "CompanyContactInactive"
		colStyle.ReadOnly = False
		colStyle.Width = 216
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Sunday"
		colStyle.MappingName = "CompanyContactSunday"
		colStyle.ReadOnly = False
		colStyle.Width = 198
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Monday"
		colStyle.MappingName = "CompanyContactMonday"
		colStyle.ReadOnly = False
		colStyle.Width = 198
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Tuesday"
		colStyle.MappingName = "CompanyContactTuesday"
		colStyle.ReadOnly = False
		colStyle.Width = 207
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Wednesday"
		colStyle.MappingName = "CompanyContactWednesday"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Thursday"
		colStyle.MappingName = "CompanyContactThursday"
		colStyle.ReadOnly = False
		colStyle.Width = 216
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Friday"
		colStyle.MappingName = "CompanyContactFriday"
		colStyle.ReadOnly = False
		colStyle.Width = 198
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Saturday"
		colStyle.MappingName = "CompanyContactSaturday"
		colStyle.ReadOnly = False
		colStyle.Width = 216
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		' The call time is edited as plain text, not with a date picker.
		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact Call Time"
		colStyle.MappingName = "CompanyContactCallTime"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New Deklarit.WinHelper.DataGridDateTimePickerColumn
		' Unlike the call-date column, this picker shows a check box, which the call-date column
		' lacks.
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).ShowCheckBox = True
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
		DirectCast(colStyle, Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Custom
		colStyle.HeaderText = "Company Contact Another Call Date"
		' The data column is CompanyContactAnotherCallDateTime, while the header text leaves off
		' "Time".
		colStyle.MappingName = "CompanyContactAnotherCallDateTime"
		colStyle.ReadOnly = False
		colStyle.Width = 297
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Completed"
		colStyle.MappingName = "CompanyContactCompleted"
		colStyle.ReadOnly = False
		colStyle.Width = 225
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		' The colours and flags are taken from the grid once, so changes to the grid afterwards
		' don't affect this style.
		tsCompanyContact.AlternatingBackColor = dataGrid.AlternatingBackColor
		tsCompanyContact.BackColor = dataGrid.BackColor
		tsCompanyContact.ForeColor = dataGrid.ForeColor
		tsCompanyContact.GridLineColor = dataGrid.GridLineColor
		tsCompanyContact.HeaderBackColor = dataGrid.HeaderBackColor
		tsCompanyContact.HeaderFont = dataGrid.HeaderFont
		tsCompanyContact.HeaderForeColor = dataGrid.HeaderForeColor
		tsCompanyContact.LinkColor = dataGrid.LinkColor
		tsCompanyContact.SelectionBackColor = dataGrid.SelectionBackColor
		tsCompanyContact.SelectionForeColor = dataGrid.SelectionForeColor
		tsCompanyContact.AllowSorting = dataGrid.AllowSorting
		tsCompanyContact.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		tsCompanyContact.GridLineStyle = dataGrid.GridLineStyle
		' The column styles are all editable, but this copies the grid's ReadOnly onto the whole
		' table style.
		tsCompanyContact.ReadOnly = dataGrid.ReadOnly
		tsCompanyContact.RowHeadersVisible = dataGrid.RowHeadersVisible

		Return tsCompanyContact

	End Function


End Class
