''' <summary>
''' Wraps a SecurityLevelDataGrid child control and forwards its FillByPage, PageSize, FillMethod
''' and read-only DataView through this control, so a host sets and reads those values on the outer
''' control. The Load handler fills the inner grid only at run time, skipping the designer, and only
''' when FillAtStartup is true, a flag held in m_FillAtStartup that defaults to true. Every
''' forwarded property reads through the DataGrid property, so assigning a different grid there
''' redirects all of them, and all of them need that grid to be set.
''' </summary>
Public Class SecurityLevelUserDataGrid

    Protected m_FillAtStartup As Boolean = True
    <System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataGrid() As SelveDor.Components.SecurityLevelDataGrid
        Get
            Return SecurityLevelDataGrid1
        End Get
        Set(ByVal value As SelveDor.Components.SecurityLevelDataGrid)
            SecurityLevelDataGrid1 = value
        End Set
    End Property
#Region "Form events"

    Private Sub SecurityLevelUserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            If FillAtStartup Then
                Me.DataGrid.Fill()
            End If
        End If
    End Sub
#End Region

#Region "Public Properties"

    <System.ComponentModel.Description("True= Fill at Startup. False= Not Fill"), _
        System.ComponentModel.Category("Deklarit Work With "), _
        System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return Me.m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            Me.m_FillAtStartup = Value
        End Set
    End Property


    <System.ComponentModel.Category("Deklarit Work With "), _
        System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As System.Data.DataView
        Get
            Return Me.DataGrid.DataView
        End Get

    End Property
    <System.ComponentModel.DefaultValue(True)> _
       Public Overridable Property FillByPage() As Boolean
        Get
            Return Me.DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            Me.DataGrid.FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> _
      Public Overridable Property PageSize() As Integer
        Get
            Return Me.DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            Me.DataGrid.PageSize = Value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("Fill"), _
    System.ComponentModel.Category("Deklarit Work With "), _
     System.ComponentModel.TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return Me.DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            Me.DataGrid.FillMethod = Value
        End Set
    End Property

#End Region

End Class
