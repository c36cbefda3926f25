''' <summary>
''' Finds employees by name and position prefixes and by two flags, filling a table that, unlike
''' EmployeeDataSet, has no security level columns. Fill and FillPage share one filter constant and
''' the same five values; they differ only in the row window. The adapter reads the EmployeeView
''' source into a table named Employee.
''' </summary>
Public Class EmployeeViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "EmployeeViewDataSet"
        AddTable(Me, "Employee", "EmployeeID", "EmployeeID Int32, EmployeeFirstName String, EmployeeLastName String, EmployeePhone String, " &
            "EmployeePositionID Int32, EmployeePosition String, EmployeeNote String, EmployeeInactive Boolean, EmployeeDomainUser String, EmployeeMaster Boolean")
    End Sub

    Public ReadOnly Property Employee() As DataTable
        Get
            Return Tables("Employee")
        End Get
    End Property
End Class

Public Interface IEmployeeViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer
    Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Employees by the start of their first name, last name and position name (empty: any), and by
''' their inactive and master flags, matched exactly.
''' </summary>
Public Class EmployeeViewDataAdapter
    Inherits SmsDataAdapter
    Implements IEmployeeViewDataAdapter

    ''' <summary>
    ''' Each text test lowercases both sides, so sm finds Smith and SMALL, and an empty argument
    ''' passes every row. The two flags have no "any" value: with blnInactive and blnMaster both
    ''' False, only active non-master employees come back, so seeing everyone takes four calls, one
    ''' per flag pair. A row with a NULL flag matches neither True nor False.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""EmployeeFirstName""), lower(@p0))) AND (@p1 = '' OR starts_with(lower(""EmployeeLastName""), lower(@p1))) AND " &
        "(@p2 = '' OR starts_with(lower(""EmployeePosition""), lower(@p2))) AND ""EmployeeInactive"" = @p3 AND ""EmployeeMaster"" = @p4"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Employee", "EmployeeView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean) As Integer Implements IEmployeeViewDataAdapter.Fill
        ' The values follow @p0 to @p4: three strings, then the inactive flag, then the master
        ' flag. Swapping the two Booleans still compiles but filters on the wrong column.
        Return FillRows(dataSet, Filter, 0, -1, strFirstName, strLastName, strEmployeePosition, blnInactive, blnMaster)
    End Function

    Public Function FillPage(ByVal dataSet As EmployeeViewDataSet, ByVal strFirstName As String, ByVal strLastName As String, ByVal strEmployeePosition As String, ByVal blnInactive As Boolean, ByVal blnMaster As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IEmployeeViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, strFirstName, strLastName, strEmployeePosition, blnInactive, blnMaster)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter
        Return Provider.GetEmployeeViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetEmployeeViewDataAdapter() As IEmployeeViewDataAdapter Implements IDataAdapterFactory.GetEmployeeViewDataAdapter
        Return New EmployeeViewDataAdapter(ConnectionString)
    End Function
End Class
