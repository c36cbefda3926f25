' Shows order template rows in a read-only grid that is bound through a DataView to the
' OrderTemplates table of an OrderTemplateViewDataSet, filled by an adapter taken from
' DataAdapterFactory. Loading starts in InitLayout outside design mode: the column styles are
' built first, then Fill runs when FillAtStartup is set. Fill clears the data set and reads either
' the first PageSize rows or all rows for the company in ParameterlngCompanyID. Scrolling to the
' end of the loaded rows advances m_StartRow by one page and calls ReFill, which loads that page
' without clearing the data set.
Imports SMS
Imports Deklarit
Imports System.Data
Imports System.ComponentModel
Imports Deklarit.Components
Imports System.Windows.Forms

Public Class OrderTemplateViewDataGrid
	Inherits DeklaritDataGrid
	'Hidden Standard Component Variables
	Protected dsOrderTemplateViewDataSet1 As OrderTemplateViewDataSet
	''' <summary>
	''' Replaced by a fresh adapter from the factory at the start of every Fill while a provider is
	''' set, so the instance returned by DataAdapter can change after a fill.
	''' </summary>
	Protected daOrderTemplateViewDataAdapter1 As IOrderTemplateViewDataAdapter
	Protected dv1 As DataView
	''' <summary>
	''' Passed as the company argument to every adapter call in Fill and ReFill; 0 unless set.
	''' </summary>
	Protected m_ParameterlngCompanyID As Integer = 0
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' First row of the page most recently requested. Fill resets it to 0 and each scroll to the
	''' end adds m_PageSize, giving 0, 60, 120 with the default page size.
	''' </summary>
	Protected m_StartRow As Integer = 0

	Public Sub New()
		MyBase.New()
		' Installs a SimpleDataAdapterFactory only when no provider has been set, so a provider
		' configured elsewhere is kept.
		If DataAdapterFactory.Provider Is Nothing Then
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory()
		End If
		If DataAdapterFactory.Provider IsNot Nothing Then
			daOrderTemplateViewDataAdapter1 = DataAdapterFactory.GetOrderTemplateViewDataAdapter()
		End If
		dsOrderTemplateViewDataSet1 = New OrderTemplateViewDataSet()
		' The grid binds to this view rather than to the table, so the DataSet setter can swap the
		' underlying table without rebinding DataSource.
		dv1 = New DataView()
		dv1.Table = dsOrderTemplateViewDataSet1.OrderTemplates
		DataSource = dv1
		SetGridProperties(daOrderTemplateViewDataAdapter1, dsOrderTemplateViewDataSet1)
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable Property DataSet() As OrderTemplateViewDataSet
		Get
			Return dsOrderTemplateViewDataSet1
		End Get
		Set(ByVal value As OrderTemplateViewDataSet)
			' A Nothing value is stored, but the view keeps its previous table.
			dsOrderTemplateViewDataSet1 = value
			If value IsNot Nothing Then
				dv1.Table = value.OrderTemplates
			End If
		End Set
	End Property

	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As IOrderTemplateViewDataAdapter
		Get
			Return daOrderTemplateViewDataAdapter1
		End Get
	End Property

	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable ReadOnly Property DataView() As DataView
		Get
			Return dv1
		End Get
	End Property

	'Deklarit Control Properties
	<DefaultValue(True)> _
	Public Overridable Property FillByPage() As Boolean
		Get
			Return m_FillByPage
		End Get
		Set(ByVal value As Boolean)
			m_FillByPage = value
		End Set
	End Property

	<DefaultValue(60)> _
	Public Overridable Property PageSize() As Integer
		Get
			Return m_PageSize
		End Get
		Set(ByVal value As Integer)
			m_PageSize = value
		End Set
	End Property

	<Category("DeKlarit Data Provider Parameters")> _
	Public Overridable Property ParameterlngCompanyID() As Integer
		Get
			Return m_ParameterlngCompanyID
		End Get
		Set(ByVal value As Integer)
			m_ParameterlngCompanyID = value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' In design mode no styles are built and no data is read; styles come before the load so
		' rows arrive into a grid that already has its columns.
		If (Not Me.DesignMode) Then
			CreateGridTablesStyles()
			myLoadData()
		End If
	End Sub

	Public Sub CreateGridTablesStyles()
		If CreateTableStyles Then
			SetDataGridStyle(Me)
		End If
	End Sub

	Public Overridable Sub myLoadData()
		If FillAtStartup Then
			Fill()
		End If
	End Sub

	Public Overridable Sub Fill()
		Try
			' Fetching the adapter again on each call picks up a provider changed after
			' construction.
			If DataAdapterFactory.Provider IsNot Nothing Then
				daOrderTemplateViewDataAdapter1 = DataAdapterFactory.GetOrderTemplateViewDataAdapter()
			End If
			' Clearing and resetting m_StartRow restarts paging, so the next scroll to the end
			' asks for row 60 when PageSize is 60.
			dsOrderTemplateViewDataSet1.Clear()
			m_StartRow = 0
			If FillByPage Then
				daOrderTemplateViewDataAdapter1.FillPage(dsOrderTemplateViewDataSet1, m_ParameterlngCompanyID, 0, PageSize)
			Else
				daOrderTemplateViewDataAdapter1.Fill(dsOrderTemplateViewDataSet1, m_ParameterlngCompanyID)
			End If
		Catch e As Deklarit.Exception
			ShowMessage(e.Message)
		End Try
	End Sub

	''' <summary>
	''' Loads PageSize rows starting at startRow into the existing data set without clearing it,
	''' using the adapter from the last Fill; when FillByPage is False it does nothing.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If FillByPage Then
				daOrderTemplateViewDataAdapter1.FillPage(dsOrderTemplateViewDataSet1, m_ParameterlngCompanyID, startRow, PageSize)
			End If
		Catch e As Deklarit.Exception
			ShowMessage(e.Message)
		End Try
	End Sub

	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If TypeOf sender Is System.Windows.Forms.VScrollBar Then
			Dim ScrollBar As ScrollBar = CType(sender, ScrollBar)
			Dim value_orig As Integer = ScrollBar.Value
			' True once the visible range reaches the end: with Value 40, LargeChange 20 and
			' Maximum 60, 40 + 20 is not below 60, so the page starting at m_StartRow + m_PageSize
			' is requested.
			If Not (ScrollBar.Value + ScrollBar.LargeChange) < ScrollBar.Maximum Then
				m_StartRow = m_StartRow + m_PageSize
				ReFill(m_StartRow)
			End If
			' Puts the scroll position back to the value it had before the reload.
			ScrollBar.Value = value_orig
		End If
	End Sub

	'The code for the method SetDataGridStyle() is generated in the region below.
