' A user control that wraps an orders grid and exposes the grid's fill and paging settings as its
' own properties. Each forwarding property reads or writes the inner grid directly, so the values
' live on the grid. On load it sets custom date formats on two date columns. Outside the designer,
' it then fills the grid if FillAtStartup is true.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports BusinessLayer
Imports Deklarit.WinHelper
Imports SelveDor
Imports DeklaritLibrary

Public Class OrdersUserDataGrid

    ''' <summary>
    ''' Read only in the load handler. Setting it to False skips the automatic Fill, leaving the
    ''' grid empty until something fills it.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()

        ' Required for Windows.Forms Class Composition Designer support
        InitializeComponent()
    End Sub

    <Browsable(False)> _
    Public Overridable Property DataGrid() As OrdersDataGrid
        Get
            ' Every forwarding property below goes through this property, so assigning another
            ' grid redirects all of them to it.
            Return Me.OrdersDataGrid1
        End Get
        Set(ByVal Value As OrdersDataGrid)
            Me.OrdersDataGrid1 = Value
        End Set
    End Property
    <Category("Deklarit Work With "), _
     Description("True= Fill at Startup. False= Not Fill"), _
     DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    <Browsable(False), _
     Category("Deklarit Work With ")> _
     Public Overridable ReadOnly Property DataView() As DataView
        Get
            ' Taken from whichever grid DataGrid currently returns.
            Return Me.DataGrid.DataView
        End Get
    End Property
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            ' FillByPage and PageSize keep no local copy, so the grid's own values are what get
            ' read and written.
            Return Me.DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            Me.DataGrid.FillByPage = Value
        End Set
    End Property
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return Me.DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property

    <Category("Deklarit Work With "), _
     DefaultValue("Fill"), _
     TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            ' The TypeConverter offers the grid's fill method names at design time. The chosen
            ' string is stored on the grid.
            Return Me.DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.FillMethod = Value
        End Set
    End Property
    <Category("Deklarit Work With ")> _
     Public Overridable Property FillByCompanyIDcompanyID() As Integer
        Get
            Return Me.DataGrid.FillByCompanyIDcompanyID
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.FillByCompanyIDcompanyID = Value
        End Set
    End Property
    <Category("Deklarit Work With ")> _
     Public Overridable Property FillByEmployeeIDemployeeID() As Integer
        Get
            Return Me.DataGrid.FillByEmployeeIDemployeeID
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.FillByEmployeeIDemployeeID = Value
        End Set
    End Property

    Private Sub OrdersUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs before the DesignMode check, so the date formats also apply in the designer.
        Me.SetComboBoxColumnProperties()
        ' Skipping Fill in design mode keeps the designer from loading data.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' With this pattern, day 5 of month 3 at 14:07 shows as 5/03/, then the four-digit year,
        ' then 2:07 PM.
        Me.columnOrdersOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' CustomFormat only takes effect once Format is Custom.
        Me.columnOrdersOrderedDate.Picker.Format = DateTimePickerFormat.Custom
        Me.columnOrdersOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnOrdersOrderCheckoutDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    End Sub

End Class
