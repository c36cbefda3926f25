' Wraps one VehicleDataGrid in a user control and forwards its data view, paging and fill-method
' settings as designer properties that read and write the inner grid directly. The wrapper's own
' state is just the fill-at-startup flag. When the control's Load event fires, the handler checks
' that flag and calls the inner grid's Fill, skipping it in design mode. Because every setting is
' written to the same grid object, values assigned before Load are in effect for that first Fill.
Imports System.ComponentModel

Imports Deklarit.Components
Imports Deklarit.Components.DeklaritDataGrid
Imports SMSBusinessFramework.Business
Imports SMSBusinessFramework.Data

Public Class VehicleUserDataGrid

    Public Sub New()
        MyBase.New()

        ' This call is required by the Win Form Designer.
        InitializeComponent()

    End Sub

#Region "Properties Exposition"
    ''' <summary>
    ''' Each delegating property below goes through this getter, so assigning a different grid
    ''' changes what all of them read and write.
    ''' </summary>
    <Browsable(False)> Public Overridable Property DataGrid() As VehicleDataGrid
        Get
            Return VehicleDataGrid1
        End Get
        Set(ByVal Value As VehicleDataGrid)
            VehicleDataGrid1 = value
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
    ''' DefaultValue(60) affects only designer serialization. The working value is whatever the
    ''' inner grid currently holds.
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
    ''' The string is stored only on the inner grid, and the designer edits it through
    ''' FillMethodsConverter.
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
    ''' Starts True, matching the DefaultValue(True) declared on FillAtStartup.
    ''' </summary>
    Protected m_FillAtStartup As Boolean = True
    ''' <summary>
    ''' Runs on the user control's Load event. Under a designer DesignMode is true and nothing is
    ''' fetched. At run time Fill is called only when FillAtStartup is True.
    ''' </summary>
    Private Sub VehicleUserDataGrid_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
