' Wraps a VehicleDataGrid in a user control and offers the grid's fill and paging settings as
' designer properties. FillAtStartup is kept on the control. FillByPage, PageSize and FillMethod
' forward every read and write to the inner grid, and DataView returns the grid's view. The load
' routine calls the grid's Fill at run time when FillAtStartup is True.
Partial Public Class dgVehicleUserDataGrid
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.ComponentModel.Browsable(False)> _
     Public Overridable Property DataGrid() As VehicleDataGrid
        Get
            Return VehicleDataGrid1
        End Get
        Set(ByVal value As VehicleDataGrid)
            VehicleDataGrid1 = value
        End Set
    End Property
    ''' <summary>
    ''' This is the only setting held here rather than on the grid. It starts as True, so the load
    ''' routine fills the grid unless this is switched off first.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), _
         System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), _
          System.ComponentModel.Browsable(False)> _
     Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
    ''' <summary>
    ''' DefaultValue affects only designer serialization. The actual starting value comes from the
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
    ''' The expected number of rows in a page.This property should be used to specify the Page Size when the Fill By
    '''  Page option is selected.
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
    ''' The named fill method is stored on the grid, and the converter lists the choices in the
    ''' designer.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Fill"), _
         System.ComponentModel.Category("Deklarit Work With "), _
         System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' This routine does nothing in design mode or when FillAtStartup is False. Otherwise it makes
    ''' one Fill call on the current grid.
    ''' </summary>
    Private Sub dgVehicleUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub
End Class
