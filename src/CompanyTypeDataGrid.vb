' Shows company types in an editable grid bound through a DataView to the CompanyType table of a
' CompanyTypeDataSet. The adapter comes from DataAdapterFactory, whose provider is created by
' reflection from the SMSBusinessFramework assembly when none is set. At runtime InitLayout builds
' the column styles and, when FillAtStartup is set, calls Fill. Fill and ReFill load all rows or
' one page at a time, using either the adapter's own Fill and FillPage or a method named by
' FillMethod and called through reflection. The scroll handler adds PageSize to m_StartRow at the
' end of the scrollbar and asks ReFill for the next page.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SQLClient
Imports System.Windows.Forms
Imports Deklarit.Components
Imports SMS
Imports Deklarit.WinHelper


Public Class CompanyTypeDataGrid
    Inherits DeklaritDataGrid

    ''' <summary>
    ''' Holds the loaded rows. Fill clears it, Fill and ReFill load into it, and the DataSet
    ''' property can replace it.
    ''' </summary>
    Protected dsCompanyTypeDataSet1 As CompanyTypeDataSet
    Protected daCompanyTypeDataAdapter1 As ICompanyTypeDataAdapter
    Protected dv1 As DataView

    ''' <summary>
    ''' Names the adapter method used for loading: "Fill" selects the plain Fill and FillPage calls,
    ''' and any other value is looked up on the adapter by reflection.
    ''' </summary>
    Protected m_FillMethod As String = "Fill"

    ' Paging
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last page requested; Fill resets it to 0 and each end-of-scroll raises it by
    ''' PageSize.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        If DataAdapterFactory.Provider Is Nothing Then
            ' The factory type is created from its assembly and type names, so this file needs no
            ' compile-time reference to it. If the assembly cannot be loaded, or the type does not
            ' implement IDataAdapterFactory, construction throws.
            DataAdapterFactory.Provider = DirectCast( _
                    System.Activator.CreateInstance("SMSBusinessFramework", _
                    "SMS.SimpleDataAdapterFactory").Unwrap(), IDataAdapterFactory)
        End If
        ' No null check is made here; the block above has already made sure a provider is set.
        daCompanyTypeDataAdapter1 = DataAdapterFactory.GetCompanyTypeDataAdapter()
        dsCompanyTypeDataSet1 = New CompanyTypeDataSet

        dv1 = New DataView
        dv1.Table = dsCompanyTypeDataSet1.CompanyType
        Me.DataSource = dv1

        Me.SetGridProperties(daCompanyTypeDataAdapter1, dsCompanyTypeDataSet1)
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub

#Region "DataSet Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As CompanyTypeDataSet
        Get
            Return dsCompanyTypeDataSet1
        End Get
        Set(ByVal Value As CompanyTypeDataSet)
            dsCompanyTypeDataSet1 = Value
            ' A null data set is stored, but the view stays on the previous table.
            If Not dsCompanyTypeDataSet1 Is Nothing Then
                dv1.Table = dsCompanyTypeDataSet1.CompanyType
            End If
        End Set
    End Property
#End Region

#Region "DataAdapter Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As ICompanyTypeDataAdapter
        Get
            Return daCompanyTypeDataAdapter1
        End Get
    End Property
#End Region

#Region "DataView Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property
#End Region

#Region "Paging Properties"

    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' The TypeConverter lets the designer offer a list of method names instead of free text.
    ''' </summary>
    <DefaultValue("Fill")> _
    <Category("Deklarit Work With ")> _
    <System.ComponentModel.TypeConverter(GetType(DeklaritDataGrid.FillMethodsConverter))> _
    Public Overridable Property FillMethod() As String
        Get
            Return m_FillMethod
        End Get
        Set(ByVal Value As String)
            m_FillMethod = Value
        End Set
    End Property

#End Region

#Region "Layout"

    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' Nothing is styled or loaded in the designer; at runtime the styles are built before the
        ' first load.
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            myLoadData()
        End If

    End Sub

    Public Sub CreateGridTablesStyles()

        If Me.CreateTableStyles = True Then
            SetDataGridStyle(Me)
        End If

    End Sub

#End Region

    Public Overridable Sub myLoadData()

        ' With FillAtStartup off the grid stays empty until other code calls Fill.
        If FillAtStartup Then
            Fill()
        End If

    End Sub

