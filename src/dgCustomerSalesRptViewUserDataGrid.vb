' Wraps a CustomerSalesRptViewDataGrid in a user control and re-exposes its view, paging and query
' parameter properties on the control itself. Most properties read and write the inner grid
' through DataGrid, so they act on whichever grid is assigned there at the time. Only
' FillAtStartup is stored in this class. On load, the ordered-date column's picker format is set,
' and then the grid is filled at run time only if FillAtStartup is True.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data

Imports DKBusCustomerSalesRptView
Imports Deklarit.Components.DeklaritDataGrid

Partial Public Class dgCustomerSalesRptViewUserDataGrid

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Browsable(False) hides the inner grid from the property window. Assigning a new grid through
    ''' the setter redirects every forwarding property below, because each one reads DataGrid when
    ''' it is called.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CustomerSalesRptViewDataGrid
        Get
            Return CustomerSalesRptViewDataGrid1
        End Get
        Set(ByVal Value As CustomerSalesRptViewDataGrid)
            CustomerSalesRptViewDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as True, which matches DefaultValue(True) on FillAtStartup, so the designer treats
    ''' True as the unchanged value.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    <Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' This property and the two date properties after it pass the company name and the order date
    ''' range straight to the inner grid. Nothing is kept in this control.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal value As String)
            DataGrid.ParameterstrCompanyName = value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdtStartOrderDate() As Date
        Get
            Return DataGrid.ParameterdtStartOrderDate
        End Get
        Set(ByVal value As Date)
            DataGrid.ParameterdtStartOrderDate = value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdtEndOrderDate() As Date
        Get
            Return DataGrid.ParameterdtEndOrderDate
        End Get
        Set(ByVal value As Date)
            DataGrid.ParameterdtEndOrderDate = value
        End Set
    End Property

    Private Sub dgCustomerSalesRptViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Column formatting runs before the design-mode check, so it applies in the designer as
        ' well as at run time.
        Me.SetComboBoxColumnProperties()
        ' The DesignMode check stops the designer surface from running a data fill.
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub
    Private Sub SetComboBoxColumnProperties()

        ' Shows the day without a leading zero, a two-digit month and a four-digit year. The next
        ' line's Custom setting is needed for the picker to use this string.
        columnOrdersOrderedDate.Picker.CustomFormat = "d/MM/yyyy"
        columnOrdersOrderedDate.Picker.Format = DateTimePickerFormat.Custom

    End Sub
End Class
