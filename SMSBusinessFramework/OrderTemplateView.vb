''' <summary>
''' Lists order templates, all of them or those of one company, without their lines. The single
''' OrderTemplates table has one row per OrderTemplateID and is filled from the OrderTemplateView
''' view through FillRows with a company filter. Active and inactive templates both come back,
''' because the filter doesn't test OrderTemplateActive.
''' </summary>
Public Class OrderTemplateViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrderTemplateViewDataSet"
        AddTable(Me, "OrderTemplates", "OrderTemplateID", "OrderTemplateID Int32, OrderTemplateDescription String, CompanyID Int32, CompanyName String, OrderTemplateActive Boolean")
    End Sub

    Public ReadOnly Property OrderTemplates() As DataTable
        Get
            Return Tables("OrderTemplates")
        End Get
    End Property
End Class

Public Interface IOrderTemplateViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer) As Integer
    ''' <summary>
    ''' Uses the same filter as Fill, but the caller chooses the first row and the number of rows.
    ''' </summary>
    Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The order templates of one company (0: any), active or not.
''' </summary>
Public Class OrderTemplateViewDataAdapter
    Inherits SmsDataAdapter
    Implements IOrderTemplateViewDataAdapter

    Private Const Filter As String = "(@p0 = 0 OR ""CompanyID"" = @p0)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "OrderTemplates", "OrderTemplateView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer) As Integer Implements IOrderTemplateViewDataAdapter.Fill
        ' The company ID is the only parameter and binds to @p0. Rows start at 0, and maxRows -1
        ' sets no limit.
        Return FillRows(dataSet, Filter, 0, -1, lngCompanyID)
    End Function

    Public Function FillPage(ByVal dataSet As OrderTemplateViewDataSet, ByVal lngCompanyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplateViewDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, lngCompanyID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter
        Return Provider.GetOrderTemplateViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrderTemplateViewDataAdapter() As IOrderTemplateViewDataAdapter Implements IDataAdapterFactory.GetOrderTemplateViewDataAdapter
        ' Returns a new adapter for each call, built on the factory's ConnectionString.
        Return New OrderTemplateViewDataAdapter(ConnectionString)
    End Function
End Class
