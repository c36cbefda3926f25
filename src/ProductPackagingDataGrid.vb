' Shows the ProductPackaging table of a ProductPackagingDataSet in a data grid through a DataView,
' loaded by an adapter that the shared DataAdapterFactory provides. The constructor creates the
' factory's provider by reflection if none is installed, then links adapter, data set and view and
' hooks the vertical scroll bar. Outside the designer, InitLayout sets up a single text column
' and, if FillAtStartup is true, calls Fill. Fill starts again from row 0 through the adapter or a
' method named by FillMethod. Each time the scroll bar reaches its end, the offset moves on one
' page and ReFill adds that page.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SMS
Imports Deklarit.Components

Public Class ProductPackagingDataGrid
    Inherits DeklaritDataGrid


    ''' <summary>
    ''' Data set the view reads from; Fill and ReFill write into it, and the DataSet property can
    ''' swap it.
    ''' </summary>
    Protected dsProductPackagingDataSet1 As ProductPackagingDataSet
    Protected daProductPackagingDataAdapter1 As IProductPackagingDataAdapter
    Protected dv1 As DataView
    ''' <summary>
    ''' "Fill" selects the adapter's built-in methods. Any other value names an adapter method, with
    ''' its paged form "FillPageBy" plus everything after the first six characters.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the latest page: reset to 0 by Fill and raised by m_PageSize in the scroll handler
    ''' before ReFill.
    ''' </summary>
    Protected m_StartRow As Integer = 0


    Sub New()
        MyBase.New()

        If DataAdapterFactory.Provider Is Nothing Then
            ' The provider type is created by assembly and type name, and Unwrap returns the
            ' instance held by the ObjectHandle. This runs only while the shared factory has no
            ' provider.
            DataAdapterFactory.Provider = Activator.CreateInstance("SMSBusinessFramework", "SMS.SimpleDataAdapterFactory").Unwrap
        End If
        ' The adapter is requested without checking the provider again.
        daProductPackagingDataAdapter1 = DataAdapterFactory.GetProductPackagingDataAdapter()

        dsProductPackagingDataSet1 = New ProductPackagingDataSet
        dv1 = New DataView
        dv1.Table = dsProductPackagingDataSet1.ProductPackaging
        ' The grid binds to the view, so a new data set is shown just by repointing dv1.Table,
        ' which the DataSet setter does.
        MyBase.DataSource = dv1

        SetGridProperties(daProductPackagingDataAdapter1, dsProductPackagingDataSet1)

        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged

    End Sub
    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataSet() As ProductPackagingDataSet
        Get
            DataSet = dsProductPackagingDataSet1
        End Get
        Set(ByVal Value As ProductPackagingDataSet)
            ' Fill and ReFill use the new data set, and dv1 is pointed at its table so the
            ' grid shows the rows loaded into it.
            dsProductPackagingDataSet1 = Value
            ' A Nothing value clears the field while dv1 keeps the earlier table.
            If Not Value Is Nothing Then dv1.Table = dsProductPackagingDataSet1.ProductPackaging
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As IProductPackagingDataAdapter
        Get
            DataAdapter = daProductPackagingDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            DataView = dv1
        End Get
    End Property

    ''' <summary>
    ''' The default here must match m_FillByPage's initial value, since the designer does not write
    ''' out properties equal to their DefaultValue.
    ''' </summary>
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

        ' In the designer, neither styles nor data are loaded, so no data access happens while
        ' editing forms.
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
            ' Re-fetching the adapter on each Fill picks up a provider replaced since
            ' construction; without one the current adapter is reused.
            If DataAdapterFactory.Provider Is Nothing Then
            Else
                daProductPackagingDataAdapter1 = DataAdapterFactory.GetProductPackagingDataAdapter()
            End If
            ' Clearing first and zeroing the offset make every Fill restart from the first page.
            dsProductPackagingDataSet1.Clear()
            m_StartRow = 0
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductPackagingDataAdapter1.FillPage(dsProductPackagingDataSet1, 0, PageSize)
                Else
                    ' Dropping six characters turns FillMethod "FillByType" into "FillPageByType".
                    ' A value under six characters long makes Substring throw an exception that
                    ' the Deklarit.Exception handler does not catch.
                    Dim m As System.Reflection.MethodInfo = daProductPackagingDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductPackagingDataAdapter1, dsProductPackagingDataSet1, m, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daProductPackagingDataAdapter1.Fill(dsProductPackagingDataSet1)
                Else
                    Dim m As System.Reflection.MethodInfo = daProductPackagingDataAdapter1.GetType().GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daProductPackagingDataAdapter1, dsProductPackagingDataSet1, m)
                End If
            End If
        Catch ex As Deklarit.Exception
            ' Only Deklarit.Exception is shown as a message; other failures pass to the caller.
            ShowMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the page starting at startRow without clearing the data set. When FillByPage is false,
    ''' nothing is loaded.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daProductPackagingDataAdapter1.FillPage(dsProductPackagingDataSet1, startRow, PageSize)
                Else
                    Dim m As System.Reflection.MethodInfo = daProductPackagingDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daProductPackagingDataAdapter1, dsProductPackagingDataSet1, m, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A subclass of VScrollBar qualifies too, as Mono's grid uses one.
        If TypeOf sender Is VScrollBar Then
            Dim scroll As ScrollBar = CType(sender, ScrollBar)
            Dim v As Integer = scroll.Value
            ' True only with the thumb at the end. For example, Maximum 120 with LargeChange 12
            ' triggers at Value 108; with the default page size the offset then goes from 0 to 60.
            If scroll.Value + scroll.LargeChange >= scroll.Maximum Then
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            ' The value saved before loading is restored so the view does not jump after ReFill.
            scroll.Value = v
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)

        ' Styles are generated only when none are present, keeping any defined in the designer or
        ' by code.
        If TableStyles.Count = 0 Then
            TableStyles.Clear()
            'Set up ProductPackagingDataTable grid style
            Dim TS As DataGridTableStyle = GetTableStyleProductPackaging(dataGrid1)
            TableStyles.Add(TS)

        End If

    End Sub

    Private Function GetTableStyleProductPackaging(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tpDS As New DataGridTableStyle
        ' The style and its one column both map to "ProductPackaging". The first must match the
        ' DataTable's name and the second a column name.
        tpDS.MappingName = "ProductPackaging"
        Dim tsTemp As DataGridColumnStyle = Nothing
        tsTemp = New DataGridTextBoxColumn
        tsTemp.HeaderText = "Product Packaging"
        tsTemp.MappingName = "ProductPackaging"
        tsTemp.ReadOnly = False
        tsTemp.Width = 450
        tpDS.GridColumnStyles.Add(tsTemp)

        ' Once added, a table style's settings are used instead of the grid's, so the grid's
        ' appearance values are copied in.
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
