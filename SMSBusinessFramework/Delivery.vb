''' <summary>
''' Holds deliveries and their stops as two related tables and fills them from the Delivery source:
''' all of them, page by page, or narrowed to one employee or one vehicle. The dataset ties each
''' DeliveryDetails row to its Delivery row through DeliveryID, and the adapter names
''' DeliveryDetails as its child source. IDeliveryDataAdapter declares only FillPage, so code that
''' gets the adapter from the factory must cast to DeliveryDataAdapter to reach the employee and
''' vehicle fills.
''' </summary>
Public Class DeliveryDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DeliveryDataSet"
        Dim delivery As DataTable = AddTable(Me, "Delivery", "DeliveryID", "DeliveryID Int32, VehicleID Int32, EmployeeID Int32, DeliveryDate DateTime, DeliveryInactive Boolean")
        ' DeliveryID and OrderID together are named as the key, so one delivery can carry many
        ' orders while each order appears at most once within a given delivery.
        Dim details As DataTable = AddTable(Me, "DeliveryDetails", "DeliveryID, OrderID", "DeliveryID Int32, OrderID Int32, DeliveryPriority Int16, DeliveryInstructions String")
        ' Relations.Add creates a foreign-key constraint by default, so while constraints are
        ' enforced a detail row whose DeliveryID has no Delivery row is refused. Both columns must
        ' stay Int32, because a relation needs columns of matching types.
        Relations.Add("DeliveryDeliveryDetails", delivery.Columns("DeliveryID"), details.Columns("DeliveryID"))
    End Sub

    Public ReadOnly Property Delivery() As DataTable
        Get
            Return Tables("Delivery")
        End Get
    End Property

    Public ReadOnly Property DeliveryDetails() As DataTable
        Get
            Return Tables("DeliveryDetails")
        End Get
    End Property
End Class

Public Interface IDeliveryDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As DeliveryDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Deliveries with their stops, all of them or those of one driver or one vehicle (0: any).
''' </summary>
Public Class DeliveryDataAdapter
    Inherits SmsDataAdapter
    Implements IDeliveryDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Delivery", "Delivery", True)
        AddChild("DeliveryDetails", "DeliveryDetails")
    End Sub

    Public Function FillPage(ByVal dataSet As DeliveryDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByEmployeeID(ByVal dataSet As DeliveryDataSet, ByVal employeeID As Integer) As Integer
        ' Passes row 0 and -1 as the window, the same pair that each unpaged fill in these files
        ' passes, so it reuses the paged filter unchanged.
        Return FillPageByEmployeeID(dataSet, employeeID, 0, -1)
    End Function

    Public Function FillPageByEmployeeID(ByVal dataSet As DeliveryDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' With employeeID 12, the test @p0 = 0 is false, so only deliveries whose EmployeeID is 12
        ' pass. With 0, the first test is true for every row and the result matches FillPage.
        Return FillRows(dataSet, "(@p0 = 0 OR ""EmployeeID"" = @p0)", startRow, maxRows, employeeID)
    End Function

    Public Function FillByVehicleID(ByVal dataSet As DeliveryDataSet, ByVal vehicleID As Integer) As Integer
        Return FillPageByVehicleID(dataSet, vehicleID, 0, -1)
    End Function

    Public Function FillPageByVehicleID(ByVal dataSet As DeliveryDataSet, ByVal vehicleID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Same pattern on VehicleID. A driver and a vehicle cannot be combined in one call,
        ' because each filter binds only @p0.
        Return FillRows(dataSet, "(@p0 = 0 OR ""VehicleID"" = @p0)", startRow, maxRows, vehicleID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDeliveryDataAdapter() As IDeliveryDataAdapter
        Return Provider.GetDeliveryDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDeliveryDataAdapter() As IDeliveryDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDeliveryDataAdapter() As IDeliveryDataAdapter Implements IDataAdapterFactory.GetDeliveryDataAdapter
        Return New DeliveryDataAdapter(ConnectionString)
    End Function
End Class
