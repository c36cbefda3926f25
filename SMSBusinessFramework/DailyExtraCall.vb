''' <summary>
''' Reads the company contacts due for another call within a range of days into a one-table dataset,
''' either all at once or one page at a time. DailyExtraCallDataSet builds the CompanyContact table
''' that both fill methods write into. The adapter hands a single date-range filter to FillRows,
''' together with the caller's start and end. Callers get the adapter from DataAdapterFactory, which
''' forwards to whatever IDataAdapterFactory is set as Provider, so Provider must be set before the
''' first call or the call throws NullReferenceException.
''' </summary>
Public Class DailyExtraCallDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DailyExtraCallDataSet"
        AddTable(Me, "CompanyContact", "CompanyContactID", "CompanyName String, CompanyContactID Int32, CompanyContactFirstName String, CompanyContactLastName String, " &
            "CompanyContactNo String, CompanyContactAnotherCallDateTime DateTime, CompanyContactInactive Boolean, CompanyContactCompleted Boolean")
    End Sub

    Public ReadOnly Property CompanyContact() As DataTable
        Get
            ' Looks the table up by the name given to AddTable in the constructor.
            ' DataTableCollection returns Nothing for an unknown name, so the two names must be
            ' changed together.
            Return Tables("CompanyContact")
        End Get
    End Property
End Class

Public Interface IDailyExtraCallDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As DateTime, ByVal dtCallDateTimeEnd As DateTime) As Integer
    Function FillPage(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As DateTime, ByVal dtCallDateTimeEnd As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The active contacts whose call-back falls on a day from the start's to the end's.
''' </summary>
Public Class DailyExtraCallDataAdapter
    Inherits SmsDataAdapter
    Implements IDailyExtraCallDataAdapter

    ''' <summary>
    ''' Both the stored date-time and the arguments are cast to date, so the time of day is dropped
    ''' on every side. For example, a start of 5 March 16:00 and an end of 7 March 08:00 take
    ''' call-backs at any hour on 5, 6 or 7 March. A contact whose inactive flag is NULL fails NOT
    ''' and is left out, while completed contacts are not filtered at all.
    ''' </summary>
    Private Const Filter As String = """CompanyContactAnotherCallDateTime""::date >= @p0::date AND ""CompanyContactAnotherCallDateTime""::date <= @p1::date AND NOT ""CompanyContactInactive"""

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CompanyContact", "DailyExtraCall", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As DateTime, ByVal dtCallDateTimeEnd As DateTime) As Integer Implements IDailyExtraCallDataAdapter.Fill
        ' Passes row 0 and -1 as the window, the same pair that each unpaged fill in these files
        ' passes to FillRows; the two dates fill @p0 and @p1 in that order.
        Return FillRows(dataSet, Filter, 0, -1, dtCallDateTimeStart, dtCallDateTimeEnd)
    End Function

    Public Function FillPage(ByVal dataSet As DailyExtraCallDataSet, ByVal dtCallDateTimeStart As DateTime, ByVal dtCallDateTimeEnd As DateTime, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyExtraCallDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, dtCallDateTimeStart, dtCallDateTimeEnd)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter
        Return Provider.GetDailyExtraCallDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDailyExtraCallDataAdapter() As IDailyExtraCallDataAdapter Implements IDataAdapterFactory.GetDailyExtraCallDataAdapter
        Return New DailyExtraCallDataAdapter(ConnectionString)
    End Function
End Class
