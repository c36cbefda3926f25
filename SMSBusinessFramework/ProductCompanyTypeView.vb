Public Class ProductCompanyTypeViewDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductCompanyTypeViewDataSet"
        AddTable(Me, "Product", "ProductID", "ProductID Int32, ProductPLUCode String, ProductEANBarcode Int64, ProductDescription String, CyhperType String, " &
            "CompanyTypeDesc String, ProductType String, ProductPackaging String, ProductPrice Decimal, ProductWeightBased Boolean, ProductInactive Boolean")
    End Sub

    Public ReadOnly Property Product() As DataTable
        Get
            Return Tables("Product")
        End Get
    End Property
End Class

Public Interface IProductCompanyTypeViewDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String) As Integer
    Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Products by the start of their company type's name (empty: any).
''' </summary>
Public Class ProductCompanyTypeViewDataAdapter
    Inherits SmsDataAdapter
    Implements IProductCompanyTypeViewDataAdapter

    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""CompanyTypeDesc""), lower(@p0)))"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Product", "ProductCompanyTypeView", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String) As Integer Implements IProductCompanyTypeViewDataAdapter.Fill
        ' Start 0 and max -1 are the values these adapters pass for an unpaged fill, and
        ' strCompanyType is bound as @p0.
        Return FillRows(dataSet, Filter, 0, -1, strCompanyType)
    End Function

    Public Function FillPage(ByVal dataSet As ProductCompanyTypeViewDataSet, ByVal strCompanyType As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductCompanyTypeViewDataAdapter.FillPage
        ' The binding is the same as Fill, with the caller's window in place of 0 and -1.
        Return FillRows(dataSet, Filter, startRow, maxRows, strCompanyType)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter
        ' This resolves through Provider, so the concrete adapter depends on which factory is
        ' installed there.
        Return Provider.GetProductCompanyTypeViewDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductCompanyTypeViewDataAdapter() As IProductCompanyTypeViewDataAdapter Implements IDataAdapterFactory.GetProductCompanyTypeViewDataAdapter
        Return New ProductCompanyTypeViewDataAdapter(ConnectionString)
    End Function
End Class
