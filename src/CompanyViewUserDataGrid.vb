#Region "Data Grid - Company View (Updateable based on table Company)"

''' <summary>
''' Summary of CompanyViewUserDataGrid.
''' </summary>
Partial Public Class CompanyViewUserDataGrid

    ''' <summary>
    ''' Backing field for FillAtStartup. It starts as True, so the grid fills on Load unless the
    ''' designer or a caller clears it before the Load event fires.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    ''' <summary>
    ''' Every property below except FillAtStartup forwards to the grid held in CompanyViewDataGrid1,
    ''' so those properties only work once that field refers to a grid.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    #Region "DataGrid Property"

    ''' <summary>
    ''' Hidden from the property browser. Assigning a different grid here redirects all the
    ''' forwarding properties and the Load-time fill to the new grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Overridable Public Property [DataGrid]() As CompanyViewDataGrid
        Get
            Return CompanyViewDataGrid1
        End Get
        Set(ByVal Value As CompanyViewDataGrid)
            CompanyViewDataGrid1 = Value
        End Set
    End Property

    #End Region

    #Region "FillAtStartup Property"

    ''' <summary>
    ''' The value is read only in the Load handler, so changing it after the control has loaded
    ''' neither triggers nor cancels a fill.
    ''' </summary>
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.DefaultValue(True)> _
    Overridable Property [FillAtStartup]() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    #End Region

    #Region "DataView property"

    ''' <summary>
    ''' No copy is kept here: each read returns whatever view the inner grid exposes at that moment.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    Overridable ReadOnly Property [DataView]() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    #End Region

    #Region "Fill By Page Property"
    ''' <summary>
    ''' The value lives on the inner grid. DefaultValue only tells the designer which value needs no
    ''' serialization; it does not set the initial value.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Overridable Property [FillByPage]() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    #End Region

    #Region "Page Size Property"
    ''' <summary>
    ''' The page size is stored on the inner grid. The DefaultValue of 60 affects only designer
    ''' serialization and reset.
    ''' </summary>
    <System.ComponentModel.DefaultValue(60)> _
    Overridable Property [PageSize]() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property
    #End Region

    #Region "ParameterstrCompanyName Property"
    ''' <summary>
    ''' The parameter properties keep no state of their own: each read and write goes straight to
    ''' the inner grid. Values set before Load are therefore already on the grid when Load calls
    ''' Fill.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Overridable Property [ParameterstrCompanyName]() As String
        Get
            Return DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property
    #End Region

    #Region "ParameterintTruckRunNo Property"
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Overridable Property [ParameterintTruckRunNo]() As Short
        Get
            Return DataGrid.ParameterintTruckRunNo
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintTruckRunNo = Value
        End Set
    End Property
    #End Region

    #Region "ParameterintDeliveryPriority Property"
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Overridable Property [ParameterintDeliveryPriority]() As Short
        Get
            Return DataGrid.ParameterintDeliveryPriority
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintDeliveryPriority = Value
        End Set
    End Property
    #End Region

    #Region "ParameterblnInactive Property"
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Overridable Property [ParameterblnInactive]() As Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnInactive = Value
        End Set
    End Property
    #End Region

    ''' <summary>
    ''' Filling happens only at run time and only when FillAtStartup is True. The DesignMode check
    ''' stops the fill from running while the control is hosted in the designer.
    ''' </summary>
    Private Sub CompanyViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class

#End Region
