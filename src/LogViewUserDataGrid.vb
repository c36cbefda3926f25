' Wraps a child LogViewDataGrid in a user control and exposes the grid's paging settings and
' data-provider parameters as pass-through properties, so they can be set on the control itself.
' On Load it formats the date-time column's picker and, outside the designer, fills the grid when
' FillAtStartup is true. Parameters and paging values therefore need to be assigned before Load to
' affect that first fill.
Imports Deklarit.WinHelper

Partial Public Class LogViewUserDataGrid
    Inherits System.Windows.Forms.UserControl

    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " DataProvider parameter shortcut"
    ''' <summary>
    ''' The setter only swaps the field reference; every pass-through property below reads through
    ''' DataGrid, so after a swap they all target the new grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As LogViewDataGrid
        Get
            Return LogViewDataGrid1
        End Get
        Set(ByVal Value As LogViewDataGrid)
            LogViewDataGrid1 = Value
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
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
            ' Read-only pass-through with no caching on this control; each read asks the grid.
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' DefaultValue only tells the designer which value it need not serialize; the actual starting
    ''' value comes from the grid.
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
    ''' The four Parameter properties forward straight to the grid with no checks here, so an end
    ''' date earlier than the start date is passed on unchanged.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteStartDate() As DateTime
        Get
            Return DataGrid.ParameterdteStartDate
        End Get
        Set(ByVal Value As DateTime)
            DataGrid.ParameterdteStartDate = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteEndDate() As DateTime
        Get
            Return DataGrid.ParameterdteEndDate
        End Get
        Set(ByVal Value As DateTime)
            DataGrid.ParameterdteEndDate = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintType() As Integer
        Get
            Return DataGrid.ParameterintType
        End Get
        Set(ByVal Value As Integer)
            DataGrid.ParameterintType = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrNote() As String
        Get
            Return DataGrid.ParameterstrNote
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrNote = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Column formatting runs even in design mode, while the DesignMode check keeps Fill from
    ''' running inside the designer.
    ''' </summary>
    Private Sub LogViewUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetComboBoxColumnProperties()
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' "d" gives the day without a leading zero, "MM" a two-digit month, "h" a 12-hour hour and
        ' "tt" the AM/PM designator, so day 5, month 3 at 14:07 shows as 5/03/yyyy 2:07 PM.
        Me.columnLogfldLogDateTime.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' CustomFormat is applied only while Format is Custom.
        Me.columnLogfldLogDateTime.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    End Sub
End Class
