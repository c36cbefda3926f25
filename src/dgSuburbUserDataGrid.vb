' Wraps a SuburbDataGrid in a user control and offers the grid's fill and paging settings as
' designer properties on the control. FillAtStartup is stored on the control itself. The other
' settings read and write straight through to the inner grid, so the grid holds their real values.
' When the control loads at run time, it tells the grid to fill if FillAtStartup is True.
Imports System.ComponentModel
Partial Public Class dgSuburbUserDataGrid
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' This property is hidden from the Properties window. Assigning a new grid here sends every
    ''' pass-through property below to that new instance.
    ''' </summary>
    <Browsable(False)> _
     Public Overridable Property DataGrid() As SuburbDataGrid
        Get
            Return SuburbDataGrid1
        End Get
        Set(ByVal value As SuburbDataGrid)
            SuburbDataGrid1 = value
        End Set
    End Property

    Protected m_FillAtStartup As Boolean = True

    <Description("True= Fill at Startup. False= Not Fill"), _
    Category("Deklarit Work With "), DefaultValue(True)> _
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

    ''' <summary>
    ''' DefaultValue only tells the designer when it can skip writing the value to code. The
    ''' starting value is whatever the inner grid already holds.
    ''' </summary>
    <DefaultValue(True)> _
       Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            DataGrid.FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' The expected number of rows in a page.This property should be used to specify the Page Size when the Fill By
    '''  Page option is selected.
    ''' </summary>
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
    ''' The converter supplies the fill method names offered in the designer. The chosen name is
    ''' stored on the grid.
    ''' </summary>
    <DefaultValue("Fill"), Category("Deklarit Work With "), _
      TypeConverter(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter))> _
        Public Overridable Property FillMethod() As String
        Get
            Return DataGrid.FillMethod
        End Get
        Set(ByVal Value As String)
            DataGrid.FillMethod = Value
        End Set
    End Property

    Private Sub SuburbUserDataGrid_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' This check stops a data fill from running while the form is open in the designer.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                DataGrid.Fill()
            End If
        End If
    End Sub


End Class
