''' <summary>
''' Loads orders together with their lines, for editing, and lets callers narrow them by company or
''' by employee. OrdersDataSet holds Orders and OrdersDetails joined by a relation on OrderID. The
''' adapter reads orders from the OrdersList view, registers OrdersDetails as a child read from
''' OrdersDetailsList, and filters or pages the orders through FillRows. Each FillByX calls its
''' FillPageByX from row 0 with maxRows -1, and among these methods only FillPage is on
''' IOrdersDataAdapter.
''' </summary>
Public Class OrdersDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrdersDataSet"
        Dim orders As DataTable = AddTable(Me, "Orders", "OrderID", "OrderID Int32, EmployeeID Int32, CompanyID Int32, CompanyName String, OrderNo String, OrderedDate DateTime, " &
            "OrderTotalWeight Decimal, OrderTotalCost Decimal, OrderInstructions String, OrderNote String, OrderHalfPackaged Boolean, OrderPackaged Boolean, " &
            "OrderPickup Boolean, OrderCheckoutDate DateTime, OrderDelivery Boolean, OrderReady Boolean, OrderExported Boolean, OrderInactive Boolean")
        Dim details As DataTable = AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, ProductID Int32, ProductPLUCode String, ProductDescription String, " &
            "CyhperType String, CompanyTypeDesc String, ProductType String, ProductPackaging String, OrderItemWeightBased Boolean, OrderItemType String, " &
            "ItemUnitPrice Decimal, ItemQuantity Decimal, ItemTotalPrice Decimal, OrderItemWeight Decimal, ProductPick Boolean, PriceChangeReason String, " &
            "OrderItemNote String, InPickingList Boolean")
        ' The relation creates a foreign-key constraint by default, so an OrdersDetails row can
        ' only be added once its order is in Orders. Deleting an order row also removes its lines
        ' under the default cascade rule.
        Relations.Add("OrdersOrdersDetails", orders.Columns("OrderID"), details.Columns("OrderID"))
    End Sub

    Public ReadOnly Property Orders() As DataTable
        Get
            Return Tables("Orders")
        End Get
    End Property

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IOrdersDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As OrdersDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Orders with their lines, all of them or those of one company or one sales person (0: any).
''' Company name and totals are read from the view OrdersList, product details and line totals
''' from OrdersDetailsList; Update writes the tables Orders and OrdersDetails.
''' </summary>
Public Class OrdersDataAdapter
    Inherits SmsDataAdapter
    Implements IOrdersDataAdapter

    Public Sub New(ByVal connectionString As String)
        ' Passes True, as every adapter in these files that adds a child table does.
        MyBase.New(connectionString, "Orders", "OrdersList", True)
        AddChild("OrdersDetails", "OrdersDetailsList")
    End Sub

    Public Function FillPage(ByVal dataSet As OrdersDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrdersDataAdapter.FillPage
        ' Nothing means no filter, so this pages over every order.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Integer) As Integer
        Return FillPageByCompanyID(dataSet, companyID, 0, -1)
    End Function

    Public Function FillPageByCompanyID(ByVal dataSet As OrdersDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Company 0 makes the test true for every row, so FillByCompanyID with 0 reads the same
        ' orders as FillPage from row 0 with maxRows -1.
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyID"" = @p0)", startRow, maxRows, companyID)
    End Function

    Public Function FillByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Integer) As Integer
        Return FillPageByEmployeeID(dataSet, employeeID, 0, -1)
    End Function

    Public Function FillPageByEmployeeID(ByVal dataSet As OrdersDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Applies the same pattern to EmployeeID: 0 keeps all orders, and any other ID keeps only
        ' that employee's orders.
        Return FillRows(dataSet, "(@p0 = 0 OR ""EmployeeID"" = @p0)", startRow, maxRows, employeeID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrdersDataAdapter() As IOrdersDataAdapter
        Return Provider.GetOrdersDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrdersDataAdapter() As IOrdersDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrdersDataAdapter() As IOrdersDataAdapter Implements IDataAdapterFactory.GetOrdersDataAdapter
        ' Each request gets a new adapter on the factory's ConnectionString.
        Return New OrdersDataAdapter(ConnectionString)
    End Function
End Class
