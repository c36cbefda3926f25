' A wrapper control around one inner ProductDataGrid that exposes its data view, paging and fill
' settings, and the parameters of its filtered fill methods as its own overridable properties.
' Most of these simply read or write the matching member of whichever grid the DataGrid property
' currently holds. The load routine sets the display format of the two exception date columns and
' then, outside the designer, fills the grid if FillAtStartup is true.
Option Strict Off
Option Explicit On 

Imports System
Imports System.Data
Imports System.ComponentModel

Imports System.Windows.Forms
Imports Deklarit.WinHelper

Imports SMSBusinessFramework


Partial Public Class ProductUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Returns or replaces the inner grid reference; every forwarding property below goes through
    ''' it, so after a replacement they act on the new grid, and if it is set to Nothing they throw
    ''' a NullReferenceException.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As ProductDataGrid
        Get
            DataGrid = ProductDataGrid1
        End Get
        Set(ByVal Value As ProductDataGrid)
            ProductDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by a private field rather than by the inner grid, and read only by the load routine,
    ''' so changing it after that routine has run has no effect.
    ''' </summary>
    <Description("True= Fill at Startup. False= Not Fill"), _
    Category("Deklarit Work With "), _
    DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            FillAtStartup = m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), _
    Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As Data.DataView
        Get
            ' Read-only view of the inner grid's data; it reflects the grid's current fill and any
            ' filter applied there.
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' FillByPage and PageSize are stored only on the inner grid; with paging on, PageSize decides
    ''' how many rows each page request fetches.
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

    ''' <summary>
    ''' The type converter lets the designer offer the inner grid's fill methods by name; the value
    ''' stored is a plain string such as the default "Fill".
    ''' </summary>
    <Category("Deklarit Work With "), _
    DefaultValue("Fill"), _
    TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property


    ''' <summary>
    ''' Each FillBy…property below holds a parameter value on the inner grid; which one is used
    ''' depends on the FillMethod chosen there.
    ''' </summary>
    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductGroupIDproductGroupID() As Integer
        Get
            Return DataGrid.FillByProductGroupIDproductGroupID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductGroupIDproductGroupID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductAreaIDproductAreaID() As Integer
        Get
            Return DataGrid.FillByProductAreaIDproductAreaID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductAreaIDproductAreaID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillBySpecieCodespecieCode() As Short
        Get
            Return DataGrid.FillBySpecieCodespecieCode
        End Get
        Set(ByVal Value As Short)
            DataGrid.FillBySpecieCodespecieCode = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductLocationIDproductLocationID() As Integer
        Get
            Return DataGrid.FillByProductLocationIDproductLocationID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductLocationIDproductLocationID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCyhperTypecyhperType() As String
        Get
            Return DataGrid.FillByCyhperTypecyhperType
        End Get
        Set(ByVal Value As String)
            DataGrid.FillByCyhperTypecyhperType = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Short
        Get
            Return DataGrid.FillByCompanyTypeIDcompanyTypeID
        End Get
        Set(ByVal Value As Short)
            DataGrid.FillByCompanyTypeIDcompanyTypeID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductTypeIDproductTypeID() As Integer
        Get
            Return DataGrid.FillByProductTypeIDproductTypeID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductTypeIDproductTypeID = Value
        End Set
    End Property

    <Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductPackagingIDproductPackagingID() As Integer
        Get
            Return DataGrid.FillByProductPackagingIDproductPackagingID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductPackagingIDproductPackagingID = Value
        End Set
    End Property

    ''' <summary>
    ''' Column formatting runs first and always, so the date pickers look the same in the designer
    ''' and at run time, and before any rows are loaded.
    ''' </summary>
    Private Sub ProductUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        SetComboBoxColumnProperties()
        ' DesignMode is true while the control is hosted in the forms designer, so the fill and
        ' its data access are skipped there and run only in a running application.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only date-time formatting is set here, despite the name; both the start and end columns get
    ''' the same format.
    ''' </summary>
    Private Sub SetComboBoxColumnProperties()
        ' The pattern shows the day without a leading zero, the month as two digits, a four-digit
        ' year, and a 12-hour clock with an AM/PM designator; it only takes effect because Format
        ' is set to Custom.
        Me.columnProductExceptionExceptionStartDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnProductExceptionExceptionStartDate.Picker.Format = DateTimePickerFormat.Custom
        Me.columnProductExceptionExceptionEndDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnProductExceptionExceptionEndDate.Picker.Format = DateTimePickerFormat.Custom
    End Sub

 
End Class
