' Applies the same pattern to a StateDataGrid: a user control exposes the inner grid's paging and
' fill-method settings as pass-through properties and keeps only FillAtStartup itself. On load,
' outside the designer, it fills the grid when that flag is True. Unlike the product control, it
' offers no fill-parameter properties.
Imports Deklarit.Components.DeklaritDataGrid

Partial Public Class dgStateUserDataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Replacing the grid here retargets DataView, FillByPage, PageSize and FillMethod, since each
    ''' one reads this field again on every access.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As StateDataGrid
        Get
            Return StateDataGrid1
        End Get
        Set(ByVal Value As StateDataGrid)
            StateDataGrid1 = Value
        End Set
    End Property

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
    ''' <summary>
    ''' Read-only because the rows come from the inner grid's own source, so this only hands out
    ''' DataGrid.DataView.
    ''' </summary>
    <System.ComponentModel.Category("Deklarit Work With ")> _
<System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
        'no Set because of irrelevance through "DataSource is "in" the DataGrid"
    End Property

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
    ''' The designer treats "Fill" as the default and skips serializing it. Other values are edited
    ''' in the property grid through FillMethodsConverter.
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

    ''' <summary>
    ''' A fill happens at most once per load event and never while DesignMode is True, so opening
    ''' the form in the designer does not trigger one.
    ''' </summary>
    Private Sub dgStateUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub

End Class
