' Wraps an OrderViewDataGrid in a user control and exposes its settings as designer-visible
' properties. Every property except FillAtStartup reads and writes straight through the DataGrid
' property, so the inner grid holds the real state. When the control loads, it first sets
' date-time formats on two grid columns and then, outside design mode and only if FillAtStartup is
' True, calls the grid's Fill once. Filter parameters and paging settings must therefore be
' assigned before the control loads if that first fill is to use them.
Imports System.Drawing
Imports System.ComponentModel
Imports Deklarit.WinHelper
Imports SMSBusinessFramework
Public Class OrderViewUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backing field for FillAtStartup, True by default. It is read only in the Load handler, so
    ''' changing it after the control has loaded has no effect until Fill is called by hand.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Every wrapper property below goes through this property rather than the field. Assigning a
    ''' different grid here redirects them all, but the setter only reassigns the field reference.
    ''' Browsable(False) keeps it out of the designer's property window.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As OrderViewDataGrid
        Get
            Return OrderViewDataGrid1
        End Get
        Set(ByVal Value As OrderViewDataGrid)
            OrderViewDataGrid1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Checked once, in the Load handler.
    ''' </summary>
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
    ''' <summary>
    ''' Read-only pass-through to the inner grid's view.
    ''' </summary>
    <Browsable(False), _
    Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serialized code. It does not set
    ''' anything; the real value lives in the inner grid.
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
    ''' <summary>
    ''' As with FillByPage, 60 is only the designer's default marker. The page size itself is stored
    ''' and applied by the inner grid.
    ''' </summary>
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property
#Region "Deklarit sqlOrdersValidList DataProvider"

    ''' <summary>
    ''' Each property in this region stores nothing on the control and forwards straight to the
    ''' matching property of the inner grid. Set them before the control loads if the startup fill
    ''' should see them; otherwise call DataGrid.Fill after changing them.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintOrdersLocationID() As Short
        Get
            Return DataGrid.ParameterintOrdersLocationID
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintOrdersLocationID = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngOrderID() As Integer
        Get
            Return DataGrid.ParameterlngOrderID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.ParameterlngOrderID = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrOrderNo() As String
        Get
            Return DataGrid.ParameterstrOrderNo
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrOrderNo = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCompanyName() As String
        Get
            Return DataGrid.ParameterstrCompanyName
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the checkout date pair; the end value is set separately below, and nothing here
    ''' checks that start precedes end.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteStartCheckoutDate() As Date
        Get
            Return DataGrid.ParameterdteStartCheckoutDate
        End Get
        Set(ByVal Value As Date)
            DataGrid.ParameterdteStartCheckoutDate = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteEndCheckoutDate() As Date
        Get
            Return DataGrid.ParameterdteEndCheckoutDate
        End Get
        Set(ByVal Value As Date)
            DataGrid.ParameterdteEndCheckoutDate = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnUnpackaged() As Boolean
        Get
            Return DataGrid.ParameterblnUnpackaged
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnUnpackaged = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnHalfPackaged() As Boolean
        Get
            Return DataGrid.ParameterblnHalfPackaged
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnHalfPackaged = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnPackaged() As Boolean
        Get
            Return DataGrid.ParameterblnPackaged
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnPackaged = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnOrderInactive() As Boolean
        Get
            Return DataGrid.ParameterblnOrderInactive
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnOrderInactive = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnExported() As Boolean
        Get
            Return DataGrid.ParameterblnExported
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnExported = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnReady() As Boolean
        Get
            Return DataGrid.ParameterblnReady
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.ParameterblnReady = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintTruckRun() As Short
        Get
            Return DataGrid.ParameterintTruckRun
        End Get
        Set(ByVal Value As Short)
            DataGrid.ParameterintTruckRun = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrInvoiceNo() As String
        Get
            Return DataGrid.ParameterstrInvoiceNo
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrInvoiceNo = Value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Column formats are applied even in design mode, so the designer preview shows the same date
    ''' layout. The DesignMode check keeps Fill from being called while the form is open in the
    ''' designer.
    ''' </summary>
    Private Sub OrderViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetComboBoxColumnProperties()
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this only configures the date-time pickers of two columns. The pattern
    ''' gives day without leading zero, two-digit month, four-digit year, and a 12-hour time with an
    ''' AM/PM designator.
    ''' </summary>
    Private Sub SetComboBoxColumnProperties()
        columnOrdersOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' CustomFormat is ignored by a DateTimePicker unless Format is Custom, so both lines are
        ' needed for each column.
        columnOrdersOrderedDate.Picker.Format = DateTimePickerFormat.Custom
        columnOrdersOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnOrdersOrderCheckoutDate.Picker.Format = DateTimePickerFormat.Custom

    End Sub

End Class
