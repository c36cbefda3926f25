' Wraps an OrderTemplateViewDataGrid in a user control and exposes its view, paging and company
' parameter as the control's own properties, each forwarding straight to the inner grid. At
' runtime the Load event fills the inner grid once, unless FillAtStartup was cleared beforehand or
' the control is shown in the designer.
Imports Deklarit.Components
Imports System.ComponentModel

Partial Public Class OrderTemplateViewUserDataGrid

  Public Sub New()
    MyBase.New()

    'This call is required by the Win Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call

  End Sub

#Region "*** Programer Code ***"

  ''' <summary>
  ''' Starts True to agree with the DefaultValue(True) on FillAtStartup, so the designer writes the
  ''' setting only when it is cleared.
  ''' </summary>
  Protected m_FillAtStartup As Boolean = True

  ''' <summary>
  ''' Hidden from the property window; replacing the grid redirects every forwarding property below,
  ''' and leaving it Nothing makes them throw NullReferenceException.
  ''' </summary>
  <System.ComponentModel.Browsable(False)> _
      Public Overridable Property DataGrid() As OrderTemplateViewDataGrid
    Get
      Return OrderTemplateViewDataGrid1
    End Get
    Set(ByVal Value As OrderTemplateViewDataGrid)
      OrderTemplateViewDataGrid1 = Value
    End Set
  End Property


  <Category("Deklarit Work With "), _
  Description("True= Fill at Startup. False= Not Fill"), _
  DefaultValue(True)> _
Public Overridable Property FillAtStartup() As Boolean
    Get
      Return m_FillAtStartup
    End Get
    Set(ByVal Value As Boolean)
      m_FillAtStartup = Value
    End Set
  End Property


  <CategoryAttribute("Deklarit Work With "), _
        System.ComponentModel.BrowsableAttribute(False)> _
        Public Overridable ReadOnly Property DataView() As System.Data.DataView
    Get
      Return DataGrid.DataView
    End Get
  End Property

  ''' <summary>
  ''' DefaultValue only steers designer serialization; the value read always comes from the inner
  ''' grid.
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

  <DefaultValue(60)> _
   Public Overridable Property PageSize() As Integer
    Get
      Return DataGrid.PageSize
    End Get
    Set(ByVal Value As Integer)
      DataGrid.PageSize = Value
    End Set
  End Property


  <CategoryAttribute("DeKlarit Data Provider Parameters")> _
      Public Overridable Property ParameterlngCompanyID() As Integer
    Get
      Return DataGrid.ParameterlngCompanyID
    End Get
    Set(ByVal Value As Integer)
      DataGrid.ParameterlngCompanyID = Value
    End Set
  End Property


#End Region

#Region "*** Programer Code ***"

  Private Sub OrderTemplateViewUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Skipping the fill in the designer keeps the data source from being queried while the form is
    ' edited.
    If Not Me.DesignMode Then
      If FillAtStartup Then
        DataGrid.Fill()
      End If
    End If

  End Sub

#End Region

End Class
