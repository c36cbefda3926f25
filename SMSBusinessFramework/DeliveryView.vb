''' <summary>
''' Gives a paged, unfiltered read of delivery stops in one wide table. DeliveryViewDataSet declares
''' the table, and the adapter fills it from the DeliveryView source without a filter. The factory
''' methods below hand the adapter out through whatever IDataAdapterFactory is set as
''' DataAdapterFactory.Provider.
''' </summary>
Public Class DeliveryViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DeliveryViewDataSet"
        ' Unlike the report dataset, this table keeps the vehicle, employee, company, suburb and
        ' state IDs next to their names, along with the order's weight, cost and packaging flags.
        AddTable(Me, "DeliveryDetails", "DeliveryID, OrderID", "DeliveryID Int32, VehicleID Int32, CarPlate String, EmployeeID Int32, EmployeeFirstName String, " &
            "EmployeeLastName String, DeliveryDate DateTime, OrderID Int32, OrderNo String, CompanyID Int32, CompanyName String, CompanyAddress String, " &
            "SuburbID Int32, SuburbName String, SuburbPostcode String, StateID Int32, StateName String, OrderTotalWeight Decimal, OrderTotalCost Decimal, " &
            "OrderHalfPackaged Boolean, OrderPackaged Boolean, OrderPickup Boolean, DeliveryPriority Int16, DeliveryInstructions String")
    End Sub

    Public ReadOnly Property DeliveryDetails() As DataTable
        Get
            Return Tables("DeliveryDetails")
        End Get
    End Property
End Class

Public Interface IDeliveryViewDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As DeliveryViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Every delivery stop, with its driver, vehicle, order, customer and the order's totals.
''' </summary>
Public Class DeliveryViewDataAdapter
    Inherits SmsDataAdapter
    Implements IDeliveryViewDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "DeliveryDetails", "DeliveryView", False)
    End Sub

    Public Function FillPage(ByVal dataSet As DeliveryViewDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDeliveryViewDataAdapter.FillPage
        ' With Nothing as the filter, the window is the only limit: startRow 40 with maxRows 20
        ' asks for 20 rows beginning at row index 40.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter
        Return Provider.GetDeliveryViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDeliveryViewDataAdapter() As IDeliveryViewDataAdapter Implements IDataAdapterFactory.GetDeliveryViewDataAdapter
        Return New DeliveryViewDataAdapter(ConnectionString)
    End Function
End Class
