' Shows product exception rows in a grid. The grid is bound through a DataView to the
' ProductException table of a CompanyExceptionsDataSet, and the rows are loaded by an adapter
' taken from DataAdapterFactory. At runtime InitLayout builds the column styles and, when
' FillAtStartup is set, calls Fill. Fill clears the data set and loads either the first page or
' every row for the current company and product parameters. When paging is on, the vertical scroll
' handler adds PageSize to m_StartRow whenever the thumb reaches the end, and calls ReFill to load
' the next page into the same data set. Every load reports Deklarit exceptions through ShowMessage
' instead of throwing them.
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

Public Class CompanyExceptionsDataGrid
    Inherits DeklaritDataGrid

    ''' <summary>
    ''' Holds the loaded rows. Fill clears it, Fill and ReFill both load into it, and the DataSet
    ''' property can replace it.
    ''' </summary>
    Protected dsCompanyExceptionsDataSet1 As CompanyExceptionsDataSet
    Protected daCompanyExceptionsDataAdapter1 As ICompanyExceptionsDataAdapter
    ''' <summary>
    ''' View over the ProductException table that serves as the grid's DataSource; it is rebound
    ''' whenever a non-null data set is assigned.
    ''' </summary>
    Protected dv1 As DataView

    ' data parameters
    Protected m_ParameterlngCompanyID As Integer = 0
    ''' <summary>
    ''' Both parameters are passed, in this order, to every FillPage and Fill call, so a change
    ''' takes effect on the next load; both start at 0.
    ''' </summary>
    Protected m_ParameterlngProductID As Integer = 0

    ' Paging
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Row offset of the last page requested. Fill resets it to 0 and each end-of-scroll adds
    ''' PageSize, so with the default of 60 the requests start at 0, 60, 120 and so on.
    ''' </summary>
    Protected m_StartRow As Integer = 0

    Public Sub New()
        MyBase.New()

        ' A provider is created only when none is set, so one installed earlier is kept; after
        ' this the check below always passes.
        If DataAdapterFactory.Provider Is Nothing Then
            DataAdapterFactory.Provider = New SimpleDataAdapterFactory
        End If
        If Not DataAdapterFactory.Provider Is Nothing Then
            daCompanyExceptionsDataAdapter1 = DataAdapterFactory.GetCompanyExceptionsDataAdapter()
        End If
        dsCompanyExceptionsDataSet1 = New CompanyExceptionsDataSet

        ' Binding the grid to a view rather than to the table lets the view be pointed at a new
        ' table when the DataSet property changes, without touching DataSource.
        dv1 = New DataView
        dv1.Table = dsCompanyExceptionsDataSet1.ProductException
        Me.DataSource = dv1

        Me.SetGridProperties(daCompanyExceptionsDataAdapter1, dsCompanyExceptionsDataSet1)
        ' Paging depends on this handler; without it only the first page would ever load.
        AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub

#Region "DataSet Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable Property DataSet() As CompanyExceptionsDataSet
        Get
            Return dsCompanyExceptionsDataSet1
        End Get
        Set(ByVal Value As CompanyExceptionsDataSet)
            dsCompanyExceptionsDataSet1 = Value
            ' Assigning Nothing stores Nothing but leaves the view on the previous table.
            If Not Value Is Nothing Then dv1.Table = dsCompanyExceptionsDataSet1.ProductException
        End Set
    End Property
#End Region

#Region "DataAdapter Properties"

    <Category("Deklarit Work With "), Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As ICompanyExceptionsDataAdapter
        Get
            Return daCompanyExceptionsDataAdapter1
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

    ''' <summary>
    ''' DefaultValue only tells the designer which value need not be serialized; it matches the
    ''' field's initial value of True.
    ''' </summary>
    <DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property

    ''' <summary>
    ''' Used as the row count of every FillPage request and as the step added to m_StartRow on each
    ''' end-of-scroll; it has no effect on loading when FillByPage is False.
    ''' </summary>
    <DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property
#End Region

#Region "Parameters Properties"

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngCompanyID() As Integer
        Get
            Return m_ParameterlngCompanyID
        End Get
        Set(ByVal Value As Integer)
            m_ParameterlngCompanyID = Value
        End Set
    End Property

    <Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngProductID() As Integer
        Get
            Return m_ParameterlngProductID
        End Get
        Set(ByVal Value As Integer)
            m_ParameterlngProductID = Value
        End Set
    End Property
#End Region

