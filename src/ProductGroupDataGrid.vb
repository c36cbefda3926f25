' A Windows Forms grid that shows the ProductGroup table of a ProductGroupDataSet through a
' DataView, loading rows from an adapter supplied by the shared DataAdapterFactory. The
' constructor links adapter, data set and view, binds the view as the grid's data source, and
' hooks the vertical scroll bar. InitLayout builds the column styles and, when FillAtStartup is
' set, calls Fill. Fill clears the data set and loads the first page, or all rows when FillByPage
' is off, using either the adapter's own methods or a method found by reflection from FillMethod.
' Scrolling to the bottom moves m_StartRow on by one page and calls ReFill, which loads that page
' without clearing.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SMS
Imports Deklarit.Components

Public Class ProductGroupDataGrid
    Inherits DeklaritDataGrid


    ''' <summary>
    ''' Data set that dv1 reads from; Fill and ReFill load into it, and the DataSet property
    ''' replaces it.
    ''' </summary>
    Protected dsProductGroupDataSet1 As ProductGroupDataSet
    Protected daProductGroupDataAdapter1 As IProductGroupDataAdapter
    Protected dv1 As DataView
    ''' <summary>
    ''' Either "Fill", which uses the adapter's own Fill or FillPage, or the name of an adapter
    ''' method such as FillByName, whose paged form FillPageByName is looked up by reflection.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last page requested. Fill resets it to 0, and the scroll handler raises it by
    ''' m_PageSize before each ReFill.
    ''' </summary>
    Protected m_StartRow As Integer = 0


    Sub New()
        MyBase.New()

        ' The provider is shared by every grid that uses the factory, so one set elsewhere is
        ' kept; a SimpleDataAdapterFactory is created only when none exists yet.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daProductGroupDataAdapter1 = DataAdapterFactory.GetProductGroupDataAdapter()
        End If

        dsProductGroupDataSet1 = New ProductGroupDataSet
        dv1 = New DataView
        dv1.Table = dsProductGroupDataSet1.ProductGroup
        ' The grid binds to the view rather than the data set, so swapping the data set later only
        ' needs dv1.Table updated, as the DataSet setter does.
        MyBase.DataSource = dv1

        SetGridProperties(daProductGroupDataAdapter1, dsProductGroupDataSet1)

        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub
    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataSet() As ProductGroupDataSet
        Get
            DataSet = dsProductGroupDataSet1
        End Get
        Set(ByVal Value As ProductGroupDataSet)
            ' Fill and ReFill use the new data set, and dv1 is pointed at its table so the
            ' grid shows the rows loaded into it.
            dsProductGroupDataSet1 = Value
            ' When Nothing is assigned, the field is cleared but dv1 keeps showing the previous
            ' table.
            If Not Value Is Nothing Then
                dv1.Table = dsProductGroupDataSet1.ProductGroup
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IProductGroupDataAdapter
        Get
            DataAdapter = daProductGroupDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            DataView = dv1
        End Get
    End Property

    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            FillByPage = m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            PageSize = m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property


    <System.ComponentModel.DefaultValue("Fill"), _
    System.ComponentModel.Category("Deklarit Work With "), _
    System.ComponentModel.TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            FillMethod = m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property
    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' In the designer no styles are built and no data is loaded, so the form can be edited
        ' without the data source.
        If Me.DesignMode Then
            Exit Sub
        End If

        CreateGridTablesStyles()
        myLoadData()

    End Sub
    Public Sub CreateGridTablesStyles()
        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If
    End Sub
    Public Overridable Sub myLoadData()

        If FillAtStartup Then
            Fill()
        End If

    End Sub

    Public Overridable Sub Fill()
        Try
            ' The adapter is fetched again on every Fill, so a provider installed after
            ' construction takes effect. With no provider, the adapter from the constructor is
            ' kept.
            If DataAdapterFactory.Provider Is Nothing Then
            Else
                daProductGroupDataAdapter1 = DataAdapterFactory.GetProductGroupDataAdapter()
            End If
            ' Clearing the data set and resetting the offset make Fill start over at row 0,
            ' dropping pages that ReFill loaded earlier.
            dsProductGroupDataSet1.Clear()
            m_StartRow = 0
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductGroupDataAdapter1.FillPage(dsProductGroupDataSet1, 0, PageSize)
                Else
                    ' The first six characters of FillMethod are dropped to name the paged
                    ' variant: "FillByName" gives "Name", so "FillPageByName" is looked up. A
                    ' FillMethod shorter than six characters makes Substring throw, and the catch
                    ' below does not handle that.
                    Dim m As System.Reflection.MethodInfo = daProductGroupDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductGroupDataAdapter1, dsProductGroupDataSet1, m, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daProductGroupDataAdapter1.Fill(dsProductGroupDataSet1)
                Else
                    Dim m As System.Reflection.MethodInfo = daProductGroupDataAdapter1.GetType().GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daProductGroupDataAdapter1, dsProductGroupDataSet1, m)
                End If
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is turned into a message; any other exception reaches the
            ' caller of Fill.
            ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the page at startRow into the current data set without clearing it first, unlike Fill.
    ''' When FillByPage is off it does nothing.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductGroupDataAdapter1.FillPage(dsProductGroupDataSet1, startRow, PageSize)
                Else
                    Dim m As System.Reflection.MethodInfo = daProductGroupDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductGroupDataAdapter1, dsProductGroupDataSet1, m, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Any VScrollBar passes, a subclass too (Mono's grid uses one).
        If TypeOf sender Is VScrollBar Then
            Dim scroll As ScrollBar = CType(sender, ScrollBar)
            Dim v As Integer = scroll.Value
            ' The thumb is at the bottom when Value plus LargeChange reaches Maximum. With Maximum
            ' 100 and LargeChange 10, Value 90 triggers a load. With a page size of 60, the first
            ' trigger loads from row 60 and the next from row 120.
            If scroll.Value + scroll.LargeChange >= scroll.Maximum Then
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            ' The position saved before ReFill is restored, so the view stays where the user
            ' scrolled to.
            scroll.Value = v
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        ' A style is generated only when none exist, so styles set up in the designer or by a
        ' caller are kept.
        If TableStyles.Count = 0 Then
            TableStyles.Clear()
            'Set up ProductGroupDataTable grid style
            Dim TS As DataGridTableStyle = GetTableStyleProductGroup(dataGrid1)
            TableStyles.Add(TS)

        End If

    End Sub

    Private Function GetTableStyleProductGroup(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tpDS As New DataGridTableStyle
        ' The style applies only if MappingName equals the DataTable's name, and each column's
        ' MappingName must equal a column name.
        tpDS.MappingName = "ProductGroup"
        Dim tsTemp As DataGridColumnStyle = Nothing
        tsTemp = New DataGridTextBoxColumn
        tsTemp.HeaderText = "Description"
        tsTemp.MappingName = "ProductGroupDescription"
        tsTemp.ReadOnly = False
        tsTemp.Width = 450
        tpDS.GridColumnStyles.Add(tsTemp)

        tsTemp = New DataGridBoolColumn
        tsTemp.HeaderText = "Active"
        tsTemp.MappingName = "ProductGroupActive"
        tsTemp.ReadOnly = False
        tsTemp.Width = 54
        tpDS.GridColumnStyles.Add(tsTemp)
        ' A table style replaces the grid's own appearance settings, so they are copied over to
        ' keep the grid looking as configured.
        tpDS.AlternatingBackColor = dataGrid.AlternatingBackColor
        tpDS.BackColor = dataGrid.BackColor
        tpDS.ForeColor = dataGrid.ForeColor
        tpDS.GridLineColor = dataGrid.GridLineColor
        tpDS.HeaderBackColor = dataGrid.HeaderBackColor
        tpDS.HeaderFont = dataGrid.HeaderFont
        tpDS.HeaderForeColor = dataGrid.HeaderForeColor
        tpDS.LinkColor = dataGrid.LinkColor
        tpDS.SelectionBackColor = dataGrid.SelectionBackColor
        tpDS.SelectionForeColor = dataGrid.SelectionForeColor
        tpDS.AllowSorting = dataGrid.AllowSorting
        tpDS.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tpDS.GridLineStyle = dataGrid.GridLineStyle
        tpDS.ReadOnly = dataGrid.ReadOnly
        tpDS.RowHeadersVisible = dataGrid.RowHeadersVisible
        Return tpDS

    End Function


End Class
