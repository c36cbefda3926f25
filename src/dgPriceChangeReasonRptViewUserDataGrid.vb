' Wraps an inner price-change-reason report grid in a user control and exposes its data view,
' paging settings and three report parameters as designer properties that read and write straight
' through to that inner grid. Nothing is cached here: every get or set goes to the current
' DataGrid, so replacing DataGrid changes what all the other properties touch. On load, the date
' column's picker is formatted first. Then, outside design mode and only if FillAtStartup is true,
' the inner grid is filled, so parameters must be set before the control loads if the first fill
' is to use them.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Deklarit.Components.DeklaritDataGrid
Imports SMSBusinessFramework

Public Class dgPriceChangeReasonRptViewUserDataGrid

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Control Properties"

    ' Control Properties which allow the form developer to configure the control in Visual Studio property sheet
    ' The System.ComponentModel.Category attribute specifies the category under which the property appears in the Visual Studio property sheet

    <Browsable(False)> _
    Overridable Property DataGrid() As PriceChangeReasonRptViewDataGrid
        Get
            ' The backing grid is the designer-created child control, and the setter redirects
            ' every forwarding property below to whatever grid is assigned.
            Return Me.PriceChangeReasonRptViewDataGrid1
        End Get
        Set(Value As PriceChangeReasonRptViewDataGrid)
            Me.PriceChangeReasonRptViewDataGrid1 = Value
        End Set
    End Property

    <Category("Deklarit Work With "), _
    Browsable(False)> _
    Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return Me.DataGrid.DataView
        End Get
    End Property

    <DefaultValue(True)> _
    Overridable Property FillByPage() As Boolean
        Get
            Return Me.DataGrid.FillByPage
        End Get
        Set(Value As Boolean)
            Me.DataGrid.FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> _
    Overridable Property PageSize() As Integer
        Get
            Return Me.DataGrid.PageSize
        End Get
        Set(Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The company name and order date range are only forwarded, not checked, so an empty name or a
    ''' start date later than the end date reaches the inner grid unchanged.
    ''' </summary>
    <Category("DeKlarit Data Provider Parameters")> _
    Overridable Property ParameterstrCompanyName() As String
        Get
            Return Me.DataGrid.ParameterstrCompanyName
        End Get
        Set(Value As String)
            Me.DataGrid.ParameterstrCompanyName = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Overridable Property ParameterdtStartOrderDate() As System.DateTime
        Get
            Return Me.DataGrid.ParameterdtStartOrderDate
        End Get
        Set(Value As System.DateTime)
            Me.DataGrid.ParameterdtStartOrderDate = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Overridable Property ParameterdtEndOrderDate() As System.DateTime
        Get
            Return Me.DataGrid.ParameterdtEndOrderDate
        End Get
        Set(Value As System.DateTime)
            Me.DataGrid.ParameterdtEndOrderDate = Value
        End Set
    End Property

#End Region

#Region "UI interfaction"

    Private Sub dgPriceChangeReasonRptViewUserDataGrid_Load(sender As Object, e As System.EventArgs)
        SetComboBoxColumnProperties()
        ' The DesignMode guard keeps the designer from running a fill while the form is being
        ' edited.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                Me.DataGrid.Fill()
            End If 'FillAtStartup
        End If 'designmode
    End Sub

#End Region


#Region " Controlling combobox appearance at Runtime"

    ''' <summary>
    ''' Called before any fill so the date column is already formatted when rows first appear.
    ''' </summary>
    Private Sub SetComboBoxColumnProperties()
        ' Shows the day without padding, a two-digit month and a four-digit year; this only takes
        ' effect because Format is set to Custom on the next line.
        columnOrdersDetailsOrderedDate.Picker.CustomFormat = "d/MM/yyyy"
        columnOrdersDetailsOrderedDate.Picker.Format = DateTimePickerFormat.Custom
        columnOrdersDetailsOrderedDate.Picker.ShowCheckBox = True

    End Sub

#End Region

    <Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as True to match the DefaultValue attribute, so the designer only stores the property
    ''' when it is set to False.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
End Class
