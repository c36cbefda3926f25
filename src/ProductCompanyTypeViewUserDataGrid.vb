' Wraps a typed data grid in a user control and exposes a few of its settings as designer
' properties, most of which pass reads and writes straight to the inner grid rather than holding
' their own state. Only FillAtStartup is kept locally, and the load handler checks it to decide
' whether the grid fills itself when the control loads outside the designer. The setters here
' never call Fill, so the company-type parameter and paging settings should be set before the
' control loads.
Imports Deklarit.Components.DeklaritDataGrid
Public Class ProductCompanyTypeViewUserDataGrid

    ''' <summary>
    ''' Starts as True, so a control whose property is never touched fills on load. The
    ''' DefaultValue(True) on the property matches this, so the designer treats True as the
    ''' unchanged value.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Hidden from the property grid. Replacing the grid here makes every pass-through property
    ''' below act on the new instance.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As ProductCompanyTypeViewDataGrid
        Get
            Return ProductCompanyTypeViewDataGrid1
        End Get
        Set(ByVal Value As ProductCompanyTypeViewDataGrid)
            ProductCompanyTypeViewDataGrid1 = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
 <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
 <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
     <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property
    ''' <summary>
    ''' Forwarded to the inner grid unchecked. Set it before the control loads so it is already in
    ''' place when the startup fill runs.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyType() As String
        Get
            Return DataGrid.ParameterstrCompanyType
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrCompanyType = Value
        End Set
    End Property

    Private Sub ProductCompanyTypeViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The DesignMode check stops a data fill while the control is drawn on a design surface.
        ' At run time, FillAtStartup = False leaves the call to DataGrid.Fill to other code.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub


End Class
