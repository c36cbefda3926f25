Public Class CompanyContactViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyContactViewDataSet"
        ' The table keeps the name CompanyContact, as in CompanyContactDataSet, but carries only
        ' nine columns. One of them, CompanyName, is absent from CompanyContactDataSet.
        AddTable(Me, "CompanyContact", "CompanyContactID", "CompanyID Int32, CompanyName String, CompanyContactID Int32, CompanyContactFirstName String, " &
            "CompanyContactLastName String, CompanyContactNo String, CompanyFaxNo String, CompanyEmail String, CompanyContactInactive Boolean")
    End Sub

    Public ReadOnly Property CompanyContact() As DataTable
        Get
            Return Tables("CompanyContact")
        End Get
    End Property
End Class

Public Interface ICompanyContactViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Company contacts by the start of their company's name, their first and last name (empty: any),
''' and by their inactive flag, matched exactly.
''' </summary>
Public Class CompanyContactViewDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyContactViewDataAdapter

    ''' <summary>
    ''' Each text test compares lower-cased values, so case is ignored. For example, company 'ac',
    ''' first name '' and last name 'sm' keep contacts at companies starting with Ac whose last name
    ''' starts with Sm, with any first name. The inactive test has no empty value that turns it off,
    ''' so active and inactive contacts can't come back from one call.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""CompanyName""), lower(@p0))) AND (@p1 = '' OR starts_with(lower(""CompanyContactFirstName""), lower(@p1))) AND " &
        "(@p2 = '' OR starts_with(lower(""CompanyContactLastName""), lower(@p2))) AND ""CompanyContactInactive"" = @p3"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CompanyContact", "CompanyContactView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean) As Integer Implements ICompanyContactViewDataAdapter.Fill
        ' The argument order must follow @p0 to @p3 in Filter: company, first name, last name,
        ' inactive.
        Return FillRows(dataSet, Filter, 0, -1, strCompanyName, strFirstName, strLastName, blnInactive)
    End Function

    Public Function FillPage(ByVal dataSet As CompanyContactViewDataSet, ByVal strCompanyName As String, ByVal strFirstName As String, ByVal strLastName As String, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyContactViewDataAdapter.FillPage
        ' Same filter and values as Fill, with the caller's row range instead of 0 and -1.
        Return FillRows(dataSet, Filter, startRow, maxRows, strCompanyName, strFirstName, strLastName, blnInactive)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter
        Return Provider.GetCompanyContactViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyContactViewDataAdapter() As ICompanyContactViewDataAdapter Implements IDataAdapterFactory.GetCompanyContactViewDataAdapter
        Return New CompanyContactViewDataAdapter(ConnectionString)
    End Function
End Class
