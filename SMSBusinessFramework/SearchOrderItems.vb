Public Class SearchOrderItemsDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SearchOrderItemsDataSet"
        ' The key spans two columns, so one row stands for one product within one order, and the
        ' same product twice in one order would clash on this key.
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, ProductID Int32, OrderedDate DateTime, OrderNo String, OrderCheckoutDate DateTime, CompanyName String, " &
            "EmployeeFirstName String, EmployeeLastName String, OrderNote String, OrderInstructions String, ProductPLUCode String, ItemQuantity Decimal, " &
            "ProductDescription String, OrderItemType String, OrderItemNote String")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface ISearchOrderItemsDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer
    Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Order lines whose item note, order note, instructions, product description or company name
''' contains the search text, by the start of the product code (empty: any), checked out from the
''' start day to the end day.
''' </summary>
Public Class SearchOrderItemsDataAdapter
    Inherits SmsDataAdapter
    Implements ISearchOrderItemsDataAdapter

    ''' <summary>
    ''' The text matches if it occurs, in any case, in any of the five columns, and a null column
    ''' just fails its own test. Dates are cast to date and BETWEEN is inclusive. As a result, a
    ''' checkout late on the end day still matches, a start after the end returns nothing, and lines
    ''' without a checkout date never match.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR strpos(lower(""OrderItemNote""), lower(@p0)) > 0 OR strpos(lower(""OrderNote""), lower(@p0)) > 0 OR strpos(lower(""OrderInstructions""), lower(@p0)) > 0 OR " &
        "strpos(lower(""ProductDescription""), lower(@p0)) > 0 OR strpos(lower(""CompanyName""), lower(@p0)) > 0) AND (@p1 = '' OR starts_with(lower(""ProductPLUCode""), lower(@p1))) AND " &
        """OrderCheckoutDate""::date BETWEEN @p2::date AND @p3::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "SearchOrderItems", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date) As Integer Implements ISearchOrderItemsDataAdapter.Fill
        ' Neither date has a skip value, so every call restricts the checkout day. The argument
        ' order is search text, product code, start and end.
        Return FillRows(dataSet, Filter, 0, -1, strSearchData, strProductCode, dteStartCheckoutDate, dteEndCheckoutDate)
    End Function

    Public Function FillPage(ByVal dataSet As SearchOrderItemsDataSet, ByVal strSearchData As String, ByVal strProductCode As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISearchOrderItemsDataAdapter.FillPage
        ' The binding is the same as Fill, with startRow and maxRows choosing the window.
        Return FillRows(dataSet, Filter, startRow, maxRows, strSearchData, strProductCode, dteStartCheckoutDate, dteEndCheckoutDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter
        Return Provider.GetSearchOrderItemsDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSearchOrderItemsDataAdapter() As ISearchOrderItemsDataAdapter Implements IDataAdapterFactory.GetSearchOrderItemsDataAdapter
        Return New SearchOrderItemsDataAdapter(ConnectionString)
    End Function
End Class
