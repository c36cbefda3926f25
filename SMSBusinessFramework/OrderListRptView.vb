Public Class OrderListRptViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrderListRptViewDataSet"
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, EmployeeID Int32, CompanyID Int32, CompanyName String, OrderNo String, OrderedDate DateTime, OrderInstructions String, " &
            "OrderNote String, OrderHalfPackaged Boolean, OrderPackaged Boolean, OrderPickup Boolean, OrderCheckoutDate DateTime, OrderInactive Boolean, " &
            "ProductID Int32, ProductPLUCode String, ProductDescription String, ProductType String, ProductPackaging String, OrderItemType String, " &
            "ItemUnitPrice Decimal, ItemQuantity Decimal, ItemTotalPrice Decimal, OrderItemWeight Decimal")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IOrderListRptViewDataAdapter
    Inherits IDataAdapter
    ''' <summary>
    ''' Overloads is required because IDataAdapter already declares Fill(DataSet).
    ''' </summary>
    Overloads Function Fill(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer
    Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The lines of the orders ordered from the start day to the end day.
''' </summary>
Public Class OrderListRptViewDataAdapter
    Inherits SmsDataAdapter
    Implements IOrderListRptViewDataAdapter

    ''' <summary>
    ''' Casting the column and both parameters to date drops the time of day, so both ends count as
    ''' whole days. A line ordered in the evening of the end day still matches, and a start day
    ''' later than the end day matches nothing.
    ''' </summary>
    Private Const Filter As String = """OrderedDate""::date BETWEEN @p0::date AND @p1::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "OrderListRptView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer Implements IOrderListRptViewDataAdapter.Fill
        ' Row 0 with maxRows -1 reads every matching line in one call.
        Return FillRows(dataSet, Filter, 0, -1, dtStartOrderDate, dtEndOrderDate)
    End Function

    Public Function FillPage(ByVal dataSet As OrderListRptViewDataSet, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderListRptViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, dtStartOrderDate, dtEndOrderDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter
        Return Provider.GetOrderListRptViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrderListRptViewDataAdapter() As IOrderListRptViewDataAdapter Implements IDataAdapterFactory.GetOrderListRptViewDataAdapter
        ' Each call builds a fresh adapter, so callers share no adapter state.
        Return New OrderListRptViewDataAdapter(ConnectionString)
    End Function
End Class
