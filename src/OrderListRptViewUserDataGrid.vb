' A user control that hosts an OrderListRptViewDataGrid, passes paging settings and the order-date
' parameters through to it, and fills it when loaded. DataView, FillByPage, PageSize and both date
' parameters read and write through the DataGrid property, so they act on whatever grid
' OrderListRptViewDataGrid1 holds at that moment. FillAtStartup is stored locally and read only by
' the load handler, so it must be set before the control loads. That handler formats the two date
' columns first, then fills the grid unless it is running in the designer or FillAtStartup is
' False.
Partial Public Class OrderListRptViewUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Starts True to match its DefaultValue(True) attribute, so the designer writes the property
    ''' out only when it is set to False.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    <System.ComponentModel.Browsable(False)> Public Overridable Property [DataGrid]() As OrderListRptViewDataGrid
        Get
            Return OrderListRptViewDataGrid1
        End Get
        Set(ByVal Value As OrderListRptViewDataGrid)
                ' Replacing the grid here moves every forwarding property below to the new grid.
                OrderListRptViewDataGrid1 = Value
        End Set
    End Property

    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("Deklarit Work With ")> Public Overridable Property [FillAtStartup]() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> Public Overridable ReadOnly Property [DataView]() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property [FillByPage]() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property


    ''' <summary>
    ''' DefaultValue(60) only tells the designer which value not to serialize; the page size itself
    ''' is held by the inner grid.
    ''' </summary>
    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property [PageSize]() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property [ParameterdtStartOrderDate]() As Date
        Get
            Return DataGrid.ParameterdtStartOrderDate
        End Get
        Set(ByVal Value As Date)
            DataGrid.ParameterdtStartOrderDate = Value
        End Set
    End Property

    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property [ParameterdtEndOrderDate]() As Date
        Get
            Return DataGrid.ParameterdtEndOrderDate
        End Get
        Set(ByVal Value As Date)
            DataGrid.ParameterdtEndOrderDate = Value
        End Set
    End Property

    Private Sub OrderListRptViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetComboBoxColumnProperties()
        ' Skipping Fill in design mode keeps the designer from fetching data, while the column
        ' formatting above still runs there.
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

    Private Sub SetComboBoxColumnProperties()
        ' The custom pattern shows the day without a leading zero, a two-digit month, a four-digit
        ' year and a 12-hour clock with AM/PM; ShowCheckBox lets the picker be left unchecked.
        columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnOrdersDetailsOrderedDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = True
        columnOrdersDetailsOrderCheckoutDate.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        columnOrdersDetailsOrderCheckoutDate.Picker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        columnOrdersDetailsOrderCheckoutDate.Picker.ShowCheckBox = True
    End Sub

End Class
