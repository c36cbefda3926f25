' A user control that wraps an employee view grid and lets the designer set its paging and its
' data provider parameters. Each setting except FillAtStartup forwards to the grid returned by
' DataGrid, so this control keeps no copy of them, and replacing that grid changes what they all
' report. At load time, outside design mode, the grid is filled once if FillAtStartup is on. The
' parameters are therefore in place before that first fill, provided they are set before the
' control loads.
Imports System.ComponentModel

Public Class dgEmployeeViewUserDataGrid
    Inherits System.Windows.Forms.UserControl

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "dgEmployeeView  Declarations"

    ''' <summary>
    ''' Hidden from the property window; the setter swaps the grid that all forwarding properties
    ''' below reach.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As EmployeeViewDataGrid
        Get
            Return Me.EmployeeViewDataGrid1
        End Get
        Set(ByVal Value As EmployeeViewDataGrid)
            Me.EmployeeViewDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Initialised to True to agree with DefaultValue(True), so the designer persists only a False
    ''' setting.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <DefaultValue(True)> _
    <Category("Deklarit Work With ")> _
    <Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

#End Region

#Region "DataGrid Implementation"

    ''' <summary>
    ''' Returns the view of whichever grid DataGrid holds at the time of the call, not a view kept
    ''' by this control.
    ''' </summary>
    <Browsable(False)> _
    <Category("Deklarit Work With ")> _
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


    ''' <summary>
    ''' The 60 only marks the designer default; the page size actually used is whatever the inner
    ''' grid holds.
    ''' </summary>
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

#End Region

#Region "Parameter Implementation"

    ''' <summary>
    ''' This and the following parameter properties pass values straight to matching properties on
    ''' the inner grid; setting one does not start a fill here.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrFirstName() As System.String
        Get
            Return DataGrid.ParameterstrFirstName
        End Get
        Set(ByVal value As System.String)
            DataGrid.ParameterstrFirstName = value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrLastName() As System.String
        Get
            Return DataGrid.ParameterstrLastName
        End Get
        Set(ByVal value As System.String)
            DataGrid.ParameterstrLastName = value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrEmployeePosition() As System.String
        Get
            Return DataGrid.ParameterstrEmployeePosition
        End Get
        Set(ByVal value As System.String)
            DataGrid.ParameterstrEmployeePosition = value
        End Set
    End Property


    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As System.Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal value As System.Boolean)
            DataGrid.ParameterblnInactive = value
        End Set
    End Property


    ''' <summary>
    ''' Like the other parameters, this value lives only on the inner grid, so it is lost if
    ''' DataGrid is replaced.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnMaster() As System.Boolean
        Get
            Return DataGrid.ParameterblnMaster
        End Get
        Set(ByVal value As System.Boolean)
            DataGrid.ParameterblnMaster = value
        End Set
    End Property


#End Region

    Private Sub dgEmployeeViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Design mode is excluded so the designer surface never runs the fill.
        If Not Me.DesignMode Then
            If FillAtStartup Then DataGrid.Fill()
        End If
    End Sub

End Class
