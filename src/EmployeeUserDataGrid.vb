' Wraps an EmployeeDataGrid in a user control and passes its paging, fill-method and filter
' settings straight through to it. Only FillAtStartup keeps its own state here; every other
' property reads and writes the grid returned by DataGrid. On load outside design mode, the
' control calls the grid's Fill when FillAtStartup is true.
Imports System.ComponentModel

Partial Public Class EmployeeUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Starts true, matching the DefaultValue on FillAtStartup, so a new control fills on load
    ''' unless this is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = true

    ''' <summary>
    ''' Hidden from the property grid; replacing the grid here redirects every pass-through property
    ''' below, since each goes through this getter.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As EmployeeDataGrid
        Get
            Return EmployeeDataGrid1
        End Get
        Set(ByVal Value As EmployeeDataGrid)
            EmployeeDataGrid1 = Value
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

    ''' <summary>
    ''' DefaultValue only steers designer serialization and reset; the actual starting value is
    ''' whatever the inner grid holds.
    ''' </summary>
    <DefaultValue(true)> _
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
    ''' The type converter supplies the fill method names offered in the designer; the chosen name
    ''' is stored on the inner grid, not here.
    ''' </summary>
    <DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillBySecurityLevelIDsecurityLevelID() As Integer
        Get
            Return DataGrid.FillBySecurityLevelIDsecurityLevelID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillBySecurityLevelIDsecurityLevelID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByEmployeePositionIDemployeePositionID() As Integer
        Get
            Return DataGrid.FillByEmployeePositionIDemployeePositionID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByEmployeePositionIDemployeePositionID = Value
        End Set
    End Property

    ''' <summary>
    ''' Skipped in design mode so the designer never fills; at run time it fills only when
    ''' FillAtStartup is true.
    ''' </summary>
    Private Sub EmployeeUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub
End Class
