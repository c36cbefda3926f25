' Wraps an EmployeeViewDataGrid in a user control and exposes its paging settings and five named
' parameters as pass-through properties. Only FillAtStartup is stored on the wrapper; the rest
' read and write the grid returned by DataGrid, so a value set here lands directly on the inner
' grid. When the control loads outside design mode with FillAtStartup true, it calls the grid's
' Fill, so parameters set before load are already on the grid at that point.
Imports System.ComponentModel

Partial Public Class EmployeeViewUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Defaults to true, in step with the DefaultValue attribute on FillAtStartup, so the grid
    ''' fills on load unless this is cleared.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = true

    ''' <summary>
    ''' Not shown in the property grid; every pass-through property goes through this getter, so
    ''' swapping the grid changes what they all touch.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As EmployeeViewDataGrid
        Get
            Return EmployeeViewDataGrid1
        End Get
        Set(ByVal Value As EmployeeViewDataGrid)
            EmployeeViewDataGrid1 = Value
        End Set
    End Property

    <Description("True= Fill at Startup. False= Not Fill"), DefaultValue(true), Category("Deklarit Work With ")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Browsable(False), Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    <DefaultValue(true)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' The attribute only guides designer serialization; the inner grid's own PageSize is the value
    ''' actually in effect.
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

    ''' <summary>
    ''' These parameter properties store nothing locally; each forwards to the inner grid's property
    ''' of the same name, and the category groups them in the designer.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrFirstName() As String
        Get
            Return DataGrid.ParameterstrFirstName
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrFirstName = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrLastName() As String
        Get
            Return DataGrid.ParameterstrLastName
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrLastName = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrEmployeePosition() As String
        Get
            Return DataGrid.ParameterstrEmployeePosition
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrEmployeePosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Boolean parameters forward the same way as the string ones and start at whatever the inner
    ''' grid holds.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnInactive = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnMaster() As Boolean
        Get
            Return DataGrid.ParameterblnMaster
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnMaster = Value
        End Set
    End Property

    ''' <summary>
    ''' Skips filling in design mode; at run time it fills only when FillAtStartup is true, using
    ''' the settings already on the grid.
    ''' </summary>
    Private Sub EmployeeViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub
End Class
