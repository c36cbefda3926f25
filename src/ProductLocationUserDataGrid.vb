' Places a typed data grid in a user control and forwards its paging and fill-method settings as
' designer-visible properties. Apart from FillAtStartup, no property stores anything locally, and
' each reads or writes the inner grid through the DataGrid accessor. The load handler is the only
' place that triggers data loading here: outside design mode it calls Fill once when FillAtStartup
' is True. Configure the grid settings before load so that first fill uses them.
Imports Deklarit.Components.DeklaritDataGrid
Public Class ProductLocationUserDataGrid

    ''' <summary>
    ''' Defaults to True, which matches the DefaultValue(True) on FillAtStartup, so the designer
    ''' persists it only when it is turned off.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Hidden from the designer. Swapping the grid here changes the target of the DataView,
    ''' FillByPage, PageSize and FillMethod pass-throughs.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataGrid() As ProductLocationDataGrid
        Get
            Return ProductLocationDataGrid1
        End Get
        Set(ByVal Value As ProductLocationDataGrid)
            ProductLocationDataGrid1 = Value
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
 <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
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
    ''' <summary>
    ''' The DefaultValue of 60 only tells the designer which value counts as unchanged. The actual
    ''' page size is whatever the inner grid currently holds.
    ''' </summary>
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
    ''' FillMethod holds no copy. Edits in the designer go through FillMethodsConverter and straight
    ''' to the grid, with "Fill" taken as the default.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Fill")> _
   <System.ComponentModel.Category("Deklarit Work With ")> _
   <System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    Private Sub ProductLocationUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Avoids loading data while the control sits on a design surface. With FillAtStartup
        ' False, the grid stays unfilled until something calls DataGrid.Fill.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub


End Class
