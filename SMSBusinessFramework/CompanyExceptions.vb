''' <summary>
''' Lists per-company product price exceptions (price, start and end dates, and flags) in a DataSet
''' table named ProductException, read from CompanyExceptions. Fill and FillPage both pass a company
''' ID and a product ID to one filter. Because either ID can lift its condition, a caller can ask
''' for one company's exceptions, one product's, a single pair, or all of them. The factory members
''' make the adapter available as ICompanyExceptionsDataAdapter.
''' </summary>
Public Class CompanyExceptionsDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyExceptionsDataSet"
        AddTable(Me, "ProductException", "CompanyID, ProductID", "CompanyID Int32, ProductID Int32, ProductPLUCode String, ProductDescription String, " &
            "ExceptionPrice Decimal, ExceptionStartDate DateTime, ExceptionEndDate DateTime, ExceptionDateRequired Boolean, ExceptionActive Boolean")
    End Sub

    Public ReadOnly Property ProductException() As DataTable
        Get
            Return Tables("ProductException")
        End Get
    End Property
End Class

Public Interface ICompanyExceptionsDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As CompanyExceptionsDataSet, ByVal lngCompanyID As Integer, ByVal lngProductID As Integer) As Integer
    Function FillPage(ByVal dataSet As CompanyExceptionsDataSet, ByVal lngCompanyID As Integer, ByVal lngProductID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' The price exceptions of a company and of a product (0: any).
''' </summary>
Public Class CompanyExceptionsDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyExceptionsDataAdapter

    ''' <summary>
    ''' For lngCompanyID 4 and lngProductID 0, only the first test restricts rows, giving every
    ''' exception of company 4. With both at 0, every row passes.
    ''' </summary>
    Private Const Filter As String = "(@p0 = 0 OR ""CompanyID"" = @p0) AND (@p1 = 0 OR ""ProductID"" = @p1)"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductException", "CompanyExceptions", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As CompanyExceptionsDataSet, ByVal lngCompanyID As Integer, ByVal lngProductID As Integer) As Integer Implements ICompanyExceptionsDataAdapter.Fill
        ' lngCompanyID goes to @p0 and lngProductID to @p1, so the order here must match Filter.
        Return FillRows(dataSet, Filter, 0, -1, lngCompanyID, lngProductID)
    End Function

    Public Function FillPage(ByVal dataSet As CompanyExceptionsDataSet, ByVal lngCompanyID As Integer, ByVal lngProductID As Integer, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyExceptionsDataAdapter.FillPage
        ' Same filter and values as Fill, over the caller's row range.
        Return FillRows(dataSet, Filter, startRow, maxRows, lngCompanyID, lngProductID)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter
        Return Provider.GetCompanyExceptionsDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyExceptionsDataAdapter() As ICompanyExceptionsDataAdapter Implements IDataAdapterFactory.GetCompanyExceptionsDataAdapter
        Return New CompanyExceptionsDataAdapter(ConnectionString)
    End Function
End Class
