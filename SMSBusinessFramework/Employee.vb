''' <summary>
''' Defines the employee table and an adapter that reads it all at once, page by page, or narrowed
''' to one security level or one position. Each narrowing has a full and a paged method that share
''' one filter constant, and the full one passes row 0 and -1 as the window. Unlike the delivery
''' adapter, every fill is declared on IEmployeeDataAdapter, so callers that get the adapter from
''' DataAdapterFactory reach them all without a cast.
''' </summary>
Public Class EmployeeDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "EmployeeDataSet"
        AddTable(Me, "Employee", "EmployeeID", "EmployeeID Int32, EmployeeFirstName String, EmployeeLastName String, EmployeePhone String, " &
            "EmployeePositionID Int32, EmployeePosition String, EmployeeNote String, EmployeeDomainUser String, SecurityLevelID Int32, " &
            "SecurityLevelDescription String, EmployeeMaster Boolean, EmployeeInactive Boolean")
    End Sub

    Public ReadOnly Property Employee() As DataTable
        Get
            Return Tables("Employee")
        End Get
    End Property
End Class

Public Interface IEmployeeDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As EmployeeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer) As Integer
    Function FillPageBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer) As Integer
    Function FillPageByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Employees with the names of their position and security level, read from the EmployeeList
''' view; all of them, or those of one security level or one position (0: any). Saves into Employee.
''' </summary>
Public Class EmployeeDataAdapter
    Inherits SmsDataAdapter
    Implements IEmployeeDataAdapter

    Private Const BySecurityLevel As String = "(@p0 = 0 OR ""SecurityLevelID"" = @p0)"
    Private Const ByPosition As String = "(@p0 = 0 OR ""EmployeePositionID"" = @p0)"

    Public Sub New(ByVal connectionString As String)
        ' The last argument is True here and False in EmployeeViewDataAdapter, which fills a table
        ' of the same name, Employee, from the EmployeeView source.
        MyBase.New(connectionString, "Employee", "EmployeeList", True)
    End Sub

    Public Function FillPage(ByVal dataSet As EmployeeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer) As Integer Implements IEmployeeDataAdapter.FillBySecurityLevelID
        ' Unpaged form of the security-level fill: it uses the same constant but passes row 0 and
        ' -1 instead of the caller's window.
        Return FillRows(dataSet, BySecurityLevel, 0, -1, securityLevelID)
    End Function

    Public Function FillPageBySecurityLevelID(ByVal dataSet As EmployeeDataSet, ByVal securityLevelID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPageBySecurityLevelID
        Return FillRows(dataSet, BySecurityLevel, startRow, maxRows, securityLevelID)
    End Function

    Public Function FillByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer) As Integer Implements IEmployeeDataAdapter.FillByEmployeePositionID
        ' Unpaged form of the position fill, built the same way as the security-level one.
        Return FillRows(dataSet, ByPosition, 0, -1, employeePositionID)
    End Function

    Public Function FillPageByEmployeePositionID(ByVal dataSet As EmployeeDataSet, ByVal employeePositionID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeDataAdapter.FillPageByEmployeePositionID
        Return FillRows(dataSet, ByPosition, startRow, maxRows, employeePositionID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetEmployeeDataAdapter() As IEmployeeDataAdapter
        Return Provider.GetEmployeeDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetEmployeeDataAdapter() As IEmployeeDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetEmployeeDataAdapter() As IEmployeeDataAdapter Implements IDataAdapterFactory.GetEmployeeDataAdapter
        Return New EmployeeDataAdapter(ConnectionString)
    End Function
End Class
