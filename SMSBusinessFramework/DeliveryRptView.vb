''' <summary>
''' Builds a flat report table of delivery stops and fills it from the DeliveryRptView source,
''' filtered by driver name, car plate and delivery day. The single DeliveryDetails table carries
''' the date, plate, driver, order and address columns side by side, so each row describes one stop
''' on its own. Fill and FillPage share one filter constant and pass it the same four values; they
''' differ only in the row window.
''' </summary>
Public Class DeliveryRptViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DeliveryRptViewDataSet"
        ' DeliveryID and OrderID together are named as the key, giving one row per order per
        ' delivery.
        AddTable(Me, "DeliveryDetails", "DeliveryID, OrderID", "DeliveryID Int32, DeliveryDate DateTime, CarPlate String, EmployeeFirstName String, EmployeeLastName String, " &
            "DeliveryPriority Int16, DeliveryInstructions String, OrderID Int32, OrderNo String, CompanyName String, CompanyAddress String, SuburbName String, " &
            "StateName String, SuburbPostcode String")
    End Sub

    Public ReadOnly Property DeliveryDetails() As DataTable
        Get
            ' Returns Nothing if the name here and the one given to AddTable drift apart.
            Return Tables("DeliveryDetails")
        End Get
    End Property
End Class

Public Interface IDeliveryRptViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As DeliveryRptViewDataSet, ByVal strDriverFirstName As String, ByVal strDriverLastName As String, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date) As Integer
    Function FillPage(ByVal dataSet As DeliveryRptViewDataSet, ByVal strDriverFirstName As String, ByVal strDriverLastName As String, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Delivery stops by the start of the driver's first and last name and of the car plate (empty:
''' any), delivered on one day.
''' </summary>
Public Class DeliveryRptViewDataAdapter
    Inherits SmsDataAdapter
    Implements IDeliveryRptViewDataAdapter

    ''' <summary>
    ''' Each text test lowercases both sides, so it is a case-insensitive prefix match: jo finds
    ''' John and JOANNE but not Majo. An empty argument makes its test true for every row, while a
    ''' row with a NULL name or plate fails that test unless the argument is empty. The date test
    ''' casts both sides to date, so a delivery at 09:30 on 4 May matches an argument of 4 May 00:00
    ''' or 4 May 17:00.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""EmployeeFirstName""), lower(@p0))) AND (@p1 = '' OR starts_with(lower(""EmployeeLastName""), lower(@p1))) AND " &
        "(@p2 = '' OR starts_with(lower(""CarPlate""), lower(@p2))) AND ""DeliveryDate""::date = @p3::date"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "DeliveryDetails", "DeliveryRptView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As DeliveryRptViewDataSet, ByVal strDriverFirstName As String, ByVal strDriverLastName As String, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date) As Integer Implements IDeliveryRptViewDataAdapter.Fill
        ' The four values follow the order @p0 to @p3 in Filter. Swapping the two names would test
        ' each against the other's column.
        Return FillRows(dataSet, Filter, 0, -1, strDriverFirstName, strDriverLastName, strCarPlate, dtDeliveryDate)
    End Function

    Public Function FillPage(ByVal dataSet As DeliveryRptViewDataSet, ByVal strDriverFirstName As String, ByVal strDriverLastName As String, ByVal strCarPlate As String, ByVal dtDeliveryDate As Date, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryRptViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, strDriverFirstName, strDriverLastName, strCarPlate, dtDeliveryDate)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter
        Return Provider.GetDeliveryRptViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDeliveryRptViewDataAdapter() As IDeliveryRptViewDataAdapter Implements IDataAdapterFactory.GetDeliveryRptViewDataAdapter
        Return New DeliveryRptViewDataAdapter(ConnectionString)
    End Function
End Class
