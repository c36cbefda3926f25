''' <summary>
''' Searches the log by a range of days, a type and a fragment of the description, filling a table
''' with the same columns as LogDataSet. Fill and FillPage pass the same filter and four values, and
''' differ only in the row window.
''' </summary>
Public Class LogViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "LogViewDataSet"
        AddTable(Me, "Log", "fldLogID", "fldLogID Int32, fldLogDateTime DateTime, fldLogTypeID Int32, fldLogTypeDescription String, " &
            "fldLogDescription String, EmployeeID Int32, EmployeeFirstName String, EmployeeLastName String")
    End Sub

    Public ReadOnly Property Log() As DataTable
        Get
            Return Tables("Log")
        End Get
    End Property
End Class

Public Interface ILogViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal intType As Integer, ByVal strNote As String) As Integer
    Function FillPage(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal intType As Integer, ByVal strNote As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Log entries from the start date's day to the end date's day, both whole (an unset end date:
''' no end), of one log type (0: any), whose description contains the note (empty: any).
''' </summary>
Public Class LogViewDataAdapter
    Inherits SmsDataAdapter
    Implements ILogViewDataAdapter

    ''' <summary>
    ''' The start is cast to date, so its time of day is dropped and the range opens at midnight.
    ''' For the end, date + 1 is the following day: with an end of 5 March 10:00, the test keeps
    ''' times before 6 March 00:00, so the whole of the 5th is included. An end of 0001-01-01, the
    ''' value of an unset VB Date, skips the end test, and an unset start is that same day, so it
    ''' admits every entry. strpos on lowercased text is a case-insensitive substring test: err
    ''' finds Printer ERROR.
    ''' </summary>
    Private Const Filter As String = """fldLogDateTime"" >= @p0::date AND (@p1::date = '0001-01-01' OR ""fldLogDateTime"" < @p1::date + 1) AND " &
        "(@p2 = 0 OR ""fldLogTypeID"" = @p2) AND (@p3 = '' OR strpos(lower(""fldLogDescription""), lower(@p3)) > 0)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Log", "LogView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal intType As Integer, ByVal strNote As String) As Integer Implements ILogViewDataAdapter.Fill
        ' The four values follow @p0 to @p3 in Filter. The end date must stay second, because only
        ' @p1 is checked against 0001-01-01.
        Return FillRows(dataSet, Filter, 0, -1, dteStartDate, dteEndDate, intType, strNote)
    End Function

    Public Function FillPage(ByVal dataSet As LogViewDataSet, ByVal dteStartDate As Date, ByVal dteEndDate As Date, ByVal intType As Integer, ByVal strNote As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ILogViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, dteStartDate, dteEndDate, intType, strNote)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetLogViewDataAdapter() As ILogViewDataAdapter
        Return Provider.GetLogViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetLogViewDataAdapter() As ILogViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetLogViewDataAdapter() As ILogViewDataAdapter Implements IDataAdapterFactory.GetLogViewDataAdapter
        Return New LogViewDataAdapter(ConnectionString)
    End Function
End Class
