Imports Deklarit.WinHelper

Partial Class PickingSlipViewUserDataGrid
    Inherits System.Windows.Forms.UserControl
    
    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Private PickingSlipViewDataGrid1 As PickingSlipViewDataGrid
    Private styleOrdersDetails As System.Windows.Forms.DataGridTableStyle
    Private columnOrdersDetailsOrderID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsEmployeeID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsCompanyID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsCompanyName As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderNo As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderedDate As DataGridDateTimePickerColumn
    Private columnOrdersDetailsOrderInstructions As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderNote As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderHalfPackaged As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderPackaged As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderPickup As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderCheckoutDate As DataGridDateTimePickerColumn
    Private columnOrdersDetailsOrderInactive As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsProductID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPLUCode As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductEANBarcode As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductDescription As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsCyhperType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPackaging As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPick As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderItemType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemUnitPrice As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemQuantity As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemTotalPrice As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderItemWeight As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderItemWeightBased As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderItemNote As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsInPickingList As System.Windows.Forms.DataGridBoolColumn
    Private Sub InitializeComponent()
		Me.PickingSlipViewDataGrid1 = New SelveDor.Components.PickingSlipViewDataGrid()
		CType(Me.PickingSlipViewDataGrid1,System.ComponentModel.ISupportInitialize).BeginInit
		Me.styleOrdersDetails = New System.Windows.Forms.DataGridTableStyle()
		Me.columnOrdersDetailsOrderID = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsEmployeeID = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsCompanyID = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsCompanyName = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderNo = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderedDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
		Me.columnOrdersDetailsOrderInstructions = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderNote = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderHalfPackaged = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsOrderPackaged = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsOrderPickup = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsOrderCheckoutDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
		Me.columnOrdersDetailsOrderInactive = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsProductID = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductPLUCode = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductEANBarcode = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductDescription = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsCyhperType = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductType = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductPackaging = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsProductPick = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsOrderItemType = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsItemUnitPrice = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsItemQuantity = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsItemTotalPrice = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderItemWeight = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsOrderItemWeightBased = New System.Windows.Forms.DataGridBoolColumn()
		Me.columnOrdersDetailsOrderItemNote = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.columnOrdersDetailsInPickingList = New System.Windows.Forms.DataGridBoolColumn()
		Me.SuspendLayout
		'
		'columnOrdersDetailsOrderID
		'
		Me.columnOrdersDetailsOrderID.HeaderText = "Order ID"
		Me.columnOrdersDetailsOrderID.MappingName = "OrderID"
		Me.columnOrdersDetailsOrderID.ReadOnly = true
		Me.columnOrdersDetailsOrderID.Width = 64
		Me.columnOrdersDetailsOrderID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		'
		'columnOrdersDetailsEmployeeID
		'
		Me.columnOrdersDetailsEmployeeID.HeaderText = "Employee ID"
		Me.columnOrdersDetailsEmployeeID.MappingName = "EmployeeID"
		Me.columnOrdersDetailsEmployeeID.ReadOnly = true
		Me.columnOrdersDetailsEmployeeID.Width = 88
		Me.columnOrdersDetailsEmployeeID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		'
		'columnOrdersDetailsCompanyID
		'
		Me.columnOrdersDetailsCompanyID.HeaderText = "Company ID"
		Me.columnOrdersDetailsCompanyID.MappingName = "CompanyID"
		Me.columnOrdersDetailsCompanyID.ReadOnly = true
		Me.columnOrdersDetailsCompanyID.Width = 80
		Me.columnOrdersDetailsCompanyID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		'
		'columnOrdersDetailsCompanyName
		'
		Me.columnOrdersDetailsCompanyName.HeaderText = "Company Name"
		Me.columnOrdersDetailsCompanyName.MappingName = "CompanyName"
		Me.columnOrdersDetailsCompanyName.ReadOnly = true
		Me.columnOrdersDetailsCompanyName.Width = 400
		Me.columnOrdersDetailsCompanyName.Format = " "
		Me.columnOrdersDetailsCompanyName.FormatInfo = Nothing
		'
		'columnOrdersDetailsOrderNo
		'
		Me.columnOrdersDetailsOrderNo.HeaderText = "Order No"
		Me.columnOrdersDetailsOrderNo.MappingName = "OrderNo"
		Me.columnOrdersDetailsOrderNo.ReadOnly = true
		Me.columnOrdersDetailsOrderNo.Width = 80
		Me.columnOrdersDetailsOrderNo.Format = " "
		Me.columnOrdersDetailsOrderNo.FormatInfo = Nothing
		'
		'columnOrdersDetailsOrderedDate
		'
		Me.columnOrdersDetailsOrderedDate.HeaderText = "Ordered Date"
		Me.columnOrdersDetailsOrderedDate.MappingName = "OrderedDate"
		Me.columnOrdersDetailsOrderedDate.ReadOnly = true
		Me.columnOrdersDetailsOrderedDate.Width = 136
		'
		'columnOrdersDetailsOrderInstructions
		'
		Me.columnOrdersDetailsOrderInstructions.HeaderText = "Order Instructions"
		Me.columnOrdersDetailsOrderInstructions.MappingName = "OrderInstructions"
		Me.columnOrdersDetailsOrderInstructions.ReadOnly = true
		Me.columnOrdersDetailsOrderInstructions.Width = 600
		Me.columnOrdersDetailsOrderInstructions.Format = " "
		Me.columnOrdersDetailsOrderInstructions.FormatInfo = Nothing
		'
		'columnOrdersDetailsOrderNote
		'
		Me.columnOrdersDetailsOrderNote.HeaderText = "Order Note"
		Me.columnOrdersDetailsOrderNote.MappingName = "OrderNote"
		Me.columnOrdersDetailsOrderNote.ReadOnly = true
		Me.columnOrdersDetailsOrderNote.Width = 600
		Me.columnOrdersDetailsOrderNote.Format = " "
		Me.columnOrdersDetailsOrderNote.FormatInfo = Nothing
		'
		'columnOrdersDetailsOrderHalfPackaged
		'
		Me.columnOrdersDetailsOrderHalfPackaged.HeaderText = "Order Half Packaged"
		Me.columnOrdersDetailsOrderHalfPackaged.MappingName = "OrderHalfPackaged"
		Me.columnOrdersDetailsOrderHalfPackaged.ReadOnly = true
		Me.columnOrdersDetailsOrderHalfPackaged.Width = 152
		Me.columnOrdersDetailsOrderHalfPackaged.FalseValue = false
		Me.columnOrdersDetailsOrderHalfPackaged.TrueValue = true
		'
		'columnOrdersDetailsOrderPackaged
		'
		Me.columnOrdersDetailsOrderPackaged.HeaderText = "Order Packaged"
		Me.columnOrdersDetailsOrderPackaged.MappingName = "OrderPackaged"
		Me.columnOrdersDetailsOrderPackaged.ReadOnly = true
		Me.columnOrdersDetailsOrderPackaged.Width = 112
		Me.columnOrdersDetailsOrderPackaged.FalseValue = false
		Me.columnOrdersDetailsOrderPackaged.TrueValue = true
		'
		'columnOrdersDetailsOrderPickup
		'
		Me.columnOrdersDetailsOrderPickup.HeaderText = "Order Pickup"
		Me.columnOrdersDetailsOrderPickup.MappingName = "OrderPickup"
		Me.columnOrdersDetailsOrderPickup.ReadOnly = true
		Me.columnOrdersDetailsOrderPickup.Width = 96
		Me.columnOrdersDetailsOrderPickup.FalseValue = false
		Me.columnOrdersDetailsOrderPickup.TrueValue = true
		'
		'columnOrdersDetailsOrderCheckoutDate
		'
		Me.columnOrdersDetailsOrderCheckoutDate.HeaderText = "Order Checkout Date"
		Me.columnOrdersDetailsOrderCheckoutDate.MappingName = "OrderCheckoutDate"
		Me.columnOrdersDetailsOrderCheckoutDate.ReadOnly = true
		Me.columnOrdersDetailsOrderCheckoutDate.Width = 152
		'
		'columnOrdersDetailsOrderInactive
		'
		Me.columnOrdersDetailsOrderInactive.HeaderText = "Order Inactive"
		Me.columnOrdersDetailsOrderInactive.MappingName = "OrderInactive"
		Me.columnOrdersDetailsOrderInactive.ReadOnly = true
		Me.columnOrdersDetailsOrderInactive.Width = 112
		Me.columnOrdersDetailsOrderInactive.FalseValue = false
		Me.columnOrdersDetailsOrderInactive.TrueValue = true
		'
		'columnOrdersDetailsProductID
		'
		Me.columnOrdersDetailsProductID.HeaderText = "Product ID"
		Me.columnOrdersDetailsProductID.MappingName = "ProductID"
		Me.columnOrdersDetailsProductID.ReadOnly = true
		Me.columnOrdersDetailsProductID.Width = 80
		Me.columnOrdersDetailsProductID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		'
		'columnOrdersDetailsProductPLUCode
		'
		Me.columnOrdersDetailsProductPLUCode.HeaderText = "Product PLU Code"
		Me.columnOrdersDetailsProductPLUCode.MappingName = "ProductPLUCode"
		Me.columnOrdersDetailsProductPLUCode.ReadOnly = true
		Me.columnOrdersDetailsProductPLUCode.Width = 128
		Me.columnOrdersDetailsProductPLUCode.Format = " "
		Me.columnOrdersDetailsProductPLUCode.FormatInfo = Nothing
		'
		'columnOrdersDetailsProductEANBarcode
		'
		Me.columnOrdersDetailsProductEANBarcode.HeaderText = "Product EAN Barcode"
		Me.columnOrdersDetailsProductEANBarcode.MappingName = "ProductEANBarcode"
		Me.columnOrdersDetailsProductEANBarcode.ReadOnly = true
		Me.columnOrdersDetailsProductEANBarcode.Width = 152
		Me.columnOrdersDetailsProductEANBarcode.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		'
		'columnOrdersDetailsProductDescription
		'
		Me.columnOrdersDetailsProductDescription.HeaderText = "Product Description"
		Me.columnOrdersDetailsProductDescription.MappingName = "ProductDescription"
		Me.columnOrdersDetailsProductDescription.ReadOnly = true
		Me.columnOrdersDetailsProductDescription.Width = 600
		Me.columnOrdersDetailsProductDescription.Format = " "
		Me.columnOrdersDetailsProductDescription.FormatInfo = Nothing
		'
		'columnOrdersDetailsCyhperType
		'
		Me.columnOrdersDetailsCyhperType.HeaderText = "Cyhper Type"
		Me.columnOrdersDetailsCyhperType.MappingName = "CyhperType"
		Me.columnOrdersDetailsCyhperType.ReadOnly = true
		Me.columnOrdersDetailsCyhperType.Width = 160
		Me.columnOrdersDetailsCyhperType.Format = " "
		Me.columnOrdersDetailsCyhperType.FormatInfo = Nothing
		'
		'columnOrdersDetailsProductType
		'
		Me.columnOrdersDetailsProductType.HeaderText = "Product Type"
		Me.columnOrdersDetailsProductType.MappingName = "ProductType"
		Me.columnOrdersDetailsProductType.ReadOnly = true
		Me.columnOrdersDetailsProductType.Width = 400
		Me.columnOrdersDetailsProductType.Format = " "
		Me.columnOrdersDetailsProductType.FormatInfo = Nothing
		'
		'columnOrdersDetailsProductPackaging
		'
		Me.columnOrdersDetailsProductPackaging.HeaderText = "Product Packaging"
		Me.columnOrdersDetailsProductPackaging.MappingName = "ProductPackaging"
		Me.columnOrdersDetailsProductPackaging.ReadOnly = true
		Me.columnOrdersDetailsProductPackaging.Width = 400
		Me.columnOrdersDetailsProductPackaging.Format = " "
		Me.columnOrdersDetailsProductPackaging.FormatInfo = Nothing
		'
		'columnOrdersDetailsProductPick
		'
		Me.columnOrdersDetailsProductPick.HeaderText = "Product Pick"
		Me.columnOrdersDetailsProductPick.MappingName = "ProductPick"
		Me.columnOrdersDetailsProductPick.ReadOnly = true
		Me.columnOrdersDetailsProductPick.Width = 96
		Me.columnOrdersDetailsProductPick.FalseValue = false
		Me.columnOrdersDetailsProductPick.TrueValue = true
		'
		'columnOrdersDetailsOrderItemType
		'
		Me.columnOrdersDetailsOrderItemType.HeaderText = "Order Item Type"
		Me.columnOrdersDetailsOrderItemType.MappingName = "OrderItemType"
		Me.columnOrdersDetailsOrderItemType.ReadOnly = true
		Me.columnOrdersDetailsOrderItemType.Width = 400
		Me.columnOrdersDetailsOrderItemType.Format = " "
		Me.columnOrdersDetailsOrderItemType.FormatInfo = Nothing
		'
		'columnOrdersDetailsItemUnitPrice
		'
		Me.columnOrdersDetailsItemUnitPrice.HeaderText = "Item Unit Price"
		Me.columnOrdersDetailsItemUnitPrice.MappingName = "ItemUnitPrice"
		Me.columnOrdersDetailsItemUnitPrice.ReadOnly = true
		Me.columnOrdersDetailsItemUnitPrice.Width = 120
		Me.columnOrdersDetailsItemUnitPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemUnitPrice.Format = "F2"
		'
		'columnOrdersDetailsItemQuantity
		'
		Me.columnOrdersDetailsItemQuantity.HeaderText = "Item Quantity"
		Me.columnOrdersDetailsItemQuantity.MappingName = "ItemQuantity"
		Me.columnOrdersDetailsItemQuantity.ReadOnly = true
		Me.columnOrdersDetailsItemQuantity.Width = 104
		Me.columnOrdersDetailsItemQuantity.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemQuantity.Format = "F2"
		'
		'columnOrdersDetailsItemTotalPrice
		'
		Me.columnOrdersDetailsItemTotalPrice.HeaderText = "Item Total Price"
		Me.columnOrdersDetailsItemTotalPrice.MappingName = "ItemTotalPrice"
		Me.columnOrdersDetailsItemTotalPrice.ReadOnly = true
		Me.columnOrdersDetailsItemTotalPrice.Width = 128
		Me.columnOrdersDetailsItemTotalPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsItemTotalPrice.Format = "F2"
		'
		'columnOrdersDetailsOrderItemWeight
		'
		Me.columnOrdersDetailsOrderItemWeight.HeaderText = "Order Item Weight"
		Me.columnOrdersDetailsOrderItemWeight.MappingName = "OrderItemWeight"
		Me.columnOrdersDetailsOrderItemWeight.ReadOnly = true
		Me.columnOrdersDetailsOrderItemWeight.Width = 136
		Me.columnOrdersDetailsOrderItemWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
		Me.columnOrdersDetailsOrderItemWeight.Format = "F2"
		'
		'columnOrdersDetailsOrderItemWeightBased
		'
		Me.columnOrdersDetailsOrderItemWeightBased.HeaderText = "Order Item Weight Based"
		Me.columnOrdersDetailsOrderItemWeightBased.MappingName = "OrderItemWeightBased"
		Me.columnOrdersDetailsOrderItemWeightBased.ReadOnly = true
		Me.columnOrdersDetailsOrderItemWeightBased.Width = 184
		Me.columnOrdersDetailsOrderItemWeightBased.FalseValue = false
		Me.columnOrdersDetailsOrderItemWeightBased.TrueValue = true
		'
		'columnOrdersDetailsOrderItemNote
		'
		Me.columnOrdersDetailsOrderItemNote.HeaderText = "Order Item Note"
		Me.columnOrdersDetailsOrderItemNote.MappingName = "OrderItemNote"
		Me.columnOrdersDetailsOrderItemNote.ReadOnly = true
		Me.columnOrdersDetailsOrderItemNote.Width = 600
		Me.columnOrdersDetailsOrderItemNote.Format = " "
		Me.columnOrdersDetailsOrderItemNote.FormatInfo = Nothing
		'
		'columnOrdersDetailsInPickingList
		'
		Me.columnOrdersDetailsInPickingList.HeaderText = "In Picking List"
		Me.columnOrdersDetailsInPickingList.MappingName = "InPickingList"
		Me.columnOrdersDetailsInPickingList.ReadOnly = true
		Me.columnOrdersDetailsInPickingList.Width = 120
		Me.columnOrdersDetailsInPickingList.FalseValue = false
		Me.columnOrdersDetailsInPickingList.TrueValue = true
		'
		'styleOrdersDetails
		'
		Me.styleOrdersDetails.DataGrid = Me.PickingSlipViewDataGrid1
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
		Me.styleOrdersDetails.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersDetailsOrderID, Me.columnOrdersDetailsEmployeeID, Me.columnOrdersDetailsCompanyID, Me.columnOrdersDetailsCompanyName, Me.columnOrdersDetailsOrderNo, Me.columnOrdersDetailsOrderedDate, Me.columnOrdersDetailsOrderInstructions, Me.columnOrdersDetailsOrderNote, Me.columnOrdersDetailsOrderHalfPackaged, Me.columnOrdersDetailsOrderPackaged, Me.columnOrdersDetailsOrderPickup, Me.columnOrdersDetailsOrderCheckoutDate, Me.columnOrdersDetailsOrderInactive, Me.columnOrdersDetailsProductID, Me.columnOrdersDetailsProductPLUCode, Me.columnOrdersDetailsProductEANBarcode, Me.columnOrdersDetailsProductDescription, Me.columnOrdersDetailsCyhperType, Me.columnOrdersDetailsProductType, Me.columnOrdersDetailsProductPackaging, Me.columnOrdersDetailsProductPick, Me.columnOrdersDetailsOrderItemType, Me.columnOrdersDetailsItemUnitPrice, Me.columnOrdersDetailsItemQuantity, Me.columnOrdersDetailsItemTotalPrice, Me.columnOrdersDetailsOrderItemWeight, Me.columnOrdersDetailsOrderItemWeightBased, Me.columnOrdersDetailsOrderItemNote, Me.columnOrdersDetailsInPickingList})
		'
		'PickingSlipViewDataGrid1
		'
		Me.PickingSlipViewDataGrid1.Visible = true
		Me.PickingSlipViewDataGrid1.Location = New System.Drawing.Point(0, 0)
		Me.PickingSlipViewDataGrid1.Name = "PickingSlipViewDataGrid1"
		Me.PickingSlipViewDataGrid1.Tag = "OrdersDetails"
		Me.PickingSlipViewDataGrid1.Size = New System.Drawing.Size(512, 324)
		Me.PickingSlipViewDataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.PickingSlipViewDataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.PickingSlipViewDataGrid1.BackgroundColor = System.Drawing.Color.WhiteSmoke
		Me.PickingSlipViewDataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.PickingSlipViewDataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
		Me.PickingSlipViewDataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
		Me.PickingSlipViewDataGrid1.CreateTableStyles = false
		Me.PickingSlipViewDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PickingSlipViewDataGrid1.FillAtStartup = false
		Me.PickingSlipViewDataGrid1.FlatMode = true
		Me.PickingSlipViewDataGrid1.Font = New System.Drawing.Font("Tahoma", 9!)
		Me.PickingSlipViewDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
		Me.PickingSlipViewDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
		Me.PickingSlipViewDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.PickingSlipViewDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold)
		Me.PickingSlipViewDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.PickingSlipViewDataGrid1.LinkColor = System.Drawing.Color.Teal
		Me.PickingSlipViewDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
		Me.PickingSlipViewDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
		Me.PickingSlipViewDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.PickingSlipViewDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.PickingSlipViewDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleOrdersDetails})
		'
		'PickingSlipViewUserDataGrid
		'
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PickingSlipViewDataGrid1})
		Me.Name = "PickingSlipViewUserDataGrid"
		Me.Size = New System.Drawing.Size(512, 324)
		AddHandler Load, AddressOf Me.PickingSlipViewUserDataGrid_Load
		CType(Me.PickingSlipViewDataGrid1,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)
	End Sub
	
End Class
