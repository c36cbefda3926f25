Public Class CustomerSalesRptViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CustomerSalesRptViewDataSet"
        AddTable(Me, "Orders", "OrderID", "OrderID Int32, OrderNo String, CompanyName String, OrderedDate DateTime, OrderTotalWeight Decimal, OrderTotalCost Decimal, OrderInactive Boolean")
    End Sub

    Public ReadOnly Property Orders() As DataTable
        Get
            Return Tables("Orders")
        End Get
    End Property
End Class

Public Interface ICustomerSalesRptViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As CustomerSalesRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer
    Function FillPage(ByVal dataSet As CustomerSalesRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Orders with their total weight and cost, by the start of the company name (empty: any) and
''' ordered from the start day to the end day.
''' </summary>
Public Class CustomerSalesRptViewDataAdapter
    Inherits SmsDataAdapter
    Implements ICustomerSalesRptViewDataAdapter

    ''' <summary>
    ''' The ::date casts drop the time of day on both sides, and BETWEEN includes both ends. So a
    ''' start and an end on the same day keep every order of that day, whatever its time. A start
    ''' later than the end matches nothing. The name test ignores case.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""CompanyName""), lower(@p0))) AND ""OrderedDate""::date BETWEEN @p1::date AND @p2::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Orders", "CustomerSalesRptView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As CustomerSalesRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer Implements ICustomerSalesRptViewDataAdapter.Fill
        ' Values follow the order of @p0 to @p2. OrderInactive is not filtered, so inactive orders
        ' are included.
        Return FillRows(dataSet, Filter, 0, -1, strCompanyName, dtStartOrderDate, dtEndOrderDate)
    End Function

    Public Function FillPage(ByVal dataSet As CustomerSalesRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICustomerSalesRptViewDataAdapter.FillPage
        ' Same filter and values as Fill, over the caller's row range.
        Return FillRows(dataSet, Filter, startRow, maxRows, strCompanyName, dtStartOrderDate, dtEndOrderDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter
        Return Provider.GetCustomerSalesRptViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCustomerSalesRptViewDataAdapter() As ICustomerSalesRptViewDataAdapter Implements IDataAdapterFactory.GetCustomerSalesRptViewDataAdapter
        Return New CustomerSalesRptViewDataAdapter(ConnectionString)
    End Function
End Class
