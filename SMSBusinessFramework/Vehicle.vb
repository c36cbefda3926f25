''' <summary>
''' Holds the vehicles table, keyed on a VehicleID that counts down from -1 for new rows, and loads
''' and saves it through SmsDataAdapter. The factories hand out its adapter, and the simple factory
''' makes a new one for each call.
''' </summary>
Public Class VehicleDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "VehicleDataSet"
        ' VehicleInactive, being Boolean, starts False, so a new vehicle is active until ticked.
        ' VehicleCapacity and the text columns start null.
        AddTable(Me, "Vehicle", "VehicleID", "VehicleID Int32, CarPlate String, VehicleModel String, VehicleNote String, VehicleCapacity Int32, VehicleInactive Boolean")
    End Sub

    Public ReadOnly Property Vehicle() As DataTable
        Get
            Return Tables("Vehicle")
        End Get
    End Property
End Class

Public Interface IVehicleDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As VehicleDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class VehicleDataAdapter
    Inherits SmsDataAdapter
    Implements IVehicleDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Vehicle", "Vehicle", True)
    End Sub

    Public Function FillPage(ByVal dataSet As VehicleDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IVehicleDataAdapter.FillPage
        ' Vehicles come in VehicleID order, a page of maxRows from startRow on.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetVehicleDataAdapter() As IVehicleDataAdapter
        Return Provider.GetVehicleDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetVehicleDataAdapter() As IVehicleDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetVehicleDataAdapter() As IVehicleDataAdapter Implements IDataAdapterFactory.GetVehicleDataAdapter
        Return New VehicleDataAdapter(ConnectionString)
    End Function
End Class