#Region "Fill"

    Public Overridable Sub Fill()

        '
        ' Fills Data into DataSet. Filling can be done in two ways : by page or with full fill. Use <FillByPage> property
        ' to choose.
        '

        Try
            ' The adapter is fetched again on each Fill, so a later provider change takes effect,
            ' and DataAdapter then returns the new adapter.
            If Not DataAdapterFactory.Provider Is Nothing Then
                daCompanyTypeDataAdapter1 = DataAdapterFactory.GetCompanyTypeDataAdapter()
            End If

            ' Clearing the data set and resetting m_StartRow restarts paging from offset 0.
            dsCompanyTypeDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                If FillMethod = "Fill" Then
                    daCompanyTypeDataAdapter1.FillPage(dsCompanyTypeDataSet1, _
                        0, PageSize)
                Else
                    ' The paged method's name is built by dropping the first six characters of
                    ' FillMethod and prefixing FillPageBy, so "FillByName" becomes
                    ' "FillPageByName". FillMethod must therefore be at least six characters long.
                    ' Otherwise Substring throws an ArgumentOutOfRangeException, which is not a
                    ' Deklarit.Exception and so reaches the caller.
                    Dim fillByMethodInfo As System.Reflection.MethodInfo = daCompanyTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daCompanyTypeDataAdapter1, dsCompanyTypeDataSet1, fillByMethodInfo, 0, PageSize)
                End If
            Else
                If FillMethod = "Fill" Then
                    daCompanyTypeDataAdapter1.Fill(dsCompanyTypeDataSet1)
                Else
                    ' Without paging, the FillMethod name is looked up on the adapter exactly as
                    ' given.
                    Dim fillByMethodInfo As System.Reflection.MethodInfo = daCompanyTypeDataAdapter1.GetType().GetMethod(FillMethod)
                    InvokeFillByMethod(FillMethod, daCompanyTypeDataAdapter1, dsCompanyTypeDataSet1, fillByMethodInfo)
                End If
            End If

        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the next page only when paging is on, choosing the method the same way Fill does. It
    ''' neither clears the data set nor fetches the adapter again.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                If FillMethod = "Fill" Then
                    daCompanyTypeDataAdapter1.FillPage(dsCompanyTypeDataSet1, _
                        startRow, PageSize)
                Else
                    Dim fillByMethodInfo As System.Reflection.MethodInfo = daCompanyTypeDataAdapter1.GetType().GetMethod("FillPageBy" & FillMethod.Substring(6))
                    InvokeFillByMethod(FillMethod, daCompanyTypeDataAdapter1, dsCompanyTypeDataSet1, fillByMethodInfo, startRow, PageSize)
                End If
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

#End Region

#Region "Paging"

    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A VScrollBar of any derived type passes too, as Mono's grid uses one.
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim vsb As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)
            ' Value is saved before ReFill and written back after it. End test example: with
            ' Maximum 100 and LargeChange 20, a Value of 80 gives 100 >= 100, so the next page
            ' loads.
            Dim currValue As Integer = vsb.Value

            ' This way to detect when the end of vscroll is reached doesn't work when rows
            ' are set to be variable in size. It ought to sum up all rows' heights which
            ' isn't done now
            If vsb.Value + vsb.LargeChange >= vsb.Maximum Then

                ' now, more rows must be brought into the dataset and shown
                m_StartRow += m_PageSize
                ' With PageSize 60, the first end-of-scroll after Fill requests 60 rows from
                ' offset 60.
                ReFill(m_StartRow)

            End If
            vsb.Value = currValue
        End If
    End Sub
#End Region

#Region "Grid Style"

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' A style is added only when the grid has none, so styles set up elsewhere are kept.
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()

            Dim dataGridTableStyle1 = GetTableStyleCompanyType(dataGrid1)

            Me.TableStyles.Add(dataGridTableStyle1)

        End If

    End Sub

    Private Function GetTableStyleCompanyType(ByVal dataGrid As System.Windows.Forms.DataGrid) _
                As System.Windows.Forms.DataGridTableStyle

        Dim dataGridTableStyle1 As New DataGridTableStyle
        ' The style and column mapping names must match the CompanyType table and its columns for
        ' the DataGrid to use them.
        dataGridTableStyle1.MappingName = "CompanyType"

        Dim columnStyle As DataGridColumnStyle = Nothing

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Company Type"
        columnStyle.MappingName = "CompanyTypeDesc"
        ' Both columns are editable, but the style's ReadOnly, copied from the grid below, can
        ' still make the whole table read-only.
        columnStyle.ReadOnly = False
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridBoolColumn
        columnStyle.HeaderText = "Inactive"
        columnStyle.MappingName = "CompanyTypeInactive"
        columnStyle.ReadOnly = False
        columnStyle.Width = 72

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        ' While the style is in use its own colours and settings replace the grid's, so they are
        ' copied from the grid to keep its look.
        dataGridTableStyle1.AlternatingBackColor = dataGrid.AlternatingBackColor
        dataGridTableStyle1.BackColor = dataGrid.BackColor
        dataGridTableStyle1.ForeColor = dataGrid.ForeColor
        dataGridTableStyle1.GridLineColor = dataGrid.GridLineColor
        dataGridTableStyle1.HeaderBackColor = dataGrid.HeaderBackColor
        dataGridTableStyle1.HeaderFont = dataGrid.HeaderFont
        dataGridTableStyle1.HeaderForeColor = dataGrid.HeaderForeColor
        dataGridTableStyle1.LinkColor = dataGrid.LinkColor
        dataGridTableStyle1.SelectionBackColor = dataGrid.SelectionBackColor
        dataGridTableStyle1.SelectionForeColor = dataGrid.SelectionForeColor
        dataGridTableStyle1.AllowSorting = dataGrid.AllowSorting
        dataGridTableStyle1.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        dataGridTableStyle1.GridLineStyle = dataGrid.GridLineStyle
        dataGridTableStyle1.ReadOnly = dataGrid.ReadOnly
        dataGridTableStyle1.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return dataGridTableStyle1

    End Function

#End Region

End Class
