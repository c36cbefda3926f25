' Shows order lines with their price change reasons in a Deklarit data grid, filtered by company
' name and an order date range, and loads them page by page through an adapter from
' DataAdapterFactory. The constructor binds a DataView over the dataset's OrdersDetails table as
' the grid's source and hooks the vertical scroll bar. At run time InitLayout builds the column
' styles and calls myLoadData, which runs Fill when FillAtStartup is set. Fill clears the dataset
' and loads the first page. Each time the thumb nears the bottom, the scroll handler advances
' m_StartRow by a page and ReFill requests that page into the same dataset.
Imports SMS


''' <summary>
''' The table control PriceChangeReasonRptView DataGrid class. 
''' </summary>
Public Class PriceChangeReasonRptViewDataGrid
      Inherits Deklarit.Components.DeklaritDataGrid


      '''<remark>Please do not remove the dsPriceChangeReasonRptViewDataSet1 declaration</remark>
      Protected dsPriceChangeReasonRptViewDataSet1 As SMS.PriceChangeReasonRptViewDataSet

      '''<remark>Please do not remove the daPriceChangeReasonRptViewDataAdapter1 declaration</remark>
      Protected daPriceChangeReasonRptViewDataAdapter1 As SMS.IPriceChangeReasonRptViewDataAdapter

      '''<remark>Please do not remove the dv1 declaration</remark>
      Protected dv1 As System.Data.DataView

      ''' <summary>
      ''' Binds the grid in a fixed order: provider, adapter, dataset, view, then DataSource, before
      ''' SetGridProperties receives the adapter and dataset. No rows are loaded until InitLayout.
      ''' </summary>
      Public Sub New()
            MyBase.New()

            'If no data provider is selected, use SimpleDataAdapterFactory as default.
            If DataAdapterFactory.Provider Is Nothing Then
                  DataAdapterFactory.Provider = New SimpleDataAdapterFactory
            End If

            If DataAdapterFactory.Provider Is Nothing Then
                  'Do nothing
            Else
                  daPriceChangeReasonRptViewDataAdapter1 = DataAdapterFactory.GetPriceChangeReasonRptViewDataAdapter()
            End If


            dsPriceChangeReasonRptViewDataSet1 = New SMS.PriceChangeReasonRptViewDataSet

            dv1 = New System.Data.DataView

            dv1.Table = dsPriceChangeReasonRptViewDataSet1.OrdersDetails

            Me.DataSource = dv1

            Me.SetGridProperties(daPriceChangeReasonRptViewDataAdapter1, dsPriceChangeReasonRptViewDataSet1)
            ' This handler, attached once per instance to the base grid's vertical scroll bar,
            ' loads every page after the first.
            AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
      End Sub

      ''' <summary>
      ''' First filter passed to the adapter; it stays an empty string until set.
      ''' </summary>
      Protected m_ParameterstrCompanyName As String = ""
      '''<remark>Please do not remove any Parameter declaration</remark>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataSet() As SMS.PriceChangeReasonRptViewDataSet
            Get


                  Return Me.dsPriceChangeReasonRptViewDataSet1

            End Get
            Set(ByVal Value As SMS.PriceChangeReasonRptViewDataSet)

                  ' Setting this rebinds dv1, and so the grid, to the OrdersDetails table of
                  ' the dataset set here, which Fill and ReFill write into.
                  Me.dsPriceChangeReasonRptViewDataSet1 = Value
                  If Not Value Is Nothing Then
                        dv1.Table = Value.OrdersDetails
                  End If

            End Set
      End Property
      ''' <summary>
      ''' Fill replaces the adapter on each call, so the object returned here may change across a
      ''' Fill.
      ''' </summary>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property DataAdapter() As IPriceChangeReasonRptViewDataAdapter
            Get
                  Return Me.daPriceChangeReasonRptViewDataAdapter1
            End Get

      End Property
      ''' <summary>
      ''' The same view that the grid displays, so a sort or row filter set on it changes the
      ''' visible rows.
      ''' </summary>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property DataView() As System.Data.DataView
            Get

                  Return Me.dv1

            End Get
      End Property

      ''' <summary>
      ''' When False, Fill loads every matching row at once and ReFill does nothing.
      ''' </summary>
      Protected m_FillByPage As Boolean = True
      <System.ComponentModel.DefaultValue(True)> Public Overridable Property FillByPage() As Boolean
            Get
                  Return Me.m_FillByPage
            End Get
            Set(ByVal Value As Boolean)
                  Me.m_FillByPage = Value
            End Set
      End Property

      ''' <summary>
      ''' Rows per FillPage call. The scroll handler steps by this field, while the adapter calls
      ''' read the PageSize property.
      ''' </summary>
      Protected m_PageSize As Integer = 60
      <System.ComponentModel.DefaultValue(60)> Public Overridable Property PageSize() As Integer
            Get
                  Return Me.m_PageSize
            End Get
            Set(ByVal Value As Integer)
                  Me.m_PageSize = Value
            End Set
      End Property

      ''' <summary>
      ''' Changing a Parameter property does not reload the grid; the new value is used by the next
      ''' Fill or ReFill.
      ''' </summary>
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterstrCompanyName() As String
            Get
                  Return m_ParameterstrCompanyName
            End Get
            Set(ByVal Value As String)
                  m_ParameterstrCompanyName = Value
            End Set
      End Property

      ''' <summary>
      ''' Both date bounds default to the clock time at which the grid instance is created, so start
      ''' and end begin almost equal until they are set.
      ''' </summary>
      Protected m_ParameterdtStartOrderDate As Date = System.DateTime.Now
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterdtStartOrderDate() As Date
            Get
                  Return m_ParameterdtStartOrderDate
            End Get
            Set(ByVal Value As Date)
                  m_ParameterdtStartOrderDate = Value
            End Set
      End Property

      Protected m_ParameterdtEndOrderDate As Date = System.DateTime.Now
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterdtEndOrderDate() As Date
            Get
                  Return m_ParameterdtEndOrderDate
            End Get
            Set(ByVal Value As Date)
                  m_ParameterdtEndOrderDate = Value
            End Set
      End Property

      ''' <summary>
      ''' Skipped in the designer, so no adapter call is made at design time; styles are created
      ''' before the first load.
      ''' </summary>
      Protected Overrides Sub InitLayout()
            MyBase.InitLayout()

            If Not Me.DesignMode Then
                  Me.CreateGridTablesStyles()
                  Me.myLoadData()

            End If
      End Sub
      ''' <summary>
      ''' Adds the style only when the base grid's CreateTableStyles is set.
      ''' </summary>
      Public Sub CreateGridTablesStyles()

            If Me.CreateTableStyles Then
                  SetDataGridStyle(Me)
            End If

      End Sub

      ''' <summary>
      ''' Start row of the last page requested. Fill sets it to 0; with PageSize 60 the scroll
      ''' handler then requests rows from 60, 120 and so on.
      ''' </summary>
      Protected m_StartRow As Integer = 0

      ''' <summary>
      ''' Method to initially load the data.
      ''' </summary>
      ''' <remarks>Please do not remove this method.</remarks>
      Public Overridable Sub myLoadData()

            If Me.FillAtStartup Then
                  Fill()
            End If

      End Sub


      ''' <summary>
      ''' Method to fill the data.
      ''' </summary>
      ''' <remarks>Please do not remove this method.</remarks>
      Public Overridable Sub Fill()
            Try

                  If DataAdapterFactory.Provider Is Nothing Then
                        'Do nothing
                  Else
                        Me.daPriceChangeReasonRptViewDataAdapter1 = DataAdapterFactory.GetPriceChangeReasonRptViewDataAdapter()
                  End If

                  ' Clearing here and resetting m_StartRow keeps the next scroll request exactly
                  ' one page past the rows loaded below.
                  Me.dsPriceChangeReasonRptViewDataSet1.Clear()
                  m_StartRow = 0

                  If FillByPage Then
                        Me.daPriceChangeReasonRptViewDataAdapter1.FillPage(Me.dsPriceChangeReasonRptViewDataSet1, m_ParameterstrCompanyName, _
                          m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, _
                          0, Me.PageSize)
                  Else
                        Me.daPriceChangeReasonRptViewDataAdapter1.Fill(Me.dsPriceChangeReasonRptViewDataSet1, m_ParameterstrCompanyName, _
                          m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate)
                  End If


            Catch ex As Deklarit.Exception
                  ShowMessage(ex.Message)
            End Try
      End Sub

      ''' <summary>
      ''' Requests the page starting at startRow into the current dataset, without clearing it or
      ''' fetching a new adapter. It does nothing when FillByPage is False.
      ''' </summary>
      Public Overridable Sub ReFill(ByVal startRow As Integer)

            Try
                  If FillByPage Then

                        Me.daPriceChangeReasonRptViewDataAdapter1.FillPage(Me.dsPriceChangeReasonRptViewDataSet1, m_ParameterstrCompanyName, _
                          m_ParameterdtStartOrderDate, m_ParameterdtEndOrderDate, startRow, Me.PageSize)
                  End If
            Catch ex As Deklarit.Exception
                  ShowMessage(ex.Message)
            End Try
      End Sub

      Private Sub VertScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            'due to the volume of data coming in to the grid the usual grid scrollbar can not be
            'used and this customised scrollbar loads the next page of data. The scrollbar
            'moves right down to maximum. Because this resets the value again, this take care of 
            'stopping the infinite loop that this would cause.

            If (TypeOf sender Is System.Windows.Forms.VScrollBar) Then
                  Dim scrollBar1 As System.Windows.Forms.ScrollBar = CType(sender, System.Windows.Forms.ScrollBar)

                  'remember the value of the scrollbar
                  Dim value1 As Integer = scrollBar1.Value

                  ' With LargeChange 10 and Maximum 100, a Value of 90 triggers the next page but
                  ' 89 does not.
                  If (scrollBar1.Value + scrollBar1.LargeChange >= scrollBar1.Maximum) Then
                        m_StartRow = m_StartRow + m_PageSize
                        ReFill(m_StartRow)
                  End If

                  'set the scrollbar value to the value before to place the thumb of scroll bar 
                  'at top of the page
                  scrollBar1.Value = value1

            End If
      End Sub

      ''' <summary>
      ''' Adds the style only while the grid has none, so a second OrdersDetails style is never
      ''' created.
      ''' </summary>
      Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)


            If (Me.TableStyles.Count = 0) Then
                  Me.TableStyles.Clear()

                  Dim tableStyleOrdersDetails As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)
                  Me.TableStyles.Add(tableStyleOrdersDetails)


            End If
      End Sub

      ''' <summary>
      ''' Builds one read-only column style per column to show, in display order, then copies the
      ''' grid's look and behaviour onto the style.
      ''' </summary>
      Private Function GetTableStyleOrdersDetails(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
            Dim dataGridTableStyleOrdersDetails As New DataGridTableStyle()

            ' This must equal the name of the table dv1 views, or the grid falls back to its
            ' default columns.
            dataGridTableStyleOrdersDetails.MappingName = "OrdersDetails"

            Dim dataGridColumnStyle As DataGridColumnStyle = Nothing


            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Order ID"
            ' Each MappingName must match an OrdersDetails column name; Width is in pixels.
            dataGridColumnStyle.MappingName = "OrderID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 72
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Company ID"
            dataGridColumnStyle.MappingName = "CompanyID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 90
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Company Name"
            dataGridColumnStyle.MappingName = "CompanyName"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Order No"
            dataGridColumnStyle.MappingName = "OrderNo"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 90
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            ' The ordered date uses the Deklarit picker column with a custom pattern of day,
            ' month, four-digit year and 12-hour time.
            Dim dataGridColumnStyleDateTimePicker As New Deklarit.WinHelper.DataGridDateTimePickerColumn
            dataGridColumnStyleDateTimePicker.ShowCheckBox = True
            dataGridColumnStyleDateTimePicker.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
            dataGridColumnStyleDateTimePicker.Picker.Format = DateTimePickerFormat.Custom
            dataGridColumnStyle = dataGridColumnStyleDateTimePicker
            dataGridColumnStyle.HeaderText = "Ordered Date"
            dataGridColumnStyle.MappingName = "OrderedDate"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 153
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Employee ID"
            dataGridColumnStyle.MappingName = "EmployeeID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 99
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Employee First Name"
            dataGridColumnStyle.MappingName = "EmployeeFirstName"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Employee Last Name"
            dataGridColumnStyle.MappingName = "EmployeeLastName"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Product ID"
            dataGridColumnStyle.MappingName = "ProductID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 90
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Product PLU Code"
            dataGridColumnStyle.MappingName = "ProductPLUCode"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 144
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Product Description"
            dataGridColumnStyle.MappingName = "ProductDescription"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            With CType(dataGridColumnStyle, System.Windows.Forms.DataGridTextBoxColumn)
                  ' F2 shows two decimals, so a quantity of 2 appears as 2.00.
                  .Format = "F2"
            End With
            dataGridColumnStyle.HeaderText = "Item Unit Price"
            dataGridColumnStyle.MappingName = "ItemUnitPrice"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 135
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            With CType(dataGridColumnStyle, System.Windows.Forms.DataGridTextBoxColumn)
                  .Format = "F2"
            End With
            dataGridColumnStyle.HeaderText = "Item Quantity"
            dataGridColumnStyle.MappingName = "ItemQuantity"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 117
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Price Change Reason"
            dataGridColumnStyle.MappingName = "PriceChangeReason"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            ' Copying these from the grid keeps the table style consistent with the grid's own
            ' settings instead of the style's defaults.
            dataGridTableStyleOrdersDetails.AlternatingBackColor = dataGrid.AlternatingBackColor
            dataGridTableStyleOrdersDetails.BackColor = dataGrid.BackColor
            dataGridTableStyleOrdersDetails.ForeColor = dataGrid.ForeColor
            dataGridTableStyleOrdersDetails.GridLineColor = dataGrid.GridLineColor
            dataGridTableStyleOrdersDetails.HeaderBackColor = dataGrid.HeaderBackColor
            dataGridTableStyleOrdersDetails.HeaderFont = dataGrid.HeaderFont
            dataGridTableStyleOrdersDetails.HeaderForeColor = dataGrid.HeaderForeColor
            dataGridTableStyleOrdersDetails.LinkColor = dataGrid.LinkColor
            dataGridTableStyleOrdersDetails.SelectionBackColor = dataGrid.SelectionBackColor
            dataGridTableStyleOrdersDetails.SelectionForeColor = dataGrid.SelectionForeColor
            dataGridTableStyleOrdersDetails.AllowSorting = dataGrid.AllowSorting
            dataGridTableStyleOrdersDetails.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
            dataGridTableStyleOrdersDetails.GridLineStyle = dataGrid.GridLineStyle
            dataGridTableStyleOrdersDetails.ReadOnly = dataGrid.ReadOnly
            dataGridTableStyleOrdersDetails.RowHeadersVisible = dataGrid.RowHeadersVisible
            Return dataGridTableStyleOrdersDetails

      End Function

End Class
