''' <summary>
''' Holds the states table, keyed on a StateID that counts down from -1 for new rows, and loads and
''' saves it through SmsDataAdapter. The factories hand out its adapter, and the simple factory
''' makes a new one for each call.
''' </summary>
Public Class StateDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "StateDataSet"
        AddTable(Me, "State", "StateID", "StateID Int32, StateName String")
    End Sub

    Public ReadOnly Property State() As DataTable
        Get
            Return Tables("State")
        End Get
    End Property
End Class

Public Interface IStateDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As StateDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class StateDataAdapter
    Inherits SmsDataAdapter
    Implements IStateDataAdapter

    Public Sub New(ByVal connectionString As String)
        ' The master table and the source are both "State" and the adapter is writable. Update
        ' therefore writes added, changed and deleted states back to that table in one
        ' transaction.
        MyBase.New(connectionString, "State", "State", True)
    End Sub

    Public Function FillPage(ByVal dataSet As StateDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IStateDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetStateDataAdapter() As IStateDataAdapter
        Return Provider.GetStateDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetStateDataAdapter() As IStateDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetStateDataAdapter() As IStateDataAdapter Implements IDataAdapterFactory.GetStateDataAdapter
        Return New StateDataAdapter(ConnectionString)
    End Function
End Class
