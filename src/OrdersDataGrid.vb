' Shows the Orders table of an SMS.OrdersDataSet in a Windows Forms DataGrid through a DataView,
' with a second table style for OrdersDetails rows. The constructor gets an orders data adapter
' from the shared DataAdapterFactory, installing a simple provider if none is set, and binds the
' view to the grid. At run time, InitLayout builds the table styles and, when FillAtStartup is
' set, calls Fill. Fill clears the data set and loads either every row or only the first page.
' Scrolling the vertical bar to its end calls ReFill to append the next page, using m_StartRow as
' a cursor that Fill resets to zero.
Imports System.Data.SqlClient
Imports System.Reflection
Imports SMS

Public Class OrdersDataGrid
	Inherits Deklarit.Components.DeklaritDataGrid

 ''' <summary>
 ''' Data set whose Orders table backs the view; replacing it through the DataSet property re-points
 ''' dv1.
 ''' </summary>
 Protected dsOrdersDataSet1 As SMS.OrdersDataSet
 ''' <summary>
 ''' Adapter used by every load; Fill asks the factory for a new one each time, so this value may
 ''' change after construction.
 ''' </summary>
 Protected daOrdersDataAdapter1 As SMS.IOrdersDataAdapter

	''' <summary>
	''' View the grid binds to; its Table must follow dsOrdersDataSet1.Orders or the grid shows
	''' stale rows.
	''' </summary>
	Protected dv1 As System.Data.DataView

 ''' <summary>
 ''' "Fill" calls the adapter's Fill or FillPage directly. Any other name is resolved by reflection,
 ''' and in paged mode its first six characters are replaced, so "FillByCompanyID" becomes
 ''' "FillPageByCompanyID".
 ''' </summary>
 Protected m_FillMethod As String = "Fill"
	''' <summary>
	''' Value for the FillByCompanyID method; this class only stores it and exposes it through its
	''' property.
	''' </summary>
	Protected m_FillByCompanyIDcompanyID As Int32
	''' <summary>
	''' Value for the FillByEmployeeID method; this class only stores it and exposes it through its
	''' property.
	''' </summary>
	Protected m_FillByEmployeeIDemployeeID As Int32
 
	''' <summary>
	''' When true, loads go through the FillPage variants and scrolling fetches more rows; when
	''' false, one call loads the whole result.
	''' </summary>
	Protected m_FillByPage As Boolean = True
	''' <summary>
	''' Rows per fetch, and the step added to m_StartRow for each further page.
	''' </summary>
	Protected m_PageSize As Int32 =60
 ''' <summary>
 ''' First row of the most recent page: 0 after Fill, then 60, 120 and so on as each scroll to the
 ''' end adds PageSize.
 ''' </summary>
 Protected m_StartRow As Integer = 0
	
	Public Sub New()
  ' Installs a default provider so the factory call below can return an adapter.
  If SMS.DataAdapterFactory.Provider Is Nothing Then
   SMS.DataAdapterFactory.Provider = New SMS.SimpleDataAdapterFactory()
  End If
		
  If Not SMS.DataAdapterFactory.Provider Is Nothing Then
			daOrdersDataAdapter1 = SMS.DataAdapterFactory.GetOrdersDataAdapter()
		End If

			
  dsOrdersDataSet1 = New SMS.OrdersDataSet()
		dv1 = New System.Data.DataView()
	 
		' Point the view at the Orders table before binding, so the grid binds to the data set's
		' rows.
		dv1.Table = dsOrdersDataSet1.Orders
   
		DataSource = dv1

  ' Hands the adapter and data set to the base grid.
  SetGridProperties(daOrdersDataAdapter1, dsOrdersDataSet1)
		
	 ' Set through the base type name, so it is a shared list; each new grid overwrites it with
	 ' these three names. Each name must be one that Fill can resolve.
	 Deklarit.Components.DeklaritDataGrid.myFillMethods = New System.ComponentModel.TypeConverter.StandardValuesCollection(New String() {"Fill", "FillByCompanyID", "FillByEmployeeID"})
	
		' Scrolling drives incremental paging; see VertScrollBar_ValueChanged.
		AddHandler VertScrollBar.ValueChanged, AddressOf VertScrollBar_ValueChanged
  
 End Sub


 <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(false)> _
 Public Overridable Property DataSet() As SMS.OrdersDataSet
   Get
     Return dsOrdersDataSet1
   End Get  
   Set(ByVal Value As SMS.OrdersDataSet) 
     dsOrdersDataSet1 = Value
     ' Only a non-Nothing value re-points the view; assigning Nothing leaves dv1 showing the
     ' previous Orders table.
     If Not Value Is Nothing Then dv1.Table = dsOrdersDataSet1.Orders
   End Set  
 End Property

 <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(false)> _
 Public Overridable ReadOnly Property DataAdapter() As SMS.IOrdersDataAdapter
   Get
     Return daOrdersDataAdapter1
   End Get
 End Property

 <System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.Browsable(false)> _
 Public Overridable ReadOnly Property DataView() As System.Data.DataView
   Get
     Return dv1
   End Get
 End Property
	
 ''' <summary>
 ''' With this false, ReFill does nothing and scrolling to the end loads no rows.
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
	''' Changing this between Fill and later scrolls changes the step at once, because the handler
	''' adds the current m_PageSize.
	''' </summary>
	<System.ComponentModel.DefaultValue(60)> _
	Public Overridable Property PageSize() As Int32
    Get
        Return m_PageSize
    End Get
    Set(ByVal Value As Int32)
      m_PageSize = Value
    End Set  
  End Property

 ''' <summary>
 ''' Any value other than "Fill" must start with "FillBy" for paged loading, since Substring(6)
 ''' drops exactly those characters.
 ''' </summary>
 <System.ComponentModel.DefaultValue("Fill"), System.ComponentModel.Category("Deklarit Work With "), System.ComponentModel.TypeConverter(GetType(FillMethodsConverter))> _
 Public Overridable Property FillMethod() As String
   Get
     Return m_FillMethod
   End Get
   Set(ByVal Value As String) 
     m_FillMethod = Value
   End Set  
 End Property

	<System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable Property FillByCompanyIDcompanyID() As Int32
	  Get
		  Return m_FillByCompanyIDcompanyID
		End Get
		Set(ByVal Value As Int32)
			m_FillByCompanyIDcompanyID = Value
		End Set
	End Property

	<System.ComponentModel.Category("Deklarit Work With ")> _
	Public Overridable Property FillByEmployeeIDemployeeID() As Int32
		Get
			Return m_FillByEmployeeIDemployeeID
		End Get
   Set(ByVal Value As Int32)
			m_FillByEmployeeIDemployeeID = Value
   End Set
  End Property

  Protected Overrides Sub InitLayout()
    MyBase.InitLayout()
    ' Skipped in the designer, so no styles are generated and no data is loaded while the form is
    ' being edited.
    If Me.DesignMode = False Then
      CreateGridTablesStyles()
		    Me.myLoadData()
    End IF
 
 End Sub

 Public Sub CreateGridTablesStyles()
   ' CreateTableStyles comes from the base grid; when it is false, any styles already in
   ' TableStyles are used as they are.
   if CreateTableStyles = True
				SetDataGridStyle(Me)
   End If
 End Sub
	
  Public Overridable Sub myLoadData()
    ' FillAtStartup comes from the base grid; when it is off, the caller must call Fill itself.
    If FillAtStartup = true Then
     Call Fill ()
   End If
	End Sub

   Public Overridable Sub Fill()
     Try
      ' Fetches a new adapter on every load, so a provider set after construction takes effect
      ' here.
      If SMS.DataAdapterFactory.Provider Is Nothing = False Then
       daOrdersDataAdapter1 = SMS.DataAdapterFactory.GetOrdersDataAdapter()
      End If
      
			' Clearing first keeps rows from piling up across loads. Resetting m_StartRow makes
			' scroll paging restart from the first page.
			dsOrdersDataSet1.Clear()
			m_StartRow = 0

		 If FillByPage Then
     'call current standart method Fill 
     If (FillMethod = "Fill") Then
      ' First page: rows 0 to PageSize-1, so rows 0 to 59 by default.
      daOrdersDataAdapter1.FillPage(dsOrdersDataSet1, 0, PageSize)
     Else  'call parited fill method starting with 'Fill' (e.g. Fill<AnyFillByMethod>)
      ' GetMethod returns Nothing when the adapter has no method with the built name; the result
      ' is passed on to InvokeFillByMethod unchecked.
      Dim Fillmethod1 As MethodInfo = daOrdersDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
      Me.InvokeFillByMethod(FillMethod, daOrdersDataAdapter1, dsOrdersDataSet1, Fillmethod1, 0, PageSize)
     End If
   Else
      'call current standart method Fill 
     If (FillMethod = "Fill") Then
      ' Non-paged standard load: the whole Orders result in one call.
      daOrdersDataAdapter1.Fill(dsOrdersDataSet1)
     Else  'call custom Fill by 
      ' Non-paged mode looks up the FillMethod name exactly as it is set, without rewriting it.
      Dim Fillmethod1 As MethodInfo = daOrdersDataAdapter1.GetType().GetMethod(FillMethod)
      Me.InvokeFillByMethod(FillMethod, daOrdersDataAdapter1, dsOrdersDataSet1, Fillmethod1)
     End If
    End If 
     Catch ex As Deklarit.Exception
      ShowMessage (ex.Message)
     End Try
   End Sub

  ''' <summary>
  ''' Appends the page starting at startRow to the rows already loaded, since nothing is cleared
  ''' here; it only acts in paged mode.
  ''' </summary>
  Public Overridable Sub ReFill(startRow As Integer)
    Try
     If FillByPage Then
      'call current standart method Fill 
      If (FillMethod = "Fill") Then
       daOrdersDataAdapter1.FillPage(dsOrdersDataSet1, startRow, PageSize)
      Else  'call parited fill method starting with 'Fill' (e.g. Fill<AnyFillByMethod>)
       Dim Fillmethod1 As MethodInfo = daOrdersDataAdapter1.GetType().GetMethod("FillPageBy" + FillMethod.Substring(6))
       Me.InvokeFillByMethod(FillMethod, daOrdersDataAdapter1, dsOrdersDataSet1, Fillmethod1, startRow, PageSize)
      End If
     End If
    Catch ex As Deklarit.Exception
      ShowMessage (ex.Message)
    End Try
  End Sub

 ''' <summary>
 ''' Loads the next page once the thumb reaches the bottom of the scroll range.
 ''' </summary>
 Private Sub VertScrollBar_ValueChanged(sender As Object, e As EventArgs)
		' Matches any VScrollBar, a subclass of it too (Mono's grid uses one).
		If TypeOf sender Is System.Windows.Forms.VScrollBar Then
   Dim scrollBar As System.Windows.Forms.ScrollBar = sender
   Dim scrollBarValue As Integer = scrollBar.Value
   ' The visible end of the thumb is Value + LargeChange. With Maximum 200 and LargeChange 20, a
   ' Value of 180 gives 200 >= 200 and triggers a load; a Value of 179 does not.
   If scrollBar.Value + scrollBar.LargeChange >= scrollBar.Maximum Then
     ' Advance the cursor before the call so that ReFill fetches the page after the last one
     ' loaded.
     m_StartRow += m_PageSize
     ReFill(m_StartRow)
   End If
   ' Puts the bar back at the position read before the reload, so the user stays where they
   ' scrolled even if loading rows moves the bar.
   scrollBar.Value = scrollBarValue
		End If
	End Sub

  Private Sub SetDataGridStyle(dataGrid1 as System.Windows.Forms.DataGrid)
   ' Styles are built only when none exist, so styles added in the designer or by an earlier call
   ' are kept.
   If Me.TableStyles.Count = 0 Then
    Me.TableStyles.Clear()
    ' The DataGrid matches a style to a table by MappingName, so "Orders" and "OrdersDetails" must
    ' equal the data set's table names or the style is ignored.
    Dim tableStyleOrders As DataGridTableStyle = GetTableStyleOrders (dataGrid1)
    
   
    Me.TableStyles.Add(tableStyleOrders)
    Dim tableStyleOrdersDetails As DataGridTableStyle = GetTableStyleOrdersDetails (dataGrid1)
    Me.TableStyles.Add(tableStyleOrdersDetails)
   End If
 End Sub
	
 ''' <summary>
 ''' Builds the Orders style with its columns in display order. CompanyName, OrderTotalWeight and
 ''' OrderTotalCost are read-only, so they cannot be edited in the grid.
 ''' </summary>
 Private Function GetTableStyleOrders (dataGrid as System.Windows.Forms.DataGrid) As DataGridTableStyle
   Dim ts1 As DataGridTableStyle = new DataGridTableStyle()
   ts1.MappingName = "Orders"

   Dim tbcEmployeeID As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcEmployeeID.Alignment = HorizontalAlignment.Right
   tbcEmployeeID.HeaderText = "Employee ID" 
   tbcEmployeeID.MappingName = "EmployeeID"
   tbcEmployeeID.ReadOnly = false
   tbcEmployeeID.Width = 99
   ts1.GridColumnStyles.Add(tbcEmployeeID)

   Dim tbcCompanyID As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcCompanyID.Alignment = HorizontalAlignment.Right
   tbcCompanyID.HeaderText = "Company ID" 
   tbcCompanyID.MappingName = "CompanyID"
   tbcCompanyID.ReadOnly = false
   tbcCompanyID.Width = 90
   ts1.GridColumnStyles.Add(tbcCompanyID)

   Dim tbcCompanyName As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcCompanyName.HeaderText = "Company Name" 
   tbcCompanyName.MappingName = "CompanyName"
   tbcCompanyName.ReadOnly = true
   tbcCompanyName.Width = 450
   ts1.GridColumnStyles.Add(tbcCompanyName)

   Dim tbcOrderNo As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderNo.HeaderText = "Order No" 
   tbcOrderNo.MappingName = "OrderNo"
   tbcOrderNo.ReadOnly = false
   tbcOrderNo.Width = 90
   ts1.GridColumnStyles.Add(tbcOrderNo)

   Dim tbcOrderedDate As DataGridColumnStyle
   ' Date columns use a picker that shows day, two-digit month, four-digit year and 12-hour time
   ' with AM/PM.
   tbcOrderedDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
   CType(tbcOrderedDate,Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
   CType(tbcOrderedDate,Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format	= DateTimePickerFormat.Custom
   tbcOrderedDate.HeaderText = "Ordered Date" 
   tbcOrderedDate.MappingName = "OrderedDate"
   tbcOrderedDate.ReadOnly = false
   tbcOrderedDate.Width = 153
   ts1.GridColumnStyles.Add(tbcOrderedDate)

   Dim tbcOrderTotalWeight As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderTotalWeight.Alignment = HorizontalAlignment.Right
   ' "F2" displays two fixed decimals, so 12.5 shows as 12.50.
   CType(tbcOrderTotalWeight,DataGridTextBoxColumn).Format = "F2"
   tbcOrderTotalWeight.HeaderText = "Order Total Weight" 
   tbcOrderTotalWeight.MappingName = "OrderTotalWeight"
   tbcOrderTotalWeight.ReadOnly = true
   tbcOrderTotalWeight.Width = 162
   ts1.GridColumnStyles.Add(tbcOrderTotalWeight)

   Dim tbcOrderTotalCost As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderTotalCost.Alignment = HorizontalAlignment.Right
   CType(tbcOrderTotalCost,DataGridTextBoxColumn).Format = "F2"
   tbcOrderTotalCost.HeaderText = "Order Total Cost" 
   tbcOrderTotalCost.MappingName = "OrderTotalCost"
   tbcOrderTotalCost.ReadOnly = true
   tbcOrderTotalCost.Width = 144
   ts1.GridColumnStyles.Add(tbcOrderTotalCost)

   Dim tbcOrderInstructions As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderInstructions.HeaderText = "Order Instructions" 
   tbcOrderInstructions.MappingName = "OrderInstructions"
   tbcOrderInstructions.ReadOnly = false
   tbcOrderInstructions.Width = 450
   ts1.GridColumnStyles.Add(tbcOrderInstructions)

   Dim tbcOrderNote As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderNote.HeaderText = "Order Note" 
   tbcOrderNote.MappingName = "OrderNote"
   tbcOrderNote.ReadOnly = false
   tbcOrderNote.Width = 450
   ts1.GridColumnStyles.Add(tbcOrderNote)

   ' Boolean fields are shown as check boxes rather than text.
   Dim tbcOrderHalfPackaged As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderHalfPackaged.HeaderText = "Order Half Packaged" 
   tbcOrderHalfPackaged.MappingName = "OrderHalfPackaged"
   tbcOrderHalfPackaged.ReadOnly = false
   tbcOrderHalfPackaged.Width = 171
   ts1.GridColumnStyles.Add(tbcOrderHalfPackaged)

   Dim tbcOrderPackaged As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderPackaged.HeaderText = "Order Packaged" 
   tbcOrderPackaged.MappingName = "OrderPackaged"
   tbcOrderPackaged.ReadOnly = false
   tbcOrderPackaged.Width = 126
   ts1.GridColumnStyles.Add(tbcOrderPackaged)

   Dim tbcOrderPickup As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderPickup.HeaderText = "Order Pickup" 
   tbcOrderPickup.MappingName = "OrderPickup"
   tbcOrderPickup.ReadOnly = false
   tbcOrderPickup.Width = 108
   ts1.GridColumnStyles.Add(tbcOrderPickup)

   Dim tbcOrderCheckoutDate As DataGridColumnStyle
   tbcOrderCheckoutDate = New Deklarit.WinHelper.DataGridDateTimePickerColumn()
   CType(tbcOrderCheckoutDate,Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.CustomFormat = "d/MM/yyyy h:mm tt"
   CType(tbcOrderCheckoutDate,Deklarit.WinHelper.DataGridDateTimePickerColumn).Picker.Format	= DateTimePickerFormat.Custom
   tbcOrderCheckoutDate.HeaderText = "Order Checkout Date" 
   tbcOrderCheckoutDate.MappingName = "OrderCheckoutDate"
   tbcOrderCheckoutDate.ReadOnly = false
   tbcOrderCheckoutDate.Width = 171
   ts1.GridColumnStyles.Add(tbcOrderCheckoutDate)

   Dim tbcOrderDelivery As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderDelivery.HeaderText = "Order Delivery" 
   tbcOrderDelivery.MappingName = "OrderDelivery"
   tbcOrderDelivery.ReadOnly = false
   tbcOrderDelivery.Width = 126
   ts1.GridColumnStyles.Add(tbcOrderDelivery)

   Dim tbcOrderReady As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderReady.HeaderText = "Order Ready" 
   tbcOrderReady.MappingName = "OrderReady"
   tbcOrderReady.ReadOnly = false
   tbcOrderReady.Width = 99
   ts1.GridColumnStyles.Add(tbcOrderReady)

   Dim tbcOrderExported As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderExported.HeaderText = "Order Exported" 
   tbcOrderExported.MappingName = "OrderExported"
   tbcOrderExported.ReadOnly = false
   tbcOrderExported.Width = 126
   ts1.GridColumnStyles.Add(tbcOrderExported)

   Dim tbcOrderInactive As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderInactive.HeaderText = "Order Inactive" 
   tbcOrderInactive.MappingName = "OrderInactive"
   tbcOrderInactive.ReadOnly = false
   tbcOrderInactive.Width = 126
   ts1.GridColumnStyles.Add(tbcOrderInactive)

   ' Copies the grid's current colors and font into the style, because an added table style
   ' governs the grid's appearance from then on.
   ts1.AlternatingBackColor = dataGrid.AlternatingBackColor
   ts1.BackColor = dataGrid.BackColor
   ts1.ForeColor = dataGrid.ForeColor
   ts1.GridLineColor = dataGrid.GridLineColor
   ts1.HeaderBackColor = dataGrid.HeaderBackColor
   ts1.HeaderFont = dataGrid.HeaderFont
   ts1.HeaderForeColor = dataGrid.HeaderForeColor
   ts1.LinkColor = dataGrid.LinkColor
   ts1.SelectionBackColor = dataGrid.SelectionBackColor
   ts1.SelectionForeColor = dataGrid.SelectionForeColor

   ' These values are copied once, when the style is built; later changes to the grid's properties
   ' do not reach the style.
   ts1.AllowSorting = dataGrid.AllowSorting
   ts1.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
   ts1.GridLineStyle = dataGrid.GridLineStyle
   ts1.ReadOnly = dataGrid.ReadOnly
   ts1.RowHeadersVisible = dataGrid.RowHeadersVisible

   Return ts1
 End Function
	
 ''' <summary>
 ''' Builds the style for OrdersDetails rows, shown when the user navigates from an order to its
 ''' detail rows.
 ''' </summary>
 Private Function GetTableStyleOrdersDetails (dataGrid as System.Windows.Forms.DataGrid) As DataGridTableStyle
   Dim ts2 As DataGridTableStyle = new DataGridTableStyle()
   ts2.MappingName = "OrdersDetails"

   ' OrderID links a detail row to its order and is read-only here.
   Dim tbcOrderID As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderID.Alignment = HorizontalAlignment.Right
   tbcOrderID.HeaderText = "Order ID" 
   tbcOrderID.MappingName = "OrderID"
   tbcOrderID.ReadOnly = true
   tbcOrderID.Width = 72
   ts2.GridColumnStyles.Add(tbcOrderID)

   Dim tbcProductID As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcProductID.Alignment = HorizontalAlignment.Right
   tbcProductID.HeaderText = "Product ID" 
   tbcProductID.MappingName = "ProductID"
   tbcProductID.ReadOnly = false
   tbcProductID.Width = 90
   ts2.GridColumnStyles.Add(tbcProductID)

   ' Descriptive product and type columns are read-only; ProductID and the item values stay
   ' editable.
   Dim tbcProductPLUCode As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcProductPLUCode.HeaderText = "Product PLU Code" 
   tbcProductPLUCode.MappingName = "ProductPLUCode"
   tbcProductPLUCode.ReadOnly = true
   tbcProductPLUCode.Width = 144
   ts2.GridColumnStyles.Add(tbcProductPLUCode)

   Dim tbcProductDescription As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcProductDescription.HeaderText = "Product Description" 
   tbcProductDescription.MappingName = "ProductDescription"
   tbcProductDescription.ReadOnly = true
   tbcProductDescription.Width = 450
   ts2.GridColumnStyles.Add(tbcProductDescription)

   Dim tbcCyhperType As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcCyhperType.HeaderText = "Cyhper Type" 
   tbcCyhperType.MappingName = "CyhperType"
   tbcCyhperType.ReadOnly = true
   tbcCyhperType.Width = 180
   ts2.GridColumnStyles.Add(tbcCyhperType)

   Dim tbcCompanyTypeDesc As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcCompanyTypeDesc.HeaderText = "Company Type" 
   tbcCompanyTypeDesc.MappingName = "CompanyTypeDesc"
   tbcCompanyTypeDesc.ReadOnly = true
   tbcCompanyTypeDesc.Width = 450
   ts2.GridColumnStyles.Add(tbcCompanyTypeDesc)

   Dim tbcProductType As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcProductType.HeaderText = "Product Type" 
   tbcProductType.MappingName = "ProductType"
   tbcProductType.ReadOnly = true
   tbcProductType.Width = 450
   ts2.GridColumnStyles.Add(tbcProductType)

   Dim tbcProductPackaging As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcProductPackaging.HeaderText = "Product Packaging" 
   tbcProductPackaging.MappingName = "ProductPackaging"
   tbcProductPackaging.ReadOnly = true
   tbcProductPackaging.Width = 450
   ts2.GridColumnStyles.Add(tbcProductPackaging)

   ' Boolean flag shown as a check box and editable.
   Dim tbcOrderItemWeightBased As DataGridColumnStyle = new DataGridBoolColumn()
   tbcOrderItemWeightBased.HeaderText = "Order Item Weight Based" 
   tbcOrderItemWeightBased.MappingName = "OrderItemWeightBased"
   tbcOrderItemWeightBased.ReadOnly = false
   tbcOrderItemWeightBased.Width = 207
   ts2.GridColumnStyles.Add(tbcOrderItemWeightBased)

   Dim tbcOrderItemType As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderItemType.HeaderText = "Order Item Type" 
   tbcOrderItemType.MappingName = "OrderItemType"
   tbcOrderItemType.ReadOnly = false
   tbcOrderItemType.Width = 450
   ts2.GridColumnStyles.Add(tbcOrderItemType)

   ' Price, quantity and weight use "F2", as the order totals do; ItemTotalPrice is read-only
   ' while its inputs are editable.
   Dim tbcItemUnitPrice As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcItemUnitPrice.Alignment = HorizontalAlignment.Right
   CType(tbcItemUnitPrice,DataGridTextBoxColumn).Format = "F2"
   tbcItemUnitPrice.HeaderText = "Item Unit Price" 
   tbcItemUnitPrice.MappingName = "ItemUnitPrice"
   tbcItemUnitPrice.ReadOnly = false
   tbcItemUnitPrice.Width = 135
   ts2.GridColumnStyles.Add(tbcItemUnitPrice)

   Dim tbcItemQuantity As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcItemQuantity.Alignment = HorizontalAlignment.Right
   CType(tbcItemQuantity,DataGridTextBoxColumn).Format = "F2"
   tbcItemQuantity.HeaderText = "Item Quantity" 
   tbcItemQuantity.MappingName = "ItemQuantity"
   tbcItemQuantity.ReadOnly = false
   tbcItemQuantity.Width = 117
   ts2.GridColumnStyles.Add(tbcItemQuantity)

   Dim tbcItemTotalPrice As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcItemTotalPrice.Alignment = HorizontalAlignment.Right
   CType(tbcItemTotalPrice,DataGridTextBoxColumn).Format = "F2"
   tbcItemTotalPrice.HeaderText = "Item Total Price" 
   tbcItemTotalPrice.MappingName = "ItemTotalPrice"
   tbcItemTotalPrice.ReadOnly = true
   tbcItemTotalPrice.Width = 144
   ts2.GridColumnStyles.Add(tbcItemTotalPrice)

   Dim tbcOrderItemWeight As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderItemWeight.Alignment = HorizontalAlignment.Right
   CType(tbcOrderItemWeight,DataGridTextBoxColumn).Format = "F2"
   tbcOrderItemWeight.HeaderText = "Order Item Weight" 
   tbcOrderItemWeight.MappingName = "OrderItemWeight"
   tbcOrderItemWeight.ReadOnly = false
   tbcOrderItemWeight.Width = 153
   ts2.GridColumnStyles.Add(tbcOrderItemWeight)

   Dim tbcProductPick As DataGridColumnStyle = new DataGridBoolColumn()
   tbcProductPick.HeaderText = "Product Pick" 
   tbcProductPick.MappingName = "ProductPick"
   tbcProductPick.ReadOnly = false
   tbcProductPick.Width = 108
   ts2.GridColumnStyles.Add(tbcProductPick)

   Dim tbcPriceChangeReason As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcPriceChangeReason.HeaderText = "Price Change Reason" 
   tbcPriceChangeReason.MappingName = "PriceChangeReason"
   tbcPriceChangeReason.ReadOnly = false
   tbcPriceChangeReason.Width = 450
   ts2.GridColumnStyles.Add(tbcPriceChangeReason)

   Dim tbcOrderItemNote As DataGridColumnStyle = new DataGridTextBoxColumn()
   tbcOrderItemNote.HeaderText = "Order Item Note" 
   tbcOrderItemNote.MappingName = "OrderItemNote"
   tbcOrderItemNote.ReadOnly = false
   tbcOrderItemNote.Width = 450
   ts2.GridColumnStyles.Add(tbcOrderItemNote)

   Dim tbcInPickingList As DataGridColumnStyle = new DataGridBoolColumn()
   tbcInPickingList.HeaderText = "In Picking List" 
   tbcInPickingList.MappingName = "InPickingList"
   tbcInPickingList.ReadOnly = false
   tbcInPickingList.Width = 135
   ts2.GridColumnStyles.Add(tbcInPickingList)

   ' Same appearance copy as for the Orders style, so both tables look alike in the grid.
   ts2.AlternatingBackColor = dataGrid.AlternatingBackColor
   ts2.BackColor = dataGrid.BackColor
   ts2.ForeColor = dataGrid.ForeColor
   ts2.GridLineColor = dataGrid.GridLineColor
   ts2.HeaderBackColor = dataGrid.HeaderBackColor
   ts2.HeaderFont = dataGrid.HeaderFont
   ts2.HeaderForeColor = dataGrid.HeaderForeColor
   ts2.LinkColor = dataGrid.LinkColor
   ts2.SelectionBackColor = dataGrid.SelectionBackColor
   ts2.SelectionForeColor = dataGrid.SelectionForeColor

   ts2.AllowSorting = dataGrid.AllowSorting
   ts2.ColumnHeadersVisible = dataGrid.ColumnHeadersVisible
   ts2.GridLineStyle = dataGrid.GridLineStyle
   ts2.ReadOnly = dataGrid.ReadOnly
   ts2.RowHeadersVisible = dataGrid.RowHeadersVisible

   Return ts2
  End Function
End Class
