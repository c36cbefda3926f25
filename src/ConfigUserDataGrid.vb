#Region "Data Grid - Config View (Updateable based on table Config)"

''' <summary>
''' Summary of ConfigUserDataGrid.
''' </summary>
Partial Public Class ConfigUserDataGrid

    ''' <summary>
    ''' Backing field for FillAtStartup, True by default. It must be set before Load to decide
    ''' whether the grid is filled automatically.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    ''' <summary>
    ''' The forwarding properties below all reach through DataGrid to ConfigDataGrid1, so they
    ''' depend on that field holding a grid.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    #Region "DataGrid Property"

    ''' <summary>
    ''' Replacing the grid through this setter makes every forwarding property and the Load fill act
    ''' on the replacement.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Overridable Public Property [DataGrid]() As ConfigDataGrid
        Get
            Return ConfigDataGrid1
        End Get
        Set(ByVal Value As ConfigDataGrid)
            ConfigDataGrid1 = Value
        End Set
    End Property

    #End Region

    #Region "FillAtStartup Property"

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
    ''' Stored on the inner grid. DefaultValue affects only what the designer serializes, not the
    ''' starting value.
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

    #Region "FillMethod Property"
    ''' <summary>
    ''' The converter gives the property browser a list of method names to pick from. The chosen
    ''' string is stored on the inner grid, and "Fill" is treated as the default for serialization.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(DeKlarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Overridable Property [FillMethod]() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property
    #End Region

    ''' <summary>
    ''' Calls Fill on the grid at run time only when FillAtStartup is still True at Load. In the
    ''' designer nothing is fetched.
    ''' </summary>
    Private Sub ConfigUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class

#End Region
