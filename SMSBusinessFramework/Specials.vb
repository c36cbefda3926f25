''' <summary>
''' Holds specials, the companies each special applies to and the products each special puts on at a
''' price, loaded and saved through SmsDataAdapter. Specials is keyed on an ID that counts down from
''' -1 for new rows. Both link tables are keyed on the special and the company or product, so a pair
''' appears once, and two relations tie them to Specials. The adapter reads a page of specials in ID
''' order, then the links of just those specials, each with its company's or product's name or code
''' joined in. The factories hand out adapters, and the simple factory makes a new one for each
''' call.
''' </summary>
Public Class SpecialsDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SpecialsDataSet"
        Dim specials As DataTable = AddTable(Me, "Specials", "SpecialID", "SpecialID Int32, SpecialDescription String, SpecialStartDate DateTime, SpecialEndDate DateTime, " &
            "SpecialAllLevels Boolean, SpecialActive Boolean")
        Dim companies As DataTable = AddTable(Me, "SpecialsCompany", "SpecialID, CompanyID", "SpecialID Int32, CompanyID Int32, CompanyName String")
        Dim products As DataTable = AddTable(Me, "SpecialsProducts", "SpecialID, ProductID", "SpecialID Int32, ProductID Int32, ProductPLUCode String, " &
            "ProductDescription String, SpecialPrice Decimal")
        ' FillRows finds each link table's rows through these relations. A saved special's new
        ' database ID flows through them into its links before those links are inserted.
        Relations.Add("SpecialsSpecialsCompany", specials.Columns("SpecialID"), companies.Columns("SpecialID"))
        Relations.Add("SpecialsSpecialsProducts", specials.Columns("SpecialID"), products.Columns("SpecialID"))
    End Sub

    Public ReadOnly Property Specials() As DataTable
        Get
            Return Tables("Specials")
        End Get
    End Property

    Public ReadOnly Property SpecialsCompany() As DataTable
        Get
            Return Tables("SpecialsCompany")
        End Get
    End Property

    Public ReadOnly Property SpecialsProducts() As DataTable
        Get
            Return Tables("SpecialsProducts")
        End Get
    End Property
End Class

Public Interface ISpecialsDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As SpecialsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Specials with the companies they apply to and the products with their special prices, each
''' with the company's or product's names.
''' </summary>
Public Class SpecialsDataAdapter
    Inherits SmsDataAdapter
    Implements ISpecialsDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Specials", "Specials", True)
        ' The LEFT JOIN keeps a link whose company is not found, giving it a null name. On saving,
        ' only the columns that the SpecialsCompany table itself has are written.
        AddChild("SpecialsCompany", "(SELECT sc.*, c.""CompanyName"" FROM ""SpecialsCompany"" sc LEFT JOIN ""Company"" c ON c.""CompanyID"" = sc.""CompanyID"")")
        AddChild("SpecialsProducts", "(SELECT sp.*, p.""ProductPLUCode"", p.""ProductDescription"" FROM ""SpecialsProducts"" sp " &
            "LEFT JOIN ""Product"" p ON p.""ProductID"" = sp.""ProductID"")")
    End Sub

    Public Function FillPage(ByVal dataSet As SpecialsDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISpecialsDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSpecialsDataAdapter() As ISpecialsDataAdapter
        Return Provider.GetSpecialsDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSpecialsDataAdapter() As ISpecialsDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSpecialsDataAdapter() As ISpecialsDataAdapter Implements IDataAdapterFactory.GetSpecialsDataAdapter
        Return New SpecialsDataAdapter(ConnectionString)
    End Function
End Class
