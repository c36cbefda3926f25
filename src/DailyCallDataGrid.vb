' Shows a read-only, paged list of CompanyContact rows from a DailyCallDataSet in a Deklarit data
' grid, filtered by one integer parameter. The constructor gets an adapter from the shared
' DataAdapterFactory, creates a fresh data set and binds the grid to a DataView over its table.
' InitLayout then builds the column styles and, if the inherited startup flag allows, calls Fill.
' Fill clears the data set, resets the row cursor and loads either the first page or the whole
' result. Scrolling to the bottom advances the cursor by PageSize and calls ReFill, which loads
' into the same data set without clearing it.
Option Strict Off
Option Explicit On
Imports SMS

Public Class DailyCallDataGrid
Inherits Deklarit.Components.DeklaritDataGrid
#Region "Protected Attributes"
	''' <summary>
	''' Replacing this through the DataSet property also repoints dv1 at the new CompanyContact
	''' table, unless the new value is Nothing.
	''' </summary>
	Protected dsDailyCallDataSet1 As DailyCallDataSet
	''' <summary>
	''' The adapter is fetched from the factory in the constructor and again on every Fill; ReFill
	''' uses whichever instance was fetched last.
	''' </summary>
	Protected daDailyCallDataAdapter1 As IDailyCallDataAdapter
	
	''' <summary>
	''' This is the grid's real DataSource. It reads the table directly, so rows that Fill or ReFill
	''' put into the table appear without rebinding.
	''' </summary>
	Protected dv1 As DataView
	
	
	''' <summary>
	''' This filter value is passed to every Fill and FillPage call. It stays 0 until set.
	''' </summary>
	Protected m_ParameterDailyCall As Integer = 0
	Protected m_FillByPage As Boolean = True
	Protected m_PageSize As Integer = 60
	''' <summary>
	''' Holds the start row of the last page requested. Fill resets it to 0, and each scroll to the
	''' end adds PageSize: 0, 60, 120 with the default size.
	''' </summary>
	Protected m_StartRow As Integer = 0
	
#End Region
	Public Sub New()
		MyBase.New()
		
		'Provider  (default is SimpleDataAdapterFactory)
		If DataAdapterFactory.Provider Is Nothing Then
			' Provider is reached through the type name, so it is shared by every grid. The first
			' grid created installs the default and later ones reuse whatever is set.
			DataAdapterFactory.Provider = New SimpleDataAdapterFactory()
		End If
		
		'DataAdapters
		If Not DataAdapterFactory.Provider Is Nothing Then
			daDailyCallDataAdapter1 = DataAdapterFactory.GetDailyCallDataAdapter()
		End If
		
		
		'DataSets
		dsDailyCallDataSet1 = New DailyCallDataSet
		
		dv1 = New DataView
		dv1.Table = dsDailyCallDataSet1.CompanyContact
		
		' Binding to the view rather than the data set makes the grid show the CompanyContact
		' table directly, without table navigation.
		DataSource = dv1
		
		SetGridProperties(daDailyCallDataAdapter1, dsDailyCallDataSet1)
		' Hooks the inherited vertical scroll bar so that reaching the bottom pulls in the next
		' page.
		AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
	End Sub
	
	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable Property DataSet() As DailyCallDataSet
		Get
			Return dsDailyCallDataSet1
		End Get
		Set (ByVal Value As DailyCallDataSet)
			' Setting Nothing stores Nothing but leaves dv1 on the previous table, so the grid
			' keeps showing the old rows while this property returns Nothing.
			dsDailyCallDataSet1 = Value
			If Not Value Is Nothing Then dv1.Table = dsDailyCallDataSet1.CompanyContact
		End Set
	End Property
	
	<System.ComponentModel.Category("Deklarit Work With ")> _
	<System.ComponentModel.Browsable(False)> _
	Public Overridable ReadOnly Property DataAdapter() As IDailyCallDataAdapter
		Get
			Return daDailyCallDataAdapter1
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
	''' DefaultValue only tells the designer which value need not be serialized; the real defaults
	''' come from the field initializers.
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
	''' The setter only stores the value and does not reload, so call Fill afterwards to apply a new
	''' parameter.
	''' </summary>
	<System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _ 
	Public Overridable Property ParameterDailyCall() As Integer
		Get
			Return m_ParameterDailyCall
		End Get
		Set (ByVal Value As Integer)
			m_ParameterDailyCall = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Styles are built and data is loaded only at run time, so opening the form in the designer
	''' never calls the adapter.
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
		' FillAtStartup is inherited. When it is off, a form can set ParameterDailyCall first and
		' call Fill itself.
		If FillAtStartup Then
			Fill()
		End If
	End   Sub
	
	Public Overridable Sub Fill()
		Try
			
			If Not DataAdapterFactory.Provider Is Nothing Then
				' The adapter is fetched again here so that a provider swapped in after
				' construction is used from the next Fill on.
				daDailyCallDataAdapter1 = DataAdapterFactory.GetDailyCallDataAdapter()
			End If
			
			' Clearing first means no rows from an earlier load or parameter remain.
			dsDailyCallDataSet1.Clear()
			
			' Resetting the cursor means the next scroll-triggered load starts at PageSize, just
			' after this first page.
			m_StartRow = 0
			If FillByPage Then
				daDailyCallDataAdapter1.FillPage(dsDailyCallDataSet1, m_ParameterDailyCall, 0, Me.PageSize)
			Else
				daDailyCallDataAdapter1.Fill(dsDailyCallDataSet1, m_ParameterDailyCall)
			End If
			
		Catch ex As Deklarit.Exception
			' Only Deklarit.Exception is caught and shown; any other exception reaches the caller,
			' for example InitLayout.
			ShowMessage(ex.Message)
		End Try
		
	End   Sub


	''' <summary>
	''' Loads another page at startRow without clearing the data set or refetching the adapter. With
	''' FillByPage off it does nothing, although the scroll handler still advances m_StartRow.
	''' </summary>
	Public Overridable Sub ReFill(ByVal startRow As Integer)
		Try
			
			If FillByPage Then
				daDailyCallDataAdapter1.FillPage(dsDailyCallDataSet1, m_ParameterDailyCall, startRow, Me.PageSize)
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
			
			' This counts as reaching the end. For example, with Value 40, LargeChange 20 and
			' Maximum 60, 40+20 >= 60, so m_StartRow goes from 0 to 60 and ReFill(60) runs.
			If  (vsb.Value + vsb.LargeChange) >= vsb.Maximum Then
				m_StartRow += m_PageSize
				ReFill(m_StartRow)
			End If
			
			' Puts back the position saved before ReFill, in case the new rows moved the thumb.
			vsb.Value = v
			
		End If
	End Sub
	
	
	Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Styles are added only when none exist, so styles set elsewhere are kept and repeated
		' InitLayout calls add no duplicates.
		If TableStyles.Count = 0 Then
			TableStyles.Clear()
			
			'WWW Grid styles 
			Dim ts1 As DataGridTableStyle = GetTableStyleCompanyContact(dataGrid1)
			TableStyles.Add(ts1)
			
		End If
	End Sub
	
	
	Private Function GetTableStyleCompanyContact(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim dgts As DataGridTableStyle = New DataGridTableStyle
		' This must equal the bound table's name, or the grid ignores the style and generates its
		' own columns.
		dgts.MappingName = "CompanyContact"
		
		
		
		Dim column As DataGridColumnStyle = Nothing
		
		
		column = New DataGridTextBoxColumn
		column.HeaderText = "Company Name"
		column.MappingName = "CompanyName"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		' Of the text columns, only this ID is right-aligned.
		column.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		
		column.HeaderText = "Company Contact ID"
		column.MappingName = "CompanyContactID"
		column.ReadOnly = true
		column.Width = 162
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		column.HeaderText = "Company Contact First Name"
		column.MappingName = "CompanyContactFirstName"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		column.HeaderText = "Company Contact Last Name"
		column.MappingName = "CompanyContactLastName"
		column.ReadOnly = true
		column.Width = 450
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		column.HeaderText = "Company Contact No"
		column.MappingName = "CompanyContactNo"
		column.ReadOnly = true
		column.Width = 162
		dgts.GridColumnStyles.Add(column)
		
		' The weekday flags use check-box columns; being read-only, they display but cannot be
		' toggled.
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Monday"
		column.MappingName = "CompanyContactMonday"
		column.ReadOnly = true
		column.Width = 198
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Tuesday"
		column.MappingName = "CompanyContactTuesday"
		column.ReadOnly = true
		column.Width = 207
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Wednesday"
		column.MappingName = "CompanyContactWednesday"
		column.ReadOnly = true
		column.Width = 225
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Thursday"
		column.MappingName = "CompanyContactThursday"
		column.ReadOnly = true
		column.Width = 216
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Friday"
		column.MappingName = "CompanyContactFriday"
		column.ReadOnly = true
		column.Width = 198
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridTextBoxColumn
		column.HeaderText = "Company Contact Call Time"
		column.MappingName = "CompanyContactCallTime"
		column.ReadOnly = true
		column.Width = 225
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Inactive"
		column.MappingName = "CompanyContactInactive"
		column.ReadOnly = true
		column.Width = 216
		dgts.GridColumnStyles.Add(column)
		
		column = New DataGridBoolColumn
		column.HeaderText = "Company Contact Completed"
		column.MappingName = "CompanyContactCompleted"
		column.ReadOnly = true
		column.Width = 225
		dgts.GridColumnStyles.Add(column)
		
		
		' A table style overrides the grid's own appearance once applied, so the grid's current
		' colors, font and options are copied in to keep the control's look.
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
