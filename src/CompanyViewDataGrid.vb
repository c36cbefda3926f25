' Shows company rows from the Company table of a CompanyViewDataSet in a read-only grid. A company
' name, truck run number, delivery priority and inactive flag are passed to the adapter as
' arguments on every load. The grid is bound to a DataView over that table, and the adapter comes
' from DataAdapterFactory, which gets a SimpleDataAdapterFactory provider when none is set. At
' runtime InitLayout builds the column styles and, when FillAtStartup is set, calls Fill, which
' clears the data set and loads either the first page or all rows. When paging is on, reaching the
' end of the vertical scrollbar adds PageSize to m_StartRow, and ReFill loads the next page.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SQLClient
Imports System.Windows.Forms
Imports Deklarit.Components
Imports SMS
Imports Deklarit.WinHelper


Public Class CompanyViewDataGrid
    Inherits DeklaritDataGrid

    ''' <summary>
    ''' Holds the loaded rows. Fill clears it, Fill and ReFill load into it, and the DataSet
    ''' property can replace it.
    ''' </summary>
    Protected dsCompanyViewDataSet1 As CompanyViewDataSet
    Protected daCompanyViewDataAdapter1 As ICompanyViewDataAdapter
    ''' <summary>
    ''' View over the Company table, used as the grid's DataSource so the DataSet property can
    ''' rebind it without touching DataSource.
    ''' </summary>
    Protected dv1 As DataView

    ' data parameters
    Protected m_ParameterstrCompanyName As String = ""
    ''' <summary>
    ''' Together with the name field above, these are passed in a fixed order to every Fill and
    ''' FillPage call. They start as an empty name, 0, 0 and False, and a change takes effect on the
    ''' next load.
    ''' </summary>
    Protected m_ParameterintTruckRunNo As Short = 0
    Protected m_ParameterintDeliveryPriority As Short = 0
    Protected m_ParameterblnInactive As Boolean = False

    ' Paging
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last page requested: 0 after Fill, then 60, 120 and so on with the default
    ''' PageSize as the user scrolls to the end.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        ' The provider is created only when none is set, so one installed earlier is kept; after
        ' this the check below always passes.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daCompanyViewDataAdapter1 = DataAdapterFactory.GetCompanyViewDataAdapter()
        End If
        dsCompanyViewDataSet1 = New CompanyViewDataSet

        dv1 = New DataView
        dv1.Table = dsCompanyViewDataSet1.Company
        Me.DataSource = dv1

        Me.SetGridProperties(daCompanyViewDataAdapter1, dsCompanyViewDataSet1)
        ' Without this handler only the first page would ever load.
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub

#Region "DataSet Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As CompanyViewDataSet
        Get
            Return dsCompanyViewDataSet1
        End Get
        Set(ByVal Value As CompanyViewDataSet)
            dsCompanyViewDataSet1 = Value
            ' Assigning Nothing stores it, but the view stays on the old table.
            If Not Value Is Nothing Then
                dv1.Table = dsCompanyViewDataSet1.Company
            End If
        End Set
    End Property
#End Region

#Region "DataAdapter Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As ICompanyViewDataAdapter
        Get
            Return daCompanyViewDataAdapter1
        End Get
    End Property
#End Region

#Region "DataView Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property
#End Region

#Region "Paging Properties"

    ''' <summary>
    ''' DefaultValue only tells the designer which value need not be serialized; it matches the
    ''' field's initial value.
    ''' </summary>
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
    ''' Used as the row count of each FillPage request and as the step added to m_StartRow on each
    ''' end-of-scroll; it has no effect on loading when FillByPage is False.
    ''' </summary>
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

#Region "Parameters Properties"

    ''' <summary>
    ''' Passed as the first filter argument of both Fill and FillPage; the adapter decides what an
    ''' empty name means.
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

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintTruckRunNo() As Short
        Get
            Return m_ParameterintTruckRunNo
        End Get
        Set(ByVal Value As Short)
            m_ParameterintTruckRunNo = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintDeliveryPriority() As Short
        Get
            Return m_ParameterintDeliveryPriority
        End Get
        Set(ByVal Value As Short)
            m_ParameterintDeliveryPriority = Value
        End Set
    End Property

    ''' <summary>
    ''' Passed last among the filter arguments, just before the paging offset and size.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return m_ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnInactive = Value
        End Set
    End Property
