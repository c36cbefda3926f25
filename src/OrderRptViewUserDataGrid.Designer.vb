Partial Public Class OrderRptViewUserDataGrid
	Inherits System.Windows.Forms.UserControl

	#Region " Windows Form Designer generated code "
	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose( ByVal disposing As Boolean )
		If disposing AndAlso Not( components Is Nothing ) Then
			components.Dispose( )
		End If
		MyBase.Dispose( disposing )
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer = Nothing

	Private Sub InitializeComponent( )
		Me.OrderRptViewDataGrid1 = New SelveDor.Components.OrderRptViewDataGrid( )
		CType(Me.OrderRptViewDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit
		Me.styleOrdersDetails = New System.Windows.Forms.DataGridTableStyle( )
		Me.columnOrdersDetailsOrderID = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsEmployeeID = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsCompanyID = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsCompanyName = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderNo = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderedDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn( )
		Me.columnOrdersDetailsOrderInstructions = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderNote = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderHalfPackaged = New System.Windows.Forms.DataGridBoolColumn( )
		Me.columnOrdersDetailsOrderPackaged = New System.Windows.Forms.DataGridBoolColumn( )
		Me.columnOrdersDetailsOrderPickup = New System.Windows.Forms.DataGridBoolColumn( )
		Me.columnOrdersDetailsOrderCheckoutDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn( )
		Me.columnOrdersDetailsOrderInactive = New System.Windows.Forms.DataGridBoolColumn( )
		Me.columnOrdersDetailsProductID = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsProductPLUCode = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsProductDescription = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsProductType = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsProductPackaging = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsProductPick = New System.Windows.Forms.DataGridBoolColumn( )
		Me.columnOrdersDetailsOrderItemType = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsItemUnitPrice = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsItemQuantity = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsItemTotalPrice = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderItemWeight = New System.Windows.Forms.DataGridTextBoxColumn( )
		Me.columnOrdersDetailsOrderItemWeightBased = New System.Windows.Forms.DataGridBoolColumn( )
		Me.SuspendLayout
		' 
		' columnOrdersDetailsOrderID
		' 
		Me.columnOrdersDetailsOrderID.HeaderText = "Order ID"
		Me.columnOrdersDetailsOrderID.MappingName = "OrderID"
		Me.columnOrdersDetailsOrderID.ReadOnly = true
		Me.columnOrdersDetailsOrderID.Width = 64
		Me.columnOrdersDetailsOrderID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsEmployeeID
		' 
		Me.columnOrdersDetailsEmployeeID.HeaderText = "Employee ID"
		Me.columnOrdersDetailsEmployeeID.MappingName = "EmployeeID"
		Me.columnOrdersDetailsEmployeeID.ReadOnly = true
		Me.columnOrdersDetailsEmployeeID.Width = 88
		Me.columnOrdersDetailsEmployeeID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsCompanyID
		' 
		Me.columnOrdersDetailsCompanyID.HeaderText = "Company ID"
		Me.columnOrdersDetailsCompanyID.MappingName = "CompanyID"
		Me.columnOrdersDetailsCompanyID.ReadOnly = true
		Me.columnOrdersDetailsCompanyID.Width = 80
		Me.columnOrdersDetailsCompanyID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsCompanyName
		' 
		Me.columnOrdersDetailsCompanyName.HeaderText = "Company Name"
		Me.columnOrdersDetailsCompanyName.MappingName = "CompanyName"
		Me.columnOrdersDetailsCompanyName.ReadOnly = true
		Me.columnOrdersDetailsCompanyName.Width = 400
		Me.columnOrdersDetailsCompanyName.Format = " "
		Me.columnOrdersDetailsCompanyName.FormatInfo = Nothing
		' 
		' columnOrdersDetailsOrderNo
		' 
		Me.columnOrdersDetailsOrderNo.HeaderText = "Order No"
		Me.columnOrdersDetailsOrderNo.MappingName = "OrderNo"
		Me.columnOrdersDetailsOrderNo.ReadOnly = true
		Me.columnOrdersDetailsOrderNo.Width = 80
		Me.columnOrdersDetailsOrderNo.Format = " "
		Me.columnOrdersDetailsOrderNo.FormatInfo = Nothing
		' 
		' columnOrdersDetailsOrderedDate
		' 
		Me.columnOrdersDetailsOrderedDate.HeaderText = "Ordered Date"
		Me.columnOrdersDetailsOrderedDate.MappingName = "OrderedDate"
		Me.columnOrdersDetailsOrderedDate.ReadOnly = true
		Me.columnOrdersDetailsOrderedDate.Width = 136
		' 
		' columnOrdersDetailsOrderInstructions
		' 
		Me.columnOrdersDetailsOrderInstructions.HeaderText = "Order Instructions"
		Me.columnOrdersDetailsOrderInstructions.MappingName = "OrderInstructions"
		Me.columnOrdersDetailsOrderInstructions.ReadOnly = true
		Me.columnOrdersDetailsOrderInstructions.Width = 600
		Me.columnOrdersDetailsOrderInstructions.Format = " "
		Me.columnOrdersDetailsOrderInstructions.FormatInfo = Nothing
		' 
		' columnOrdersDetailsOrderNote
		' 
		Me.columnOrdersDetailsOrderNote.HeaderText = "Order Note"
		Me.columnOrdersDetailsOrderNote.MappingName = "OrderNote"
		Me.columnOrdersDetailsOrderNote.ReadOnly = true
		Me.columnOrdersDetailsOrderNote.Width = 600
		Me.columnOrdersDetailsOrderNote.Format = " "
		Me.columnOrdersDetailsOrderNote.FormatInfo = Nothing
		' 
		' columnOrdersDetailsOrderHalfPackaged
		' 
		Me.columnOrdersDetailsOrderHalfPackaged.HeaderText = "Order Half Packaged"
		Me.columnOrdersDetailsOrderHalfPackaged.MappingName = "OrderHalfPackaged"
		Me.columnOrdersDetailsOrderHalfPackaged.ReadOnly = true
		Me.columnOrdersDetailsOrderHalfPackaged.Width = 152
		Me.columnOrdersDetailsOrderHalfPackaged.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsOrderHalfPackaged.TrueValue = CType(true,Object)
		' 
		' columnOrdersDetailsOrderPackaged
		' 
		Me.columnOrdersDetailsOrderPackaged.HeaderText = "Order Packaged"
		Me.columnOrdersDetailsOrderPackaged.MappingName = "OrderPackaged"
		Me.columnOrdersDetailsOrderPackaged.ReadOnly = true
		Me.columnOrdersDetailsOrderPackaged.Width = 112
		Me.columnOrdersDetailsOrderPackaged.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsOrderPackaged.TrueValue = CType(true,Object)
		' 
		' columnOrdersDetailsOrderPickup
		' 
		Me.columnOrdersDetailsOrderPickup.HeaderText = "Order Pickup"
		Me.columnOrdersDetailsOrderPickup.MappingName = "OrderPickup"
		Me.columnOrdersDetailsOrderPickup.ReadOnly = true
		Me.columnOrdersDetailsOrderPickup.Width = 96
		Me.columnOrdersDetailsOrderPickup.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsOrderPickup.TrueValue = CType(true,Object)
		' 
		' columnOrdersDetailsOrderCheckoutDate
		' 
		Me.columnOrdersDetailsOrderCheckoutDate.HeaderText = "Order Checkout Date"
		Me.columnOrdersDetailsOrderCheckoutDate.MappingName = "OrderCheckoutDate"
		Me.columnOrdersDetailsOrderCheckoutDate.ReadOnly = true
		Me.columnOrdersDetailsOrderCheckoutDate.Width = 152
		' 
		' columnOrdersDetailsOrderInactive
		' 
		Me.columnOrdersDetailsOrderInactive.HeaderText = "Order Inactive"
		Me.columnOrdersDetailsOrderInactive.MappingName = "OrderInactive"
		Me.columnOrdersDetailsOrderInactive.ReadOnly = true
		Me.columnOrdersDetailsOrderInactive.Width = 112
		Me.columnOrdersDetailsOrderInactive.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsOrderInactive.TrueValue = CType(true,Object)
		' 
		' columnOrdersDetailsProductID
		' 
		Me.columnOrdersDetailsProductID.HeaderText = "Product ID"
		Me.columnOrdersDetailsProductID.MappingName = "ProductID"
		Me.columnOrdersDetailsProductID.ReadOnly = true
		Me.columnOrdersDetailsProductID.Width = 80
		Me.columnOrdersDetailsProductID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		' 
		' columnOrdersDetailsProductPLUCode
		' 
		Me.columnOrdersDetailsProductPLUCode.HeaderText = "Product PLU Code"
		Me.columnOrdersDetailsProductPLUCode.MappingName = "ProductPLUCode"
		Me.columnOrdersDetailsProductPLUCode.ReadOnly = true
		Me.columnOrdersDetailsProductPLUCode.Width = 128
		Me.columnOrdersDetailsProductPLUCode.Format = " "
		Me.columnOrdersDetailsProductPLUCode.FormatInfo = Nothing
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
		' columnOrdersDetailsProductPick
		' 
		Me.columnOrdersDetailsProductPick.HeaderText = "Product Pick"
		Me.columnOrdersDetailsProductPick.MappingName = "ProductPick"
		Me.columnOrdersDetailsProductPick.ReadOnly = true
		Me.columnOrdersDetailsProductPick.Width = 96
		Me.columnOrdersDetailsProductPick.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsProductPick.TrueValue = CType(true,Object)
		' 
		' columnOrdersDetailsOrderItemType
		' 
		Me.columnOrdersDetailsOrderItemType.HeaderText = "Order Item Type"
		Me.columnOrdersDetailsOrderItemType.MappingName = "OrderItemType"
		Me.columnOrdersDetailsOrderItemType.ReadOnly = true
		Me.columnOrdersDetailsOrderItemType.Width = 400
		Me.columnOrdersDetailsOrderItemType.Format = " "
		Me.columnOrdersDetailsOrderItemType.FormatInfo = Nothing
		' 
		' columnOrdersDetailsItemUnitPrice
		' 
		Me.columnOrdersDetailsItemUnitPrice.HeaderText = "Item Unit Price"
		Me.columnOrdersDetailsItemUnitPrice.MappingName = "ItemUnitPrice"
		Me.columnOrdersDetailsItemUnitPrice.ReadOnly = true
		Me.columnOrdersDetailsItemUnitPrice.Width = 120
		Me.columnOrdersDetailsItemUnitPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemUnitPrice.Format = "F2"
		' 
		' columnOrdersDetailsItemQuantity
		' 
		Me.columnOrdersDetailsItemQuantity.HeaderText = "Item Quantity"
		Me.columnOrdersDetailsItemQuantity.MappingName = "ItemQuantity"
		Me.columnOrdersDetailsItemQuantity.ReadOnly = true
		Me.columnOrdersDetailsItemQuantity.Width = 104
		Me.columnOrdersDetailsItemQuantity.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemQuantity.Format = "F2"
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
		Me.columnOrdersDetailsOrderItemWeight.ReadOnly = true
		Me.columnOrdersDetailsOrderItemWeight.Width = 136
		Me.columnOrdersDetailsOrderItemWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsOrderItemWeight.Format = "F2"
		' 
		' columnOrdersDetailsOrderItemWeightBased
		' 
		Me.columnOrdersDetailsOrderItemWeightBased.HeaderText = "Order Item Weight Based"
		Me.columnOrdersDetailsOrderItemWeightBased.MappingName = "OrderItemWeightBased"
		Me.columnOrdersDetailsOrderItemWeightBased.ReadOnly = true
		Me.columnOrdersDetailsOrderItemWeightBased.Width = 184
		Me.columnOrdersDetailsOrderItemWeightBased.FalseValue = CType(false,Object)
		Me.columnOrdersDetailsOrderItemWeightBased.TrueValue = CType(true,Object)
		' 
		' styleOrdersDetails
		' 
		Me.styleOrdersDetails.DataGrid = Me.OrderRptViewDataGrid1
		Me.styleOrdersDetails.MappingName = "OrdersDetails"
		Me.styleOrdersDetails.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.styleOrdersDetails.BackColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.ForeColor = System.Drawing.Color.MidnightBlue
		Me.styleOrdersDetails.GridLineColor = System.Drawing.Color.DarkGray
		Me.styleOrdersDetails.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.styleOrdersDetails.HeaderFont = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold)
		Me.styleOrdersDetails.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.LinkColor = System.Drawing.Color.Teal
		Me.styleOrdersDetails.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.styleOrdersDetails.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.styleOrdersDetails.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersDetailsOrderID, Me.columnOrdersDetailsEmployeeID, Me.columnOrdersDetailsCompanyID, Me.columnOrdersDetailsCompanyName, Me.columnOrdersDetailsOrderNo, Me.columnOrdersDetailsOrderedDate, Me.columnOrdersDetailsOrderInstructions, Me.columnOrdersDetailsOrderNote, Me.columnOrdersDetailsOrderHalfPackaged, Me.columnOrdersDetailsOrderPackaged, Me.columnOrdersDetailsOrderPickup, Me.columnOrdersDetailsOrderCheckoutDate, Me.columnOrdersDetailsOrderInactive, Me.columnOrdersDetailsProductID, Me.columnOrdersDetailsProductPLUCode, Me.columnOrdersDetailsProductDescription, Me.columnOrdersDetailsProductType, Me.columnOrdersDetailsProductPackaging, Me.columnOrdersDetailsProductPick, Me.columnOrdersDetailsOrderItemType, Me.columnOrdersDetailsItemUnitPrice, Me.columnOrdersDetailsItemQuantity, Me.columnOrdersDetailsItemTotalPrice, Me.columnOrdersDetailsOrderItemWeight, Me.columnOrdersDetailsOrderItemWeightBased})
		' 
		' OrderRptViewDataGrid1
		' 
		Me.OrderRptViewDataGrid1.Visible = true
		Me.OrderRptViewDataGrid1.Location = New System.Drawing.Point(0, 0)
		Me.OrderRptViewDataGrid1.Name = "OrderRptViewDataGrid1"
		Me.OrderRptViewDataGrid1.Tag = "OrdersDetails"
		Me.OrderRptViewDataGrid1.Size = New System.Drawing.Size(512, 324)
		Me.OrderRptViewDataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.OrderRptViewDataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.OrderRptViewDataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
		Me.OrderRptViewDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.OrderRptViewDataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
		Me.OrderRptViewDataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
		Me.OrderRptViewDataGrid1.CreateTableStyles = false
		Me.OrderRptViewDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.OrderRptViewDataGrid1.FillAtStartup = false
		Me.OrderRptViewDataGrid1.FlatMode = true
		Me.OrderRptViewDataGrid1.Font = New System.Drawing.Font("Tahoma", 9!)
		Me.OrderRptViewDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
		Me.OrderRptViewDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
		Me.OrderRptViewDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.OrderRptViewDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold)
		Me.OrderRptViewDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.OrderRptViewDataGrid1.LinkColor = System.Drawing.Color.Teal
		Me.OrderRptViewDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
		Me.OrderRptViewDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
		Me.OrderRptViewDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.OrderRptViewDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.OrderRptViewDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleOrdersDetails})
		' 
		' OrderRptViewUserDataGrid
		' 
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.OrderRptViewDataGrid1})
		Me.Name = "OrderRptViewUserDataGrid"
		Me.Size = New System.Drawing.Size(512, 324)
		AddHandler Me.Load, New System.EventHandler(AddressOf Me.OrderRptViewUserDataGrid_Load)
		CType(Me.OrderRptViewDataGrid1, System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
	End Sub

	#End Region

	#Region "Grid Declarations"
	' <DATAGRID="OrdersDetails">
	Private OrderRptViewDataGrid1 As SelveDor.Components.OrderRptViewDataGrid
	Private styleOrdersDetails As System.Windows.Forms.DataGridTableStyle
	Private columnOrdersDetailsOrderID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsEmployeeID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsCompanyID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsCompanyName As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderNo As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderedDate As Deklarit.WinHelper.DataGridDateTimePickerColumn
	Private columnOrdersDetailsOrderInstructions As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderNote As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderHalfPackaged As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersDetailsOrderPackaged As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersDetailsOrderPickup As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersDetailsOrderCheckoutDate As Deklarit.WinHelper.DataGridDateTimePickerColumn
	Private columnOrdersDetailsOrderInactive As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersDetailsProductID As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductPLUCode As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductDescription As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductType As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductPackaging As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsProductPick As System.Windows.Forms.DataGridBoolColumn
	Private columnOrdersDetailsOrderItemType As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsItemUnitPrice As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsItemQuantity As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsItemTotalPrice As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderItemWeight As System.Windows.Forms.DataGridTextBoxColumn
	Private columnOrdersDetailsOrderItemWeightBased As System.Windows.Forms.DataGridBoolColumn
	' </DATAGRID>
	#End Region
End Class
