' Wraps a CypherDataGrid in a user control and forwards its view, paging and fill-method settings
' through properties on the control. The inner grid is reached through DataGrid, so each
' forwarding property acts on whatever grid is assigned there. FillAtStartup is the only setting
' kept in this class. On load, the inner grid's Fill is called, but only outside the designer and
' only when FillAtStartup is True.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data

Imports DKBusCypher
Imports Deklarit.Components.DeklaritDataGrid

Partial Public Class dgCypherUserDataGrid

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    <Browsable(False)> _
    Public Overridable Property DataGrid() As CypherDataGrid
        Get
            Return CypherDataGrid1
        End Get
        Set(ByVal Value As CypherDataGrid)
            CypherDataGrid1 = Value
        End Set
    End Property

    Protected m_FillAtStartup As Boolean = True

    <Category("Deklarit Work With "), DefaultValue(True), Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property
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
    ''' FillMethodsConverter handles this property's conversion in the property editor. The chosen
    ''' name is handed to the inner grid unchanged, and "Fill" is the designer default.
    ''' </summary>
    <DefaultValue("Fill")> _
    <Category("Deklarit Work With ")> _
    <TypeConverterAttribute(GetType(FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing in the designer. At run time it calls Fill only when FillAtStartup is True,
    ''' which is the default set in m_FillAtStartup.
    ''' </summary>
    Private Sub CypherUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.DesignMode Then
            If Me.FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub
End Class