#Region " SetDataGridStyle "
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Styles are built only when none exist, so styles added beforehand are left as they are.
		If (TableStyles.Count = 0) Then
			TableStyles.Clear()
			Dim DefaultGridTableStyleOrderTemplates As DataGridTableStyle = GetTableStyleOrderTemplates(dataGrid1)
			TableStyles.Add(DefaultGridTableStyleOrderTemplates)
		End If

	End Sub

	Private Function GetTableStyleOrderTemplates(ByVal dataGrid As DataGrid) As DataGridTableStyle
		'Creates the tableStyle object.
		Dim TableStyleOrderTemplates As New DataGridTableStyle
		' Must equal the DataTable name for the grid to apply this style; each column's
		' MappingName must likewise equal a column name in that table.
		TableStyleOrderTemplates.MappingName = "OrderTemplates"
		Dim MyDataGridColumn As DataGridColumnStyle = Nothing

		'OrderTemplateID
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Order Templates ID"
		MyDataGridColumn.MappingName = "OrderTemplateID"
		' Every column in this style is read-only.
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 162
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		'OrderTemplateDescription
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Order Templates Description"
		MyDataGridColumn.MappingName = "OrderTemplateDescription"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 450
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		'CompanyID
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Company ID"
		MyDataGridColumn.MappingName = "CompanyID"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 90
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		'CompanyName
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Company Name"
		MyDataGridColumn.MappingName = "CompanyName"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 450
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		'OrderTemplateActive
		MyDataGridColumn = New DataGridBoolColumn()
		MyDataGridColumn.HeaderText = "Order Templates Active"
		MyDataGridColumn.MappingName = "OrderTemplateActive"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 198
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		' Copies the grid's colours, font and behaviour flags so this table looks like the grid
		' instead of using the table style's own defaults.
		TableStyleOrderTemplates.AlternatingBackColor = dataGrid.AlternatingBackColor
		TableStyleOrderTemplates.BackColor = dataGrid.BackColor
		TableStyleOrderTemplates.ForeColor = dataGrid.ForeColor
		TableStyleOrderTemplates.GridLineColor = dataGrid.GridLineColor
		TableStyleOrderTemplates.HeaderBackColor = dataGrid.HeaderBackColor
		TableStyleOrderTemplates.HeaderFont = dataGrid.HeaderFont
		TableStyleOrderTemplates.HeaderForeColor = dataGrid.HeaderForeColor
		TableStyleOrderTemplates.LinkColor = dataGrid.LinkColor
		TableStyleOrderTemplates.SelectionBackColor = dataGrid.SelectionBackColor
		TableStyleOrderTemplates.SelectionForeColor = dataGrid.SelectionForeColor
		TableStyleOrderTemplates.AllowSorting = dataGrid.AllowSorting
		TableStyleOrderTemplates.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		TableStyleOrderTemplates.GridLineStyle = dataGrid.GridLineStyle
		TableStyleOrderTemplates.ReadOnly = dataGrid.ReadOnly
		TableStyleOrderTemplates.RowHeadersVisible = dataGrid.RowHeadersVisible

		Return TableStyleOrderTemplates
	End Function
#End Region

End Class
