' Wraps a CallTransactionDataGrid in a user control and exposes its paging, fill-method and filter
' settings as designer properties. Those properties hold no state of their own: they read and
' write the inner grid through the DataGrid property. The only local setting is the
' fill-at-startup flag. The load routine formats the call-date column and then fills the grid, but
' only at run time and only when that flag is set.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Partial Public Class dgCallTransactionUserDataGrid

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backing field for FillAtStartup; it defaults to True, so the load routine fills the grid
    ''' unless this is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every forwarding property below goes through this property, so assigning a different grid
    ''' here redirects all of them to the new grid.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CallTransactionDataGrid
        Get
            Return CallTransactionDataGrid1
        End Get
        Set(ByVal Value As CallTransactionDataGrid)
            CallTransactionDataGrid1 = Value
        End Set
    End Property

    <Description("True= Fill at Startup. False= Not Fill"), _
    Category("Deklarit Work With "), _
    DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), _
    Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property


    ''' <summary>
    ''' FillByPage and PageSize store nothing locally; their values live on the inner grid.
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

    <DefaultValue("Fill"), Category("Deklarit Work With "), TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' The filter IDs are passed to the inner grid unchecked, so zero or negative values reach it
    ''' unchanged.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByEmployeeIDemployeeID() As Integer
        Get
            Return DataGrid.FillByEmployeeIDemployeeID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByEmployeeIDemployeeID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyContactIDcompanyContactID() As Integer
        Get
            Return DataGrid.FillByCompanyContactIDcompanyContactID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByCompanyContactIDcompanyContactID = Value
        End Set
    End Property


    ''' <summary>
    ''' The column format is applied before the fill, and in design mode the fill is skipped so the
    ''' designer never loads data.
    ''' </summary>
    Private Sub CallTransactionUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetComboBoxColumnProperties()
        If Not DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' The custom pattern gives a day without a leading zero, a two-digit month and a 12-hour
        ' clock with AM/PM; it only takes effect because Format is set to Custom next.
        columnCallTransactionCallDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnCallTransactionCallDate.Picker.Format = DateTimePickerFormat.Custom
    End Sub
End Class
