' Shows the rows of a company contact view in a Windows Forms data grid and loads them a page at a
' time as the user scrolls down. The constructor builds one data set and a DataView over its
' CompanyContact table, then binds the grid to that view. At run time, InitLayout adds the column
' styles and, when FillAtStartup allows, calls Fill. Fill clears the data set and fetches the
' first page using the four filter parameters. When the scroll thumb nears the bottom, the scroll
' handler advances m_StartRow by PageSize and calls ReFill, so m_StartRow is the paging cursor
' that Fill resets and the handler moves.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class CompanyContactViewDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

	''' <summary>
	''' The data set that Fill and ReFill load into; dv1 is pointed at its CompanyContact table in
	''' the constructor and again whenever a non-null set is assigned through DataSet.
	''' </summary>
	Protected dsCompanyContactViewDataSet1 As SMS.CompanyContactViewDataSet
	''' <summary>
	''' Taken from SMS.DataAdapterFactory and taken again at the start of every Fill, so a provider
	''' changed after construction is used from the next Fill on; ReFill reuses whatever instance is
	''' current.
	''' </summary>
	Protected daCompanyContactViewDataAdapter1 As SMS.ICompanyContactViewDataAdapter
	Protected dv1 As DataView

	''' <summary>
	''' Filter arguments passed unchanged to both FillPage and Fill; changing them has no effect
	''' until the next Fill or ReFill.
	''' </summary>
	Protected m_ParameterstrCompanyName As String = ""
	Protected m_ParameterstrFirstName As String = ""
	Protected m_ParameterstrLastName As String = ""
	Protected m_ParameterblnInactive As Boolean = False

	''' <summary>
	''' With FillByPage on, Fill loads from row 0 and each scroll-triggered ReFill asks for PageSize
	''' more rows; m_StartRow holds the start of the last page requested, so with the default size
	''' it goes 0, 60, 120.
	''' </summary>
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Int32 = 60
	Protected m_StartRow As Int32 = 0


	Public Sub New()

           ' A provider that is already installed is kept; SimpleDataAdapterFactory is only a
           ' fallback for when none is set.
           If (SMS.DataAdapterFactory.Provider Is Nothing) Then SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory

           If (Not SMS.DataAdapterFactory.Provider Is Nothing) Then
               Me.daCompanyContactViewDataAdapter1 = SMS.DataAdapterFactory.GetCompanyContactViewDataAdapter
           End If

		Me.dsCompanyContactViewDataSet1 = New SMS.CompanyContactViewDataSet
		Me.dv1 = New DataView
		Me.dv1.Table = Me.dsCompanyContactViewDataSet1.CompanyContact

		' The grid binds to the view rather than to the data set, so the view's sorting and row
		' filter decide what is shown.
		Me.DataSource = Me.dv1
		Me.SetGridProperties(Me.daCompanyContactViewDataAdapter1, Me.dsCompanyContactViewDataSet1)

		AddHandler Me.VertScrollBar.ValueChanged, New EventHandler(AddressOf VertScrollBar_ValueChanged)
	End Sub

	<Category("Deklarit Work With "), _
	Browsable(False)> _
	Public Overridable Property DataSet() As SMS.CompanyContactViewDataSet
		Get
			Return Me.dsCompanyContactViewDataSet1
		End Get
		Set(ByVal Value As SMS.CompanyContactViewDataSet)
			' Assigning Nothing stores Nothing but leaves dv1 on the previous table, so the grid
			' keeps showing the old rows.
			Me.dsCompanyContactViewDataSet1 = Value
			If Not Value Is Nothing Then Me.dv1.Table = Me.dsCompanyContactViewDataSet1.CompanyContact
		End Set
	End Property

	<Category("Deklarit Work With "), _
		Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As SMS.ICompanyContactViewDataAdapter
		Get
			Return Me.daCompanyContactViewDataAdapter1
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

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrCompanyName() As String
		Get
			Return Me.m_ParameterstrCompanyName
		End Get
		Set(ByVal Value As String)
			Me.m_ParameterstrCompanyName = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrFirstName() As String
		Get
			Return Me.m_ParameterstrFirstName
		End Get
		Set(ByVal Value As String)
			Me.m_ParameterstrFirstName = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterstrLastName() As String
		Get
			Return Me.m_ParameterstrLastName
		End Get
		Set(ByVal Value As String)
			Me.m_ParameterstrLastName = Value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterblnInactive() As Boolean
		Get
			Return Me.m_ParameterblnInactive
		End Get
		Set(ByVal Value As Boolean)
			Me.m_ParameterblnInactive = Value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' At design time nothing is styled or filled. At run time the styles are created before
		' the data is loaded, so the first fill appears with the configured columns.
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
                   Me.daCompanyContactViewDataAdapter1 = SMS.DataAdapterFactory.GetCompanyContactViewDataAdapter
               End If

               ' Clearing the data set and resetting m_StartRow makes each Fill a fresh start,
               ' with paging restarting at row 0 and the current filter values.
               Me.dsCompanyContactViewDataSet1.Clear()
               m_StartRow = 0
               If (Me.FillByPage) Then
                   Me.daCompanyContactViewDataAdapter1.FillPage(Me.dsCompanyContactViewDataSet1, Me.m_ParameterstrCompanyName, Me.m_ParameterstrFirstName, Me.m_ParameterstrLastName, Me.m_ParameterblnInactive, 0, Me.PageSize())
               Else
                   Me.daCompanyContactViewDataAdapter1.Fill(Me.dsCompanyContactViewDataSet1, Me.m_ParameterstrCompanyName, Me.m_ParameterstrFirstName, Me.m_ParameterstrLastName, Me.m_ParameterblnInactive)
               End If
		Catch ex As Deklarit.Exception
			Me.ShowMessage(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Fetches one further page, starting at startRow, into the existing data set without clearing
	''' it first. When FillByPage is off it does nothing, because Fill then uses the non-paged call.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Int32)
		Try
			If (Me.FillByPage) Then
				Me.daCompanyContactViewDataAdapter1.FillPage(Me.dsCompanyContactViewDataSet1, Me.m_ParameterstrCompanyName, Me.m_ParameterstrFirstName, Me.m_ParameterstrLastName, Me.m_ParameterblnInactive, startRow, Me.PageSize())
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
			' Fires once the thumb's far edge reaches Maximum. With Maximum 100 and LargeChange
			' 20, a Value of 80 gives 100, which is not below 100, so the next page is requested;
			' a Value of 79 gives 99 and nothing happens.
			If Not (vsb.Value + vsb.LargeChange < vsb.Maximum) Then
				m_StartRow = m_StartRow + m_PageSize
				Me.ReFill(m_StartRow)
			End If
			' Puts the scroll bar back to the value read before ReFill, in case adding rows
			' changed it.
			vsb.Value = val
		End If
	End Sub


#End Region

	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' The style is added only when the grid has no table styles yet, so any styles already
		' present are left alone.
		If Me.TableStyles.Count = 0 Then
			Me.TableStyles.Clear()
			Dim GridTableStyleCompanyContact As DataGridTableStyle = Me.GetTableStyleCompanyContact(dataGrid1)
			Me.TableStyles.Add(GridTableStyleCompanyContact)
		End If
	End Sub

	''' <summary>
	''' The style's MappingName must match the name of the bound table, or the DataGrid ignores the
	''' style and shows default columns; each column's MappingName must equal a column name in that
	''' table. All nine columns are read-only, and the ID columns are right-aligned.
	''' </summary>
	Private Function GetTableStyleCompanyContact( _
			ByVal dataGrid As DataGrid) As DataGridTableStyle

		Dim tsCompanyContact As New DataGridTableStyle
		tsCompanyContact.MappingName = "CompanyContact"
		Dim colStyle As DataGridColumnStyle = Nothing

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company ID"
		colStyle.MappingName = "CompanyID"
		colStyle.ReadOnly = True
		colStyle.Width = 90
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Name"
		colStyle.MappingName = "CompanyName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.Alignment = HorizontalAlignment.Right
		colStyle.HeaderText = "Company Contact ID"
		colStyle.MappingName = "CompanyContactID"
		colStyle.ReadOnly = True
		colStyle.Width = 162
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact First Name"
		colStyle.MappingName = "CompanyContactFirstName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact Last Name"
		colStyle.MappingName = "CompanyContactLastName"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Contact No"
		colStyle.MappingName = "CompanyContactNo"
		colStyle.ReadOnly = True
		colStyle.Width = 162
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Fax No"
		colStyle.MappingName = "CompanyFaxNo"
		colStyle.ReadOnly = True
		colStyle.Width = 135
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridTextBoxColumn
		colStyle.HeaderText = "Company Email"
		colStyle.MappingName = "CompanyEmail"
		colStyle.ReadOnly = True
		colStyle.Width = 450
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		colStyle = New DataGridBoolColumn
		colStyle.HeaderText = "Company Contact Inactive"
		colStyle.MappingName = "CompanyContactInactive"
		colStyle.ReadOnly = True
		colStyle.Width = 216
		tsCompanyContact.GridColumnStyles.Add(colStyle)

		' An applied table style replaces the grid's own appearance settings, so these are copied
		' from the grid to keep its colours, fonts and display flags.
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
		tsCompanyContact.ReadOnly = dataGrid.ReadOnly
		tsCompanyContact.RowHeadersVisible = dataGrid.RowHeadersVisible

		Return tsCompanyContact

	End Function

End Class
