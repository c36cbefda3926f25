Public Class PriceChangeReasonRptViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "PriceChangeReasonRptViewDataSet"
        AddTable(Me, "OrdersDetails", "OrderID, ProductID", "OrderID Int32, CompanyID Int32, CompanyName String, OrderNo String, OrderedDate DateTime, EmployeeID Int32, " &
            "EmployeeFirstName String, EmployeeLastName String, ProductID Int32, ProductPLUCode String, ProductDescription String, ItemUnitPrice Decimal, " &
            "ItemQuantity Decimal, PriceChangeReason String")
    End Sub

    Public ReadOnly Property OrdersDetails() As DataTable
        Get
            Return Tables("OrdersDetails")
        End Get
    End Property
End Class

Public Interface IPriceChangeReasonRptViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer
    Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The order lines with a price change reason, by the start of the company name (empty: any) and
''' ordered from the start day to the end day.
''' </summary>
Public Class PriceChangeReasonRptViewDataAdapter
    Inherits SmsDataAdapter
    Implements IPriceChangeReasonRptViewDataAdapter

    ''' <summary>
    ''' The filter itself narrows only by name and day and does not test PriceChangeReason. The name
    ''' test lowers both sides, so 'ab' keeps a name starting 'AB', and an empty name skips the
    ''' test. Both days are cast to dates, so the range includes the whole end day.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""CompanyName""), lower(@p0))) AND ""OrderedDate""::date BETWEEN @p1::date AND @p2::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrdersDetails", "PriceChangeReasonRptView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date) As Integer Implements IPriceChangeReasonRptViewDataAdapter.Fill
        ' The arguments go to @p0, @p1 and @p2 in the order written, and row 0 with maxRows -1
        ' reads every match.
        Return FillRows(dataSet, Filter, 0, -1, strCompanyName, dtStartOrderDate, dtEndOrderDate)
    End Function

    Public Function FillPage(ByVal dataSet As PriceChangeReasonRptViewDataSet, ByVal strCompanyName As String, ByVal dtStartOrderDate As Date, ByVal dtEndOrderDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IPriceChangeReasonRptViewDataAdapter.FillPage
        ' Uses the same filter with the caller's page bounds.
        Return FillRows(dataSet, Filter, startRow, maxRows, strCompanyName, dtStartOrderDate, dtEndOrderDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter
        ' Only forwards the request; which adapter comes back depends on Provider.
        Return Provider.GetPriceChangeReasonRptViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetPriceChangeReasonRptViewDataAdapter() As IPriceChangeReasonRptViewDataAdapter Implements IDataAdapterFactory.GetPriceChangeReasonRptViewDataAdapter
        Return New PriceChangeReasonRptViewDataAdapter(ConnectionString)
    End Function
End Class
