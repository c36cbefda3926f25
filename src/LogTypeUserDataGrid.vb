' Hosts a LogTypeDataGrid inside a user control and fills it when the control loads, unless that
' is switched off. FillByPage, PageSize, FillMethod and DataView read and write the inner grid
' through the DataGrid property, so replacing that grid redirects them all. Only FillAtStartup is
' stored in the control itself, and it is read solely by the load handler.
Imports System.ComponentModel
Imports Deklarit.Components
Imports Deklarit.Components.DeklaritDataGrid

Imports SMSBusinessFramework

Partial Public Class LogTypeUserDataGrid

    ''' <summary>
    ''' Initialised to True so the runtime default agrees with the DefaultValue(True) attribute on
    ''' FillAtStartup.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    <Browsable(False)> _
    Public Overridable Property DataGrid() As LogTypeDataGrid
        Get
            Return LogTypeDataGrid1
        End Get
        Set(ByVal value As LogTypeDataGrid)
            ' Swapping the inner grid here moves all forwarded settings to the new instance;
            ' nothing from the previous grid carries over through this setter.
            LogTypeDataGrid1 = value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    DefaultValueAttribute(True), _
    DescriptionAttribute("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return DataGrid.DataView
        End Get
    End Property

    <DefaultValueAttribute(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' With DefaultValue(60), a PageSize of 60 is not written into designer code, so that value
    ''' comes from the inner grid's own starting size.
    ''' </summary>
    <DefaultValueAttribute(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            DataGrid.PageSize = Value
        End Set
    End Property

    <CategoryAttribute("Deklarit Work With "), _
    DefaultValueAttribute("Fill"), _
    TypeConverterAttribute(GetType(DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal value As String)
            DataGrid.FillMethod = value
        End Set
    End Property

    Private Sub LogTypeUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The DesignMode test stops a data fill while the control sits in the designer; outside
        ' it, the grid fills once if FillAtStartup has not been cleared.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
