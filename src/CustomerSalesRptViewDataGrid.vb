' Shows a read-only orders report in a Deklarit data grid, loaded from an
' ICustomerSalesRptViewDataAdapter and filtered by a company name and an order date range. The
' constructor registers a SimpleDataAdapterFactory when DataAdapterFactory has no provider, takes
' the adapter from it, and binds a DataView over the dataset's Orders table as the grid's data
' source. At run time InitLayout builds the seven-column table style and calls Fill when
' FillAtStartup is set. Fill clears the dataset and loads the first page, and the scroll handler
' calls ReFill with a start row that moves forward by PageSize. The three parameter fields are
' read at every Fill and ReFill, so changing them affects the next load.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SMS
Imports Deklarit.WinHelper

Public Class CustomerSalesRptViewDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid


#Region "Declarations"

#Region "Global Declarations"

	''' <summary>
	''' Fill clears and reloads this dataset in place, and the DataSet property can replace it.
	''' </summary>
	Protected dsCustomerSalesRptViewDataSet1 As CustomerSalesRptViewDataSet
	''' <summary>
	''' Stays Nothing if no provider exists at construction; Fill replaces it whenever a provider is
	''' set.
	''' </summary>
	Protected daCustomerSalesRptViewDataAdapter1 As ICustomerSalesRptViewDataAdapter 

	''' <summary>
	''' The grid binds to this view, so replacing the dataset only requires repointing the view's
	''' Table at the new Orders table.
	''' </summary>
	Protected dv1 As DataView

#End Region


#End Region 'Declarations

#Region "Constructor"
	Public  Sub New()
		
		MyBase.New()

		' Deklarit support: add system initialization code after this line
		' You should add code here if you have customized your
		' DataAdapter, DataSet and method calls. This will prevent
		' The component designer from overwriting  your changes.
        If DataAdapterFactory.Provider Is Nothing Then
            ' The factory is created directly here, without loading it by assembly name; once
            ' registered, it serves this grid and any later one.
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            ' When no provider exists, the adapter stays Nothing, and SetGridProperties receives
            ' Nothing.
            daCustomerSalesRptViewDataAdapter1 = DataAdapterFactory.GetCustomerSalesRptViewDataAdapter
        End If
        dsCustomerSalesRptViewDataSet1 = New CustomerSalesRptViewDataSet

		'Setup Databindings
        dv1 = New DataView()
        dv1.Table = dsCustomerSalesRptViewDataSet1.Orders
        Me.DataSource = dv1

        SetGridProperties(daCustomerSalesRptViewDataAdapter1, dsCustomerSalesRptViewDataSet1)

		'Setup PageDown triggers
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
	End Sub
#End Region

#Region "Deklarit Manged Code"

    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable Property DataSet() As CustomerSalesRptViewDataSet
        Get 'Returns the private DataSet
            Return dsCustomerSalesRptViewDataSet1
        End Get
        Set(ByVal Value As CustomerSalesRptViewDataSet)
            ' Assigning Nothing stores Nothing but leaves dv1 on the previous Orders table.
            dsCustomerSalesRptViewDataSet1 = Value
            If Not Value Is Nothing Then dv1.Table = Value.Orders
        End Set
    End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataAdapter() As ICustomerSalesRptViewDataAdapter
        Get 'Returns the private DataAdapter
            'Necessary if you want to Add or Update the data
            Return daCustomerSalesRptViewDataAdapter1
        End Get
    End Property
    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get 'Returns DataView
            Return dv1
        End Get
    End Property

#Region "Fill Properties"

    ''' <summary>
    ''' When True, Fill loads only the first PageSize rows and scrolling loads more; when False,
    ''' Fill loads all matching rows and ReFill does nothing.
    ''' </summary>
    Protected m_FillByPage As Boolean = True
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' Serves both as the page length passed to FillPage and as the step by which the scroll
    ''' handler moves m_StartRow.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

