' Shows and edits order templates and their detail rows in a grid bound through a DataView to the
' OrderTemplates table of an OrderTemplatesDataSet, filled by an adapter from DataAdapterFactory.
' FillMethod picks how rows are loaded: "Fill" calls the adapter directly, while any other name is
' looked up on the adapter by reflection and run through InvokeFillByMethod. With FillByPage set,
' Fill and ReFill request PageSize rows at a time, and a scroll to the end advances m_StartRow by
' one page and calls ReFill. Two table styles are built, one for OrderTemplates and one for
' OrderTemplatesDetails.
Imports SMS
Imports Deklarit
Imports System.Data
Imports System.ComponentModel
Imports Deklarit.Components
Imports System.Windows.Forms
Imports System.Reflection

Public Class OrderTemplatesDataGrid
	Inherits DeklaritDataGrid
	'Hidden Standard Component Variables
	Protected dsOrderTemplatesDataSet1 As OrderTemplatesDataSet
	Protected daOrderTemplatesDataAdapter1 As IOrderTemplatesDataAdapter
	Protected dv1 As DataView
	''' <summary>
	''' Selects the adapter method used by Fill and ReFill. "Fill" is handled directly; any other
	''' value is used by name, and the paged path drops its first six characters, as in "FillBy".
	''' </summary>
	Protected m_FillMethod As String = "Fill"
	Protected m_FillByCompanyIDcompanyID As Integer
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Start row of the last page requested by scrolling; Fill resets it to 0 and each scroll to
	''' the end adds m_PageSize.
	''' </summary>
	Protected m_StartRow As Integer = 0

	Public Sub New()
		MyBase.New()
		If DataAdapterFactory.Provider Is Nothing Then
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory()
		End If
		If DataAdapterFactory.Provider IsNot Nothing Then
			' Taken again from the factory at the start of every Fill while a provider is set, so
			' this first instance can be replaced.
			daOrderTemplatesDataAdapter1 = DataAdapterFactory.GetOrderTemplatesDataAdapter()
		End If
		dsOrderTemplatesDataSet1 = New OrderTemplatesDataSet()
		dv1 = New DataView()
		dv1.Table = dsOrderTemplatesDataSet1.OrderTemplates
		' Binding to the view lets the DataSet setter change tables without rebinding DataSource.
		DataSource = dv1
		SetGridProperties(daOrderTemplatesDataAdapter1, dsOrderTemplatesDataSet1)
		' Names the two fill methods this control handles: "Fill" directly, and "FillByCompanyID"
		' through the reflection path in Fill and ReFill.
		myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Fill", "FillByCompanyID"})
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub

	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable Property DataSet() As OrderTemplatesDataSet
		Get
			Return dsOrderTemplatesDataSet1
		End Get
		Set(ByVal value As OrderTemplatesDataSet)
			dsOrderTemplatesDataSet1 = value
			' A Nothing value is stored while the view stays on its previous table.
			If value IsNot Nothing Then dv1.Table = dsOrderTemplatesDataSet1.OrderTemplates
		End Set
	End Property

	<Category("Deklarit Work With "), Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As IOrderTemplatesDataAdapter
		Get
			Return daOrderTemplatesDataAdapter1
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

	<DefaultValue("Fill"), Category("Deklarit Work With "), _
	TypeConverter(GetType(FillMethodsConverter))> _
	Public Overridable Property FillMethod() As String
		Get
			Return m_FillMethod
		End Get
		Set(ByVal value As String)
			' The value is not checked here. A name the adapter lacks makes GetMethod return
			' Nothing, and that Nothing is passed on to InvokeFillByMethod.
			m_FillMethod = value
		End Set
	End Property

	<Category("Deklarit Work With ")> _
	Public Overridable Property FillByCompanyIDcompanyID() As Integer
		Get
			Return m_FillByCompanyIDcompanyID
		End Get
		Set(ByVal value As Integer)
			m_FillByCompanyIDcompanyID = value
		End Set
	End Property

	Protected Overrides Sub InitLayout()
		MyBase.InitLayout()
		' Outside design mode, styles are built before myLoadData so rows loaded at startup are
		' shown with them.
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
			' Fetching the adapter on each Fill picks up a provider set after construction.
			If DataAdapterFactory.Provider IsNot Nothing Then
				daOrderTemplatesDataAdapter1 = DataAdapterFactory.GetOrderTemplatesDataAdapter()
			End If
			' Clearing and resetting m_StartRow means the next scroll-triggered ReFill asks for
			' row PageSize, for example 60, instead of continuing an earlier sequence.
			dsOrderTemplatesDataSet1.Clear()
			m_StartRow = 0
			If FillByPage Then
				If FillMethod = "Fill" Then
					daOrderTemplatesDataAdapter1.FillPage(dsOrderTemplatesDataSet1, 0, PageSize)
				Else
					' Builds the paged name by dropping the first six characters:
					' "FillByCompanyID" becomes "CompanyID" and then "FillPageByCompanyID". A
					' FillMethod shorter than six characters makes Substring throw
					' ArgumentOutOfRangeException, which the Catch below does not handle.
					Dim myMethod As MethodInfo = daOrderTemplatesDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daOrderTemplatesDataAdapter1, dsOrderTemplatesDataSet1, myMethod, 0, PageSize)
				End If
			Else
				If FillMethod = "Fill" Then
					daOrderTemplatesDataAdapter1.Fill(dsOrderTemplatesDataSet1)
				Else
					' The unpaged path looks up the FillMethod name as it stands, for example
					' "FillByCompanyID", and passes no start row or page size.
					Dim myMethod As MethodInfo = daOrderTemplatesDataAdapter1.GetType().GetMethod(FillMethod)
					InvokeFillByMethod(FillMethod, daOrderTemplatesDataAdapter1, dsOrderTemplatesDataSet1, myMethod)
				End If
			End If
		Catch e As Deklarit.Exception
			ShowMessage(e.Message)
		End Try
	End Sub

	''' <summary>
	''' Loads the page at startRow into the data set without clearing it and chooses the method the
	''' same way Fill does. The adapter is not fetched again here, so the one from the last Fill is
	''' used. When FillByPage is False nothing is loaded.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			If FillByPage Then
				If FillMethod = "Fill" Then
					daOrderTemplatesDataAdapter1.FillPage(dsOrderTemplatesDataSet1, startRow, PageSize)
				Else
					Dim myMethod As MethodInfo = daOrderTemplatesDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
					InvokeFillByMethod(FillMethod, daOrderTemplatesDataAdapter1, dsOrderTemplatesDataSet1, myMethod, startRow, PageSize)
				End If
			End If
		Catch e As Deklarit.Exception
			ShowMessage(e.Message)
		End Try
	End Sub

	Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		' Reacts to any VScrollBar, subclasses included (Mono's grid uses one).
		If TypeOf sender Is System.Windows.Forms.VScrollBar Then
			Dim ScrollBar As ScrollBar = CType(sender, ScrollBar)
			Dim value_orig As Integer = ScrollBar.Value
			' True once the visible rows reach the end: Value 45, LargeChange 15 and Maximum 60
			' give 60, which is not below 60, so the page starting at m_StartRow + m_PageSize is
			' requested.
			If Not (ScrollBar.Value + ScrollBar.LargeChange) < ScrollBar.Maximum Then
				m_StartRow = m_StartRow + m_PageSize
				ReFill(m_StartRow)
			End If
			' Restores the position the user had before the reload.
			ScrollBar.Value = value_orig
		End If
	End Sub

	'The code for the method SetDataGridStyle() is generated in the region below.
