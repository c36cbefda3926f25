' A reusable control that wraps a single inner product search grid and passes paging settings and
' five search parameters through to it, so a form can set up the search from the property window.
' Apart from FillAtStartup, no property keeps its own value: each one reads or writes the grid
' returned by DataGrid. When the control loads at run time with FillAtStartup True, it calls the
' grid's Fill once. Any parameter set before Load is therefore already on the grid when that fill
' runs, while a value changed later only matters on a later Fill call.
Option Strict Off
Imports System.Data
Imports System.Windows.Forms
Partial Public Class ProductSearchView2UserDataGrid

    '--------------------------------------------------------------------
    '** Summary:
    '**    Provides the behaviors and properties thet handles 
    '**    with ProductSearchView2DataGrid
    '--------------------------------------------------------------------
    Inherits System.Windows.Forms.UserControl

    '========================================================
    'Instance reference to ProductSearchView2DataGrid
    '========================================================
    <Global.System.ComponentModel.Browsable(False)> _
      Public Overridable Property DataGrid() As ProductSearchView2DataGrid
        Get
            ' Every forwarding property goes through this getter, so setting a different grid
            ' redirects all of them at once; if it is set to Nothing, each of those properties
            ' throws on access.
            Return ProductSearchView2DataGrid1
        End Get
        Set(ByVal Value As ProductSearchView2DataGrid)
            ProductSearchView2DataGrid1 = Value
        End Set
    End Property

    '========================================================
    'Declare wheather the data fill in startup
    '========================================================
    Protected m_FillAtStartup As Boolean = True
    ''' <summary>
    ''' The field starts as True to match DefaultValue(True), so the designer writes this property
    ''' out only when it is switched to False.
    ''' </summary>
    <Global.System.ComponentModel.DefaultValue(True), _
    Global.System.ComponentModel.Category("Deklarit Work With "), _
    Global.System.ComponentModel.Description("True= Fill at Startup. False= Not Fill")> _
    Public Overridable Property FillAtStartup() As Boolean
        Get
            Return m_FillAtStartup
        End Get
        Set(ByVal Value As Boolean)
            m_FillAtStartup = Value
        End Set
    End Property

    ' Get Dataview
    <Global.System.ComponentModel.Category("Deklarit Work With "), _
    Global.System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            ' Read-only and hidden from the property window; it returns whatever view the grid
            ' holds at the moment of the call, so nothing is cached here.
            Return DataGrid.DataView
        End Get
    End Property

    ' Defines if it brings data by pages.
    <Global.System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return DataGrid.FillByPage
        End Get
        Set(ByVal Value As Boolean)
            ' No backing field here, so DefaultValue(True) only guides designer serialization and
            ' never sets the grid's own value.
            DataGrid.FillByPage = Value
        End Set
    End Property
    ' Defines the default page size to when you use paging.
    <Global.System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return DataGrid.PageSize
        End Get
        Set(ByVal Value As Integer)
            ' Same pass-through as FillByPage; DefaultValue(60) does not push 60 into the grid,
            ' and no range check is made here, so zero or negative sizes reach the grid unchanged.
            DataGrid.PageSize = Value
        End Set
    End Property

    ' Parameter strProductPLUCode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductPLUCode() As String
        Get
            Return DataGrid.ParameterstrProductPLUCode
        End Get
        Set(ByVal Value As String)
            ' Each Parameter property stores its value only on the grid, so reading it back
            ' returns the grid's current value.
            DataGrid.ParameterstrProductPLUCode = Value
        End Set
    End Property

    ' Parameter strProductDescription 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductDescription() As String
        Get
            Return DataGrid.ParameterstrProductDescription
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrProductDescription = Value
        End Set
    End Property

    ' Parameter lngProductEANBarcode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngProductEANBarcode() As Long
        Get
            Return DataGrid.ParameterlngProductEANBarcode
        End Get
        Set(ByVal Value As Long)
            ' The barcode is carried as a Long, so leading zeros are not kept through this
            ' property.
            DataGrid.ParameterlngProductEANBarcode = Value
        End Set
    End Property

    ' Parameter strProductAccountingCode 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductAccountingCode() As String
        Get
            Return DataGrid.ParameterstrProductAccountingCode
        End Get
        Set(ByVal Value As String)
            DataGrid.ParameterstrProductAccountingCode = Value
        End Set
    End Property

    ' Parameter blnInactive 
    <Global.System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return DataGrid.ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            ' Only this control forwards the blnInactive flag; its sibling control has no such
            ' parameter.
            DataGrid.ParameterblnInactive = Value
        End Set
    End Property

    Private Sub ProductSearchView2UserDataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load also fires on a design surface, and without this guard the designer would run Fill
        ' on the grid.
        If Not Me.DesignMode Then
            If FillAtStartup Then
                ' Runs once per load, after the designer code has built the grid and applied any
                ' serialized parameter values.
                DataGrid.Fill()
            End If
        End If
    End Sub
End Class
