' Wraps a company-type data grid in a user control, forwarding paging, page size and the fill
' method name to the inner grid and keeping only the fill-at-startup flag locally. On load outside
' design mode with the flag set, the inner grid's `Fill` is called.
Imports System.ComponentModel

Public Class dgCompanyTypeUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected m_FillAtStartup As Boolean = True
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyTypeDataGrid
        Get
            Return CompanyTypeDataGrid1
        End Get
        Set(ByVal Value As CompanyTypeDataGrid)
            CompanyTypeDataGrid1 = Value
        End Set
    End Property
    <Description("True= Fill at Startup. False= Not Fill")> _
    <Category("Deklarit Work With ")> _
    <DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return Me.DataGrid.DataView
        End Get
    End Property

    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return Me.DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            Me.DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return Me.DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The type converter lets the designer offer a list of fill method names instead of free text.
    ''' The value lives on the inner grid, so replacing `DataGrid` changes what this property
    ''' returns.
    ''' </summary>
    <DefaultValue("Fill")> _
    <TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillMethod() As String
        Get
            Return Me.DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.FillMethod = Value
        End Set
    End Property

    Private Sub dgCompanyTypeUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Filling is skipped in design mode or when `FillAtStartup` is False. No other fill is
        ' started here.
        If Not Me.DesignMode Then
            If FillAtStartup Then Me.DataGrid.Fill()
        End If

    End Sub

End Class