#Region "Layout"

    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' In the designer nothing is styled or loaded, so no data access happens at design time;
        ' at runtime the styles are built before the first load.
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            myLoadData()
        End If

    End Sub

    Public Sub CreateGridTablesStyles()

        ' When CreateTableStyles is False the grid keeps whatever table styles it already has, or
        ' none.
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
            ' The adapter is fetched again on each Fill, so a provider swapped after construction
            ' is used from the next Fill on, and DataAdapter then returns the new adapter.
            If Not DataAdapterFactory.Provider Is Nothing Then
                daCompanyExceptionsDataAdapter1 = DataAdapterFactory.GetCompanyExceptionsDataAdapter()
            End If

            ' Clearing the data set and resetting m_StartRow makes Fill a restart: the first page
            ' is requested from offset 0 and scrolling continues from there.
            dsCompanyExceptionsDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                daCompanyExceptionsDataAdapter1.FillPage(dsCompanyExceptionsDataSet1, _
                    m_ParameterlngCompanyID, m_ParameterlngProductID, 0, PageSize)
            Else
                daCompanyExceptionsDataAdapter1.Fill(dsCompanyExceptionsDataSet1, _
                    m_ParameterlngCompanyID, m_ParameterlngProductID)
            End If

        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike Fill, it neither clears the data set nor fetches the adapter again, and when
    ''' FillByPage is False it loads nothing.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                daCompanyExceptionsDataAdapter1.FillPage(dsCompanyExceptionsDataSet1, _
                    m_ParameterlngCompanyID, m_ParameterlngProductID, startRow, PageSize)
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
            ' Value is saved before ReFill and written back after it, so the thumb stays where the
            ' user left it whatever ReFill does to the scrollbar. End test example: with Maximum
            ' 100 and LargeChange 20, a Value of 80 gives 100 >= 100 and loads the next page,
            ' while 79 does not.
            Dim currValue As Integer = vsb.Value

            ' This way to detect when the end of vscroll is reached doesn't work when rows
            ' are set to be variable in size. It ought to sum up all rows' heights which
            ' isn't done now
            If vsb.Value + vsb.LargeChange >= vsb.Maximum Then

                ' now, more rows must be brought into the dataset and shown
                m_StartRow += m_PageSize
                ' Example with PageSize 60: after Fill m_StartRow is 0, so the first end-of-scroll
                ' raises it to 60 and requests 60 rows from offset 60. It is advanced even when
                ' FillByPage is False, although ReFill then loads nothing.
                ReFill(m_StartRow)

            End If
            vsb.Value = currValue
        End If
    End Sub
#End Region

#Region "Grid Style"

    Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)

        ' A style is added only when the grid has none, so styles defined elsewhere, for instance
        ' in the designer, are left in place.
        If Me.TableStyles.Count = 0 Then
            Me.TableStyles.Clear()

            Dim dataGridTableStyle1 = GetTableStyleProductException(dataGrid1)

            Me.TableStyles.Add(dataGridTableStyle1)

        End If

    End Sub

    Private Function GetTableStyleProductException(ByVal dataGrid As System.Windows.Forms.DataGrid) _
                As System.Windows.Forms.DataGridTableStyle

        Dim dataGridTableStyle1 As New DataGridTableStyle
        ' The DataGrid applies this style only while the bound table is named ProductException.
        ' Each column's MappingName must also equal a column name in that table, or that column is
        ' not shown.
        dataGridTableStyle1.MappingName = "ProductException"

        Dim columnStyle As DataGridColumnStyle = Nothing

        ' Every column in this style is read-only, numeric ID columns are right-aligned, and
        ' widths are in pixels.
        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Company ID"
        columnStyle.MappingName = "CompanyID"
        columnStyle.ReadOnly = True
        columnStyle.Width = 90

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        columnStyle.HeaderText = "Product ID"
        columnStyle.MappingName = "ProductID"
        columnStyle.ReadOnly = True
        columnStyle.Width = 90

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Product PLU Code"
        columnStyle.MappingName = "ProductPLUCode"
        columnStyle.ReadOnly = True
        columnStyle.Width = 144

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.HeaderText = "Product Description"
        columnStyle.MappingName = "ProductDescription"
        columnStyle.ReadOnly = True
        columnStyle.Width = 450

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn
        columnStyle.Alignment = HorizontalAlignment.Right
        ' F2 shows two decimal places, so 12.5 displays as 12.50.
        CType(columnStyle, DataGridTextBoxColumn).Format = "F2"
        columnStyle.HeaderText = "Exception Price"
        columnStyle.MappingName = "ExceptionPrice"
        columnStyle.ReadOnly = True
        columnStyle.Width = 135

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        Dim colDT As New DataGridDateTimePickerColumn
        ' Custom pattern: day without a leading zero, two-digit month, four-digit year, and a
        ' 12-hour clock with an AM/PM designator.
        colDT.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        colDT.Picker.Format = DateTimePickerFormat.Custom
        columnStyle = colDT
        columnStyle.HeaderText = "Exception Start Date"
        columnStyle.MappingName = "ExceptionStartDate"
        columnStyle.ReadOnly = True
        columnStyle.Width = 180

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        colDT = New DataGridDateTimePickerColumn
        colDT.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
        colDT.Picker.Format = DateTimePickerFormat.Custom
        columnStyle = colDT
        columnStyle.HeaderText = "Exception End Date"
        columnStyle.MappingName = "ExceptionEndDate"
        columnStyle.ReadOnly = True
        columnStyle.Width = 162

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        ' Boolean fields are shown as check boxes.
        columnStyle = New DataGridBoolColumn
        columnStyle.HeaderText = "Exception Date"
        columnStyle.MappingName = "ExceptionDateRequired"
        columnStyle.ReadOnly = True
        columnStyle.Width = 126

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridBoolColumn
        columnStyle.HeaderText = "Exception Active"
        columnStyle.MappingName = "ExceptionActive"
        columnStyle.ReadOnly = True
        columnStyle.Width = 144

        dataGridTableStyle1.GridColumnStyles.Add(columnStyle)

        ' Once a table style is in use, its own colours and settings take over from the grid's, so
        ' copying them here keeps the grid's look.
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
