Public Class DailyCallsOrderDetailsViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DailyCallsOrderDetailsViewDataSet"
        ' ProductEANBarcode is Int64, the only 64-bit column in these DataSets, so code reading it
        ' needs a Long rather than an Integer.
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductDescription String, " &
            "CyhperType String, ProductType String, ProductPackaging String, OrderItemType String, ItemUnitPrice Decimal, ItemQuantity Decimal, " &
            "ItemTotalPrice Decimal, OrderItemWeight Decimal")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IDailyCallsOrderDetailsViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As DailyCallsOrderDetailsViewDataSet, ByVal intOrderID As Integer) As Integer
    Function FillPage(ByVal dataSet As DailyCallsOrderDetailsViewDataSet, ByVal intOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The lines of one order (0 matches none).
''' </summary>
Public Class DailyCallsOrderDetailsViewDataAdapter
    Inherits SmsDataAdapter
    Implements IDailyCallsOrderDetailsViewDataAdapter

    Private Const Filter As String = """OrderID"" = @p0"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "DailyCallsOrderDetailsView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As DailyCallsOrderDetailsViewDataSet, ByVal intOrderID As Integer) As Integer Implements IDailyCallsOrderDetailsViewDataAdapter.Fill
        Return FillRows(dataSet, Filter, 0, -1, intOrderID)
    End Function

    Public Function FillPage(ByVal dataSet As DailyCallsOrderDetailsViewDataSet, ByVal intOrderID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallsOrderDetailsViewDataAdapter.FillPage
        ' Same filter and order ID as Fill, over the caller's row range.
        Return FillRows(dataSet, Filter, startRow, maxRows, intOrderID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter
        Return Provider.GetDailyCallsOrderDetailsViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDailyCallsOrderDetailsViewDataAdapter() As IDailyCallsOrderDetailsViewDataAdapter Implements IDataAdapterFactory.GetDailyCallsOrderDetailsViewDataAdapter
        Return New DailyCallsOrderDetailsViewDataAdapter(ConnectionString)
    End Function
End Class
