''' <summary>
''' Reads log entries, together with their type description and the employee's names, into one
''' table: all of them, page by page, or narrowed to one log type or one employee. Each narrowing
''' has a full and a paged method sharing a filter constant, and all of them are declared on
''' ILogDataAdapter, so factory callers reach them without a cast. LogViewDataSet declares the same
''' columns under the same table name. The two adapters read the same LogView source but differ in
''' the last constructor argument and in how they filter.
''' </summary>
Public Class LogDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "LogDataSet"
        AddTable(Me, "Log", "fldLogID", "fldLogID Int32, fldLogDateTime DateTime, fldLogTypeID Int32, fldLogTypeDescription String, " &
            "fldLogDescription String, EmployeeID Int32, EmployeeFirstName String, EmployeeLastName String")
    End Sub

    Public ReadOnly Property Log() As DataTable
        Get
            Return Tables("Log")
        End Get
    End Property
End Class

Public Interface ILogDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As LogDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Integer) As Integer
    Function FillPageByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
    Function FillByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Integer) As Integer
    Function FillPageByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Log entries with their type description and employee names, read from the LogView view; all of
''' them, or those of one log type or one employee (0: any). Saves into Log.
''' </summary>
Public Class LogDataAdapter
    Inherits SmsDataAdapter
    Implements ILogDataAdapter

    ''' <summary>
    ''' With fldLogTypeID 4, only entries of type 4 pass; 0 makes the left test true for every row,
    ''' giving the same rows as FillPage. Entries whose fldLogTypeID is NULL match only when 0 is
    ''' passed.
    ''' </summary>
    Private Const ByLogType As String = "(@p0 = 0 OR ""fldLogTypeID"" = @p0)"
    ''' <summary>
    ''' Same rule on EmployeeID. Entries with a NULL EmployeeID appear only when 0 is passed, so
    ''' they cannot be picked out on their own.
    ''' </summary>
    Private Const ByEmployee As String = "(@p0 = 0 OR ""EmployeeID"" = @p0)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Log", "LogView", True)
    End Sub

    Public Function FillPage(ByVal dataSet As LogDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Integer) As Integer Implements ILogDataAdapter.FillByfldLogTypeID
        Return FillRows(dataSet, ByLogType, 0, -1, fldLogTypeID)
    End Function

    Public Function FillPageByfldLogTypeID(ByVal dataSet As LogDataSet, ByVal fldLogTypeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPageByfldLogTypeID
        Return FillRows(dataSet, ByLogType, startRow, maxRows, fldLogTypeID)
    End Function

    Public Function FillByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Integer) As Integer Implements ILogDataAdapter.FillByEmployeeID
        ' Unpaged: passes row 0 and -1 as the window, with the same filter as
        ' FillPageByEmployeeID.
        Return FillRows(dataSet, ByEmployee, 0, -1, employeeID)
    End Function

    Public Function FillPageByEmployeeID(ByVal dataSet As LogDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogDataAdapter.FillPageByEmployeeID
        Return FillRows(dataSet, ByEmployee, startRow, maxRows, employeeID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetLogDataAdapter() As ILogDataAdapter
        Return Provider.GetLogDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetLogDataAdapter() As ILogDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetLogDataAdapter() As ILogDataAdapter Implements IDataAdapterFactory.GetLogDataAdapter
        Return New LogDataAdapter(ConnectionString)
    End Function
End Class
