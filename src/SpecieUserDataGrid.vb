' Wraps one SpecieDataGrid in a user control and exposes its data view, paging and fill-method
' settings as designer properties that read and write straight through to the inner grid. The only
' state the wrapper keeps itself is the fill-at-startup flag. The load routine reads that flag to
' decide whether to call the inner grid's Fill, and skips it in design mode. Settings written
' through these properties land on the same grid object, so they are already in place when Fill
' later runs.
Imports System.ComponentModel

Imports Deklarit.Components
Imports Deklarit.Components.DeklaritDataGrid
Imports SMSBusinessFramework.Business
Imports SMSBusinessFramework.Data

Public Class SpecieUserDataGrid

    Public Sub New()
        MyBase.New()

        ' This call is required by the Win Form Designer.
        InitializeComponent()

    End Sub

#Region "Properties Exposition"
    ''' <summary>
    ''' Replacing the grid here redirects every delegating property below, because each one reads
    ''' the grid through this getter at call time.
    ''' </summary>
    <Browsable(False)> Public Overridable Property DataGrid() As SpecieDataGrid
        Get
            Return SpecieDataGrid1
        End Get
        Set(ByVal Value As SpecieDataGrid)
            SpecieDataGrid1 = value
        End Set
    End Property

    <Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), Browsable(False)> Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return Datagrid.DataView
        End Get
    End Property

    <DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
        Get
            Return Datagrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            Datagrid.FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serializing. The working page size
    ''' is whatever the inner grid holds.
    ''' </summary>
    <DefaultValue(60)> Public Overridable Property PageSize() As Integer
        Get
            Return Datagrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Datagrid.PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The designer edits this string through FillMethodsConverter, and the value is kept only on
    ''' the inner grid.
    ''' </summary>
    <Category("Deklarit Work With "), DefaultValue("Fill"), TypeConverter(GetType(FillMethodsConverter))> Public Overridable Property FillMethod() As String
        Get
            Return Datagrid.FillMethod
        End Get
        Set(ByVal Value As String)
            Datagrid.FillMethod = Value

        End Set
    End Property


#End Region

    ''' <summary>
    ''' Starts True to match the DefaultValue(True) on FillAtStartup, so a form that never sets the
    ''' property gets a fill.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    Private Sub SpecieUserDataGrid_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' DesignMode is true while the control sits in a designer, so no data is fetched there.
        ' Outside it, Fill runs only if FillAtStartup is still True.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
