Imports System.Windows.Forms
Imports System.Drawing
Imports Deklarit.WinHelper

Partial Class OrdersUserDataGrid
    Inherits System.Windows.Forms.UserControl

    ' OrdersUserDataGrid overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Component Designer generated code "

    Private components As System.ComponentModel.IContainer = Nothing

    Private OrdersDataGrid1 As OrdersDataGrid
    Private styleOrders As System.Windows.Forms.DataGridTableStyle
    Private columnOrdersOrderID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersEmployeeID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersCompanyID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersCompanyName As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderNo As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderedDate As DataGridDateTimePickerColumn
    Private columnOrdersOrderTotalWeight As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderTotalCost As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderInstructions As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderNote As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersOrderHalfPackaged As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderPackaged As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderPickup As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderCheckoutDate As DataGridDateTimePickerColumn
    Private columnOrdersOrderDelivery As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderReady As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderExported As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersOrderInactive As System.Windows.Forms.DataGridBoolColumn
    Private styleOrdersDetails As System.Windows.Forms.DataGridTableStyle
    Private columnOrdersDetailsOrderID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductID As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPLUCode As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductDescription As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsCyhperType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsCompanyTypeDesc As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPackaging As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderItemWeightBased As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsOrderItemType As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemUnitPrice As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemQuantity As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsItemTotalPrice As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderItemWeight As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsProductPick As System.Windows.Forms.DataGridBoolColumn
    Private columnOrdersDetailsPriceChangeReason As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsOrderItemNote As System.Windows.Forms.DataGridTextBoxColumn
    Private columnOrdersDetailsInPickingList As System.Windows.Forms.DataGridBoolColumn
    'NOTE: The following procedure is required by the Windows.Forms Component Designer
    'It can be modified using the Windows.Forms Component Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.OrdersDataGrid1 = New OrdersDataGrid
        CType(Me.OrdersDataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.styleOrders = New System.Windows.Forms.DataGridTableStyle
        Me.columnOrdersOrderID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersEmployeeID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersCompanyID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersCompanyName = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderNo = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderedDate = New DataGridDateTimePickerColumn
        Me.columnOrdersOrderTotalWeight = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderTotalCost = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderInstructions = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderNote = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersOrderHalfPackaged = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderPackaged = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderPickup = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderCheckoutDate = New DataGridDateTimePickerColumn
        Me.columnOrdersOrderDelivery = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderReady = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderExported = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersOrderInactive = New System.Windows.Forms.DataGridBoolColumn
        Me.styleOrdersDetails = New System.Windows.Forms.DataGridTableStyle
        Me.columnOrdersDetailsOrderID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductPLUCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductDescription = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsCyhperType = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsCompanyTypeDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductType = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductPackaging = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsOrderItemWeightBased = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersDetailsOrderItemType = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsItemUnitPrice = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsItemQuantity = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsItemTotalPrice = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsOrderItemWeight = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsProductPick = New System.Windows.Forms.DataGridBoolColumn
        Me.columnOrdersDetailsPriceChangeReason = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsOrderItemNote = New System.Windows.Forms.DataGridTextBoxColumn
        Me.columnOrdersDetailsInPickingList = New System.Windows.Forms.DataGridBoolColumn
        Me.SuspendLayout()
        '
        'columnOrdersOrderID
        '
        Me.columnOrdersOrderID.HeaderText = "Order ID"
        Me.columnOrdersOrderID.MappingName = "OrderID"
        Me.columnOrdersOrderID.ReadOnly = False
        Me.columnOrdersOrderID.Width = 64
        Me.columnOrdersOrderID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'columnOrdersEmployeeID
        '
        Me.columnOrdersEmployeeID.HeaderText = "Employee ID"
        Me.columnOrdersEmployeeID.MappingName = "EmployeeID"
        Me.columnOrdersEmployeeID.ReadOnly = False
        Me.columnOrdersEmployeeID.Width = 88
        Me.columnOrdersEmployeeID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'columnOrdersCompanyID
        '
        Me.columnOrdersCompanyID.HeaderText = "Company ID"
        Me.columnOrdersCompanyID.MappingName = "CompanyID"
        Me.columnOrdersCompanyID.ReadOnly = False
        Me.columnOrdersCompanyID.Width = 80
        Me.columnOrdersCompanyID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'columnOrdersCompanyName
        '
        Me.columnOrdersCompanyName.HeaderText = "Company Name"
        Me.columnOrdersCompanyName.MappingName = "CompanyName"
        Me.columnOrdersCompanyName.ReadOnly = True
        Me.columnOrdersCompanyName.Width = 400
        Me.columnOrdersCompanyName.Format = " "
        Me.columnOrdersCompanyName.FormatInfo = Nothing
        '
        'columnOrdersOrderNo
        '
        Me.columnOrdersOrderNo.HeaderText = "Order No"
        Me.columnOrdersOrderNo.MappingName = "OrderNo"
        Me.columnOrdersOrderNo.ReadOnly = False
        Me.columnOrdersOrderNo.Width = 80
        Me.columnOrdersOrderNo.Format = " "
        Me.columnOrdersOrderNo.FormatInfo = Nothing
        '
        'columnOrdersOrderedDate
        '
        Me.columnOrdersOrderedDate.HeaderText = "Ordered Date"
        Me.columnOrdersOrderedDate.MappingName = "OrderedDate"
        Me.columnOrdersOrderedDate.ReadOnly = False
        Me.columnOrdersOrderedDate.Width = 136
        '
        'columnOrdersOrderTotalWeight
        '
        Me.columnOrdersOrderTotalWeight.HeaderText = "Order Total Weight"
        Me.columnOrdersOrderTotalWeight.MappingName = "OrderTotalWeight"
        Me.columnOrdersOrderTotalWeight.ReadOnly = True
        Me.columnOrdersOrderTotalWeight.Width = 144
        Me.columnOrdersOrderTotalWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersOrderTotalWeight.Format = "F2"
        '
        'columnOrdersOrderTotalCost
        '
        Me.columnOrdersOrderTotalCost.HeaderText = "Order Total Cost"
        Me.columnOrdersOrderTotalCost.MappingName = "OrderTotalCost"
        Me.columnOrdersOrderTotalCost.ReadOnly = True
        Me.columnOrdersOrderTotalCost.Width = 128
        Me.columnOrdersOrderTotalCost.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersOrderTotalCost.Format = "F2"
        '
        'columnOrdersOrderInstructions
        '
        Me.columnOrdersOrderInstructions.HeaderText = "Order Instructions"
        Me.columnOrdersOrderInstructions.MappingName = "OrderInstructions"
        Me.columnOrdersOrderInstructions.ReadOnly = False
        Me.columnOrdersOrderInstructions.Width = 600
        Me.columnOrdersOrderInstructions.Format = " "
        Me.columnOrdersOrderInstructions.FormatInfo = Nothing
        '
        'columnOrdersOrderNote
        '
        Me.columnOrdersOrderNote.HeaderText = "Order Note"
        Me.columnOrdersOrderNote.MappingName = "OrderNote"
        Me.columnOrdersOrderNote.ReadOnly = False
        Me.columnOrdersOrderNote.Width = 600
        Me.columnOrdersOrderNote.Format = " "
        Me.columnOrdersOrderNote.FormatInfo = Nothing
        '
        'columnOrdersOrderHalfPackaged
        '
        Me.columnOrdersOrderHalfPackaged.HeaderText = "Order Half Packaged"
        Me.columnOrdersOrderHalfPackaged.MappingName = "OrderHalfPackaged"
        Me.columnOrdersOrderHalfPackaged.ReadOnly = False
        Me.columnOrdersOrderHalfPackaged.Width = 152
        Me.columnOrdersOrderHalfPackaged.FalseValue = False
        Me.columnOrdersOrderHalfPackaged.TrueValue = True
        '
        'columnOrdersOrderPackaged
        '
        Me.columnOrdersOrderPackaged.HeaderText = "Order Packaged"
        Me.columnOrdersOrderPackaged.MappingName = "OrderPackaged"
        Me.columnOrdersOrderPackaged.ReadOnly = False
        Me.columnOrdersOrderPackaged.Width = 112
        Me.columnOrdersOrderPackaged.FalseValue = False
        Me.columnOrdersOrderPackaged.TrueValue = True
        '
        'columnOrdersOrderPickup
        '
        Me.columnOrdersOrderPickup.HeaderText = "Order Pickup"
        Me.columnOrdersOrderPickup.MappingName = "OrderPickup"
        Me.columnOrdersOrderPickup.ReadOnly = False
        Me.columnOrdersOrderPickup.Width = 96
        Me.columnOrdersOrderPickup.FalseValue = False
        Me.columnOrdersOrderPickup.TrueValue = True
        '
        'columnOrdersOrderCheckoutDate
        '
        Me.columnOrdersOrderCheckoutDate.HeaderText = "Order Checkout Date"
        Me.columnOrdersOrderCheckoutDate.MappingName = "OrderCheckoutDate"
        Me.columnOrdersOrderCheckoutDate.ReadOnly = False
        Me.columnOrdersOrderCheckoutDate.Width = 152
        '
        'columnOrdersOrderDelivery
        '
        Me.columnOrdersOrderDelivery.HeaderText = "Order Delivery"
        Me.columnOrdersOrderDelivery.MappingName = "OrderDelivery"
        Me.columnOrdersOrderDelivery.ReadOnly = False
        Me.columnOrdersOrderDelivery.Width = 112
        Me.columnOrdersOrderDelivery.FalseValue = False
        Me.columnOrdersOrderDelivery.TrueValue = True
        '
        'columnOrdersOrderReady
        '
        Me.columnOrdersOrderReady.HeaderText = "Order Ready"
        Me.columnOrdersOrderReady.MappingName = "OrderReady"
        Me.columnOrdersOrderReady.ReadOnly = False
        Me.columnOrdersOrderReady.Width = 88
        Me.columnOrdersOrderReady.FalseValue = False
        Me.columnOrdersOrderReady.TrueValue = True
        '
        'columnOrdersOrderExported
        '
        Me.columnOrdersOrderExported.HeaderText = "Order Exported"
        Me.columnOrdersOrderExported.MappingName = "OrderExported"
        Me.columnOrdersOrderExported.ReadOnly = False
        Me.columnOrdersOrderExported.Width = 112
        Me.columnOrdersOrderExported.FalseValue = False
        Me.columnOrdersOrderExported.TrueValue = True
        '
        'columnOrdersOrderInactive
        '
        Me.columnOrdersOrderInactive.HeaderText = "Order Inactive"
        Me.columnOrdersOrderInactive.MappingName = "OrderInactive"
        Me.columnOrdersOrderInactive.ReadOnly = False
        Me.columnOrdersOrderInactive.Width = 112
        Me.columnOrdersOrderInactive.FalseValue = False
        Me.columnOrdersOrderInactive.TrueValue = True
        '
        'columnOrdersDetailsProductID
        '
        Me.columnOrdersDetailsProductID.HeaderText = "Product ID"
        Me.columnOrdersDetailsProductID.MappingName = "ProductID"
        Me.columnOrdersDetailsProductID.ReadOnly = False
        Me.columnOrdersDetailsProductID.Width = 80
        Me.columnOrdersDetailsProductID.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        '
        'columnOrdersDetailsProductPLUCode
        '
        Me.columnOrdersDetailsProductPLUCode.HeaderText = "Product PLU Code"
        Me.columnOrdersDetailsProductPLUCode.MappingName = "ProductPLUCode"
        Me.columnOrdersDetailsProductPLUCode.ReadOnly = True
        Me.columnOrdersDetailsProductPLUCode.Width = 128
        Me.columnOrdersDetailsProductPLUCode.Format = " "
        Me.columnOrdersDetailsProductPLUCode.FormatInfo = Nothing
        '
        'columnOrdersDetailsProductDescription
        '
        Me.columnOrdersDetailsProductDescription.HeaderText = "Product Description"
        Me.columnOrdersDetailsProductDescription.MappingName = "ProductDescription"
        Me.columnOrdersDetailsProductDescription.ReadOnly = True
        Me.columnOrdersDetailsProductDescription.Width = 600
        Me.columnOrdersDetailsProductDescription.Format = " "
        Me.columnOrdersDetailsProductDescription.FormatInfo = Nothing
        '
        'columnOrdersDetailsCyhperType
        '
        Me.columnOrdersDetailsCyhperType.HeaderText = "Cyhper Type"
        Me.columnOrdersDetailsCyhperType.MappingName = "CyhperType"
        Me.columnOrdersDetailsCyhperType.ReadOnly = True
        Me.columnOrdersDetailsCyhperType.Width = 160
        Me.columnOrdersDetailsCyhperType.Format = " "
        Me.columnOrdersDetailsCyhperType.FormatInfo = Nothing
        '
        'columnOrdersDetailsCompanyTypeDesc
        '
        Me.columnOrdersDetailsCompanyTypeDesc.HeaderText = "Company Type"
        Me.columnOrdersDetailsCompanyTypeDesc.MappingName = "CompanyTypeDesc"
        Me.columnOrdersDetailsCompanyTypeDesc.ReadOnly = True
        Me.columnOrdersDetailsCompanyTypeDesc.Width = 400
        Me.columnOrdersDetailsCompanyTypeDesc.Format = " "
        Me.columnOrdersDetailsCompanyTypeDesc.FormatInfo = Nothing
        '
        'columnOrdersDetailsProductType
        '
        Me.columnOrdersDetailsProductType.HeaderText = "Product Type"
        Me.columnOrdersDetailsProductType.MappingName = "ProductType"
        Me.columnOrdersDetailsProductType.ReadOnly = True
        Me.columnOrdersDetailsProductType.Width = 400
        Me.columnOrdersDetailsProductType.Format = " "
        Me.columnOrdersDetailsProductType.FormatInfo = Nothing
        '
        'columnOrdersDetailsProductPackaging
        '
        Me.columnOrdersDetailsProductPackaging.HeaderText = "Product Packaging"
        Me.columnOrdersDetailsProductPackaging.MappingName = "ProductPackaging"
        Me.columnOrdersDetailsProductPackaging.ReadOnly = True
        Me.columnOrdersDetailsProductPackaging.Width = 400
        Me.columnOrdersDetailsProductPackaging.Format = " "
        Me.columnOrdersDetailsProductPackaging.FormatInfo = Nothing
        '
        'columnOrdersDetailsOrderItemWeightBased
        '
        Me.columnOrdersDetailsOrderItemWeightBased.HeaderText = "Order Item Weight Based"
        Me.columnOrdersDetailsOrderItemWeightBased.MappingName = "OrderItemWeightBased"
        Me.columnOrdersDetailsOrderItemWeightBased.ReadOnly = False
        Me.columnOrdersDetailsOrderItemWeightBased.Width = 184
        Me.columnOrdersDetailsOrderItemWeightBased.FalseValue = False
        Me.columnOrdersDetailsOrderItemWeightBased.TrueValue = True
        '
        'columnOrdersDetailsOrderItemType
        '
        Me.columnOrdersDetailsOrderItemType.HeaderText = "Order Item Type"
        Me.columnOrdersDetailsOrderItemType.MappingName = "OrderItemType"
        Me.columnOrdersDetailsOrderItemType.ReadOnly = False
        Me.columnOrdersDetailsOrderItemType.Width = 400
        Me.columnOrdersDetailsOrderItemType.Format = " "
        Me.columnOrdersDetailsOrderItemType.FormatInfo = Nothing
        '
        'columnOrdersDetailsItemUnitPrice
        '
        Me.columnOrdersDetailsItemUnitPrice.HeaderText = "Item Unit Price"
        Me.columnOrdersDetailsItemUnitPrice.MappingName = "ItemUnitPrice"
        Me.columnOrdersDetailsItemUnitPrice.ReadOnly = False
        Me.columnOrdersDetailsItemUnitPrice.Width = 120
        Me.columnOrdersDetailsItemUnitPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersDetailsItemUnitPrice.Format = "F2"
        '
        'columnOrdersDetailsItemQuantity
        '
        Me.columnOrdersDetailsItemQuantity.HeaderText = "Item Quantity"
        Me.columnOrdersDetailsItemQuantity.MappingName = "ItemQuantity"
        Me.columnOrdersDetailsItemQuantity.ReadOnly = False
        Me.columnOrdersDetailsItemQuantity.Width = 104
        Me.columnOrdersDetailsItemQuantity.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersDetailsItemQuantity.Format = "F2"
        '
        'columnOrdersDetailsItemTotalPrice
        '
        Me.columnOrdersDetailsItemTotalPrice.HeaderText = "Item Total Price"
        Me.columnOrdersDetailsItemTotalPrice.MappingName = "ItemTotalPrice"
        Me.columnOrdersDetailsItemTotalPrice.ReadOnly = True
        Me.columnOrdersDetailsItemTotalPrice.Width = 128
        Me.columnOrdersDetailsItemTotalPrice.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersDetailsItemTotalPrice.Format = "F2"
        '
        'columnOrdersDetailsOrderItemWeight
        '
        Me.columnOrdersDetailsOrderItemWeight.HeaderText = "Order Item Weight"
        Me.columnOrdersDetailsOrderItemWeight.MappingName = "OrderItemWeight"
        Me.columnOrdersDetailsOrderItemWeight.ReadOnly = False
        Me.columnOrdersDetailsOrderItemWeight.Width = 136
        Me.columnOrdersDetailsOrderItemWeight.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.columnOrdersDetailsOrderItemWeight.Format = "F2"
        '
        'columnOrdersDetailsProductPick
        '
        Me.columnOrdersDetailsProductPick.HeaderText = "Product Pick"
        Me.columnOrdersDetailsProductPick.MappingName = "ProductPick"
        Me.columnOrdersDetailsProductPick.ReadOnly = False
        Me.columnOrdersDetailsProductPick.Width = 96
        Me.columnOrdersDetailsProductPick.FalseValue = False
        Me.columnOrdersDetailsProductPick.TrueValue = True
        '
        'columnOrdersDetailsPriceChangeReason
        '
        Me.columnOrdersDetailsPriceChangeReason.HeaderText = "Price Change Reason"
        Me.columnOrdersDetailsPriceChangeReason.MappingName = "PriceChangeReason"
        Me.columnOrdersDetailsPriceChangeReason.ReadOnly = False
        Me.columnOrdersDetailsPriceChangeReason.Width = 600
        Me.columnOrdersDetailsPriceChangeReason.Format = " "
        Me.columnOrdersDetailsPriceChangeReason.FormatInfo = Nothing
        '
        'columnOrdersDetailsOrderItemNote
        '
        Me.columnOrdersDetailsOrderItemNote.HeaderText = "Order Item Note"
        Me.columnOrdersDetailsOrderItemNote.MappingName = "OrderItemNote"
        Me.columnOrdersDetailsOrderItemNote.ReadOnly = False
        Me.columnOrdersDetailsOrderItemNote.Width = 600
        Me.columnOrdersDetailsOrderItemNote.Format = " "
        Me.columnOrdersDetailsOrderItemNote.FormatInfo = Nothing
        '
        'columnOrdersDetailsInPickingList
        '
        Me.columnOrdersDetailsInPickingList.HeaderText = "In Picking List"
        Me.columnOrdersDetailsInPickingList.MappingName = "InPickingList"
        Me.columnOrdersDetailsInPickingList.ReadOnly = False
        Me.columnOrdersDetailsInPickingList.Width = 120
        Me.columnOrdersDetailsInPickingList.FalseValue = False
        Me.columnOrdersDetailsInPickingList.TrueValue = True
        '
        'styleOrdersDetails
        '
        Me.styleOrdersDetails.DataGrid = Me.OrdersDataGrid1
        Me.styleOrdersDetails.MappingName = "OrdersDetails"
        Me.styleOrdersDetails.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.styleOrdersDetails.BackColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrdersDetails.ForeColor = System.Drawing.Color.MidnightBlue
        Me.styleOrdersDetails.GridLineColor = System.Drawing.Color.DarkGray
        Me.styleOrdersDetails.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.styleOrdersDetails.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.styleOrdersDetails.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrdersDetails.LinkColor = System.Drawing.Color.Teal
        Me.styleOrdersDetails.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.styleOrdersDetails.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrdersDetails.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersDetailsProductID, Me.columnOrdersDetailsProductPLUCode, Me.columnOrdersDetailsProductDescription, Me.columnOrdersDetailsCyhperType, Me.columnOrdersDetailsCompanyTypeDesc, Me.columnOrdersDetailsProductType, Me.columnOrdersDetailsProductPackaging, Me.columnOrdersDetailsOrderItemWeightBased, Me.columnOrdersDetailsOrderItemType, Me.columnOrdersDetailsItemUnitPrice, Me.columnOrdersDetailsItemQuantity, Me.columnOrdersDetailsItemTotalPrice, Me.columnOrdersDetailsOrderItemWeight, Me.columnOrdersDetailsProductPick, Me.columnOrdersDetailsPriceChangeReason, Me.columnOrdersDetailsOrderItemNote, Me.columnOrdersDetailsInPickingList})
        '
        'styleOrders
        '
        Me.styleOrders.DataGrid = Me.OrdersDataGrid1
        Me.styleOrders.MappingName = "Orders"
        Me.styleOrders.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.styleOrders.BackColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrders.ForeColor = System.Drawing.Color.MidnightBlue
        Me.styleOrders.GridLineColor = System.Drawing.Color.DarkGray
        Me.styleOrders.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.styleOrders.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.styleOrders.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrders.LinkColor = System.Drawing.Color.Teal
        Me.styleOrders.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.styleOrders.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.styleOrders.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.columnOrdersOrderID, Me.columnOrdersEmployeeID, Me.columnOrdersCompanyID, Me.columnOrdersCompanyName, Me.columnOrdersOrderNo, Me.columnOrdersOrderedDate, Me.columnOrdersOrderTotalWeight, Me.columnOrdersOrderTotalCost, Me.columnOrdersOrderInstructions, Me.columnOrdersOrderNote, Me.columnOrdersOrderHalfPackaged, Me.columnOrdersOrderPackaged, Me.columnOrdersOrderPickup, Me.columnOrdersOrderCheckoutDate, Me.columnOrdersOrderDelivery, Me.columnOrdersOrderReady, Me.columnOrdersOrderExported, Me.columnOrdersOrderInactive})
        '
        'OrdersDataGrid1
        '
        Me.OrdersDataGrid1.Visible = True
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
        Me.OrdersDataGrid1.CreateTableStyles = False
        Me.OrdersDataGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrdersDataGrid1.FillAtStartup = False
        Me.OrdersDataGrid1.FlatMode = True
        Me.OrdersDataGrid1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.OrdersDataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.OrdersDataGrid1.GridLineColor = System.Drawing.Color.DarkGray
        Me.OrdersDataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.OrdersDataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.OrdersDataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.OrdersDataGrid1.LinkColor = System.Drawing.Color.Teal
        Me.OrdersDataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.OrdersDataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.OrdersDataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.OrdersDataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.OrdersDataGrid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.styleOrdersDetails, Me.styleOrders})
        '
        'OrdersUserDataGrid
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.OrdersDataGrid1})
        Me.Name = "OrdersUserDataGrid"
        Me.Size = New System.Drawing.Size(512, 324)
        AddHandler Me.Load, New System.EventHandler(AddressOf Me.OrdersUserDataGrid_Load)
        CType(Me.OrdersDataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
