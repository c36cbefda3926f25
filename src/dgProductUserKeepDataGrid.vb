' Wraps a designer-created ProductDataGrid in a user control and exposes the grid's paging,
' fill-method and fill-parameter settings as properties that read and write straight through to
' it. Only FillAtStartup is held on this control itself. Every other setting lives on the grid
' returned by DataGrid, so swapping the grid through its setter redirects all of them. On load,
' outside the designer, the grid is filled once if FillAtStartup is True.
Imports Deklarit.Components.DeklaritDataGrid

Partial Public Class dgProductUserKeepDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Hidden from the property grid. Every pass-through property below goes through this getter,
    ''' so it must not be Nothing when they are used.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As ProductDataGrid
        Get
            Return ProductDataGrid1
        End Get
        Set(ByVal Value As ProductDataGrid)
            ProductDataGrid1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts True to match DefaultValue(True), which only controls designer serialization and
    ''' reset, not the starting value.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
<System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
        'no Set because of irrelevance through "DataSource is "in" the DataGrid"
    End Property

    ''' <summary>
    ''' This DefaultValue and the one on PageSize only tell the designer when to skip serializing.
    ''' The real starting value comes from the inner grid.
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
    ''' <summary>
    ''' The TypeConverter makes the property grid edit this string through FillMethodsConverter.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Fill")> _
    <System.ComponentModel.Category("Deklarit Work With ")> _
   <System.ComponentModel.TypeConverter(GetType(FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductTypeIDproductTypeID() As Integer
        Get
            Return DataGrid.FillByProductTypeIDproductTypeID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductTypeIDproductTypeID = Value
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
    Public Overridable Property FillByProductPackagingIDproductPackagingID() As Integer
        Get
            Return DataGrid.FillByProductPackagingIDproductPackagingID
        End Get
        Set(ByVal Value As Integer)
            DataGrid.FillByProductPackagingIDproductPackagingID = Value
        End Set
    End Property

    ''' <summary>
    ''' DesignMode is checked first so no fill runs while the control is hosted in the designer.
    ''' With FillAtStartup False, the grid stays empty until code calls Fill itself.
    ''' </summary>
    Private Sub dgProductUserKeepDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

End Class
