' Wraps a company-exceptions data grid in a user control that exposes a fill switch, paging
' settings and two integer query parameters, all forwarded to the inner grid except FillAtStartup.
' On load it first sets a shared date-and-time display format on the start and end date columns.
' Then, at run time only and when FillAtStartup is set, it fills the grid.
Option Strict Off
Option Explicit On
Imports System.ComponentModel


Public Class CompanyExceptionsUserDataGrid

    Inherits System.Windows.Forms.UserControl
     
#Region " Konstruktöroka "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' Not browsable; every property below reads DataGrid at call time, so replacing the grid
    ''' changes what they all act on.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Overridable Public Property DataGrid() As CompanyExceptionsDataGrid
        Get
            Return CompanyExceptionsDataGrid1
        End Get
        Set(ByVal Value As CompanyExceptionsDataGrid)
            CompanyExceptionsDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' True by default, so the grid loads its data on startup unless this is cleared.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <CategoryAttribute("Deklarit Work With "), _
    System.ComponentModel.DefaultValue(True), _
    DescriptionAttribute("True= Fill at Startup. False= Not Fill")> Overridable Public Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property


    <DefaultValue(true)> Public Overridable Property FillByPage as System.Boolean
        get
            Return DataGrid.FillByPage
        End get
        set(value as System.Boolean)
            DataGrid.FillByPage = value
        end set
    End Property
        
    <DefaultValue(60)> Public Overridable Property PageSize as System.Int32
        get
            Return DataGrid.PageSize
        End get
        set(value as System.Int32)
                DataGrid.PageSize = value
        End set
    End Property
    
        
            
    ''' <summary>
    ''' Both ID parameters only pass through; this control keeps no copy of their values.
    ''' </summary>
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterlngCompanyID() As System.Int32
        Get
            Return DataGrid.ParameterlngCompanyID
        End Get
        Set(ByVal Value as System.Int32)
            DataGrid.ParameterlngCompanyID = Value
        End Set
    End Property
                
            
    <CategoryAttribute("DeKlarit Data Provider Parameters")> Public Overridable Property ParameterlngProductID() As System.Int32
        Get
            Return DataGrid.ParameterlngProductID
        End Get
        Set(ByVal Value as System.Int32)
            DataGrid.ParameterlngProductID = Value
        End Set
    End Property

    ''' <summary>
    ''' Bound to the control's Load event; column formats are set before Fill so rows first appear
    ''' already in the custom date format.
    ''' </summary>
    Private Sub CompanyExceptionsUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs even in design mode, so the designer preview shows the same column formats.
        SetComboBoxColumnProperties()

        If Not DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If

    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' CustomFormat only takes effect once Format is Custom; both columns get the same pattern:
        ' day without a leading zero, two-digit month, four-digit year, then 12-hour time with an
        ' AM/PM marker.
        columnProductExceptionExceptionStartDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnProductExceptionExceptionStartDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnProductExceptionExceptionEndDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnProductExceptionExceptionEndDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    End Sub
        
End Class
