''' <summary>
''' Reads groups, each with an ID, a name and an active flag, into a one-table dataset, one page at
''' a time and without a filter. The adapter is handed out through the same factory pattern that
''' every entity here follows.
''' </summary>
Public Class GroupDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "GroupDataSet"
        AddTable(Me, "Group", "GroupID", "GroupID Int32, GroupName String, GroupActive Boolean")
    End Sub

    Public ReadOnly Property Group() As DataTable
        Get
            Return Tables("Group")
        End Get
    End Property
End Class

Public Interface IGroupDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As GroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class GroupDataAdapter
    Inherits SmsDataAdapter
    Implements IGroupDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Group", "Group", True)
    End Sub

    Public Function FillPage(ByVal dataSet As GroupDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IGroupDataAdapter.FillPage
        ' GroupActive is only a column and is not tested, so inactive groups come back too, and
        ' callers that want only active groups must check it on the rows.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetGroupDataAdapter() As IGroupDataAdapter
        Return Provider.GetGroupDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetGroupDataAdapter() As IGroupDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetGroupDataAdapter() As IGroupDataAdapter Implements IDataAdapterFactory.GetGroupDataAdapter
        Return New GroupDataAdapter(ConnectionString)
    End Function
End Class
