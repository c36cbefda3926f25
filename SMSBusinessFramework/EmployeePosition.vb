''' <summary>
''' Reads the employee positions, each an ID and a name, into a one-table dataset one page at a time
''' and without a filter. The dataset, the adapter on the EmployeePosition source and the factory
''' methods follow the same pattern as the other entities. The factory forwards to whatever
''' IDataAdapterFactory is set as DataAdapterFactory.Provider.
''' </summary>
Public Class EmployeePositionDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "EmployeePositionDataSet"
        ' The column names EmployeePositionID and EmployeePosition are the same ones that
        ' EmployeeDataSet and EmployeeViewDataSet carry for each employee.
        AddTable(Me, "EmployeePosition", "EmployeePositionID", "EmployeePositionID Int32, EmployeePosition String")
    End Sub

    Public ReadOnly Property EmployeePosition() As DataTable
        Get
            Return Tables("EmployeePosition")
        End Get
    End Property
End Class

Public Interface IEmployeePositionDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As EmployeePositionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class EmployeePositionDataAdapter
    Inherits SmsDataAdapter
    Implements IEmployeePositionDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "EmployeePosition", "EmployeePosition", True)
    End Sub

    Public Function FillPage(ByVal dataSet As EmployeePositionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeePositionDataAdapter.FillPage
        ' Nothing as the filter means only startRow and maxRows narrow the read.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter
        ' Throws NullReferenceException if Provider has not been set, as every factory method in
        ' these files does.
        Return Provider.GetEmployeePositionDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetEmployeePositionDataAdapter() As IEmployeePositionDataAdapter Implements IDataAdapterFactory.GetEmployeePositionDataAdapter
        Return New EmployeePositionDataAdapter(ConnectionString)
    End Function
End Class
