' Wraps a search grid for order items in a user control and exposes its paging and search
' parameters as designer properties. Most properties store nothing here and read or write the
' inner grid through DataGrid. On load, the two date columns get their picker formats, and at run
' time the grid fills once if FillAtStartup is True. The search parameters therefore need to be
' set before the control loads for that first fill to use them.
Imports Deklarit.WinHelper

Partial Public Class SearchOrderItemsUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Backing field for FillAtStartup. It starts True to match that property's DefaultValue, so
    ''' the designer writes nothing for it unless it is changed.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' All forwarding properties below go through this property. Assigning a different grid
    ''' redirects every one of them to that grid. It is hidden from the property window.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Overridable Property DataGrid() As SearchOrderItemsDataGrid
        Get
            Return SearchOrderItemsDataGrid1
        End Get
        Set(ByVal Value As SearchOrderItemsDataGrid)
            SearchOrderItemsDataGrid1 = Value
        End Set
    End Property

    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), _
    System.ComponentModel.Category("Deklarit Work With "), _
    System.ComponentModel.DefaultValue(True)> Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
     Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    ''' <summary>
    ''' The grid holds the actual value. DefaultValue only tells the designer when to skip
    ''' serializing it.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property


    ''' <summary>
    ''' Each search parameter is passed to the grid and takes effect on the grid's next Fill,
    ''' including the automatic one in the Load handler.
    ''' </summary>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrSearchData() As String
        Get
            Return DataGrid.ParameterstrSearchData
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.ParameterstrSearchData = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductCode() As String
        Get
            Return DataGrid.ParameterstrProductCode
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.ParameterstrProductCode = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteStartCheckoutDate() As Date
        Get
            Return DataGrid.ParameterdteStartCheckoutDate
        End Get
        Set(ByVal Value As Date)
            Me.DataGrid.ParameterdteStartCheckoutDate = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterdteEndCheckoutDate() As Date
        Get
            Return DataGrid.ParameterdteEndCheckoutDate
        End Get
        Set(ByVal Value As Date)
            Me.DataGrid.ParameterdteEndCheckoutDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The pickers are configured even in design mode, so the designer shows the formats. Filling
    ''' is skipped in the designer so no data is loaded while editing the form.
    ''' </summary>
    Private Sub SearchOrderItemsUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetComboBoxColumnProperties()
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

#Region " ComboBox Columns. "
    ''' <summary>
    ''' The format shows the day without a leading zero, a two-digit month, a four-digit year and
    ''' 12-hour time with AM/PM. ShowCheckBox lets the user leave a date unchecked.
    ''' </summary>
    Private Sub SetComboBoxColumnProperties()
        ' SET PROPERTIES - COLUMN columnOrdersDetailsOrderedDate 
        Me.columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        ' CustomFormat is applied only when Format is Custom.
        Me.columnOrdersDetailsOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = True
        ' SET PROPERTIES - COLUMN columnOrdersDetailsOrderCheckoutDate 
        Me.columnOrdersDetailsOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        Me.columnOrdersDetailsOrderCheckoutDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.columnOrdersDetailsOrderCheckoutDate.Picker.ShowCheckBox = True
    End Sub

#End Region
End Class
