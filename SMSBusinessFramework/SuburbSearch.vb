''' <summary>
''' Finds suburbs whose name starts with a given text, ignoring case, for a search list. The data
''' set has only ID, name and postcode, read from the SuburbSearch source. The adapter is built
''' read-only, so its Update throws. Fill reads every match and FillPage reads one page of matches
''' in SuburbID order, both through the same filter, and the factories hand out the adapter.
''' </summary>
Public Class SuburbSearchDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SuburbSearchDataSet"
        AddTable(Me, "Suburb", "SuburbID", "SuburbID Int32, SuburbName String, SuburbPostcode String")
    End Sub

    Public ReadOnly Property Suburb() As DataTable
        Get
            Return Tables("Suburb")
        End Get
    End Property
End Class

Public Interface ISuburbSearchDataAdapter
    Inherits IDataAdapter
    Overloads Function Fill(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As String) As Integer
    Function FillPage(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Suburbs by the start of their name (empty: any).
''' </summary>
Public Class SuburbSearchDataAdapter
    Inherits SmsDataAdapter
    Implements ISuburbSearchDataAdapter

    Private Const Filter As String = "(@p0 = '' OR starts_with(lower(""SuburbName""), lower(@p0)))"

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Suburb", "SuburbSearch", False)
    End Sub

    Public Overloads Function Fill(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As String) As Integer Implements ISuburbSearchDataAdapter.Fill
        ' A maxRows of -1 leaves OFFSET and LIMIT off, so all matches are read.
        Return FillRows(dataSet, Filter, 0, -1, txtSearchSuburb)
    End Function

    Public Function FillPage(ByVal dataSet As SuburbSearchDataSet, ByVal txtSearchSuburb As String, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISuburbSearchDataAdapter.FillPage
        Return FillRows(dataSet, Filter, startRow, maxRows, txtSearchSuburb)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter
        Return Provider.GetSuburbSearchDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSuburbSearchDataAdapter() As ISuburbSearchDataAdapter Implements IDataAdapterFactory.GetSuburbSearchDataAdapter
        Return New SuburbSearchDataAdapter(ConnectionString)
    End Function
End Class
