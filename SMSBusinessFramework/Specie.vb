''' <summary>
''' Holds the species table and loads and saves it through SmsDataAdapter. The factories hand out
''' its adapter, and the simple factory makes a new one for each call.
''' </summary>
Public Class SpecieDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SpecieDataSet"
        ' SpecieCode is Int16, which AddTable still makes count down from -1 for new rows. Insert
        ' leaves such a negative code out, so the database gives the code and it is read back into
        ' the row.
        AddTable(Me, "Specie", "SpecieCode", "SpecieCode Int16, SpecieDescription String, SpecieActive Boolean")
    End Sub

    Public ReadOnly Property Specie() As DataTable
        Get
            Return Tables("Specie")
        End Get
    End Property
End Class

Public Interface ISpecieDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As SpecieDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class SpecieDataAdapter
    Inherits SmsDataAdapter
    Implements ISpecieDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Specie", "Specie", True)
    End Sub

    Public Function FillPage(ByVal dataSet As SpecieDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISpecieDataAdapter.FillPage
        ' Rows come in SpecieCode order. With startRow 40 and maxRows 20 the 41st to 60th are
        ' read, and a negative maxRows reads all from startRow on.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSpecieDataAdapter() As ISpecieDataAdapter
        Return Provider.GetSpecieDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSpecieDataAdapter() As ISpecieDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSpecieDataAdapter() As ISpecieDataAdapter Implements IDataAdapterFactory.GetSpecieDataAdapter
        Return New SpecieDataAdapter(ConnectionString)
    End Function
End Class
