''' <summary>
''' Reads the list of CyhperType strings into a one-table DataSet whose only column, CyhperType, is
''' also the name given as its key argument. CypherDataAdapter adds just the unfiltered FillPage.
''' The factory members at the end hand it out as ICypherDataAdapter.
''' </summary>
Public Class CypherDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "CypherDataSet"
        ' The same spelling, CyhperType, is a column of DailyCallsOrderDetailsViewDataSet too, so
        ' a rename touches both tables.
        AddTable(Me, "Cypher", "CyhperType", "CyhperType String")
    End Sub

    Public ReadOnly Property Cypher() As DataTable
        Get
            Return Tables("Cypher")
        End Get
    End Property
End Class

Public Interface ICypherDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As CypherDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class CypherDataAdapter
    Inherits SmsDataAdapter
    Implements ICypherDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Cypher", "Cypher", True)
    End Sub

    Public Function FillPage(ByVal dataSet As CypherDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ICypherDataAdapter.FillPage
        ' No filter is passed; only startRow and maxRows shape the result.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetCypherDataAdapter() As ICypherDataAdapter
        Return Provider.GetCypherDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetCypherDataAdapter() As ICypherDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetCypherDataAdapter() As ICypherDataAdapter Implements IDataAdapterFactory.GetCypherDataAdapter
        Return New CypherDataAdapter(ConnectionString)
    End Function
End Class
