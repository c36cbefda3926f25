' Wraps a CompanyContactDataGrid in a user control and exposes the grid's paging, fill-method and
' company-ID filter settings as properties that read and write straight through to the inner grid.
' The only state the control keeps itself is the fill-at-startup flag. The load handler sets up
' the date column's picker first, then fills the grid once unless the flag is off or the control
' is in the designer.
Imports System.ComponentModel

Public Class dgCompanyContactUserDataGrid
    Inherits System.Windows.Forms.UserControl

    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Hidden from the property browser. Every forwarding property below reads DataGrid on each
    ''' call, so assigning a new grid here redirects all of them.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyContactDataGrid
        Get
            Return CompanyContactDataGrid1
        End Get
        Set(ByVal Value As CompanyContactDataGrid)
            CompanyContactDataGrid1 = Value
        End Set
    End Property

    <Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return Me.m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the view of whichever grid DataGrid currently holds, so it reflects that grid's
    ''' loaded rows.
    ''' </summary>
    <Browsable(False), Category("Deklarit Work With ")> _
 Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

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

    <Category("Deklarit Work With "), DefaultValue("Fill"), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
     Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyIDcompanyID() As Integer
        Get
            Return DataGrid.FillByCompanyIDcompanyID
        End Get
        Set(ByVal value As Integer)
            DataGrid.FillByCompanyIDcompanyID = value
        End Set
    End Property

#Region "Form Events"
    Private Sub CompanyContactUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetComboBoxColumnProperties()
        ' The picker settings are applied before this check so the column also looks right in the
        ' designer. Only a running instance queries data.
        If Me.DesignMode = True Then Exit Sub
        If Me.FillAtStartup Then DataGrid.Fill()
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' Day without a leading zero, two-digit month, four-digit year, and 12-hour time with
        ' AM/PM. The pattern takes effect only because Format is set to Custom on the next line.
        Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.Format = DateTimePickerFormat.Custom
        ' The checkbox lets the user leave the follow-up call time unset.
        Me.columnCompanyContactCompanyContactAnotherCallDateTime.Picker.ShowCheckBox = True
    End Sub

#End Region

End Class
