Public Class DailyCallDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "DailyCallDataSet"
        ' The table carries only the Monday to Friday flags, although the filter can also test the
        ' Sunday and Saturday columns of the view.
        AddTable(Me, "CompanyContact", "CompanyContactID", "CompanyName String, CompanyContactID Int32, CompanyContactFirstName String, CompanyContactLastName String, " &
            "CompanyContactNo String, CompanyContactMonday Boolean, CompanyContactTuesday Boolean, CompanyContactWednesday Boolean, " &
            "CompanyContactThursday Boolean, CompanyContactFriday Boolean, CompanyContactCallTime String, CompanyContactInactive Boolean, " &
            "CompanyContactCompleted Boolean")
    End Sub

    Public ReadOnly Property CompanyContact() As DataTable
        Get
            Return Tables("CompanyContact")
        End Get
    End Property
End Class

Public Interface IDailyCallDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As DailyCallDataSet, ByVal DailyCall As Integer) As Integer
    Function FillPage(ByVal dataSet As DailyCallDataSet, ByVal DailyCall As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The active contacts of active companies to be called on one weekday, numbered as
''' System.DayOfWeek (0 Sunday … 6 Saturday).
''' </summary>
Public Class DailyCallDataAdapter
    Inherits SmsDataAdapter
    Implements IDailyCallDataAdapter

    ''' <summary>
    ''' The CASE returns the Boolean column for the given day, so 2 tests CompanyContactTuesday. Any
    ''' number outside 0 to 6 falls to ELSE false and returns no rows. The view must expose
    ''' CompanyInactive even though the DataSet doesn't hold it.
    ''' </summary>
    Private Const Filter As String = "CASE @p0 WHEN 0 THEN ""CompanyContactSunday"" WHEN 1 THEN ""CompanyContactMonday"" WHEN 2 THEN ""CompanyContactTuesday"" " &
        "WHEN 3 THEN ""CompanyContactWednesday"" WHEN 4 THEN ""CompanyContactThursday"" WHEN 5 THEN ""CompanyContactFriday"" " &
        "WHEN 6 THEN ""CompanyContactSaturday"" ELSE false END AND NOT ""CompanyContactInactive"" AND NOT ""CompanyInactive"""

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CompanyContact", "DailyCall", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As DailyCallDataSet, ByVal DailyCall As Integer) As Integer Implements IDailyCallDataAdapter.Fill
        ' Fill uses startRow 0 and maxRows -1, with the day number as the only value.
        Return FillRows(dataSet, Filter, 0, -1, DailyCall)
    End Function

    Public Function FillPage(ByVal dataSet As DailyCallDataSet, ByVal DailyCall As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IDailyCallDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, DailyCall)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetDailyCallDataAdapter() As IDailyCallDataAdapter
        Return Provider.GetDailyCallDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetDailyCallDataAdapter() As IDailyCallDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetDailyCallDataAdapter() As IDailyCallDataAdapter Implements IDataAdapterFactory.GetDailyCallDataAdapter
        Return New DailyCallDataAdapter(ConnectionString)
    End Function
End Class
