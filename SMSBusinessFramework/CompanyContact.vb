Public Class CompanyContactDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyContactDataSet"
        ' The seven weekday Boolean columns, Sunday to Saturday, have the same names as the
        ' columns that DailyCallDataAdapter's filter picks from by day number. Renaming one here
        ' leaves that CASE expression using the old name.
        AddTable(Me, "CompanyContact", "CompanyContactID", "CompanyContactID Int32, CompanyID Int32, CompanyContactFirstName String, CompanyContactLastName String, " &
            "CompanyContactNo String, CompanyFaxNo String, CompanyEmail String, CompanyContactInactive Boolean, CompanyContactSunday Boolean, " &
            "CompanyContactMonday Boolean, CompanyContactTuesday Boolean, CompanyContactWednesday Boolean, CompanyContactThursday Boolean, " &
            "CompanyContactFriday Boolean, CompanyContactSaturday Boolean, CompanyContactCallTime String, CompanyContactAnotherCallDateTime DateTime, " &
            "CompanyContactCompleted Boolean")
    End Sub

    Public ReadOnly Property CompanyContact() As DataTable
        Get
            Return Tables("CompanyContact")
        End Get
    End Property
End Class

Public Interface ICompanyContactDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As CompanyContactDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Company contacts: all, or those of one company (0: all).
''' </summary>
Public Class CompanyContactDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyContactDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CompanyContact", "CompanyContact", True)
    End Sub

    Public Function FillPage(ByVal dataSet As CompanyContactDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer) As Integer
        ' Passes startRow 0 and maxRows -1 on to the paged form.
        Return FillPageByCompanyID(dataSet, companyID, 0, -1)
    End Function

    Public Function FillPageByCompanyID(ByVal dataSet As CompanyContactDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' companyID 0 keeps every contact, while companyID 3 keeps only contacts whose CompanyID
        ' is 3.
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyID"" = @p0)", startRow, maxRows, companyID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter
        Return Provider.GetCompanyContactDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyContactDataAdapter() As ICompanyContactDataAdapter Implements IDataAdapterFactory.GetCompanyContactDataAdapter
        Return New CompanyContactDataAdapter(ConnectionString)
    End Function
End Class
