Imports SMSBusinessObjects

Partial Class dgOrdersUserDataGrid
Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer = Nothing

	Private Sub InitializeComponent()
		Me.OrdersDataGrid1 = New OrdersDataGrid
		CType(Me.OrdersDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.styleOrders = New System.Windows.Forms.DataGridTableStyle
		Me.columnOrdersOrderID = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersEmployeeID = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersCompanyID = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersCompanyName = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderNo = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderedDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn
		Me.columnOrdersOrderTotalWeight = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderTotalCost = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderInstructions = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderNote = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersOrderHalfPackaged = New System.Windows.Forms.DataGridBoolColumn
		Me.columnOrdersOrderPackaged = New System.Windows.Forms.DataGridBoolColumn
		Me.columnOrdersOrderPickup = New System.Windows.Forms.DataGridBoolColumn
		Me.columnOrdersOrderCheckoutDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn
		Me.columnOrdersOrderInactive = New System.Windows.Forms.DataGridBoolColumn
		Me.styleOrdersDetails = New System.Windows.Forms.DataGridTableStyle
		Me.columnOrdersDetailsOrderID = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsProductID = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsProductPLUCode = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsProductDescription = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsProductType = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsProductPackaging = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsOrderItemType = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsItemUnitPrice = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsItemQuantity = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsItemTotalPrice = New System.Windows.Forms.DataGridTextBoxColumn
		Me.columnOrdersDetailsOrderItemWeight = New System.Windows.Forms.DataGridTextBoxColumn
		Me.SuspendLayout()
		' 
		' columnOrdersOrderID
		' 
		Me.columnOrdersOrderID.HeaderText = "Order ID"
		Me.columnOrdersOrderID.MappingName = "OrderID"
		Me.columnOrdersOrderID.ReadOnly = false
		Me.columnOrdersOrderID.Width = 64
		Me.columnOrdersOrderID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersEmployeeID
		' 
		Me.columnOrdersEmployeeID.HeaderText = "Employee ID"
		Me.columnOrdersEmployeeID.MappingName = "EmployeeID"
		Me.columnOrdersEmployeeID.ReadOnly = false
		Me.columnOrdersEmployeeID.Width = 88
		Me.columnOrdersEmployeeID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersCompanyID
		' 
		Me.columnOrdersCompanyID.HeaderText = "Company ID"
		Me.columnOrdersCompanyID.MappingName = "CompanyID"
		Me.columnOrdersCompanyID.ReadOnly = false
		Me.columnOrdersCompanyID.Width = 80
		Me.columnOrdersCompanyID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersCompanyName
		' 
		Me.columnOrdersCompanyName.HeaderText = "Company Name"
		Me.columnOrdersCompanyName.MappingName = "CompanyName"
		Me.columnOrdersCompanyName.ReadOnly = true
		Me.columnOrdersCompanyName.Width = 400
		Me.columnOrdersCompanyName.Format = " "
		Me.columnOrdersCompanyName.FormatInfo = Nothing
		' 
		' columnOrdersOrderNo
		' 
		Me.columnOrdersOrderNo.HeaderText = "Order No"
		Me.columnOrdersOrderNo.MappingName = "OrderNo"
		Me.columnOrdersOrderNo.ReadOnly = false
		Me.columnOrdersOrderNo.Width = 80
		Me.columnOrdersOrderNo.Format = " "
		Me.columnOrdersOrderNo.FormatInfo = Nothing
		' 
		' columnOrdersOrderedDate
		' 
		Me.columnOrdersOrderedDate.HeaderText = "Ordered Date"
		Me.columnOrdersOrderedDate.MappingName = "OrderedDate"
		Me.columnOrdersOrderedDate.ReadOnly = false
		Me.columnOrdersOrderedDate.Width = 96
		' 
		' columnOrdersOrderTotalWeight
		' 
		Me.columnOrdersOrderTotalWeight.HeaderText = "Order Total Weight"
		Me.columnOrdersOrderTotalWeight.MappingName = "OrderTotalWeight"
		Me.columnOrdersOrderTotalWeight.ReadOnly = true
		Me.columnOrdersOrderTotalWeight.Width = 144
		Me.columnOrdersOrderTotalWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersOrderTotalWeight.Format = "F2"
		' 
		' columnOrdersOrderTotalCost
		' 
		Me.columnOrdersOrderTotalCost.HeaderText = "Order Total Cost"
		Me.columnOrdersOrderTotalCost.MappingName = "OrderTotalCost"
		Me.columnOrdersOrderTotalCost.ReadOnly = true
		Me.columnOrdersOrderTotalCost.Width = 128
		Me.columnOrdersOrderTotalCost.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersOrderTotalCost.Format = "F2"
		' 
		' columnOrdersOrderInstructions
		' 
		Me.columnOrdersOrderInstructions.HeaderText = "Order Instructions"
		Me.columnOrdersOrderInstructions.MappingName = "OrderInstructions"
		Me.columnOrdersOrderInstructions.ReadOnly = false
		Me.columnOrdersOrderInstructions.Width = 600
		Me.columnOrdersOrderInstructions.Format = " "
		Me.columnOrdersOrderInstructions.FormatInfo = Nothing
		' 
		' columnOrdersOrderNote
		' 
		Me.columnOrdersOrderNote.HeaderText = "Order Note"
		Me.columnOrdersOrderNote.MappingName = "OrderNote"
		Me.columnOrdersOrderNote.ReadOnly = false
		Me.columnOrdersOrderNote.Width = 600
		Me.columnOrdersOrderNote.Format = " "
		Me.columnOrdersOrderNote.FormatInfo = Nothing
		' 
		' columnOrdersOrderHalfPackaged
		' 
		Me.columnOrdersOrderHalfPackaged.HeaderText = "Order Half Packaged"
		Me.columnOrdersOrderHalfPackaged.MappingName = "OrderHalfPackaged"
		Me.columnOrdersOrderHalfPackaged.ReadOnly = false
		Me.columnOrdersOrderHalfPackaged.Width = 152
		Me.columnOrdersOrderHalfPackaged.FalseValue = (false)
		Me.columnOrdersOrderHalfPackaged.TrueValue = (true)
		' 
		' columnOrdersOrderPackaged
		' 
		Me.columnOrdersOrderPackaged.HeaderText = "Order Packaged"
		Me.columnOrdersOrderPackaged.MappingName = "OrderPackaged"
		Me.columnOrdersOrderPackaged.ReadOnly = false
		Me.columnOrdersOrderPackaged.Width = 112
		Me.columnOrdersOrderPackaged.FalseValue = (false)
		Me.columnOrdersOrderPackaged.TrueValue = (true)
		' 
		' columnOrdersOrderPickup
		' 
		Me.columnOrdersOrderPickup.HeaderText = "Order Pickup"
		Me.columnOrdersOrderPickup.MappingName = "OrderPickup"
		Me.columnOrdersOrderPickup.ReadOnly = false
		Me.columnOrdersOrderPickup.Width = 96
		Me.columnOrdersOrderPickup.FalseValue = (false)
		Me.columnOrdersOrderPickup.TrueValue = (true)
		' 
		' columnOrdersOrderCheckoutDate
		' 
		Me.columnOrdersOrderCheckoutDate.HeaderText = "Order Checkout Date"
		Me.columnOrdersOrderCheckoutDate.MappingName = "OrderCheckoutDate"
		Me.columnOrdersOrderCheckoutDate.ReadOnly = false
		Me.columnOrdersOrderCheckoutDate.Width = 152
		' 
		' columnOrdersOrderInactive
		' 
		Me.columnOrdersOrderInactive.HeaderText = "Order Inactive"
		Me.columnOrdersOrderInactive.MappingName = "OrderInactive"
		Me.columnOrdersOrderInactive.ReadOnly = false
		Me.columnOrdersOrderInactive.Width = 112
		Me.columnOrdersOrderInactive.FalseValue = (false)
		Me.columnOrdersOrderInactive.TrueValue = (true)
		' 
		' columnOrdersDetailsProductID
		' 
		Me.columnOrdersDetailsProductID.HeaderText = "Product ID"
		Me.columnOrdersDetailsProductID.MappingName = "ProductID"
		Me.columnOrdersDetailsProductID.ReadOnly = false
		Me.columnOrdersDetailsProductID.Width = 80
		Me.columnOrdersDetailsProductID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsProductPLUCode
		' 
		Me.columnOrdersDetailsProductPLUCode.HeaderText = "Product PLU Code"
		Me.columnOrdersDetailsProductPLUCode.MappingName = "ProductPLUCode"
		Me.columnOrdersDetailsProductPLUCode.ReadOnly = true
		Me.columnOrdersDetailsProductPLUCode.Width = 128
		Me.columnOrdersDetailsProductPLUCode.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsProductDescription
		' 
		Me.columnOrdersDetailsProductDescription.HeaderText = "Product Description"
		Me.columnOrdersDetailsProductDescription.MappingName = "ProductDescription"
		Me.columnOrdersDetailsProductDescription.ReadOnly = true
		Me.columnOrdersDetailsProductDescription.Width = 600
		Me.columnOrdersDetailsProductDescription.Format = " "
		Me.columnOrdersDetailsProductDescription.FormatInfo = Nothing
		' 
		' columnOrdersDetailsProductType
		' 
		Me.columnOrdersDetailsProductType.HeaderText = "Product Type"
		Me.columnOrdersDetailsProductType.MappingName = "ProductType"
		Me.columnOrdersDetailsProductType.ReadOnly = true
		Me.columnOrdersDetailsProductType.Width = 400
		Me.columnOrdersDetailsProductType.Format = " "
		Me.columnOrdersDetailsProductType.FormatInfo = Nothing
		' 
		' columnOrdersDetailsProductPackaging
		' 
		Me.columnOrdersDetailsProductPackaging.HeaderText = "Product Packaging"
		Me.columnOrdersDetailsProductPackaging.MappingName = "ProductPackaging"
		Me.columnOrdersDetailsProductPackaging.ReadOnly = true
		Me.columnOrdersDetailsProductPackaging.Width = 400
		Me.columnOrdersDetailsProductPackaging.Format = " "
		Me.columnOrdersDetailsProductPackaging.FormatInfo = Nothing
		' 
		' columnOrdersDetailsOrderItemType
		' 
		Me.columnOrdersDetailsOrderItemType.HeaderText = "Order Item Type"
		Me.columnOrdersDetailsOrderItemType.MappingName = "OrderItemType"
		Me.columnOrdersDetailsOrderItemType.ReadOnly = false
		Me.columnOrdersDetailsOrderItemType.Width = 400
		Me.columnOrdersDetailsOrderItemType.Format = " "
		Me.columnOrdersDetailsOrderItemType.FormatInfo = Nothing
		' 
		' columnOrdersDetailsItemUnitPrice
		' 
		Me.columnOrdersDetailsItemUnitPrice.HeaderText = "Item Unit Price"
		Me.columnOrdersDetailsItemUnitPrice.MappingName = "ItemUnitPrice"
		Me.columnOrdersDetailsItemUnitPrice.ReadOnly = false
		Me.columnOrdersDetailsItemUnitPrice.Width = 120
		Me.columnOrdersDetailsItemUnitPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemUnitPrice.Format = "F2"
		' 
		' columnOrdersDetailsItemQuantity
		' 
		Me.columnOrdersDetailsItemQuantity.HeaderText = "Item Quantity"
		Me.columnOrdersDetailsItemQuantity.MappingName = "ItemQuantity"
		Me.columnOrdersDetailsItemQuantity.ReadOnly = false
		Me.columnOrdersDetailsItemQuantity.Width = 104
		Me.columnOrdersDetailsItemQuantity.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsItemTotalPrice
		' 
		Me.columnOrdersDetailsItemTotalPrice.HeaderText = "Item Total Price"
		Me.columnOrdersDetailsItemTotalPrice.MappingName = "ItemTotalPrice"
		Me.columnOrdersDetailsItemTotalPrice.ReadOnly = true
		Me.columnOrdersDetailsItemTotalPrice.Width = 128
		Me.columnOrdersDetailsItemTotalPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemTotalPrice.Format = "F2"
		' 
		' columnOrdersDetailsOrderItemWeight
		' 
		Me.columnOrdersDetailsOrderItemWeight.HeaderText = "Order Item Weight"
		Me.columnOrdersDetailsOrderItemWeight.MappingName = "OrderItemWeight"
		Me.columnOrdersDetailsOrderItemWeight.ReadOnly = false
		Me.columnOrdersDetailsOrderItemWeight.Width = 136
		Me.columnOrdersDetailsOrderItemWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsOrderItemWeight.Format = "F2"
		' 
		' styleOrdersDetails
		' 
		Me.styleOrdersDetails.DataGrid = Me.OrdersDataGrid1
		Me.styleOrdersDetails.MappingName = "OrdersDetails"
		Me.styleOrdersDetails.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.styleOrdersDetails.BackColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.ForeColor = System.Drawing.Color.MidnightBlue
		Me.styleOrdersDetails.GridLineColor = System.Drawing.Color.DarkGray
		Me.styleOrdersDetails.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.styleOrdersDetails.HeaderFont = New System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold)
		Me.styleOrdersDetails.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.LinkColor = System.Drawing.Color.Teal
		Me.styleOrdersDetails.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.styleOrdersDetails.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersDetailsProductID, Me.columnOrdersDetailsProductPLUCode, Me.columnOrdersDetailsProductDescription, Me.columnOrdersDetailsProductType, Me.columnOrdersDetailsProductPackaging, Me.columnOrdersDetailsOrderItemType, Me.columnOrdersDetailsItemUnitPrice, Me.columnOrdersDetailsItemQuantity, Me.columnOrdersDetailsItemTotalPrice, Me.columnOrdersDetailsOrderItemWeight})
		' 
		' styleOrders
		' 
		Me.styleOrders.DataGrid = Me.OrdersDataGrid1
		Me.styleOrders.MappingName = "Orders"
		Me.styleOrders.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.styleOrders.BackColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrders.ForeColor = System.Drawing.Color.MidnightBlue
		Me.styleOrders.GridLineColor = System.Drawing.Color.DarkGray
		Me.styleOrders.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.styleOrders.HeaderFont = New System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold)
		Me.styleOrders.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrders.LinkColor = System.Drawing.Color.Teal
		Me.styleOrders.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.styleOrders.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrders.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersOrderID, Me.columnOrdersEmployeeID, Me.columnOrdersCompanyID, Me.columnOrdersCompanyName, Me.columnOrdersOrderNo, Me.columnOrdersOrderedDate, Me.columnOrdersOrderTotalWeight, Me.columnOrdersOrderTotalCost, Me.columnOrdersOrderInstructions, Me.columnOrdersOrderNote, Me.columnOrdersOrderHalfPackaged, Me.columnOrdersOrderPackaged, Me.columnOrdersOrderPickup, Me.columnOrdersOrderCheckoutDate, Me.columnOrdersOrderInactive})
		' 
		' OrdersDataGrid1
		' 
		Me.OrdersDataGrid1.Visible = true
		Me.OrdersDataGrid1.Location = New System.Drawing.Point(0, 0)
		Me.OrdersDataGrid1.Name = "OrdersDataGrid1"
		Me.OrdersDataGrid1.Tag = "Orders"
		Me.OrdersDataGrid1.Size = New System.Drawing.Size(512, 324)
		Me.OrdersDataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.OrdersDataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.OrdersDataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
		Me.OrdersDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.OrdersDataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
		Me.OrdersDataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
		Me.OrdersDataGrid1.CreateTableStyles = false
		Me.OrdersDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.OrdersDataGrid1.FillAtStartup = false
		Me.OrdersDataGrid1.FlatMode = true
		Me.OrdersDataGrid1.Font = New System.Drawing.Font("Tahoma", 9F)
		Me.OrdersDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
		Me.OrdersDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
		Me.OrdersDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.OrdersDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold)
		Me.OrdersDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.OrdersDataGrid1.LinkColor = System.Drawing.Color.Teal
		Me.OrdersDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
		Me.OrdersDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
		Me.OrdersDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.OrdersDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.OrdersDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleOrdersDetails, Me.styleOrders})
		' 
		' dgOrdersUserDataGrid
		' 
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.OrdersDataGrid1})
		Me.Name = "dgOrdersUserDataGrid"
		Me.Size = New System.Drawing.Size(512, 324)
		AddHandler Load, New System.EventHandler(AddressOf Me.dgOrdersUserDataGrid_Load)
		CType(Me.OrdersDataGrid1, System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

	End Sub

	Private OrdersDataGrid1 As OrdersDataGrid
	Private styleOrders As System.Windows.Forms.DataGridTableStyle
	Private columnOrdersOrderID, columnOrdersEmployeeID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersCompanyID, columnOrdersCompanyName As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersOrderNo As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersOrderedDate As Deklarit.WinHelper.DataGridDateTimePickerColumn
	Private columnOrdersOrderTotalWeight, columnOrdersOrderTotalCost As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersOrderInstructions, columnOrdersOrderNote As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersOrderHalfPackaged, columnOrdersOrderPackaged As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersOrderPickup As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersOrderCheckoutDate As Deklarit.WinHelper.DataGridDateTimePickerColumn
	Private columnOrdersOrderInactive As System.Windows.Forms.DataGridBoolColumn
	Private styleOrdersDetails As System.Windows.Forms.DataGridTableStyle
	Private columnOrdersDetailsOrderID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductID, columnOrdersDetailsProductPLUCode As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductDescription, columnOrdersDetailsProductType As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductPackaging, columnOrdersDetailsOrderItemType As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsItemUnitPrice, columnOrdersDetailsItemQuantity As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsItemTotalPrice As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderItemWeight As System.Windows.Forms.DataGridTextBoxColumn

End Class