#End Region
#Region "Provider Parameters"
    ' Use these properties to set parameters for the data provider.
    Protected m_ParameterstrCompanyName As String = ""
    ''' <summary>
    ''' Passed unchanged as the first filter argument of every Fill and FillPage call; it defaults
    ''' to an empty string.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return m_ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            m_ParameterstrCompanyName = Value
        End Set
    End Property
    ''' <summary>
    ''' Both dates default to DateTime.Now at construction, so unless they are set, the range spans
    ''' only the instant the grid was created.
    ''' </summary>
    Protected m_ParameterdtStartOrderDate As DateTime = DateTime.Now
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdtStartOrderDate() As DateTime
        Get
            Return m_ParameterdtStartOrderDate
        End Get
        Set(ByVal Value As DateTime)
            m_ParameterdtStartOrderDate = Value
        End Set
    End Property
    Protected m_ParameterdtEndOrderDate As DateTime = DateTime.Now
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdtEndOrderDate() As DateTime
        Get
            Return m_ParameterdtEndOrderDate
        End Get
        Set(ByVal Value As DateTime)
            m_ParameterdtEndOrderDate = Value
        End Set
    End Property
#End Region

#End Region  'Deklarit Manged Code 

#Region "Methods"
    Protected  Overrides Sub InitLayout()
		MyBase.InitLayout()
		' In design mode neither styles nor data are set up, so the designer never queries the
		' adapter; styles are built before the first fill.
		If (Not Me.DesignMode) Then
			Me.CreateGridTablesStyles()
			myLoadData()
		End If

	End Sub
	
	'Creates table styles for the Master/Child Table Relationship
    Public Sub CreateGridTablesStyles()
        If (Me.CreateTableStyles) Then
            SetDataGridStyle( Me )

        End If
	End Sub

    Overridable Sub myLoadData ()
        If (Me.FillAtStartup) Then Me.Fill()
    End Sub

#Region "Fill Methods"

    ''' <summary>
    ''' Start row of the most recently requested page; Fill resets it to 0, and the scroll handler
    ''' adds m_PageSize to it before each ReFill.
    ''' </summary>
    Protected m_StartRow As Integer = 0
    Overridable Sub Fill()
        'Fills the DataSet
        Try
            ' A fresh adapter is taken on every fill, so a provider registered after construction
            ' is picked up here.
            If (Not DataAdapterFactory.Provider Is Nothing) Then
                daCustomerSalesRptViewDataAdapter1 = DataAdapterFactory.GetCustomerSalesRptViewDataAdapter
            End If
            ' Clearing and resetting the start row make Fill a full reload; ReFill does not clear,
            ' so its pages add to the rows already loaded.
            dsCustomerSalesRptViewDataSet1.Clear()
            m_StartRow = 0
            If (Me.FillByPage) Then
                ' The adapter receives the arguments in this order: company name, start date, end
                ' date, then first row and row count.
                daCustomerSalesRptViewDataAdapter1.FillPage(dsCustomerSalesRptViewDataSet1, m_ParameterstrCompanyName, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, 0, PageSize)
            Else
                daCustomerSalesRptViewDataAdapter1.Fill(dsCustomerSalesRptViewDataSet1, m_ParameterstrCompanyName, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate)
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit exceptions are caught and shown as a message; any other exception goes
            ' to the caller.
            ShowMessage(ex.Message)
        End Try

    End Sub
    Overridable Sub ReFill(ByVal startRow As Integer)
        'Set Paramters, and
        'ReFills the DataSet
        Try
            ' With paging off, ReFill does nothing, because Fill has already loaded every row.
            If (Me.FillByPage) Then
                ' Uses the current parameter values, so a filter changed since the last Fill
                ' applies to the later pages but not to the rows already shown.
                daCustomerSalesRptViewDataAdapter1.FillPage(dsCustomerSalesRptViewDataSet1, m_ParameterstrCompanyName, m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, startRow, PageSize)
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    'The Following routine is code that enables paging 
    'of records.  If you want to alter your data by filtering 
    'or want to change the inital nuber of records returned 
    'change the fill call and add a ReTrieve Dataset
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A VScrollBar of any derived type passes too, as Mono's grid uses one.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim myScroll As ScrollBar = CType(sender, ScrollBar)
            Dim tempInt As Integer = myScroll.Value
            ' For example, with Maximum 100 and LargeChange 25, a Value of 75 gives 75 + 25 = 100
            ' >= 100, so m_StartRow goes from 0 to 60 and the page starting at row 60 is
            ' requested.
            If (myScroll.Value + myScroll.LargeChange >= myScroll.Maximum) Then
                m_StartRow += m_PageSize
                ReFill(m_StartRow)
            End If
            ' Restores the position saved before ReFill, so appending rows does not move the
            ' user's view.
            myScroll.Value = tempInt
        End If

    End Sub
#End Region
#End Region '"Methods"

#Region "Table Style Functions"

	'Sets the Style for the DataGrid when it is first databound.
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
		' Styles are built only when the grid has none, so styles already present are kept.
		If (TableStyles.Count = 0) Then
			TableStyles.Clear()
			Dim ordersTableStyle As DataGridTableStyle = Me.GetTableStyleOrders(dataGrid1)
			TableStyles.Add(ordersTableStyle)
		End If
	End Sub


	''' <summary>
	''' The style's MappingName "Orders" and each column's MappingName must match the dataset's
	''' table and column names, or the DataGrid does not use them.
	''' </summary>
	Private Function GetTableStyleOrders(ByVal dataGrid As DataGrid) As DataGridTableStyle
		Dim orders_Table_Style As DataGridTableStyle = New DataGridTableStyle
		orders_Table_Style.MappingName = "Orders"
		Dim myColumnStyle As DataGridColumnStyle = Nothing

		myColumnStyle = New DataGridTextBoxColumn
		' Numeric columns are right-aligned so digits line up.
		myColumnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		myColumnStyle.HeaderText = "Order ID"
		myColumnStyle.MappingName = "OrderID"
		
		' Every column of this style is read-only, which makes the grid a view of the report
		' rather than an editor.
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 72
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.HeaderText = "Order No"
		myColumnStyle.MappingName = "OrderNo"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 90
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.HeaderText = "Company Name"
		myColumnStyle.MappingName = "CompanyName"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 450
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
        ' The date column uses a picker column whose custom format shows the day without a leading
        ' zero, a two-digit month, a four-digit year and a 12-hour time with an AM/PM designator.
        myColumnStyle = New DataGridDateTimePickerColumn
        CType(myColumnStyle, DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' CustomFormat is applied only when Format is Custom.
        CType(myColumnStyle, DataGridDateTimePickerColumn).Picker.Format = DateTimePickerFormat.Custom

		myColumnStyle.HeaderText = "Ordered Date"
		myColumnStyle.MappingName = "OrderedDate"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 153
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' "F2" is fixed-point with two decimals, so 12.5 is shown as 12.50.
		CType(myColumnStyle, DataGridTextBoxColumn).Format = "F2"

		myColumnStyle.HeaderText = "Order Total Weight"
		myColumnStyle.MappingName = "OrderTotalWeight"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 162
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		myColumnStyle = New DataGridTextBoxColumn
		myColumnStyle.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		CType(myColumnStyle, DataGridTextBoxColumn).Format = "F2"

		myColumnStyle.HeaderText = "Order Total Cost"
		myColumnStyle.MappingName = "OrderTotalCost"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 144
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		' A bool column shows the OrderInactive flag as a check box.
		myColumnStyle = New DataGridBoolColumn
		myColumnStyle.HeaderText = "Order Inactive"
		myColumnStyle.MappingName = "OrderInactive"
		
		myColumnStyle.ReadOnly = True
		myColumnStyle.Width = 126
		orders_Table_Style.GridColumnStyles.Add(myColumnStyle)
		' A table style's own colours and flags take effect once it is added, so each one is
		' copied from the grid to keep the grid's look.
		orders_Table_Style.AlternatingBackColor = dataGrid.AlternatingBackColor
		orders_Table_Style.BackColor = dataGrid.BackColor
		orders_Table_Style.ForeColor = dataGrid.ForeColor
		orders_Table_Style.GridLineColor = dataGrid.GridLineColor
		orders_Table_Style.HeaderBackColor = dataGrid.HeaderBackColor
		orders_Table_Style.HeaderFont = dataGrid.HeaderFont
		orders_Table_Style.HeaderForeColor = dataGrid.HeaderForeColor
		orders_Table_Style.LinkColor = dataGrid.LinkColor
		orders_Table_Style.SelectionBackColor = dataGrid.SelectionBackColor
		orders_Table_Style.SelectionForeColor = dataGrid.SelectionForeColor
		orders_Table_Style.AllowSorting = dataGrid.AllowSorting
		orders_Table_Style.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
		orders_Table_Style.GridLineStyle = dataGrid.GridLineStyle
		orders_Table_Style.ReadOnly = dataGrid.ReadOnly
		orders_Table_Style.RowHeadersVisible = dataGrid.RowHeadersVisible
		Return orders_Table_Style
	End Function


#End Region ' Table Style Functions


End Class
