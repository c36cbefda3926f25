' Shows product search results in a read-only Windows Forms grid, filtered by five search values
' and loaded through an adapter supplied by a factory. The constructor gets the adapter, creates a
' typed dataset and binds the grid to a DataView over that dataset's Product table. InitLayout
' then builds the column styles and, outside design mode, may run the first Fill. Fill clears the
' dataset and loads either the first page or every match. Dragging the vertical bar to its end
' advances a shared start-row counter and asks ReFill for the next page; Fill resets that counter,
' so each new search starts paging again at row zero.
Option Strict On

Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing

''' <summary>
''' Members used here but not declared here, such as SetGridProperties, CreateTableStyles,
''' FillAtStartup, ShowMessage and VertScrollBar, come from DeklaritDataGrid.
''' </summary>
Public Class ProductSearchView2DataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

#Region " Work With DataAdapter And DataView "
    ''' <summary>
    ''' Holds the typed dataset whose Product table the grid displays; replacing it through the
    ''' DataSet property also rebinds dv1.
    ''' </summary>
    Protected dsProductSearchView2DataSet1 As SMS.ProductSearchView2DataSet
    ''' <summary>
    ''' The constructor sets this adapter, and Fill replaces it from the factory whenever a provider
    ''' is set; ReFill uses whichever instance is current.
    ''' </summary>
    Protected daProductSearchView2DataAdapter1 As SMS.IProductSearchView2DataAdapter
    ''' <summary>
    ''' The grid stays bound to this one view while only its Table changes, so the DataSet setter
    ''' can rebind without resetting the grid's DataSource.
    ''' </summary>
    Protected dv1 As DataView

    Public Sub New()
        ''''''''''''''''''''''''''''''
        ' Create the DataAdapter and DataView
        ''''''''''''''''''''''''''''''
        If SMS.DataAdapterFactory.Provider Is Nothing Then
            SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory
        End If

        If Not SMS.DataAdapterFactory.Provider Is Nothing Then
            daProductSearchView2DataAdapter1 = SMS.DataAdapterFactory.GetProductSearchView2DataAdapter()
        End If

        dsProductSearchView2DataSet1 = New SMS.ProductSearchView2DataSet()
        dv1 = New DataView

        ''''''''''''''''''''''''''''''
        ' Set the Bind
        ''''''''''''''''''''''''''''''
        dv1.Table = dsProductSearchView2DataSet1.Product
        ' Binding to the view rather than to the dataset makes the grid show the Product table
        ' directly, without navigating to a table first.
        MyBase.DataSource = dv1
        SetGridProperties(daProductSearchView2DataAdapter1, dsProductSearchView2DataSet1)

        ' Scroll Event
        AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
    End Sub
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Overridable Property DataSet() As SMS.ProductSearchView2DataSet
        Get
            Return dsProductSearchView2DataSet1
        End Get
        Set(ByVal Value As SMS.ProductSearchView2DataSet)
            ' Setting Nothing stores Nothing here but leaves dv1 on the previous table, so the
            ' grid keeps showing the old rows.
            dsProductSearchView2DataSet1 = Value
            If Not Value Is Nothing Then dv1.Table = dsProductSearchView2DataSet1.Product
        End Set
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataAdapter() As SMS.IProductSearchView2DataAdapter
        Get
            Return daProductSearchView2DataAdapter1
        End Get
    End Property
    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property
    ''' <summary>
    ''' These DefaultValue attributes match the initializers of m_FillByPage and m_PageSize; if they
    ''' differ, the designer treats the default as a change and writes it into the form.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)> _
    Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            m_FillByPage = Value
        End Set
    End Property
    ''' <summary>
    ''' The same value is the row count that each FillPage asks for and the step by which the scroll
    ''' handler advances m_StartRow. With 60, successive pages start at rows 0, 60 and 120.
    ''' </summary>
    <System.ComponentModel.DefaultValue(60)> _
    Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            m_PageSize = Value
        End Set
    End Property
    ' Fill Parameters Properties
#Region " Fill Parameters Method Definition "

    ''' <summary>
    ''' Fill and FillPage receive these search values in the order declared here; the defaults are
    ''' empty strings, 0 and False, and the adapter decides how each one filters.
    ''' </summary>
    Protected m_ParameterstrProductPLUCode As String = ""
    Protected m_ParameterstrProductDescription As String = ""
    ''' <summary>
    ''' A Long is used because a 13-digit value such as 1,000,000,000,000 is larger than Integer's
    ''' limit of 2,147,483,647.
    ''' </summary>
    Protected m_ParameterlngProductEANBarcode As Long = 0
    Protected m_ParameterstrProductAccountingCode As String = ""
    Protected m_ParameterblnInactive As Boolean = False
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrProductPLUCode() As String
        Get
            Return m_ParameterstrProductPLUCode
        End Get
        Set(ByVal Value As String)
            m_ParameterstrProductPLUCode = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrProductDescription() As String
        Get
            Return m_ParameterstrProductDescription
        End Get
        Set(ByVal Value As String)
            m_ParameterstrProductDescription = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterlngProductEANBarcode() As Long
        Get
            Return m_ParameterlngProductEANBarcode
        End Get
        Set(ByVal Value As Long)
            m_ParameterlngProductEANBarcode = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrProductAccountingCode() As String
        Get
            Return m_ParameterstrProductAccountingCode
        End Get
        Set(ByVal Value As String)
            m_ParameterstrProductAccountingCode = Value
        End Set
    End Property
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return m_ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            m_ParameterblnInactive = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Skipping design mode keeps the form designer from building styles or querying the data
    ''' source. Styles are built before the load, so the first rows the grid shows already use them.
    ''' </summary>
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        If Not Me.DesignMode Then
            CreateGridTablesStyles()
            myLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the base CreateTableStyles flag is off, which leaves any existing styles
    ''' unchanged.
    ''' </summary>
    Public Sub CreateGridTablesStyles()
        If CreateTableStyles Then
            SetDataGridStyle(Me)
        End If
    End Sub
    ''' <summary>
    ''' When FillAtStartup is off, the grid stays empty until code calls Fill.
    ''' </summary>
    Public Overridable Sub myLoadData()
        If FillAtStartup Then
            Fill()
        End If
    End Sub
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Starts a fresh search. It gets the adapter again, so a provider set after construction takes
    ''' effect, clears old rows and resets m_StartRow. With paging on it requests PageSize rows from
    ''' row 0; otherwise it loads every match. Only Deklarit.Exception is caught and shown; any
    ''' other exception reaches the caller.
    ''' </summary>
    Public Overridable Sub Fill()
        Try
            If Not SMS.DataAdapterFactory.Provider Is Nothing Then
                daProductSearchView2DataAdapter1 = SMS.DataAdapterFactory.GetProductSearchView2DataAdapter()
            End If
            ' Clearing first keeps rows from an earlier search out of the new result.
            dsProductSearchView2DataSet1.Clear()
            m_StartRow = 0
            If FillByPage Then
                daProductSearchView2DataAdapter1.FillPage(dsProductSearchView2DataSet1, m_ParameterstrProductPLUCode, m_ParameterstrProductDescription, m_ParameterlngProductEANBarcode, m_ParameterstrProductAccountingCode, m_ParameterblnInactive, 0, Me.PageSize)
            Else
                daProductSearchView2DataAdapter1.Fill(dsProductSearchView2DataSet1, m_ParameterstrProductPLUCode, m_ParameterstrProductDescription, m_ParameterlngProductEANBarcode, m_ParameterstrProductAccountingCode, m_ParameterblnInactive)
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the page that begins at startRow into the current dataset. It neither clears the
    ''' dataset nor gets a new adapter, and it does nothing when FillByPage is False.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)
        Try
            If FillByPage Then
                daProductSearchView2DataAdapter1.FillPage(dsProductSearchView2DataSet1, m_ParameterstrProductPLUCode, m_ParameterstrProductDescription, m_ParameterlngProductEANBarcode, m_ParameterstrProductAccountingCode, m_ParameterblnInactive, startRow, Me.PageSize)
            End If
        Catch ex As Deklarit.Exception
            ShowMessage(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Offset of the last page requested. Only Fill resets it, and only the scroll handler advances
    ''' it.
    ''' </summary>
    Protected m_StartRow As Integer = 0
    ''' <summary>
    ''' Only a VScrollBar sender, a subclass included, is handled, so the horizontal bar never
    ''' triggers paging.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is VScrollBar Then
            Dim scroll As ScrollBar = CType(sender, ScrollBar)
            Dim backValue As Integer = scroll.Value
            ' Bottom test: the far edge of the thumb, Value plus LargeChange, has reached Maximum.
            ' With Maximum 100 and LargeChange 20, Value 80 gives 100 and loads the next page,
            ' while Value 79 gives 99 and does not. Each hit adds PageSize, even if the last page
            ' came back short.
            If scroll.Value + scroll.LargeChange >= scroll.Maximum Then
                m_StartRow += m_PageSize
                ReFill(m_StartRow)
            End If
            ' Puts the bar back at the value read before ReFill, so it ends where the user left it
            ' whatever the refill changed.
            scroll.Value = backValue
        End If
    End Sub
