''' <summary>
''' Reads the order lines placed on one day, either for one company or for all companies, for a
''' report. The dataset's single OrdersDetails table carries ProductPick and OrderItemWeightBased
''' beside the line and order fields. The adapter fills it through FillRows using one fixed filter.
''' Adapters come from DataAdapterFactory through its Provider, and SimpleDataAdapterFactory builds
''' a new one for each request.
''' </summary>
Public Class OrderRptViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrderRptViewDataSet"
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, EmployeeID Int32, CompanyID Int32, CompanyName String, OrderNo String, OrderedDate DateTime, OrderInstructions String, " &
            "OrderNote String, OrderHalfPackaged Boolean, OrderPackaged Boolean, OrderPickup Boolean, OrderCheckoutDate DateTime, OrderInactive Boolean, " &
            "ProductID Int32, ProductPLUCode String, ProductDescription String, ProductType String, ProductPackaging String, ProductPick Boolean, " &
            "OrderItemType String, ItemUnitPrice Decimal, ItemQuantity Decimal, ItemTotalPrice Decimal, OrderItemWeight Decimal, OrderItemWeightBased Boolean")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IOrderRptViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date) As Integer
    Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The lines of the orders of one company (0: any) ordered on one day.
''' </summary>
Public Class OrderRptViewDataAdapter
    Inherits SmsDataAdapter
    Implements IOrderRptViewDataAdapter

    ''' <summary>
    ''' With company 0 the first test is true for every row, so only the day decides. Company 12,
    ''' say, keeps only that company's lines. The date casts compare calendar days, so a line
    ''' ordered at any time that day matches.
    ''' </summary>
    Private Const Filter As String = "(@p0 = 0 OR ""CompanyID"" = @p0) AND ""OrderedDate""::date = @p1::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "OrderRptView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date) As Integer Implements IOrderRptViewDataAdapter.Fill
        ' The company ID binds to @p0 and the day to @p1, in argument order. Row 0 with maxRows -1
        ' reads from the first row with no limit.
        Return FillRows(dataSet, Filter, 0, -1, intCompanyID, dtOrderedDate)
    End Function

    Public Function FillPage(ByVal dataSet As OrderRptViewDataSet, ByVal intCompanyID As Integer, ByVal dtOrderedDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderRptViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, intCompanyID, dtOrderedDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter
        ' DataAdapterFactory holds no adapter of its own and forwards to Provider on every call.
        Return Provider.GetOrderRptViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrderRptViewDataAdapter() As IOrderRptViewDataAdapter Implements IDataAdapterFactory.GetOrderRptViewDataAdapter
        Return New OrderRptViewDataAdapter(ConnectionString)
    End Function
End Class
