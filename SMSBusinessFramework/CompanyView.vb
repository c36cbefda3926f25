Public Class CompanyViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyViewDataSet"
        ' CompanyTruckRunNo and CompanyDeliveryPriority are Int16, matching the Short arguments of
        ' Fill and FillPage.
        AddTable(Me, "Company", "CompanyID", "CompanyID Int32, CompanyCode String, CompanyName String, CompanyTel String, CompanyTypeDesc String, " &
            "CompanyAddress String, SuburbName String, StateName String, SuburbPostcode String, CompanyWebsite String, CompanyPricingLevel Int32, " &
            "CompanyTruckRunNo Int16, CompanyDeliveryPriority Int16, CompanyTerminalNo Int32, CompanyInactive Boolean")
    End Sub

    Public ReadOnly Property Company() As DataTable
        Get
            Return Tables("Company")
        End Get
    End Property
End Class

Public Interface ICompanyViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean) As Integer
    Function FillPage(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Companies by the start of their name (empty: any), their truck run and delivery priority
''' (0: any), and by their inactive flag, matched exactly.
''' </summary>
Public Class CompanyViewDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyViewDataAdapter

    ''' <summary>
    ''' The name test lower-cases both sides, so it ignores case. For example, 'b', 0, 2, False
    ''' yields active companies whose names start with B and whose delivery priority is 2, on any
    ''' truck run. The inactive flag is compared on every call, so active and inactive companies
    ''' need separate calls.
    ''' </summary>
    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""CompanyName""), lower(@p0))) AND (@p1 = 0 OR ""CompanyTruckRunNo"" = @p1) AND " &
        "(@p2 = 0 OR ""CompanyDeliveryPriority"" = @p2) AND ""CompanyInactive"" = @p3"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Company", "CompanyView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean) As Integer Implements ICompanyViewDataAdapter.Fill
        ' Values go in the order of @p0 to @p3: name, truck run, priority, inactive.
        Return FillRows(dataSet, Filter, 0, -1, strCompanyName, intTruckRunNo, intDeliveryPriority, blnInactive)
    End Function

    Public Function FillPage(ByVal dataSet As CompanyViewDataSet, ByVal strCompanyName As String, ByVal intTruckRunNo As Short, ByVal intDeliveryPriority As Short, ByVal blnInactive As Boolean, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, strCompanyName, intTruckRunNo, intDeliveryPriority, blnInactive)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter
        Return Provider.GetCompanyViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyViewDataAdapter() As ICompanyViewDataAdapter Implements IDataAdapterFactory.GetCompanyViewDataAdapter
        Return New CompanyViewDataAdapter(ConnectionString)
    End Function
End Class