#End Region

#Region " Work With TableStyle Automatic"


#Region "CreateTableStyles"
    ''' <summary>
    ''' Adds the style only when the grid has none, so table styles that were defined before this
    ''' call are kept.
    ''' </summary>
    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
        If Me.TableStyles.Count = 0 Then
            TableStyles.Clear()
            Dim dataGridTableStyleProduct1 As DataGridTableStyle = GetTableStyleProduct(dataGrid1)
            TableStyles.Add(dataGridTableStyleProduct1)
        End If
    End Sub
#End Region

#Region "CreateTableStyleProduct"
    ''' <summary>
    ''' The style applies only when MappingName equals the bound table's name, and each column's
    ''' MappingName must name a column of that table. Columns appear in the order they are added,
    ''' and each one is read-only.
    ''' </summary>
    Private Function GetTableStyleProduct(ByVal dataGrid As DataGrid) As DataGridTableStyle
        Dim dataGridTableProductStyle1 As New DataGridTableStyle
        dataGridTableProductStyle1.MappingName = "Product"

        Dim col As DataGridColumnStyle = Nothing

        col = New DataGridTextBoxColumn
        col.Alignment = HorizontalAlignment.Right
        col.HeaderText = "Product ID"
        col.MappingName = "ProductID"
        col.ReadOnly = True
        col.Width = 90
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.HeaderText = "Product PLU Code"
        col.MappingName = "ProductPLUCode"
        col.ReadOnly = True
        col.Width = 144
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.Alignment = HorizontalAlignment.Right
        col.HeaderText = "Product EAN Barcode"
        col.MappingName = "ProductEANBarcode"
        col.ReadOnly = True
        col.Width = 171
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.HeaderText = "Product Accounting Code"
        col.MappingName = "ProductAccountingCode"
        col.ReadOnly = True
        col.Width = 207
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.HeaderText = "Product Description"
        col.MappingName = "ProductDescription"
        col.ReadOnly = True
        col.Width = 450
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.HeaderText = "Product Type"
        col.MappingName = "ProductType"
        col.ReadOnly = True
        col.Width = 450
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.HeaderText = "Product Packaging"
        col.MappingName = "ProductPackaging"
        col.ReadOnly = True
        col.Width = 450
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        ' A DataGridBoolColumn shows the Boolean value as a check box instead of as text.
        col = New DataGridBoolColumn
        col.HeaderText = "Product Weight Based"
        col.MappingName = "ProductWeightBased"
        col.ReadOnly = True
        col.Width = 180
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        col = New DataGridTextBoxColumn
        col.Alignment = HorizontalAlignment.Right
        ' Format belongs to DataGridTextBoxColumn, not to DataGridColumnStyle, which is why the
        ' cast is needed; it cannot fail because col was just created as that type. F2 means
        ' fixed-point with two decimals, so 12.5 shows as 12.50.
        Dim textBoxCol As DataGridTextBoxColumn = CType(col, DataGridTextBoxColumn)
        textBoxCol.Format = "F2"
        col.HeaderText = "Product Price"
        col.MappingName = "ProductPrice"
        col.ReadOnly = True
        col.Width = 117
        dataGridTableProductStyle1.GridColumnStyles.Add(col)

        ' A table style's own colors and settings replace the grid's, so these lines copy the
        ' grid's current look. The values are read once, here, so later changes to the grid's
        ' colors do not reach this style.
        dataGridTableProductStyle1.AlternatingBackColor = dataGrid.AlternatingBackColor
        dataGridTableProductStyle1.BackColor = dataGrid.BackColor
        dataGridTableProductStyle1.ForeColor = dataGrid.ForeColor
        dataGridTableProductStyle1.GridLineColor = dataGrid.GridLineColor
        dataGridTableProductStyle1.HeaderBackColor = dataGrid.HeaderBackColor
        dataGridTableProductStyle1.HeaderFont = dataGrid.HeaderFont
        dataGridTableProductStyle1.HeaderForeColor = dataGrid.HeaderForeColor
        dataGridTableProductStyle1.LinkColor = dataGrid.LinkColor
        dataGridTableProductStyle1.SelectionBackColor = dataGrid.SelectionBackColor
        dataGridTableProductStyle1.SelectionForeColor = dataGrid.SelectionForeColor
        dataGridTableProductStyle1.AllowSorting = dataGrid.AllowSorting
        dataGridTableProductStyle1.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        dataGridTableProductStyle1.GridLineStyle = dataGrid.GridLineStyle
        dataGridTableProductStyle1.ReadOnly = dataGrid.ReadOnly
        dataGridTableProductStyle1.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return dataGridTableProductStyle1
    End Function

#End Region


#End Region
End Class
