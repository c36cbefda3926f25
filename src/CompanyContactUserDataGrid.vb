' A user control that wraps a CompanyContactDataGrid and republishes its paging, fill method and
' company filter settings as its own designer properties, each just forwarding to the wrapped
' grid. The load handler first formats the call date and time column's picker, then, outside
' design mode and only when FillAtStartup is true, fills the grid. Settings changed before load
' reach the grid ahead of that first fill.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Deklarit.DataDeclaration.BaseClasses

Partial Public Class CompanyContactUserDataGrid

    ''' <summary>
    ''' Backing field for FillAtStartup; starting at True means the grid fills on load unless a form
    ''' turns it off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <Browsable(False)> _
    Public overridable Property DataGrid() As CompanyContactDataGrid
        Get
            ' Every forwarding property goes through this getter, so assigning a new grid
            ' redirects all of them to it.
            Return CompanyContactDataGrid1
        End Get
        Set(ByVal Value As CompanyContactDataGrid)
            CompanyContactDataGrid1 = Value
        End Set
    End Property

    <Category("Deklarit Work With "), Description("True= Fill at Startup. False= Not Fill"), DefaultValue(True)> _
    Public overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

#Region "Start of Class Properties - DO NOT DELETE - Used in automated process"
    <Category("Deklarit Work With "), Browsable(False)> _
    Public overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView()
        End Get
    End Property

    <DefaultValue(True)> _
    Public overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> _
    Public overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    <Category("Deklarit Work With "), DefaultValue("Fill"), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public overridable Property FillByCompanyIDcompanyID() As Integer
        Get
            Return DataGrid.FillByCompanyIDcompanyID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByCompanyIDcompanyID = value
        End Set
    End Property

#End Region

    Private Sub CompanyContactUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Called before the design mode check, so the picker format also applies in the designer.
        SetComboBoxColumnProperties()
        ' Returning here keeps the designer from filling the grid with data.
        If Me.DesignMode Then
            Exit Sub
        End If
        If Me.FillAtStartup Then DataGrid.Fill()
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' The custom format only applies once Format is Custom on the next line; ShowCheckBox lets
        ' the picker be left with no date selected.
        columnCompanyContactCompanyContactAnotherCallDateTime.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnCompanyContactCompanyContactAnotherCallDateTime.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnCompanyContactCompanyContactAnotherCallDateTime.Picker.ShowCheckBox = True
    End Sub


End Class
