' Shows the Product table of an SMS.ProductCompanyTypeViewDataSet in a DataGrid through a
' DataView, loading rows with an adapter taken from SMS.DataAdapterFactory. The constructor
' connects the dataset, view and adapter. InitLayout builds a read-only table style and, at run
' time, runs the first load. Every adapter call passes m_ParameterstrCompanyType, so the rows
' loaded depend on its value at the moment of loading. With paging on, Fill loads the first page
' and each scroll to the end of the vertical bar adds one more page through ReFill.
Option Strict Off
Option Explicit On


''' <summary>
''' The ProductCompanyTypeViewDataGrid control is a customized DataGrid control that works with an SMS.ProductCompanyTypeViewDataSet.
''' It only shows selected columns of underlying data rows.
''' </summary>
Partial Public Class ProductCompanyTypeViewDataGrid

  ''' <summary>
  ''' Holds the loaded rows; replaced through the DataSet property and emptied at the start of every
  ''' Fill.
  ''' </summary>
  Protected dsProductCompanyTypeViewDataSet1 As SMS.ProductCompanyTypeViewDataSet
  ''' <summary>
  ''' Adapter used by Fill and ReFill; Fill fetches it again from the factory on each call, so this
  ''' field can change after construction.
  ''' </summary>
  Protected daProductCompanyTypeViewDataAdapter1 As SMS.IProductCompanyTypeViewDataAdapter
  ''' <summary>
  ''' View over the Product table that serves as the grid's DataSource; it is pointed at the new
  ''' table whenever a non-Nothing dataset is assigned.
  ''' </summary>
  Protected dv1 As System.Data.DataView


  ''' <summary>
  ''' Company-type argument passed to every Fill and FillPage call; it starts as an empty string.
  ''' </summary>
  Protected m_ParameterstrCompanyType As String = ""

  Protected m_FillByPage As Boolean = True
  Protected m_PageSize As Integer = 60

  ''' <summary>
  ''' Start row of the page most recently requested by scrolling; Fill resets it to 0 and each
  ''' scroll to the bottom adds m_PageSize.
  ''' </summary>
  Protected m_StartRow As Integer = 0

  Public Sub New()
    MyBase.New()
    ' A default factory is installed only when none has been set, so a provider registered earlier
    ' by the application is kept.
    If SMS.DataAdapterFactory.Provider Is Nothing Then
      SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
    End If
    If Not SMS.DataAdapterFactory.Provider Is Nothing Then
        daProductCompanyTypeViewDataAdapter1 = SMS.DataAdapterFactory.GetProductCompanyTypeViewDataAdapter
    End If
    dsProductCompanyTypeViewDataSet1 = New SMS.ProductCompanyTypeViewDataSet()
    dv1 = New System.Data.DataView()
    dv1.Table = dsProductCompanyTypeViewDataSet1.Product
    ' The grid is bound to the view, not the table, so the view's sort and row filter decide what
    ' the grid displays.
    Me.DataSource = dv1
    Me.SetGridProperties(Me.daProductCompanyTypeViewDataAdapter1, dsProductCompanyTypeViewDataSet1)

    ' Listening to the vertical scroll bar is what drives page-by-page loading after the first
    ' Fill.
    AddHandler Me.VertScrollBar.ValueChanged, AddressOf Me.VertScrollBar_ValueChanged
  End Sub

  <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
  Public Overridable Property DataSet() As SMS.ProductCompanyTypeViewDataSet
    Get
      Return dsProductCompanyTypeViewDataSet1
    End Get
    Set(ByVal Value As SMS.ProductCompanyTypeViewDataSet)
      dsProductCompanyTypeViewDataSet1 = Value
      ' When Value is Nothing the field becomes Nothing, but the view keeps showing the previous
      ' dataset's table.
      If Not Value Is Nothing Then dv1.Table = dsProductCompanyTypeViewDataSet1.Product
    End Set
  End Property

  <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
  Public Overridable ReadOnly Property DataAdapter() As SMS.IProductCompanyTypeViewDataAdapter
    Get
      Return daProductCompanyTypeViewDataAdapter1
    End Get
  End Property

  <System.ComponentModel.Browsable(False), System.ComponentModel.Category("Deklarit Work With ")> _
  Public Overridable ReadOnly Property DataView() As System.Data.DataView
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
      m_FillByPage = Value
    End Set
  End Property

  ''' <summary>
  ''' No range check: the value goes unchanged to FillPage as the page length and is added to
  ''' m_StartRow on each scroll-triggered load.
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


  <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrCompanyType() As String
    Get
      Return m_ParameterstrCompanyType
    End Get
    Set(ByVal Value As String)
      ' Setting the parameter does not reload; rows already shown stay until Fill runs again.
      ' ReFill uses the new value at once, so later pages can come from a different company type
      ' than earlier ones.
      Me.m_ParameterstrCompanyType = Value
    End Set
  End Property

  Protected Overrides Sub InitLayout()
    MyBase.InitLayout()

    ' Styles and data are set up only at run time; in design mode the grid stays empty and no
    ' adapter call is made.
    If Not Me.DesignMode Then
      CreateGridTablesStyles()
      Me.myLoadData()
    End If
  End Sub

  Public Sub CreateGridTablesStyles()

    If Me.CreateTableStyles Then
      SetDataGridStyle(Me)
    End If

  End Sub

  Public Overridable Sub myLoadData()
    ' The initial load happens only when FillAtStartup is set; otherwise the caller must call Fill
    ' itself.
    If Me.FillAtStartup Then
      Me.Fill()
    End If
  End Sub

  Public Overridable Sub Fill()
    Try
      ' Reading the adapter again on every Fill picks up a factory provider that was changed after
      ' the control was created.
      If Not SMS.DataAdapterFactory.Provider Is Nothing Then
        daProductCompanyTypeViewDataAdapter1 = SMS.DataAdapterFactory.GetProductCompanyTypeViewDataAdapter
      End If
      ' Emptying the dataset and resetting m_StartRow make Fill a fresh start, so scroll paging
      ' begins again at row 0.
      dsProductCompanyTypeViewDataSet1.Clear()
      m_StartRow = 0
      If Me.FillByPage Then
        ' The first page always starts at row 0 and holds up to PageSize rows for the current
        ' company-type argument.
        Me.daProductCompanyTypeViewDataAdapter1.FillPage(dsProductCompanyTypeViewDataSet1, m_ParameterstrCompanyType, 0, Me.PageSize)
      Else
        Me.daProductCompanyTypeViewDataAdapter1.Fill(dsProductCompanyTypeViewDataSet1, m_ParameterstrCompanyType)
      End If
    Catch dkEx As Deklarit.Exception
      ' Only Deklarit.Exception is reported to the user here; any other exception leaves Fill and
      ' reaches the caller.
      ShowMessage(dkEx.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the page starting at startRow into the current dataset without clearing it and without
  ''' fetching the adapter again, so rows from earlier pages stay; when FillByPage is False it does
  ''' nothing.
  ''' </summary>
  Public Overridable Sub ReFill(ByVal startRow As Integer)

    Try
      If Me.FillByPage Then
        Me.daProductCompanyTypeViewDataAdapter1.FillPage(dsProductCompanyTypeViewDataSet1, m_ParameterstrCompanyType, startRow, Me.PageSize)
      End If
    Catch dkEx As Deklarit.Exception
      ShowMessage(dkEx.Message)
    End Try
  End Sub


  Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Any VScrollBar counts, subclasses included; the horizontal bar is ignored.
    If TypeOf sender Is System.Windows.Forms.VScrollBar Then
      Dim sb As System.Windows.Forms.ScrollBar = sender
      Dim lastVal As Integer = sb.Value
      ' The bar counts as at its end when the visible span reaches Maximum. With PageSize 60, Fill
      ' loads from row 0; the first scroll to the end sets m_StartRow to 60 and requests rows from
      ' 60, and the next sets it to 120.
      If (sb.Value + sb.LargeChange) >= sb.Maximum Then
        m_StartRow = m_StartRow + m_PageSize
        Me.ReFill(m_StartRow)
      End If
      ' Writing back the value read before ReFill keeps the thumb where the user left it after the
      ' new rows arrive.
      sb.Value = lastVal 'keep it "focused"
    End If
  End Sub

  Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)
    ' A style is built only when the collection is empty, so any styles already present, such as
    ' ones added in the designer, are left as they are.
    If Me.TableStyles.Count = 0 Then
      TableStyles.Clear()

      ' Creates a table style object with the specified MappingName property.
      Dim myTableStyleProduct As System.Windows.Forms.DataGridTableStyle = GetTableStyleProduct(dataGrid1)

      ' Adds the table styles to the TableStyles collection.
      TableStyles.Add(myTableStyleProduct)
    End If
  End Sub

  ''' <summary>
  ''' The returned style must carry the Product table's name to apply to the rows bound through dv1.
  ''' Once it applies, only the column styles added here are shown, and every one of them is
  ''' read-only.
  ''' </summary>
  Private Function GetTableStyleProduct(ByVal dataGrid As System.Windows.Forms.DataGrid) As System.Windows.Forms.DataGridTableStyle

    ' Creates a DataGridTableStyle object.
    Dim myTableStyle As System.Windows.Forms.DataGridTableStyle = New System.Windows.Forms.DataGridTableStyle()

    ' Sets the MappingName.
    myTableStyle.MappingName = "Product"

    ' Creates a DataGridTextBoxColumn object.

    ' Creates a DataGridColumn object.
    Dim myGridColumn As System.Windows.Forms.DataGridColumnStyle = Nothing

    ' Sets properties for a column and adds it to the 
    ' GridColumnStyles collection. The MappingName property 
    ' determines which column in the DataView is used for the column.
    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Product PLU Code"
    myGridColumn.MappingName = "ProductPLUCode"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 144
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    ' Right alignment puts the barcode digits flush right, as the price column below is.
    myGridColumn.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    myGridColumn.HeaderText = "Product EAN Barcode"
    myGridColumn.MappingName = "ProductEANBarcode"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 171
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Product Description"
    myGridColumn.MappingName = "ProductDescription"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 450
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Cyhper Type"
    myGridColumn.MappingName = "CyhperType"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 180
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Company Type"
    myGridColumn.MappingName = "CompanyTypeDesc"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 450
    myTableStyle.GridColumnStyles.Add(myGridColumn)


    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Product Type"
    myGridColumn.MappingName = "ProductType"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 450
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.HeaderText = "Product Packaging"
    myGridColumn.MappingName = "ProductPackaging"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 450
    myTableStyle.GridColumnStyles.Add(myGridColumn)


    myGridColumn = New System.Windows.Forms.DataGridTextBoxColumn()
    myGridColumn.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    ' Format is declared on DataGridTextBoxColumn, not on the base column type, hence the cast.
    ' "F2" is fixed-point with two decimals, so a price of 12.5 displays as 12.50.
    CType(myGridColumn, System.Windows.Forms.DataGridTextBoxColumn).Format = "F2"
    myGridColumn.HeaderText = "Product Price"
    myGridColumn.MappingName = "ProductPrice"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 117
    myTableStyle.GridColumnStyles.Add(myGridColumn)

  
    ' DataGridBoolColumn displays the value as a check box; it cannot be changed because the
    ' column is read-only.
    myGridColumn = New System.Windows.Forms.DataGridBoolColumn()
    myGridColumn.HeaderText = "Product Weight Based"
    myGridColumn.MappingName = "ProductWeightBased"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 180
    myTableStyle.GridColumnStyles.Add(myGridColumn)

    myGridColumn = New System.Windows.Forms.DataGridBoolColumn()
    myGridColumn.HeaderText = "Product Inactive"
    myGridColumn.MappingName = "ProductInactive"
    myGridColumn.ReadOnly = True
    myGridColumn.Width = 144
    myTableStyle.GridColumnStyles.Add(myGridColumn)


    ' Appearance is copied from the grid once, when the style is built; later changes to the
    ' grid's colors or fonts do not reach this style.
    myTableStyle.AlternatingBackColor = dataGrid.AlternatingBackColor
    myTableStyle.BackColor = dataGrid.BackColor
    myTableStyle.ForeColor = dataGrid.ForeColor
    myTableStyle.GridLineColor = dataGrid.GridLineColor
    myTableStyle.HeaderBackColor = dataGrid.HeaderBackColor
    myTableStyle.HeaderFont = dataGrid.HeaderFont
    myTableStyle.HeaderForeColor = dataGrid.HeaderForeColor
    myTableStyle.LinkColor = dataGrid.LinkColor
    myTableStyle.SelectionBackColor = dataGrid.SelectionBackColor
    myTableStyle.SelectionForeColor = dataGrid.SelectionForeColor
    myTableStyle.AllowSorting = dataGrid.AllowSorting
    myTableStyle.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
    myTableStyle.GridLineStyle = dataGrid.GridLineStyle
    myTableStyle.ReadOnly = dataGrid.ReadOnly
    myTableStyle.RowHeadersVisible = dataGrid.RowHeadersVisible

    Return myTableStyle

  End Function


End Class
