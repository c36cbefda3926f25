' A user control that wraps an employee data grid and exposes its paging, fill-method and
' fill-argument settings as designer properties. Apart from FillAtStartup, every property reads
' and writes straight through the DataGrid property, so the inner grid holds the real state. The
' load handler ends the flow: outside design mode it fills the grid once when FillAtStartup is on.
Imports System.ComponentModel

Public Class dgEmployeeUserDataGrid
    Inherits System.Windows.Forms.UserControl

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "dgEmployee  Declarations"

    ''' <summary>
    ''' Hidden from the property window; assigning a different grid here redirects every forwarding
    ''' property below to it.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As EmployeeDataGrid
        Get
            Return Me.EmployeeDataGrid1
        End Get
        Set(ByVal Value As EmployeeDataGrid)
            Me.EmployeeDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts True to match the DefaultValue attribute, so the designer only writes the setting
    ''' when it is switched off.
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

    <Browsable(False)> _
    <Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue only tells the designer what counts as the default; the actual value comes from
    ''' the inner grid.
    ''' </summary>
    <DefaultValue(True)> _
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

#End Region

#Region "FillMethod Implementation"

    ''' <summary>
    ''' The designer edits this string through the type converter, while the inner grid keeps the
    ''' chosen name.
    ''' </summary>
    <DefaultValue("Fill")> _
        <Category("Deklarit Work With ")> _
        <TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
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

#End Region

    Private Sub dgEmployeeUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Skipping the fill in design mode keeps the form designer from loading data.
        If Not Me.DesignMode Then
            If FillAtStartup Then DataGrid.Fill()
        End If
    End Sub


End Class
