' Shows picking-slip order lines in a Deklarit data grid, loading them page by page through an
' adapter obtained from DataAdapterFactory. The constructor binds a DataView over the dataset's
' OrdersDetails table as the grid's source and hooks the vertical scroll bar. At run time
' InitLayout builds the column styles and calls myLoadData, which runs Fill when FillAtStartup is
' set. Fill clears the dataset and loads the first page using the four Parameter properties. Each
' time the thumb nears the bottom, the scroll handler moves m_StartRow on by a page and ReFill
' asks for that page into the same dataset.
Imports SMS


''' <summary>
''' The table control PickingSlipView DataGrid class. 
''' </summary>
Public Class PickingSlipViewDataGrid
      Inherits Deklarit.Components.DeklaritDataGrid


      '''<remark>Please do not remove the dsPickingSlipViewDataSet1 declaration</remark>
      Protected dsPickingSlipViewDataSet1 As SMS.PickingSlipViewDataSet

      '''<remark>Please do not remove the daPickingSlipViewDataAdapter1 declaration</remark>
      Protected daPickingSlipViewDataAdapter1 As SMS.IPickingSlipViewDataAdapter

      '''<remark>Please do not remove the dv1 declaration</remark>
      Protected dv1 As System.Data.DataView

      ''' <summary>
      ''' Builds the data chain in a fixed order: provider, adapter, dataset, view over
      ''' OrdersDetails, then DataSource, so the grid is already bound when SetGridProperties
      ''' receives the adapter and dataset. No rows are loaded here; loading waits for InitLayout.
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
                  daPickingSlipViewDataAdapter1 = DataAdapterFactory.GetPickingSlipViewDataAdapter()
            End If


            dsPickingSlipViewDataSet1 = New SMS.PickingSlipViewDataSet

            dv1 = New System.Data.DataView

            dv1.Table = dsPickingSlipViewDataSet1.OrdersDetails

            Me.DataSource = dv1

            Me.SetGridProperties(daPickingSlipViewDataAdapter1, dsPickingSlipViewDataSet1)
            ' Attached once per instance to the base grid's own vertical scroll bar; this handler
            ' is what loads every page after the first.
            AddHandler Me.VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
      End Sub

      ''' <summary>
      ''' First filter value passed to the adapter by Fill and ReFill; it is 0 until set.
      ''' </summary>
      Protected m_ParameterintCompanyID As Integer = 0
      '''<remark>Please do not remove any Parameter declaration</remark>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable Property DataSet() As SMS.PickingSlipViewDataSet
            Get


                  Return Me.dsPickingSlipViewDataSet1

            End Get
            Set(ByVal Value As SMS.PickingSlipViewDataSet)

                  ' Setting this rebinds dv1, and so the grid, to the OrdersDetails table of
                  ' the dataset set here, which Fill and ReFill write into.
                  Me.dsPickingSlipViewDataSet1 = Value
                  If Not Value Is Nothing Then dv1.Table = Me.dsPickingSlipViewDataSet1.OrdersDetails

            End Set
      End Property
      ''' <summary>
      ''' Returns the adapter field as it stands. Fill fetches a new adapter from the factory on
      ''' each call, so the object returned before a Fill may differ from the one returned after it.
      ''' </summary>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property DataAdapter() As IPickingSlipViewDataAdapter
            Get
                  Return Me.daPickingSlipViewDataAdapter1
            End Get

      End Property
      ''' <summary>
      ''' This is the same view that is the grid's DataSource, so a sort or row filter set on it
      ''' changes what the grid shows.
      ''' </summary>
      <System.ComponentModel.Category("Deklarit Work With ")> _
        <System.ComponentModel.Browsable(False)> _
        Public Overridable ReadOnly Property DataView() As System.Data.DataView
            Get

                  Return Me.dv1

            End Get
      End Property

      ''' <summary>
      ''' When True, Fill loads only the first page and scrolling near the bottom loads more through
      ''' ReFill. When False, Fill loads every matching row in one adapter call and ReFill does
      ''' nothing.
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
      ''' Rows asked for per FillPage call. The scroll handler steps m_StartRow by this field
      ''' directly, while Fill and ReFill read the PageSize property, so an override of the property
      ''' changes the page length but not the step.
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
      ''' Changing any Parameter property does not reload the grid; the new value takes effect on
      ''' the next Fill or ReFill.
      ''' </summary>
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterintCompanyID() As Integer
            Get
                  Return m_ParameterintCompanyID
            End Get
            Set(ByVal Value As Integer)
                  m_ParameterintCompanyID = Value
            End Set
      End Property

      ''' <summary>
      ''' Defaults to the clock time at which the grid instance is created, not the time at which
      ''' Fill runs.
      ''' </summary>
      Protected m_ParameterdtOrderedDate As Date = System.DateTime.Now
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterdtOrderedDate() As Date
            Get
                  Return m_ParameterdtOrderedDate
            End Get
            Set(ByVal Value As Date)
                  m_ParameterdtOrderedDate = Value
            End Set
      End Property

      Protected m_ParameterblnUpdateState As Boolean = False
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterblnUpdateState() As Boolean
            Get
                  Return m_ParameterblnUpdateState
            End Get
            Set(ByVal Value As Boolean)
                  m_ParameterblnUpdateState = Value
            End Set
      End Property

      ''' <summary>
      ''' Fourth filter value, passed after the update-state flag in both adapter calls; it is 0
      ''' until set.
      ''' </summary>
      Protected m_ParameterintOrderID As Integer = 0
      <System.ComponentModel.Category("DeKlarit Data Provider Parameters")> _
        Public Overridable Property ParameterintOrderID() As Integer
            Get
                  Return m_ParameterintOrderID
            End Get
            Set(ByVal Value As Integer)
                  m_ParameterintOrderID = Value
            End Set
      End Property

      ''' <summary>
      ''' Both steps are skipped in the designer, so no adapter call is made at design time. Styles
      ''' are created before data is loaded, so the first rows already appear with the custom
      ''' columns.
      ''' </summary>
      Protected Overrides Sub InitLayout()
            MyBase.InitLayout()

            If Not Me.DesignMode Then
                  Me.CreateGridTablesStyles()
                  Me.myLoadData()

            End If
      End Sub
      ''' <summary>
      ''' The OrdersDetails style is added only when the base grid's CreateTableStyles is set;
      ''' otherwise the grid keeps whatever styles it already has, or its default columns.
      ''' </summary>
      Public Sub CreateGridTablesStyles()

            If Me.CreateTableStyles Then
                  SetDataGridStyle(Me)
            End If

      End Sub

      ''' <summary>
      ''' Start row of the last page asked for by the scroll handler. Fill resets it to 0 and each
      ''' bottom-of-scroll event adds a page, so with PageSize 60 the requests begin at rows 0, 60,
      ''' 120 and so on.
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
                        ' Fetched again on every call, so a provider assigned to
                        ' DataAdapterFactory after this grid was built is used from the next Fill
                        ' on.
                        Me.daPickingSlipViewDataAdapter1 = DataAdapterFactory.GetPickingSlipViewDataAdapter()
                  End If

                  ' Clearing here and setting m_StartRow back to 0 makes the scroll handler's next
                  ' request start exactly one page past the rows loaded below.
                  Me.dsPickingSlipViewDataSet1.Clear()
                  m_StartRow = 0

                  If FillByPage Then
                        ' Asks for PageSize rows beginning at row 0, which matches the reset
                        ' m_StartRow.
                        Me.daPickingSlipViewDataAdapter1.FillPage(Me.dsPickingSlipViewDataSet1, m_ParameterintCompanyID, _
                          m_ParameterdtOrderedDate, m_ParameterblnUpdateState, m_ParameterintOrderID, _
                          0, Me.PageSize)
                  Else
                        Me.daPickingSlipViewDataAdapter1.Fill(Me.dsPickingSlipViewDataSet1, m_ParameterintCompanyID, _
                          m_ParameterdtOrderedDate, m_ParameterblnUpdateState, m_ParameterintOrderID)
                  End If


            Catch ex As Deklarit.Exception
                  ShowMessage(ex.Message)
            End Try
      End Sub

      ''' <summary>
      ''' Loads the page that begins at startRow into the current dataset. It neither clears the
      ''' dataset nor fetches a new adapter, and it uses the Parameter fields as they are now. When
      ''' FillByPage is False it does nothing, since Fill has already asked for all rows.
      ''' </summary>
      Public Overridable Sub ReFill(ByVal startRow As Integer)

            Try
                  If FillByPage Then

                        Me.daPickingSlipViewDataAdapter1.FillPage(Me.dsPickingSlipViewDataSet1, m_ParameterintCompanyID, _
                          m_ParameterdtOrderedDate, m_ParameterblnUpdateState, m_ParameterintOrderID, startRow, Me.PageSize)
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

                  ' Fires when the bottom of the thumb reaches the end of the range. With
                  ' LargeChange 10 and Maximum 100, a Value of 90 triggers a load but 89 does not.
                  ' Each trigger moves m_StartRow on by m_PageSize, so with the default page size
                  ' the first trigger requests rows from 60.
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
      ''' The style is added only while the grid has no table styles, so calling this again, or
      ''' after styles were added elsewhere, never creates a second OrdersDetails style.
      ''' </summary>
      Private Sub SetDataGridStyle(ByVal dataGrid1 As System.Windows.Forms.DataGrid)


            If (Me.TableStyles.Count = 0) Then
                  Me.TableStyles.Clear()

                  Dim tableStyleOrdersDetails As DataGridTableStyle = GetTableStyleOrdersDetails(dataGrid1)
                  Me.TableStyles.Add(tableStyleOrdersDetails)


            End If
      End Sub

      ''' <summary>
      ''' Builds one read-only column style for each OrdersDetails column to show, in display order;
      ''' once this style applies, columns not listed here are not shown. The grid argument supplies
      ''' the colours, fonts and behaviour that are copied onto the style at the end.
      ''' </summary>
      Private Function GetTableStyleOrdersDetails(ByVal dataGrid As System.Windows.Forms.DataGrid) As DataGridTableStyle
            Dim dataGridTableStyleOrdersDetails As New DataGridTableStyle()

            ' This must equal the name of the table that dv1 views; otherwise the grid does not
            ' apply the style and falls back to its default columns.
            dataGridTableStyleOrdersDetails.MappingName = "OrdersDetails"

            Dim dataGridColumnStyle As DataGridColumnStyle = Nothing


            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Order ID"
            ' Each MappingName must match a column name in OrdersDetails. Width is in pixels, and
            ' numeric columns are right-aligned.
            dataGridColumnStyle.MappingName = "OrderID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 72
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Employee ID"
            dataGridColumnStyle.MappingName = "EmployeeID"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 99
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
            ' Date columns use the Deklarit date-time picker column with a custom pattern of day,
            ' month, four-digit year and 12-hour time with AM/PM. The same variable is reused for
            ' the checkout date column further down.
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
            dataGridColumnStyle.HeaderText = "Order Instructions"
            dataGridColumnStyle.MappingName = "OrderInstructions"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Order Note"
            dataGridColumnStyle.MappingName = "OrderNote"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Order Half Packaged"
            dataGridColumnStyle.MappingName = "OrderHalfPackaged"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 171
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Order Packaged"
            dataGridColumnStyle.MappingName = "OrderPackaged"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 126
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Order Pickup"
            dataGridColumnStyle.MappingName = "OrderPickup"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 108
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyleDateTimePicker = New Deklarit.WinHelper.DataGridDateTimePickerColumn
            dataGridColumnStyleDateTimePicker.ShowCheckBox = True
            dataGridColumnStyleDateTimePicker.Picker.CustomFormat = "d/MM/yyyy h:mm tt"
            dataGridColumnStyleDateTimePicker.Picker.Format = DateTimePickerFormat.Custom
            dataGridColumnStyle = dataGridColumnStyleDateTimePicker
            dataGridColumnStyle.HeaderText = "Order Checkout Date"
            dataGridColumnStyle.MappingName = "OrderCheckoutDate"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 171
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Order Inactive"
            dataGridColumnStyle.MappingName = "OrderInactive"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 126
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
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            dataGridColumnStyle.HeaderText = "Product EAN Barcode"
            dataGridColumnStyle.MappingName = "ProductEANBarcode"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 171
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Product Description"
            dataGridColumnStyle.MappingName = "ProductDescription"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Cyhper Type"
            dataGridColumnStyle.MappingName = "CyhperType"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 180
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Product Type"
            dataGridColumnStyle.MappingName = "ProductType"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Product Packaging"
            dataGridColumnStyle.MappingName = "ProductPackaging"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Product Pick"
            dataGridColumnStyle.MappingName = "ProductPick"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 108
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Order Item Type"
            dataGridColumnStyle.MappingName = "OrderItemType"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            With CType(dataGridColumnStyle, System.Windows.Forms.DataGridTextBoxColumn)
                  ' F2 shows two decimal places, so 3.5 appears as 3.50. The same format is set on
                  ' the unit price, quantity, total price and weight columns.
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
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            With CType(dataGridColumnStyle, System.Windows.Forms.DataGridTextBoxColumn)
                  .Format = "F2"
            End With
            dataGridColumnStyle.HeaderText = "Item Total Price"
            dataGridColumnStyle.MappingName = "ItemTotalPrice"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 144
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.Alignment = HorizontalAlignment.Right
            With CType(dataGridColumnStyle, System.Windows.Forms.DataGridTextBoxColumn)
                  .Format = "F2"
            End With
            dataGridColumnStyle.HeaderText = "Order Item Weight"
            dataGridColumnStyle.MappingName = "OrderItemWeight"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 153
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "Order Item Weight Based"
            dataGridColumnStyle.MappingName = "OrderItemWeightBased"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 207
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridTextBoxColumn()
            dataGridColumnStyle.HeaderText = "Order Item Note"
            dataGridColumnStyle.MappingName = "OrderItemNote"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 450
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            dataGridColumnStyle = New DataGridBoolColumn()
            dataGridColumnStyle.HeaderText = "In Picking List"
            dataGridColumnStyle.MappingName = "InPickingList"
            dataGridColumnStyle.ReadOnly = True
            dataGridColumnStyle.Width = 135
            dataGridTableStyleOrdersDetails.GridColumnStyles.Add(dataGridColumnStyle)
            ' Copying these settings from the grid makes the table style look and behave like the
            ' grid itself, since a table style otherwise keeps its own defaults rather than the
            ' grid's.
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
            ' ReadOnly is taken from the grid, although every column above is already read-only on
            ' its own.
            dataGridTableStyleOrdersDetails.ReadOnly = dataGrid.ReadOnly
            dataGridTableStyleOrdersDetails.RowHeadersVisible = dataGrid.RowHeadersVisible
            Return dataGridTableStyleOrdersDetails

      End Function

End Class
