' Wraps one CompanyViewDataGrid in a user control and re-exposes its paging settings and
' data-provider parameters as properties of the control. Each forwarding property goes through the
' DataGrid property, so swapping the inner grid redirects them all. FillAtStartup is the only
' locally held value, and the load handler uses it to decide whether to call Fill on the inner
' grid outside design mode.
Partial Public Class dgCompanyViewUserDataGrid

#Region "Member Variables"
    ''' <summary>
    ''' Starts as True, so the control fills on load by default. It matches the DefaultValue(True)
    ''' on FillAtStartup, so the designer only writes out a False setting.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

#End Region


#Region "Constructors"
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region "Properties"


    ''' <summary>
    ''' Hidden from the property window. Assigning a new grid here changes where every forwarding
    ''' property reads and writes, because none of them touch the field directly.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyViewDataGrid
        Get
            Return CompanyViewDataGrid1
        End Get
        Set(ByVal Value As CompanyViewDataGrid)
            Me.CompanyViewDataGrid1 = Value
        End Set
    End Property
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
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
    ''' <summary>
    ''' DefaultValue only controls designer serialization. The real starting value comes from the
    ''' inner grid.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' The 60 is a designer hint, not an initializer. The page size actually in force is the inner
    ''' grid's.
    ''' </summary>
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
    ''' The four Parameter properties are grouped under one category in the property window. Each
    ''' passes its value straight to the inner grid with no conversion, since the types already
    ''' match.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property
    ''' <summary>
    ''' Declared as Short here as well as on the inner grid, so out-of-range values are rejected by
    ''' the type itself rather than by a narrowing conversion.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintTruckRunNo() As Short
        Get
            Return DataGrid.ParameterintTruckRunNo
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintTruckRunNo = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintDeliveryPriority() As Short
        Get
            Return DataGrid.ParameterintDeliveryPriority
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintDeliveryPriority = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnInactive = Value
        End Set
    End Property

#End Region

    Private Sub dgCompanyViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Checking DesignMode first keeps the designer from running a fill when the form is opened
        ' for editing. Only at run time does FillAtStartup take effect.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
