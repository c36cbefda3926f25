' Grid control for the ProductLocation table of a ProductLocationDataSet, shown through a DataView
' and filled by an adapter from DataAdapterFactory. Construction wires adapter, data set and view
' and subscribes to the vertical scroll bar. At layout time outside the designer, column styles
' are built and Fill runs if FillAtStartup is set. Fill restarts from row 0, choosing the
' adapter's paged or unpaged Fill or a reflected method named by FillMethod. Reaching the bottom
' of the scroll bar advances the page offset and calls ReFill to load the following page into the
' same data set.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SMS
Imports Deklarit.Components

Public Class ProductLocationDataGrid
    Inherits DeklaritDataGrid


    Protected dsProductLocationDataSet1 As ProductLocationDataSet
    ''' <summary>
    ''' Adapter from the factory. The constructor sets it, and Fill replaces it while a provider is
    ''' present.
    ''' </summary>
    Protected daProductLocationDataAdapter1 As IProductLocationDataAdapter
    ''' <summary>
    ''' Bound as the grid's DataSource. Its Table must follow the current data set, or new rows
    ''' would not appear.
    ''' </summary>
    Protected dv1 As DataView
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    ''' <summary>
    ''' Page length used by Fill and ReFill, and the step for the offset in the scroll handler.
    ''' </summary>
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' First row of the latest page: 0 after Fill, then 60, 120 and so on as the user keeps
    ''' reaching the bottom with the default page size.
    ''' </summary>
    Protected m_StartRow As Integer = 0


    Sub New()
        MyBase.New()

        ' A provider already installed on the shared factory is left in place; only a missing one
        ' gets a new SimpleDataAdapterFactory.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daProductLocationDataAdapter1 = DataAdapterFactory.GetProductLocationDataAdapter()
        End If

        dsProductLocationDataSet1 = New ProductLocationDataSet
        dv1 = New DataView
        dv1.Table = dsProductLocationDataSet1.ProductLocation
        MyBase.DataSource = dv1

        SetGridProperties(daProductLocationDataAdapter1, dsProductLocationDataSet1)

        ' Listening to the vertical bar is what triggers loading of further pages; without it only
        ' the first page would appear.
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub
    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataSet() As ProductLocationDataSet
        Get
            DataSet = dsProductLocationDataSet1
        End Get
        Set(ByVal Value As ProductLocationDataSet)
            ' Fill and ReFill use the new data set, and dv1 is pointed at its table so the
            ' grid shows the rows loaded into it.
            dsProductLocationDataSet1 = Value
            ' Assigning Nothing clears the field, but dv1 still holds the old table.
            If Not Value Is Nothing Then dv1.Table = dsProductLocationDataSet1.ProductLocation
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IProductLocationDataAdapter
        Get
            DataAdapter = daProductLocationDataAdapter1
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

    ''' <summary>
    ''' The designer leaves the value out of generated code when it equals this default, so keep it
    ''' matching m_PageSize's initial value.
    ''' </summary>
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

        ' Skipping in design mode keeps the designer from building styles or reaching the data
        ' source.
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
            ' With a provider present the adapter is re-fetched on every Fill, so a provider
            ' changed after construction is used. Otherwise the constructor's adapter stays.
            If DataAdapterFactory.Provider Is Nothing Then
            Else
                daProductLocationDataAdapter1 = DataAdapterFactory.GetProductLocationDataAdapter()
            End If
            ' Fill always begins at row 0 on an empty data set, which discards any pages ReFill
            ' added.
            dsProductLocationDataSet1.Clear()
            m_StartRow = 0
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductLocationDataAdapter1.FillPage(dsProductLocationDataSet1, 0, PageSize)
                Else
                    ' Substring(6) removes the first six characters, so FillMethod "FillByCode"
                    ' leads to a lookup of "FillPageByCode". Names shorter than six characters
                    ' make Substring throw, which is not caught here.
                    Dim m As System.Reflection.MethodInfo = daProductLocationDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductLocationDataAdapter1, dsProductLocationDataSet1, m, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daProductLocationDataAdapter1.Fill(dsProductLocationDataSet1)
                Else
                    ' Without paging the method named by FillMethod is used as is. GetMethod
                    ' returns Nothing when the adapter has no public method of that name.
                    Dim m As System.Reflection.MethodInfo = daProductLocationDataAdapter1.GetType().GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daProductLocationDataAdapter1, dsProductLocationDataSet1, m)
                End If
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is reported to the user; other exceptions go up to the
            ' caller.
            ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requests the page at startRow without clearing, so earlier pages stay loaded unless the
    ''' adapter removes them. It has no effect while FillByPage is false.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductLocationDataAdapter1.FillPage(dsProductLocationDataSet1, startRow, PageSize)
                Else
                    Dim m As System.Reflection.MethodInfo = daProductLocationDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductLocationDataAdapter1, dsProductLocationDataSet1, m, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A class derived from VScrollBar passes too, as Mono's grid uses one.
        If TypeOf sender Is VScrollBar Then
            Dim scroll As ScrollBar = CType(sender, ScrollBar)
            Dim v As Integer = scroll.Value
            ' Value plus LargeChange reaches Maximum only with the thumb at the end: Maximum 200,
            ' LargeChange 20 and Value 180 trigger the next page.
            If scroll.Value + scroll.LargeChange >= scroll.Maximum Then
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            ' Restoring the value read before ReFill keeps the scroll position from moving while
            ' rows are added.
            scroll.Value = v
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        ' Styles are built only when the collection is empty, so styles set in the designer or by
        ' code are left alone.
        If TableStyles.Count = 0 Then
            TableStyles.Clear()
            'Set up ProductLocationDataTable grid style
            Dim TS As DataGridTableStyle = GetTableStyleProductLocation(dataGrid1)
            TableStyles.Add(TS)

        End If

    End Sub

    Private Function GetTableStyleProductLocation(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tpDS As New DataGridTableStyle
        ' Must match the DataTable's name, and each column's MappingName a column name, or the
        ' style is not used.
        tpDS.MappingName = "ProductLocation"
        Dim tsTemp As DataGridColumnStyle = Nothing
        tsTemp = New DataGridTextBoxColumn
        tsTemp.HeaderText = "Description"
        tsTemp.MappingName = "ProductLocationDescription"
        tsTemp.ReadOnly = False
        tsTemp.Width = 450
        tpDS.GridColumnStyles.Add(tsTemp)

        tsTemp = New DataGridBoolColumn
        tsTemp.HeaderText = "Active"
        tsTemp.MappingName = "ProductLocationActive"
        tsTemp.ReadOnly = False
        tsTemp.Width = 54
        tpDS.GridColumnStyles.Add(tsTemp)
        ' A table style takes over from the grid's appearance properties, so the grid's colours,
        ' font and flags are copied into it.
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
