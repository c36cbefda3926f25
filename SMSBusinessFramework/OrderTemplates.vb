''' <summary>
''' Loads order templates together with their lines, for editing. OrderTemplatesDataSet holds
''' templates and details in two tables joined by a relation on OrderTemplateID. The adapter reads
''' templates from the OrderTemplateView view, registers the details table as a child read from
''' OrderTemplatesDetailsList, and pages or filters templates through FillRows. Among these methods
''' only FillPage is on IOrderTemplatesDataAdapter, so a caller holding the factory's interface must
''' cast to the class to use the company filters.
''' </summary>
Public Class OrderTemplatesDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "OrderTemplatesDataSet"
        Dim templates As DataTable = AddTable(Me, "OrderTemplates", "OrderTemplateID", "OrderTemplateID Int32, OrderTemplateDescription String, CompanyID Int32, " &
            "CompanyName String, OrderTemplateActive Boolean")
        Dim details As DataTable = AddTable(Me, "OrderTemplatesDetails", "OrderTemplateID, ProductID", "OrderTemplateID Int32, ProductID Int32, ProductPLUCode String, " &
            "ProductDescription String, OrderTemplateQty Decimal, OrderTemplatePrice Decimal, OrderTemplateNote String")
        ' Relations.Add with two columns also creates a foreign-key constraint. A detail row whose
        ' OrderTemplateID has no template row in the dataset is therefore rejected, so templates
        ' must be in their table before their lines.
        Relations.Add("OrderTemplatesOrderTemplatesDetails", templates.Columns("OrderTemplateID"), details.Columns("OrderTemplateID"))
    End Sub

    Public ReadOnly Property OrderTemplates() As DataTable
        Get
            Return Tables("OrderTemplates")
        End Get
    End Property

    Public ReadOnly Property OrderTemplatesDetails() As DataTable
        Get
            Return Tables("OrderTemplatesDetails")
        End Get
    End Property
End Class

Public Interface IOrderTemplatesDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As OrderTemplatesDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Order templates with their lines, all of them or those of one company (0: any). The company
''' name is read from the view OrderTemplateView, product code and description from
''' OrderTemplatesDetailsList; Update writes the tables OrderTemplates and OrderTemplatesDetails.
''' </summary>
Public Class OrderTemplatesDataAdapter
    Inherits SmsDataAdapter
    Implements IOrderTemplatesDataAdapter

    Public Sub New(ByVal connectionString As String)
        ' Passes True, as every adapter in these files that adds a child does; the view adapters
        ' pass False.
        MyBase.New(connectionString, "OrderTemplates", "OrderTemplateView", True)
        AddChild("OrderTemplatesDetails", "OrderTemplatesDetailsList")
    End Sub

    Public Function FillPage(ByVal dataSet As OrderTemplatesDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IOrderTemplatesDataAdapter.FillPage
        ' Nothing as the filter reads templates with no condition, paged by startRow and maxRows.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function

    Public Function FillByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Integer) As Integer
        ' Reads every template of the company, or all templates when companyID is 0, by paging
        ' from row 0 with no limit.
        Return FillPageByCompanyID(dataSet, companyID, 0, -1)
    End Function

    Public Function FillPageByCompanyID(ByVal dataSet As OrderTemplatesDataSet, ByVal companyID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
        Return FillRows(dataSet, "(@p0 = 0 OR ""CompanyID"" = @p0)", startRow, maxRows, companyID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter
        Return Provider.GetOrderTemplatesDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetOrderTemplatesDataAdapter() As IOrderTemplatesDataAdapter Implements IDataAdapterFactory.GetOrderTemplatesDataAdapter
        Return New OrderTemplatesDataAdapter(ConnectionString)
    End Function
End Class
