' Wraps one DeliveryRptViewDataGrid in a user control and exposes its paging settings and four
' filter parameters as designer-visible properties. Each pass-through property goes through the
' overridable DataGrid property rather than the field, so overriding DataGrid redirects all of
' them. The load handler first sets up the delivery-date column's picker. Then, outside design
' mode and only when FillAtStartup is True, it asks the grid to fill, so parameters must be set
' before that point.
Option Strict On

Imports System.ComponentModel

Partial Public Class DeliveryRptViewUserDataGrid
    Inherits System.Windows.Forms.UserControl


#Region " Component Designer generated code "

    'This call is required by the Windows Form Designer.
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Hidden from the property grid because it returns the child control itself. Every
    ''' pass-through below dereferences it, so assigning Nothing makes them throw
    ''' NullReferenceException.
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Property DataGrid() As SelveDor.Components.DeliveryRptViewDataGrid
        Get
            Return DeliveryRptViewDataGrid1
        End Get
        Set(ByVal value As SelveDor.Components.DeliveryRptViewDataGrid)
            DeliveryRptViewDataGrid1 = value
        End Set
    End Property

    Protected m_FillAtStartup As Boolean = True


    ''' <summary>
    ''' The True default comes from the field initializer; DefaultValue only stops the designer from
    ''' serializing True.
    ''' </summary>
    <DefaultValue(True), _
         Category("Deklarit Work With "), _
         Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property


    <Browsable(False), Category("Deklarit Work With ")> _
   Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' No initializer backs this DefaultValue, so the starting value is whatever the grid holds.
    ''' The attribute only affects designer serialization and reset, which also holds for PageSize.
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
    ''' Kept on the grid rather than in this control, so setting it before the load handler runs
    ''' puts it in place for the startup fill.
    ''' </summary>
    <CategoryAttribute("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrDriverFirstName() As String
        Get
            Return DataGrid.ParameterstrDriverFirstName
        End Get
        Set(ByVal ValueParameter As String)
            DataGrid.ParameterstrDriverFirstName = ValueParameter
        End Set
    End Property


    <CategoryAttribute("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrDriverLastName() As String
        Get
            Return DataGrid.ParameterstrDriverLastName
        End Get
        Set(ByVal ValueParameter As String)
            DataGrid.ParameterstrDriverLastName = ValueParameter
        End Set
    End Property


    <CategoryAttribute("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrCarPlate() As String
        Get
            Return DataGrid.ParameterstrCarPlate
        End Get
        Set(ByVal ValueParameter As String)
            DataGrid.ParameterstrCarPlate = ValueParameter
        End Set
    End Property


    <CategoryAttribute("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdtDeliveryDate() As Date
        Get
            Return DataGrid.ParameterdtDeliveryDate
        End Get
        Set(ByVal ValueParameter As Date)
            DataGrid.ParameterdtDeliveryDate = ValueParameter
        End Set
    End Property

    Private Sub DeliveryRptViewUserDataGrid_Load(ByVal sender As Object, ByVal e As EventArgs)
        SetComboBoxColumnProperties()
        ' Stops the designer from filling the grid while the control is drawn on a form.
        If Not DesignMode Then
            If FillAtStartup Then DataGrid.Fill()
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()

        ' The checkbox lets the user leave the date unchecked instead of always holding a value.
        columnDeliveryDetailsDeliveryDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        columnDeliveryDetailsDeliveryDate.Picker.ShowCheckBox = True
    End Sub

End Class
