' Shows rows from a filtered product view in a Windows Forms data grid, loading them through an
' adapter obtained from a shared factory. Six parameter properties hold the filter values, and
' Fill and ReFill pass them in one fixed order to the adapter's Fill or FillPage. The constructor
' binds a DataView over the dataset's Product table as the grid's data source. InitLayout builds a
' sixteen-column, all read-only style and, outside design mode, may call Fill. Fill clears the
' dataset and starts again at row 0; scrolling near the bottom advances m_StartRow by PageSize,
' and ReFill adds the next page.
Imports SMS
Imports Deklarit
Imports Deklarit.Components
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class ProductViewDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

    '******************************************************************************
    ' Declare and New DataSet and DataAdapters
    '******************************************************************************

    Protected dsProductViewDataSet1 As ProductViewDataSet
    ''' <summary>
    ''' Fetched again from the factory at every Fill, so DataAdapter can return a different object
    ''' after a fill.
    ''' </summary>
    Protected daProductViewDataAdapter1 As IProductViewDataAdapter
    ''' <summary>
    ''' Grid data source; it is pointed at the Product table of each non-Nothing dataset assigned
    ''' through DataSet.
    ''' </summary>
    Protected dv1 As DataView

    ' Fill mode properties
    Protected m_FillByPage As Boolean = True
    Protected m_PageSize As Integer = 60
    ''' <summary>
    ''' Offset of the last requested page. Fill sets it to 0 and each scroll to the bottom adds
    ''' m_PageSize, so with 60 the pages begin at 0, 60, 120.
    ''' </summary>
    Protected m_StartRow As Integer = 0


    ''Parameters definition and default values 
    Protected m_ParameterstrProductPLUCode As String = ""
    ''' <summary>
    ''' These defaults (empty strings, 0 and False) are what the adapter receives for any parameter
    ''' property that is never set.
    ''' </summary>
    Protected m_ParameterlngProductEANBarcode As Long = 0
    Protected m_ParameterstrProductDescription As String = ""
    Protected m_ParameterstrProductAccountingCode As String = ""
    Protected m_ParameterblnInactive As Boolean = False
    Protected m_ParameterintProductType As Integer = 0


    Public Sub New()
        MyBase.New()

        ' If no provider is defined use the default one
        If DataAdapterFactory.Provider Is Nothing Then
            ' Provider is shared through the factory type, so only the first grid constructed
            ' without one installs this default.
            DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
        End If
        '******************************************************************************
        ' Create New DataAdapters and DataSets
        '******************************************************************************
        If DataAdapterFactory.Provider IsNot Nothing Then
            daProductViewDataAdapter1 = DataAdapterFactory.GetProductViewDataAdapter
        End If

        dsProductViewDataSet1 = New ProductViewDataSet
        dv1 = New DataView
        ' The view follows the dataset's Product table, which GetTableStyleProduct's MappingName
        ' must match.
        dv1.Table = dsProductViewDataSet1.Product
        Me.DataSource = dv1
        Me.SetGridProperties(daProductViewDataAdapter1, dsProductViewDataSet1)
        ' Manage vertical scroll bar to implement paging
        AddHandler MyBase.VertScrollBar.ValueChanged, New EventHandler(AddressOf VertScrollBar_ValueChanged)
    End Sub


