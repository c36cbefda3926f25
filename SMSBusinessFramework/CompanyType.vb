''' <summary>
''' Reads the company type list (an Int16 ID, a description and an inactive flag) into a one-table
''' DataSet. CompanyTypeDataAdapter adds only the unfiltered, paged FillPage to what it inherits.
''' Callers reach it through ICompanyTypeDataAdapter from the factory members at the end.
''' </summary>
Public Class CompanyTypeDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CompanyTypeDataSet"
        ' CompanyTypeID is Int16 here and in CompanyDataSet, matching the Short taken by
        ' CompanyDataAdapter's type filter. Keep the three in step.
        AddTable(Me, "CompanyType", "CompanyTypeID", "CompanyTypeID Int16, CompanyTypeDesc String, CompanyTypeInactive Boolean")
    End Sub

    Public ReadOnly Property CompanyType() As DataTable
        Get
            Return Tables("CompanyType")
        End Get
    End Property
End Class

Public Interface ICompanyTypeDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As CompanyTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class CompanyTypeDataAdapter
    Inherits SmsDataAdapter
    Implements ICompanyTypeDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "CompanyType", "CompanyType", True)
    End Sub

    Public Function FillPage(ByVal dataSet As CompanyTypeDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICompanyTypeDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter
        Return Provider.GetCompanyTypeDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCompanyTypeDataAdapter() As ICompanyTypeDataAdapter Implements IDataAdapterFactory.GetCompanyTypeDataAdapter
        Return New CompanyTypeDataAdapter(ConnectionString)
    End Function
End Class
