Public Class CompanyDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyDataSet"
        ' CompanyTypeID is declared Int16, the same width as the Short that FillByCompanyTypeID
        ' and FillPageByCompanyTypeID take. The other ID filters take Integer for their Int32
        ' columns. Changing one side alone would leave the filter argument and its column with
        ' different types.
        AddTable(Me, "Company", "CompanyID", "CompanyID Int32, CompanyName String, CompanyAddress String, SuburbID Int32, SuburbName String, SuburbPostcode String, " &
            "StateID Int32, StateName String, CompanyPostalAddress String, CompanyWebsite String, CompanyTel String, CompanyFax String, CompanyEmailAddress String, " &
            "CompanyTypeID Int16, CompanyTypeDesc String, GroupID Int32, GroupName String, CompanyPricingLevel Int32, CompanyInactive Boolean, " &
            "CompanyTruckRunNo Int16, CompanyDeliveryPriority Int16, CompanyTerminalNo Int32, CompanyRebate Decimal, CompanyCode String, CompanyEditDate DateTime, " &
            "CompanyStatus Int32, CompanyCreditDays String, CompanyNote String, CompanyRequiresOrderNo Boolean, CompanyStandingOrderNo String, " &
            "CompanyStandingOrderNoDate DateTime, CompanyCustomText1 String, CompanyCustomText2 String, CompanyCustomText3 String, CompanyCustomText4 String, " &
            "CompanyCustomText5 String")
    End Sub

    Public ReadOnly Property Company() As DataTable
        Get
            Return Tables("Company")
        End Get
    End Property
End Class

Public Interface ICompanyDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As CompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Companies with the names of their suburb, state, type and group, read from the view
''' CompanyList; saving writes the Company table's own columns. Each FillBy selects the companies
''' of one group, type, state or suburb (0: all).
''' </summary>
Public Class CompanyDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Company", "CompanyList", True)
    End Sub

    Public Function FillPage(ByVal dataSet As CompanyDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer) As Integer
        ' Hands the request to the paged form with startRow 0 and maxRows -1, so both methods use
        ' the same filter.
        Return FillPageByGroupID(dataSet, groupID, 0, -1)
    End Function

    Public Function FillPageByGroupID(ByVal dataSet As CompanyDataSet, ByVal groupID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' With groupID 0 the first test holds for every row, so all companies pass. With groupID 5
        ' only rows whose GroupID is 5 remain. Each FillPageBy method below repeats this (@p0 = 0
        ' OR column = @p0) pattern on its own column.
        Return FillRows(dataSet, "(@p0 = 0 OR ""GroupID"" = @p0)", startRow, maxRows, groupID)
    End Function

    Public Function FillByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short) As Integer
        Return FillPageByCompanyTypeID(dataSet, companyTypeID, 0, -1)
    End Function

    Public Function FillPageByCompanyTypeID(ByVal dataSet As CompanyDataSet, ByVal companyTypeID As Short, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyTypeID"" = @p0)", startRow, maxRows, companyTypeID)
    End Function

    Public Function FillByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer) As Integer
        Return FillPageByStateID(dataSet, stateID, 0, -1)
    End Function

    Public Function FillPageByStateID(ByVal dataSet As CompanyDataSet, ByVal stateID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        ' Each method applies one condition only, so a single call can't narrow by state and group
        ' together.
        Return FillRows(dataSet, "(@p0 = 0 OR ""StateID"" = @p0)", startRow, maxRows, stateID)
    End Function

    Public Function FillBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer) As Integer
        Return FillPageBySuburbID(dataSet, suburbID, 0, -1)
    End Function

    Public Function FillPageBySuburbID(ByVal dataSet As CompanyDataSet, ByVal suburbID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""SuburbID"" = @p0)", startRow, maxRows, suburbID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyDataAdapter() As ICompanyDataAdapter
        Return Provider.GetCompanyDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    ''' <summary>
    ''' A new adapter needs a member here as well, because SimpleDataAdapterFactory implements every
    ''' member of this interface.
    ''' </summary>
    Function GetCompanyDataAdapter() As ICompanyDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyDataAdapter() As ICompanyDataAdapter Implements IDataAdapterFactory.GetCompanyDataAdapter
        Return New CompanyDataAdapter(ConnectionString)
    End Function
End Class