#Region "Public Properties"
    <System.ComponentModel.Category("Deklarit Work With ")> _
            <System.ComponentModel.Browsable(False)> _
           Public Overridable Property DataSet() As ProductViewDataSet
        Get
            Return dsProductViewDataSet1
        End Get
        Set(ByVal value As ProductViewDataSet)
            dsProductViewDataSet1 = value
            ' A Nothing value is stored but leaves the view on its previous table.
            If dsProductViewDataSet1 IsNot Nothing Then
                dv1.Table = dsProductViewDataSet1.Product
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
            <System.ComponentModel.Browsable(False)> _
                 Public Overridable ReadOnly Property DataAdapter() As IProductViewDataAdapter
        Get
            Return daProductViewDataAdapter1
        End Get
    End Property

    <System.ComponentModel.Category("Deklarit Work With ")> _
    <System.ComponentModel.Browsable(False)> _
                         Public Overridable ReadOnly Property DataView() As DataView
        Get
            Return dv1
        End Get
    End Property

    <System.ComponentModel.DefaultValue(True)> _
                Public Overridable Property FillByPage() As Boolean
        Get
            Return m_FillByPage
        End Get
        Set(ByVal Value As Boolean)
            ' When False, Fill loads every matching row at once and ReFill does nothing, so
            ' scrolling no longer loads further pages.
            m_FillByPage = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(60)> _
                Public Overridable Property PageSize() As Integer
        Get
            Return m_PageSize
        End Get
        Set(ByVal Value As Integer)
            ' Sets the row count of each FillPage request and how far m_StartRow advances per
            ' scroll-triggered load.
            m_PageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductPLUCode() As String
        Get
            Return m_ParameterstrProductPLUCode
        End Get
        Set(ByVal Value As String)
            ' First filter value passed to the adapter. Assigning it does not reload the grid, so
            ' it applies from the next Fill or ReFill.
            m_ParameterstrProductPLUCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterlngProductEANBarcode() As Long
        Get
            Return m_ParameterlngProductEANBarcode
        End Get
        Set(ByVal Value As Long)
            ' Second filter value passed to the adapter, held as a Long with default 0; it applies
            ' from the next Fill or ReFill.
            m_ParameterlngProductEANBarcode = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductDescription() As String
        Get
            Return m_ParameterstrProductDescription
        End Get
        Set(ByVal Value As String)
            ' Third filter value passed to the adapter; default empty string.
            m_ParameterstrProductDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterstrProductAccountingCode() As String
        Get
            Return m_ParameterstrProductAccountingCode
        End Get
        Set(ByVal Value As String)
            ' Fourth filter value passed to the adapter; default empty string.
            m_ParameterstrProductAccountingCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterblnInactive() As Boolean
        Get
            Return m_ParameterblnInactive
        End Get
        Set(ByVal Value As Boolean)
            ' Fifth filter value passed to the adapter; default False.
            m_ParameterblnInactive = Value
        End Set
    End Property

    ''' <summary>
    ''' Property to act as Parameter in DataAdapter.Fill method
    ''' </summary>
    ''' <remarks>See the DataAdapter.FillPage method</remarks>
    <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
    Public Overridable Property ParameterintProductType() As Integer
        Get
            Return m_ParameterintProductType
        End Get
        Set(ByVal Value As Integer)
            ' Sixth and last filter value, passed ahead of any paging arguments; default 0.
            m_ParameterintProductType = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' The one and only method to call that manages grid creation in a global manner.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        ' Skipped in the designer so that no styles are built and no data is loaded at design
        ' time; styles are built before the load.
        If Me.DesignMode = False Then
            CreateGridTablesStyles()
            myLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Creates the grid table styles when the CreateTableStyles property is set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateGridTablesStyles()
        If Me.CreateTableStyles = True Then
            SetDataGridStyle(Me)
        End If
    End Sub
    ''' <summary>
    ''' Loads the data by calling Fill when the FillAtStartup property is set.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub myLoadData()
        If Me.FillAtStartup Then
            Fill()
        End If
    End Sub

    ''' <summary>
    ''' Fill the the Grid with a call to the DataAdapter and a refresh of the DataGrid.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Fill()
        Try
            ' Takes a fresh adapter from the shared provider at each full fill, so a provider
            ' changed after construction is used.
            If DataAdapterFactory.Provider IsNot Nothing Then
                daProductViewDataAdapter1 = DataAdapterFactory.GetProductViewDataAdapter
            End If
            ' Clearing the rows and resetting m_StartRow make Fill a restart from row 0, whereas
            ' ReFill adds to the rows already loaded.
            dsProductViewDataSet1.Clear()
            m_StartRow = 0

            If FillByPage Then
                ' The six filter values are passed by position, followed by start row 0 and
                ' PageSize; ReFill uses the same order.
                daProductViewDataAdapter1.FillPage(dsProductViewDataSet1, m_ParameterstrProductPLUCode, m_ParameterlngProductEANBarcode, m_ParameterstrProductDescription, m_ParameterstrProductAccountingCode, m_ParameterblnInactive, m_ParameterintProductType, 0, PageSize)
            Else
                ' Unpaged mode loads every matching row with the same filter values.
                daProductViewDataAdapter1.Fill(dsProductViewDataSet1, m_ParameterstrProductPLUCode, m_ParameterlngProductEANBarcode, m_ParameterstrProductDescription, m_ParameterstrProductAccountingCode, m_ParameterblnInactive, m_ParameterintProductType)
            End If
        Catch dke As Deklarit.Exception
            ' Only errors of the library's own exception type are shown to the user; other
            ' exceptions propagate to the caller.
            ShowMessage(dke.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Adds the page starting at startRow to the existing dataset using the current filter values,
    ''' so a filter changed since the last Fill applies here too.
    ''' </summary>
    Public Overridable Sub ReFill(ByVal startRow As Integer)

        Try
            If FillByPage Then
                daProductViewDataAdapter1.FillPage(dsProductViewDataSet1, m_ParameterstrProductPLUCode, m_ParameterlngProductEANBarcode, m_ParameterstrProductDescription, m_ParameterstrProductAccountingCode, m_ParameterblnInactive, m_ParameterintProductType, startRow, PageSize)
            End If
        Catch dke As Deklarit.Exception
            ShowMessage(dke.Message)
        End Try
    End Sub
#End Region

#Region "Create Grid Table Style"

    ''' <summary>
    ''' Attached in the constructor to the base grid's vertical scroll bar and fires on every value
    ''' change.
    ''' </summary>
    Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Fill grid with new rows if needed
        If TypeOf sender Is System.Windows.Forms.VScrollBar Then
            Dim vScrollBar As System.Windows.Forms.ScrollBar = DirectCast(sender, System.Windows.Forms.ScrollBar)
            Dim val As Integer = vScrollBar.Value
            ' With Value 40, LargeChange 10 and Maximum 50, 40 + 10 >= 50 holds, so m_StartRow
            ' moves from 0 to 60 and that page is requested.
            If (vScrollBar.Value + vScrollBar.LargeChange >= vScrollBar.Maximum) Then
                m_StartRow = m_StartRow + m_PageSize
                ReFill(m_StartRow)
            End If
            ' Puts the scroll position back to the value read before the load, keeping the user's
            ' view in place after rows are added.
            vScrollBar.Value = val
        End If

    End Sub

    Private Sub SetDataGridStyle(ByVal dataGrid1 As DataGrid)
        ' Styles are built only when none exist, so styles added in the designer or in code before
        ' InitLayout are kept.
        If Me.TableStyles.Count = 0 Then ' Only if not set
            TableStyles.Clear()
            Dim tblProduct As DataGridTableStyle = GetTableStyleProduct(dataGrid1)
            TableStyles.Add(tblProduct)
        End If
    End Sub


    Private Function GetTableStyleProduct(ByVal dataGrid As DataGrid) As DataGridTableStyle

        Dim tblProduct As New DataGridTableStyle()
        ' Must equal the bound table's name, Product, for the grid to use this style.
        tblProduct.MappingName = "Product"

        Dim Clmn As DataGridColumnStyle = Nothing

        Clmn = New DataGridTextBoxColumn
        ' Numeric columns such as this one are right-aligned; every column in this style is
        ' read-only.
        Clmn.Alignment = HorizontalAlignment.Right
        Clmn.HeaderText = "Product ID"
        Clmn.MappingName = "ProductID"
        Clmn.ReadOnly = True
        Clmn.Width = 90
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product PLU Code"
        Clmn.MappingName = "ProductPLUCode"
        Clmn.ReadOnly = True
        Clmn.Width = 144
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.Alignment = HorizontalAlignment.Right
        Clmn.HeaderText = "Product EAN Barcode"
        Clmn.MappingName = "ProductEANBarcode"
        Clmn.ReadOnly = True
        Clmn.Width = 171
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Accounting Code"
        Clmn.MappingName = "ProductAccountingCode"
        Clmn.ReadOnly = True
        Clmn.Width = 207
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Description"
        Clmn.MappingName = "ProductDescription"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Company Type"
        ' The field name and heading differ here: CompanyTypeDesc is shown under the heading
        ' Company Type.
        Clmn.MappingName = "CompanyTypeDesc"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Type"
        Clmn.MappingName = "ProductType"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Area Description"
        Clmn.MappingName = "ProductAreaDescription"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Group Description"
        Clmn.MappingName = "ProductGroupDescription"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Cyhper Type"
        Clmn.MappingName = "CyhperType"
        Clmn.ReadOnly = True
        Clmn.Width = 180
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.Alignment = HorizontalAlignment.Right
        Clmn.HeaderText = "Product Type ID"
        Clmn.MappingName = "ProductTypeID"
        Clmn.ReadOnly = True
        Clmn.Width = 135
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.Alignment = HorizontalAlignment.Right
        Clmn.HeaderText = "Product Packaging ID"
        Clmn.MappingName = "ProductPackagingID"
        Clmn.ReadOnly = True
        Clmn.Width = 180
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.HeaderText = "Product Packaging"
        Clmn.MappingName = "ProductPackaging"
        Clmn.ReadOnly = True
        Clmn.Width = 450
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridTextBoxColumn
        Clmn.Alignment = HorizontalAlignment.Right
        ' Format exists only on DataGridTextBoxColumn, hence the cast. F2 shows fixed point with
        ' two decimals, so 12.5 displays as 12.50.
        CType(Clmn, DataGridTextBoxColumn).Format = "F2"
        Clmn.HeaderText = "Product Price"
        Clmn.MappingName = "ProductPrice"
        Clmn.ReadOnly = True
        Clmn.Width = 117
        tblProduct.GridColumnStyles.Add(Clmn)

        ' Boolean fields use DataGridBoolColumn, which draws a check box instead of text.
        Clmn = New DataGridBoolColumn
        Clmn.HeaderText = "Product Weight Based"
        Clmn.MappingName = "ProductWeightBased"
        Clmn.ReadOnly = True
        Clmn.Width = 180
        tblProduct.GridColumnStyles.Add(Clmn)

        Clmn = New DataGridBoolColumn
        Clmn.HeaderText = "Product Inactive"
        Clmn.MappingName = "ProductInactive"
        Clmn.ReadOnly = True
        Clmn.Width = 144
        tblProduct.GridColumnStyles.Add(Clmn)

        ' Copying the grid's colours, fonts and flags makes the table style match the grid,
        ' because a table style holds its own appearance settings.
        tblProduct.AlternatingBackColor = dataGrid.AlternatingBackColor
        tblProduct.BackColor = dataGrid.BackColor
        tblProduct.ForeColor = dataGrid.ForeColor
        tblProduct.GridLineColor = dataGrid.GridLineColor

        tblProduct.HeaderBackColor = dataGrid.HeaderBackColor
        tblProduct.HeaderFont = dataGrid.HeaderFont
        tblProduct.HeaderForeColor = dataGrid.HeaderForeColor
        tblProduct.LinkColor = dataGrid.LinkColor
        tblProduct.SelectionBackColor = dataGrid.SelectionBackColor
        tblProduct.SelectionForeColor = dataGrid.SelectionForeColor

        tblProduct.AllowSorting = dataGrid.AllowSorting
        tblProduct.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
        tblProduct.GridLineStyle = dataGrid.GridLineStyle
        tblProduct.ReadOnly = dataGrid.ReadOnly
        tblProduct.RowHeadersVisible = dataGrid.RowHeadersVisible

        Return tblProduct
    End Function
#End Region

End Class
