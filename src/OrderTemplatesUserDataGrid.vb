' Hosts an OrderTemplatesDataGrid in a user control and republishes its view, paging, fill method
' and company filter settings as forwarding properties, so a form can set them without reaching
' into the child grid. FillMethod names which fill the inner grid uses, and
' FillByCompanyIDcompanyID supplies that fill's argument. FillAtStartup is the only setting kept
' locally; the load routine reads it.
Imports Deklarit.Components
Imports System.ComponentModel

Partial Public Class OrderTemplatesUserDataGrid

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

  <System.ComponentModel.Browsable(False)> _
      Public Overridable Property DataGrid() As OrderTemplatesDataGrid
    Get
      Return OrderTemplatesDataGrid1
    End Get
    Set(ByVal Value As OrderTemplatesDataGrid)
      OrderTemplatesDataGrid1 = Value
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


  ''' <summary>
  ''' Declared without a Handles clause, so it runs only when attached with AddHandler or called
  ''' directly; it fills only outside the designer and only while FillAtStartup is True.
  ''' </summary>
  Private Sub OrderTemplatesUserDataGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    If Not Me.DesignMode Then
      If FillAtStartup Then
        Me.DataGrid.Fill()
      End If
    End If

  End Sub


  <CategoryAttribute("Deklarit Work With "), _
      System.ComponentModel.BrowsableAttribute(False)> _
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
  ''' The type converter makes the property window offer a list of fill method names instead of free
  ''' text, and DefaultValue("Fill") keeps that name out of the designer-generated code.
  ''' </summary>
  <CategoryAttribute("Deklarit Work With "), _
       System.ComponentModel.TypeConverterAttribute(GetType(Deklarit.Components.DeklaritDataGrid.FillMethodsConverter)), _
       System.ComponentModel.DefaultValue("Fill")> _
      Public Overridable Property FillMethod() As String
    Get
      Return DataGrid.FillMethod
    End Get
    Set(ByVal Value As String)
      DataGrid.FillMethod = Value
    End Set
  End Property

  ''' <summary>
  ''' Forwarded straight to the inner grid; with no DefaultValue attribute the designer writes
  ''' whatever value the grid holds.
  ''' </summary>
  <CategoryAttribute("Deklarit Work With ")> _
   Public Overridable Property FillByCompanyIDcompanyID() As Integer
    Get
      Return DataGrid.FillByCompanyIDcompanyID
    End Get
    Set(ByVal Value As Integer)
      DataGrid.FillByCompanyIDcompanyID = Value
    End Set
  End Property
#End Region

End Class