#Region " SetDataGridStyle "
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Both styles are created together, and only when the collection is empty, so styles set
		' up earlier are kept.
		If (TableStyles.Count = 0) Then
			TableStyles.Clear()

			Dim tableStyle As DataGridTableStyle = GetTableStyleOrderTemplates(dataGrid1)
			TableStyles.Add(tableStyle)

			' The grid matches this second style by name whenever it displays the
			' OrderTemplatesDetails table.
			tableStyle = GetTableStyleOrderTemplatesDetails(dataGrid1)
			TableStyles.Add(tableStyle)
		End If

	End Sub

	Private Function GetTableStyleOrderTemplates(ByVal dataGrid As DataGrid) As DataGridTableStyle
		'Creates the tableStyle object.
		Dim TableStyleOrderTemplates As New DataGridTableStyle
		' OrderTemplateID has no column style here, so the grid does not show it for this table.
		TableStyleOrderTemplates.MappingName = "OrderTemplates"
		Dim MyDataGridColumn As DataGridColumnStyle = Nothing

		'OrderTemplateDescription
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Description"
		MyDataGridColumn.MappingName = "OrderTemplateDescription"
		' Description, company ID and the active flag are editable while CompanyName is read-only.
		' All columns still become read-only when the grid's ReadOnly, copied below, is True.
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 450
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		'CompanyID
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Company ID"
		MyDataGridColumn.MappingName = "CompanyID"
		MyDataGridColumn.ReadOnly = False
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
		MyDataGridColumn.HeaderText = "Active"
		MyDataGridColumn.MappingName = "OrderTemplateActive"
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 54
		TableStyleOrderTemplates.GridColumnStyles.Add(MyDataGridColumn)

		' Copies the grid's colours, font and behaviour flags so this table looks like the grid
		' instead of using the style's own defaults.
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

	Private Function GetTableStyleOrderTemplatesDetails(ByVal dataGrid As DataGrid) As DataGridTableStyle
		'Creates the tableStyle object.
		Dim TableStyleOrderTemplatesDetails As New DataGridTableStyle
		' Must equal the detail DataTable's name for this style to take effect.
		TableStyleOrderTemplatesDetails.MappingName = "OrderTemplatesDetails"
		Dim MyDataGridColumn As DataGridColumnStyle = Nothing

		'OrderTemplateID
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "ID"
		MyDataGridColumn.MappingName = "OrderTemplateID"
		' The template ID is read-only in the details. ProductID is editable, while the PLU code
		' and description beside it are read-only.
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 45
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'ProductID
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Product ID"
		MyDataGridColumn.MappingName = "ProductID"
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 90
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'ProductPLUCode
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Product PLU Code"
		MyDataGridColumn.MappingName = "ProductPLUCode"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 144
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'ProductDescription
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Product Description"
		MyDataGridColumn.MappingName = "ProductDescription"
		MyDataGridColumn.ReadOnly = True
		MyDataGridColumn.Width = 450
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'OrderTemplateQty
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Qty"
		MyDataGridColumn.MappingName = "OrderTemplateQty"
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 45
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'OrderTemplatePrice
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.Alignment = HorizontalAlignment.Right
		MyDataGridColumn.HeaderText = "Price"
		MyDataGridColumn.MappingName = "OrderTemplatePrice"
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 45
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		'OrderTemplateNote
		MyDataGridColumn = New DataGridTextBoxColumn()
		MyDataGridColumn.HeaderText = "Note"
		MyDataGridColumn.MappingName = "OrderTemplateNote"
		MyDataGridColumn.ReadOnly = False
		MyDataGridColumn.Width = 450
		TableStyleOrderTemplatesDetails.GridColumnStyles.Add(MyDataGridColumn)

		' Same copy of grid settings as for the OrderTemplates style, so both tables look alike.
		TableStyleOrderTemplatesDetails.AlternatingBackColor = dataGrid.AlternatingBackColor
		TableStyleOrderTemplatesDetails.BackColor = dataGrid.BackColor
		TableStyleOrderTemplatesDetails.ForeColor = dataGrid.ForeColor
		TableStyleOrderTemplatesDetails.GridLineColor = dataGrid.GridLineColor
		TableStyleOrderTemplatesDetails.HeaderBackColor = dataGrid.HeaderBackColor
		TableStyleOrderTemplatesDetails.HeaderFont = dataGrid.HeaderFont
		TableStyleOrderTemplatesDetails.HeaderForeColor = dataGrid.HeaderForeColor
		TableStyleOrderTemplatesDetails.LinkColor = dataGrid.LinkColor
		TableStyleOrderTemplatesDetails.SelectionBackColor = dataGrid.SelectionBackColor
		TableStyleOrderTemplatesDetails.SelectionForeColor = dataGrid.SelectionForeColor
		TableStyleOrderTemplatesDetails.AllowSorting = dataGrid.AllowSorting
		TableStyleOrderTemplatesDetails.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		TableStyleOrderTemplatesDetails.GridLineStyle = dataGrid.GridLineStyle
		TableStyleOrderTemplatesDetails.ReadOnly = dataGrid.ReadOnly
		TableStyleOrderTemplatesDetails.RowHeadersVisible = dataGrid.RowHeadersVisible

		Return TableStyleOrderTemplatesDetails
	End Function
#End Region

End Class
