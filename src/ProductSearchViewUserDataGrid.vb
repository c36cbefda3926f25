' A reusable control that wraps a single inner product search grid and passes paging settings and
' three search parameters (PLU code, EAN barcode and accounting code) through to it. FillAtStartup
' is the only value kept in the control itself; every other property reads or writes the grid
' returned by DataGrid. On load at run time, a True FillAtStartup triggers a single Fill on the
' grid, so parameters set beforehand are already on the grid when it runs.
Option Strict Off
Imports System.Data
Imports System.Windows.Forms
Partial Public Class ProductSearchViewUserDataGrid

  Inherits System.Windows.Forms.UserControl

  '========================================================
  'Instance reference to ProductSearchViewDataGrid
  '========================================================
  <Global.System.ComponentModel.Browsable(false)> _
  Public Overridable Property DataGrid() As ProductSearchViewDataGrid
    Get
      ' All forwarding goes through this getter, so replacing the grid redirects every property
      ' below, and setting it to Nothing makes them throw.
      Return ProductSearchViewDataGrid1
    End Get
    Set(Value As ProductSearchViewDataGrid)
      ProductSearchViewDataGrid1 = Value
    End Set
  End Property

  '========================================================
  'Declare wheather the data fill in startup
  '========================================================
  Protected m_FillAtStartup As Boolean = True
  ''' <summary>
  ''' Defaults to True to match the attribute, so only a False value is written out by the designer.
  ''' </summary>
  <Global.System.ComponentModel.DefaultValue(True), _
  Global.System.ComponentModel.Category("Deklarit Work With "), _
  Global.System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
  Public Overridable Property FillAtStartup() As Boolean
    Get
      Return m_FillAtStartup
    End Get
    Set(Value As Boolean)
      m_FillAtStartup = Value
    End Set
  End Property

  ' Get Dataview
  <Global.System.ComponentModel.Category("Deklarit Work With "), _
   Global.System.ComponentModel.Browsable(false)> _
    Public Overridable ReadOnly Property DataView() As DataView
    Get
      ' Returns the grid's current view on each call rather than keeping one here.
      Return DataGrid.DataView
    End Get
  End Property


    ' Defines if it brings data by pages.
    <Global.System.ComponentModel.DefaultValue(true)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(value As Boolean)
            ' DefaultValue attributes here and on PageSize only affect designer serialization; the
            ' grid keeps its own values.
            DataGrid.FillByPage = value
        End Set
    End Property
    ' Defines the default page size to when you use paging.
    <Global.System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(value As Integer)
            DataGrid.PageSize = value
        End Set
    End Property

    ' Parameter strProductPLUCode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductPLUCode() As String
        Get
            Return DataGrid.ParameterstrProductPLUCode
        End Get
        Set(value As String)
            ' Parameters are stored on the grid only; no description parameter is offered here,
            ' unlike ProductSearchView2UserDataGrid.
            DataGrid.ParameterstrProductPLUCode = value
        End Set
    End Property

    ' Parameter lngProductEANBarcode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngProductEANBarcode() As Long
        Get
            Return DataGrid.ParameterlngProductEANBarcode
        End Get
        Set(value As Long)
            ' As a Long, the barcode drops any leading zeros.
            DataGrid.ParameterlngProductEANBarcode = value
        End Set
    End Property

    ' Parameter strProductAccountingCode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductAccountingCode() As String
        Get
            Return DataGrid.ParameterstrProductAccountingCode
        End Get
        Set(value As String)
            DataGrid.ParameterstrProductAccountingCode = value
        End Set
    End Property

    Private Sub ProductSearchViewUserDataGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer also raises Load, and this check keeps it from filling data at design time.
        If Me.DesignMode = False Then
            If FillAtStartup = True Then
                ' Runs once per load, after designer-set parameter values have been applied to the
                ' grid.
                DataGrid.Fill()
            End If
        End If
    End Sub

End Class
