Public Class OrderViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrderViewDataSet"
        AddTable(Me, "Orders", "OrderID", "OrderID Int32, OrderAccountID String, EmployeeFirstName String, EmployeeLastName String, CompanyName String, CompanyTel String, " &
            "CompanyTruckRunNo Int16, FreightCompanyDescription String, OrdersLocationDescription String, OrderNo String, OrderedDate DateTime, " &
            "OrderCheckoutDate DateTime, OrderTotalWeight Decimal, OrderTotalCost Decimal, OrderDiscount Decimal, OrderTotalCostWithDiscount Decimal, " &
            "OrderTotalItemOrdered Int32, OrderTotalItemPicked Int32, OrderPackaged Boolean, OrderHalfPackaged Boolean, OrderReady Boolean, " &
            "OrderInactive Boolean, OrderExported Boolean, OrderPrinted Boolean")
    End Sub

    Public ReadOnly Property Orders() As DataTable
        Get
            Return Tables("Orders")
        End Get
    End Property
End Class

Public Interface IOrderViewDataAdapter
    Inherits IDataAdapter
    ''' <summary>
    ''' Fill and FillPage take the same criteria in the same order; FillPage adds the page bounds at
    ''' the end.
    ''' </summary>
    Overloads Function Fill(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrdersLocationID As Short) As Integer
    Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrdersLocationID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Orders by ID, by the start of their order no., company name and invoice no., by truck run and
''' location (0 or empty: any), by checkout day from start to end, by packaging (the unpackaged,
''' half-packaged and packaged ones of those ticked; none ticked: any), and by their inactive,
''' exported and ready flags, matched exactly.
''' </summary>
Public Class OrderViewDataAdapter
    Inherits SmsDataAdapter
    Implements IOrderViewDataAdapter

    Private Const Filter As String = "(@p0 = 0 OR ""OrderID"" = @p0) AND (@p1 = '' OR starts_with(lower(""OrderNo""), lower(@p1))) AND (@p2 = '' OR starts_with(lower(""CompanyName""), lower(@p2))) AND " &
        """OrderCheckoutDate""::date BETWEEN @p3::date AND @p4::date AND " &
        "(NOT (@p5 OR @p6 OR @p7) OR @p5 AND NOT ""OrderPackaged"" AND NOT ""OrderHalfPackaged"" OR @p6 AND ""OrderHalfPackaged"" OR @p7 AND ""OrderPackaged"") AND " &
        """OrderInactive"" = @p8 AND ""OrderExported"" = @p9 AND ""OrderReady"" = @p10 AND (@p11 = 0 OR ""CompanyTruckRunNo"" = @p11) AND " &
        "(@p12 = '' OR starts_with(lower(""OrderAccountID""), lower(@p12))) AND (@p13 = 0 OR ""OrdersLocationID"" = @p13)"

    Public Sub New(ByVal connectionString As String)
        ' The filter runs against the OrderView view, so it can test OrdersLocationID even though
        ' the dataset's Orders table has no such column.
        MyBase.New(connectionString, "Orders", "OrderView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrdersLocationID As Short) As Integer Implements IOrderViewDataAdapter.Fill
        ' blnOrderInactive, blnExported and blnReady are compared with =, so False keeps only
        ' orders with that flag off, and no value means "either". The checkout days are cast to
        ' dates and both are inclusive. An order with no checkout date fails BETWEEN and is never
        ' returned.
        Return FillRows(dataSet, Filter, 0, -1, lngOrderID, strOrderNo, strCompanyName, dteStartCheckoutDate, dteEndCheckoutDate, blnUnpackaged, blnHalfPackaged, blnPackaged, blnOrderInactive, blnExported, blnReady, intTruckRun, strInvoiceNo, intOrdersLocationID)
    End Function

    Public Function FillPage(ByVal dataSet As OrderViewDataSet, ByVal lngOrderID As Integer, ByVal strOrderNo As String, ByVal strCompanyName As String, ByVal dteStartCheckoutDate As Date, ByVal dteEndCheckoutDate As Date, ByVal blnUnpackaged As Boolean, ByVal blnHalfPackaged As Boolean, ByVal blnPackaged As Boolean, ByVal blnOrderInactive As Boolean, ByVal blnExported As Boolean, ByVal blnReady As Boolean, ByVal intTruckRun As Short, ByVal strInvoiceNo As String, ByVal intOrdersLocationID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderViewDataAdapter.FillPage
        ' strInvoiceNo binds to @p12, which is the OrderAccountID prefix test.
        Return FillRows(dataSet, Filter, startRow, maxRows, lngOrderID, strOrderNo, strCompanyName, dteStartCheckoutDate, dteEndCheckoutDate, blnUnpackaged, blnHalfPackaged, blnPackaged, blnOrderInactive, blnExported, blnReady, intTruckRun, strInvoiceNo, intOrdersLocationID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrderViewDataAdapter() As IOrderViewDataAdapter
        ' Forwards to whatever Provider currently is.
        Return Provider.GetOrderViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrderViewDataAdapter() As IOrderViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrderViewDataAdapter() As IOrderViewDataAdapter Implements IDataAdapterFactory.GetOrderViewDataAdapter
        Return New OrderViewDataAdapter(ConnectionString)
    End Function
End Class
