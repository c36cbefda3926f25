' Wraps an inner product-packaging grid in a user control and surfaces its data view, paging
' settings and fill method as designer properties that forward every get and set to that grid.
' FillByPage and PageSize only pass through, and FillMethod picks which fill the grid uses. When
' the Load handler runs outside design mode with FillAtStartup true, it calls the grid's Fill
' once, with no column setup or parameters before it.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Deklarit.Components.DeklaritDataGrid
Imports SMSBusinessFramework

Public Class dgProductPackagingUserDataGrid

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Control Properties"

    ' Control Properties which allow the form developer to configure the control in Visual Studio property sheet
    ' The System.ComponentModel.Category attribute specifies the category under which the property appears in the Visual Studio property sheet

    <Browsable(False)> _
    Overridable Property DataGrid() As ProductPackagingDataGrid
        Get
            Return Me.ProductPackagingDataGrid1
        End Get
        Set(Value As ProductPackagingDataGrid)
            Me.ProductPackagingDataGrid1 = Value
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
    ''' The designer lists choices through the converter, but the setter passes any string through
    ''' unchanged.
    ''' </summary>
    <DefaultValue("Fill"), _
    Category("Deklarit Work With "), _
    TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Overridable Property FillMethod() As String
        Get
            Return Me.DataGrid.FillMethod
        End Get
        Set(Value As String)
            Me.DataGrid.FillMethod = Value
        End Set
    End Property

#End Region

#Region "UI interfaction"

    Private Sub dgProductPackagingUserDataGrid_Load(sender As Object, e As System.EventArgs)
        If Not Me.DesignMode Then
            If FillAtStartup Then

                Me.DataGrid.Fill()

            End If 'FillAtStartup
        End If 'designmode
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
    ''' Starts as True, so a newly placed control fills on load unless the designer sets this to
    ''' False.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
End Class
