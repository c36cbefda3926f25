Public Class CallTransactionDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CallTransactionDataSet"
        AddTable(Me, "CallTransaction", "CallTransactionID", "CallTransactionID Int32, EmployeeID Int32, CompanyContactID Int32, CallDate DateTime, " &
            "CallNote String, CallOrder Boolean, CallCompleted Boolean")
    End Sub

    Public ReadOnly Property CallTransaction() As DataTable
        Get
            Return Tables("CallTransaction")
        End Get
    End Property
End Class

Public Interface ICallTransactionDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As CallTransactionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Calls: all, or those of one employee or of one company contact (0: all).
''' </summary>
Public Class CallTransactionDataAdapter
    Inherits SmsDataAdapter
    Implements ICallTransactionDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CallTransaction", "CallTransaction", True)
    End Sub

    Public Function FillPage(ByVal dataSet As CallTransactionDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICallTransactionDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer) As Integer
        ' Hands the request to the paged form with startRow 0 and maxRows -1, so both methods
        ' share one filter string.
        Return FillPageByEmployeeID(dataSet, employeeID, 0, -1)
    End Function

    Public Function FillPageByEmployeeID(ByVal dataSet As CallTransactionDataSet, ByVal employeeID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' An ID of 0 makes @p0 = 0 true for every row, so no row is dropped. An ID of 12 keeps
        ' only rows whose EmployeeID is 12.
        Return FillRows(dataSet, "(@p0 = 0 OR ""EmployeeID"" = @p0)", startRow, maxRows, employeeID)
    End Function

    Public Function FillByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer) As Integer
        Return FillPageByCompanyContactID(dataSet, companyContactID, 0, -1)
    End Function

    Public Function FillPageByCompanyContactID(ByVal dataSet As CallTransactionDataSet, ByVal companyContactID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyContactID"" = @p0)", startRow, maxRows, companyContactID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter
        ' The shared method only forwards to Provider, so the adapter type that callers receive
        ' depends on what Provider holds.
        Return Provider.GetCallTransactionDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    ''' <summary>
    ''' Each data file adds one member to this partial interface, and every implementing factory
    ''' must provide all of them.
    ''' </summary>
    Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCallTransactionDataAdapter() As ICallTransactionDataAdapter Implements IDataAdapterFactory.GetCallTransactionDataAdapter
        Return New CallTransactionDataAdapter(ConnectionString)
    End Function
End Class
