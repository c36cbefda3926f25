' Wraps a CompanyDataGrid (held in CompanyDataGrid1) in a user control and republishes its paging,
' fill-method and filter settings as designer-visible properties. Those properties forward
' straight to the inner grid, so none of their values are stored here. Only FillAtStartup lives in
' this control, and it is read once by the load handler. On load, the pickers of the two date
' columns are set up first; then, outside the designer and only when FillAtStartup is True, the
' grid's Fill is called.
Imports SMSBusinessFramework.Entity
Imports Deklarit.Components
Imports Deklarit.WinHelper

Partial Public Class CompanyUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Defaults to True, so a newly placed control loads its rows unless the designer turns this
    ''' off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Control Properties"


    ''' <summary>
    ''' Every forwarding property below goes through this getter, so assigning a different grid
    ''' redirects all of them; the setter only swaps the field reference.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As CompanyDataGrid
        Get
            Return CompanyDataGrid1
        End Get
        Set(ByVal Value As CompanyDataGrid)
            CompanyDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Only consulted in the load handler, so changing it after the control has loaded has no
    ''' effect.
    ''' </summary>
    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return Me.m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FillAtStartup = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property


    ''' <summary>
    ''' DefaultValue is designer metadata only; the starting value actually comes from the inner
    ''' grid.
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


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.DefaultValue("Fill"), System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property


    ''' <summary>
    ''' These filter values are kept on the inner grid, so they follow whichever grid DataGrid
    ''' currently returns.
    ''' </summary>
    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByGroupIDgroupID() As Integer
        Get
            Return DataGrid.FillByGroupIDgroupID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByGroupIDgroupID = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByCompanyTypeIDcompanyTypeID() As Short
        Get
            Return DataGrid.FillByCompanyTypeIDcompanyTypeID
        End Get
        Set(ByVal Value As Short)
            DataGrid.FillByCompanyTypeIDcompanyTypeID = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByStateIDstateID() As Integer
        Get
            Return DataGrid.FillByStateIDstateID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByStateIDstateID = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillBySuburbIDsuburbID() As Integer
        Get
            Return DataGrid.FillBySuburbIDsuburbID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillBySuburbIDsuburbID = Value
        End Set
    End Property


#End Region

    Private Sub CompanyUserDataGrid_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs)

        SetComboBoxColumnProperties()

        ' DesignMode is checked so the designer never runs a data fill; the column setup above
        ' still runs there.
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Despite the name, this sets up date-time pickers. The edit-date column shows the day, a
    ''' two-digit month, a four-digit year and 12-hour time with an AM/PM marker, while the
    ''' standing-order date uses the short date format. Both get a check box, so the picker can be
    ''' left unchecked.
    ''' </summary>
    Private Sub SetComboBoxColumnProperties()
    
        Me.columnCompanyCompanyEditDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnCompanyCompanyEditDate.Picker.Format = DateTimePickerFormat.Custom
        Me.columnCompanyCompanyEditDate.Picker.ShowCheckBox = True

        Me.columnCompanyCompanyStandingOrderNoDate.Picker.Format = DateTimePickerFormat.Short
        Me.columnCompanyCompanyStandingOrderNoDate.Picker.ShowCheckBox = True

    End Sub

End Class
