' Hosts a LogDataGrid inside a user control, forwarding its paging, fill-method, data-view and
' FillBy parameter properties, and fills it when the control loads. Each forwarded property goes
' through DataGrid, so all of them follow the grid that property currently returns. On load the
' log date-time column's picker format is set first, and then the data fill is decided.
' FillAtStartup is the only setting the control stores for itself.
Imports System.ComponentModel
Imports Deklarit.Components
Imports Deklarit.Components.DeklaritDataGrid

Imports SMSBusinessFramework

Partial Public Class LogUserDataGrid

    ''' <summary>
    ''' True by default, matching FillAtStartup's DefaultValue attribute, so an unset property still
    ''' fills at start-up.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <Browsable(False)> _
    Public Overridable Property DataGrid() As LogDataGrid
        Get
            Return LogDataGrid1
        End Get
        Set(ByVal value As LogDataGrid)
            ' Replacing the inner grid redirects every forwarded property, including both FillBy
            ' values, to the new grid; this setter carries no settings over.
            LogDataGrid1 = value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    DefaultValueAttribute(True), _
    DescriptionAttribute("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    <DefaultValueAttribute(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValueAttribute(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    DefaultValueAttribute("Fill"), _
    TypeConverterAttribute(GetType(DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal value As String)
            DataGrid.FillMethod = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value on the inner grid only; whether it affects a fill depends on that grid and
    ''' on the FillMethod chosen.
    ''' </summary>
    <CategoryAttribute("Deklarit Work With ")> _
    Public Overridable Property FillByfldLogTypeIDfldLogTypeID() As Integer
        Get
            Return DataGrid.FillByfldLogTypeIDfldLogTypeID
        End Get
        Set(ByVal value As Integer)
            DataGrid.FillByfldLogTypeIDfldLogTypeID = value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With ")> _
    Public Overridable Property FillByEmployeeIDemployeeID() As Integer
        Get
            Return DataGrid.FillByEmployeeIDemployeeID
        End Get
        Set(ByVal value As Integer)
            DataGrid.FillByEmployeeIDemployeeID = value
        End Set
    End Property

    Private Sub LogUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This runs before the DesignMode check, so the date column's display format applies in
        ' the designer as well as at run time.
        SetComboBoxColumnProperties()

        ' The fill is skipped in the designer; at run time it happens once, only while
        ' FillAtStartup is True.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' Shows the day without a leading zero, a two-digit month, a four-digit year and a 12-hour
        ' clock with an AM/PM marker.
        Me.columnLogfldLogDateTime.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' A DateTimePicker uses CustomFormat only while Format is Custom, so both lines are needed
        ' for the pattern above to show.
        Me.columnLogfldLogDateTime.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    End Sub

End Class