#End Region

#Region "Layout"

    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' At design time nothing is styled or loaded, so no data access happens in the designer.
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            myLoadData()
        End If

    End Sub

    Public Sub CreateGridTablesStyles()

        ' With CreateTableStyles False no style is added here, and the grid keeps whatever styles
        ' it already has.
        If Me.CreateTableStyles = True Then
            SetDataGridStyle(Me)
        End If

    End Sub

#End Region

    Public Overridable Sub myLoadData()

        ' Without FillAtStartup the grid stays empty until other code calls Fill.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

#Region "Fill"

    Public Overridable Sub Fill()

        '
        ' Fills Data into DataSet. Filling can be done in two ways : by page or with full fill. Use <FillByPage> property
        ' to choose.
        '

        Try
            ' Fetching the adapter again on each Fill lets a provider set after construction take
            ' over, and DataAdapter then returns the latest adapter.
            If Not DataAdapterFactory.Provider Is Nothing Then
                daCompanyViewDataAdapter1 = DataAdapterFactory.GetCompanyViewDataAdapter()
            End If

            ' Clearing the data set and resetting m_StartRow makes each Fill restart paging from
            ' offset 0 with the current parameters.
            dsCompanyViewDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                daCompanyViewDataAdapter1.FillPage(dsCompanyViewDataSet1, _
                    m_ParameterstrCompanyName, m_ParameterintTruckRunNo, m_ParameterintDeliveryPriority, m_ParameterblnInactive, 0, PageSize)
            Else
                daCompanyViewDataAdapter1.Fill(dsCompanyViewDataSet1, _
                    m_ParameterstrCompanyName, m_ParameterintTruckRunNo, m_ParameterintDeliveryPriority, m_ParameterblnInactive)
            End If

        Catch ex As Deklarit.Exception
            ' Only Deklarit exceptions are reported this way; others reach the caller.
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads one more page with the same parameters, but does not clear the data set or fetch the
    ''' adapter again; with FillByPage False it does nothing.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                daCompanyViewDataAdapter1.FillPage(dsCompanyViewDataSet1, _
                    m_ParameterstrCompanyName, m_ParameterintTruckRunNo, m_ParameterintDeliveryPriority, m_ParameterblnInactive, startRow, PageSize)
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Paging"

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A VScrollBar of any derived type passes too, as Mono's grid uses one.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim vsb As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)
            ' Value is saved before ReFill and written back after it, so the thumb stays where the
            ' user left it. End test example: with Maximum 100 and LargeChange 20, a Value of 80
            ' gives 100 >= 100 and loads more rows, while 79 does not.
            Dim currValue As Integer = vsb.Value

            ' This way to detect when the end of vscroll is reached doesn't work when rows
            ' are set to be variable in size. It ought to sum up all rows' heights which
            ' isn't done now
            If vsb.Value + vsb.LargeChange >= vsb.Maximum Then

                ' now, more rows must be brought into the dataset and shown
                m_StartRow += m_PageSize
                ' With PageSize 60, the first end-of-scroll after Fill requests 60 rows from
                ' offset 60. m_StartRow is raised even when paging is off, although ReFill then
                ' loads nothing.
                ReFill(m_StartRow)

            End If
            vsb.Value = currValue
        End If
    End Sub
#End Region

#Region "Grid Style"

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' A style is added only when none exists, so styles defined elsewhere are kept.
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()

            Dim dataGridTableStyle1 = GetTableStyleCompany(dataGrid1)

            Me.TableStyles.Add(dataGridTableStyle1)

        End If

    End Sub

    Private Function GetTableStyleCompany(ByVal dataGrid As System.Windows.Forms.DataGrid) _
                As System.Windows.Forms.DataGridTableStyle

        Dim dataGridTableStyle1 As New DataGridTableStyle
        ' The DataGrid uses this style only while the bound table is named Company, and each
        ' column's MappingName must match a column of that table or the column is not shown.
        dataGridTableStyle1.MappingName = "Company"

        Dim columnStyle As DataGridColumnStyle = Nothing

        ' Every column is read-only, numeric columns are right-aligned, and widths are in pixels.
        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company ID"
        columnStyle.MappingName = "CompanyID"
        columnStyle.ReadOnly = True
        columnStyle.Width = 90

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Code"
        columnStyle.MappingName = "CompanyCode"
        columnStyle.ReadOnly = True
        columnStyle.Width = 180

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Name"
        columnStyle.MappingName = "CompanyName"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Phone"
        columnStyle.MappingName = "CompanyTel"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Type"
        columnStyle.MappingName = "CompanyTypeDesc"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Address"
        columnStyle.MappingName = "CompanyAddress"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Suburb Name"
        columnStyle.MappingName = "SuburbName"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "State Name"
        columnStyle.MappingName = "StateName"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Suburb Postcode"
        columnStyle.MappingName = "SuburbPostcode"
        columnStyle.ReadOnly = True
        columnStyle.Width = 135

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Website"
        columnStyle.MappingName = "CompanyWebsite"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company Pricing Level"
        columnStyle.MappingName = "CompanyPricingLevel"
        columnStyle.ReadOnly = True
        columnStyle.Width = 189

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company Truck Run No"
        columnStyle.MappingName = "CompanyTruckRunNo"
        columnStyle.ReadOnly = True
        columnStyle.Width = 180

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company Delivery Priority"
        columnStyle.MappingName = "CompanyDeliveryPriority"
        columnStyle.ReadOnly = True
        columnStyle.Width = 225

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company Terminal No"
        columnStyle.MappingName = "CompanyTerminalNo"
        columnStyle.ReadOnly = True
        columnStyle.Width = 171

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        ' The boolean inactive field is shown as a check box.
        columnStyle = New DataGridBoolColumn
        columnStyle.HeaderText = "Company Inactive"
        columnStyle.MappingName = "CompanyInactive"
        columnStyle.ReadOnly = True
        columnStyle.Width = 144

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        ' Once in use, the style's settings replace the grid's, so they are copied from the grid
        ' to keep its appearance. ReadOnly is copied too, on top of each column's own read-only
        ' flag.
        dataGridTableStyle1.AlternatingBackColor = dataGrid.AlternatingBackColor
        dataGridTableStyle1.BackColor = dataGrid.BackColor
        dataGridTableStyle1.ForeColor = dataGrid.ForeColor
        dataGridTableStyle1.GridLineColor = dataGrid.GridLineColor
        dataGridTableStyle1.HeaderBackColor = dataGrid.HeaderBackColor
        dataGridTableStyle1.HeaderFont = dataGrid.HeaderFont
        dataGridTableStyle1.HeaderForeColor = dataGrid.HeaderForeColor
        dataGridTableStyle1.LinkColor = dataGrid.LinkColor
        dataGridTableStyle1.SelectionBackColor = dataGrid.SelectionBackColor
        dataGridTableStyle1.SelectionForeColor = dataGrid.SelectionForeColor
        dataGridTableStyle1.AllowSorting = dataGrid.AllowSorting
        dataGridTableStyle1.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        dataGridTableStyle1.GridLineStyle = dataGrid.GridLineStyle
        dataGridTableStyle1.ReadOnly = dataGrid.ReadOnly
        dataGridTableStyle1.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return dataGridTableStyle1

    End Function

#End Region

End Class
