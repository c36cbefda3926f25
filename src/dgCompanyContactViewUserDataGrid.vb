' Wraps a contact-view data grid in a user control and keeps only one piece of its own state: the
' fill-at-startup flag. Every other property passes straight through `DataGrid` to the inner grid,
' so designer settings for paging, page size and the four filter parameters land on that grid.
' When the load handler runs outside design mode with the flag on, it calls `Fill` on the inner
' grid. Filter parameters must therefore be set before load to affect the first fill.
Imports System.ComponentModel

Public Class dgCompanyContactViewUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Starts as True to match the `DefaultValue` attribute on `FillAtStartup`, so the designer
    ''' only serializes the flag when it is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyContactViewDataGrid
        Get
            Return CompanyContactViewDataGrid1
        End Get
        Set(ByVal Value As CompanyContactViewDataGrid)
            ' Replacing the grid redirects every pass-through property below, since each reads or
            ' writes through this property rather than the field.
            CompanyContactViewDataGrid1 = Value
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
    ''' The filter parameters are stored only on the inner grid. If `DataGrid` is replaced, these
    ''' properties report the new grid's values.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return Me.DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrFirstName() As String
        Get
            Return Me.DataGrid.ParameterstrFirstName
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.ParameterstrFirstName = Value
        End Set
    End Property
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrLastName() As String
        Get
            Return Me.DataGrid.ParameterstrLastName
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.ParameterstrLastName = Value
        End Set
    End Property
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return Me.DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            Me.DataGrid.ParameterblnInactive = Value
        End Set
    End Property


    Private Sub dgCompanyContactViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The design-mode check stops the designer from loading data while the control is being
        ' edited. `Fill` runs only when both conditions hold.
        If Not Me.DesignMode Then
            If FillAtStartup Then Me.DataGrid.Fill()
        End If

    End Sub

End Class
