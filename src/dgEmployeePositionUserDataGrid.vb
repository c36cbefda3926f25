' Wraps a generated employee-position grid in a user control and exposes its paging and fill
' settings as designer properties. FillAtStartup is stored here, while the other properties
' forward through DataGrid to the inner grid, so DataGrid must not be Nothing when they are used.
' On Load, at run time and when FillAtStartup is True, the inner grid's Fill() is called once.
Imports System.ComponentModel
Imports Deklarit.Components.DeklaritDataGrid
Imports Deklarit.WinHelper
Public Class dgEmployeePositionUserDataGrid

  Public Sub New()
    MyBase.New()

    InitializeComponent()
  End Sub

  <DescriptionAttribute("True= Fill at Startup. False= Not Fill"), CategoryAttribute("Deklarit Work With "), DefaultValueAttribute(True)> _
  Public Overridable Property FillAtStartup() As Boolean
    Get
      Return Me.m_FillAtStartup
    End Get
    Set(Value As Boolean)
      Me.m_FillAtStartup = Value
    End Set
  End Property

  <Browsable(False)> _
  Public Overridable Property DataGrid() As SelveDor.Components.EmployeePositionDataGrid
    Get
      Return Me.EmployeePositionDataGrid1
    End Get
    Set(Value As SelveDor.Components.EmployeePositionDataGrid)
      Me.EmployeePositionDataGrid1 = Value
    End Set
  End Property
  Protected m_FillAtStartup As Boolean = True

  <Browsable(False), CategoryAttribute("Deklarit Work With ")> _
  Public Overridable ReadOnly Property DataView() As System.Data.DataView
    Get
      Return Me.DataGrid.DataView
    End Get
  End Property


  <DefaultValueAttribute(True)> _
  Public Overridable Property FillByPage() As Boolean
    Get
      Return Me.DataGrid.FillByPage
    End Get
    Set(Value As Boolean)
      Me.DataGrid.FillByPage = Value
    End Set
  End Property

  <DefaultValueAttribute(60)> _
  Public Overridable Property PageSize() As Integer
    Get
      Return Me.DataGrid.PageSize
    End Get
    Set(Value As Integer)
      Me.DataGrid.PageSize = Value
    End Set
  End Property

  ''' <summary>
  ''' FillMethodsConverter supplies the designer's choices for this string. The value is stored on
  ''' the inner grid, while Load here always calls Fill() directly.
  ''' </summary>
  <TypeConverter(GetType(FillMethodsConverter)), CategoryAttribute("Deklarit Work With "), DefaultValueAttribute("Fill")> _
  Public Overridable Property FillMethod() As String
    Get
      Return Me.DataGrid.FillMethod
    End Get
    Set(Value As String)
      Me.DataGrid.FillMethod = Value
    End Set
  End Property




  ''' <summary>
  ''' Unlike the delivery-report control, this one sets up no columns before filling.
  ''' </summary>
  Private Sub dgEmployeePositionUserDataGrid_Load(sender As System.Object, e As System.EventArgs)
    If Not Me.DesignMode Then
      If Me.FillAtStartup Then
        Me.DataGrid.Fill()
      End If
    End If
  End Sub

End Class
