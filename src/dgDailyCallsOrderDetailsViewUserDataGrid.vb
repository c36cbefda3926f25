' Hosts a DailyCallsOrderDetailsViewDataGrid inside a user control and exposes its paging,
' order-ID parameter and data view as the control's own properties, each read or written straight
' through to whichever grid DataGrid currently holds. Filling is left to a load routine that calls
' the grid's Fill only at run time and only when FillAtStartup is true.
Imports System.ComponentModel
Partial Public Class dgDailyCallsOrderDetailsViewUserDataGrid
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "properties "
    <Browsable(False)> _
    Public Overridable Overloads Property DataGrid() As DailyCallsOrderDetailsViewDataGrid
        Get
            DataGrid = DailyCallsOrderDetailsViewDataGrid1
        End Get
        Set(ByVal Value As DailyCallsOrderDetailsViewDataGrid)
            ' Replacing the grid redirects every forwarded property and DataView to the new
            ' instance, and the previous grid's settings are not copied across.
            DailyCallsOrderDetailsViewDataGrid1 = Value
        End Set
    End Property
    <Category("Deklarit Work With "), _
    DefaultValue(True), _
    Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Overloads Property FillAtStartup() As Boolean
        Get
            FillAtStartup = m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    <Category("Deklarit Work With ")> _
    <Browsable(False)> _
   Public Overridable Overloads ReadOnly Property DataView() As System.Data.DataView
        Get
            DataView = DataGrid.DataView()
        End Get
    End Property
#End Region
#Region " Public Parameters from Grid class "
    <DefaultValue(True)> _
    Public Overloads Overridable Property FillByPage() As Boolean
        Get
            FillByPage = DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    <defaultvalue(60)> _
    Public Overloads Overridable Property PageSize() As Integer
        Get
            PageSize = DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property
    <category("DeKlarit Data Provider Parameters")> _
    Public Overloads Overridable Property ParameterintOrderID() As System.Int32
        Get
            ParameterintOrderID = DataGrid.ParameterintOrderID
        End Get
        Set(ByVal Value As System.Int32)
            DataGrid.ParameterintOrderID = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Starts True to agree with the DefaultValue(True) on FillAtStartup, so the designer writes
    ''' the property out only when it is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Private Sub dgDailyCallsOrderDetailsViewUserDataGrid_Load(ByVal sender As System.Object, _
       ByVal e As System.EventArgs)
    ' Skipped in the designer so that placing the control on a form does not run Fill.
    If Not Me.DesignMode Then
        If FillAtStartup Then
            DataGrid.Fill()
        End If
        End If
    End Sub

End Class
