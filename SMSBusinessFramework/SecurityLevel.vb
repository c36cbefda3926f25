''' <summary>
''' Holds security levels and, for each level, its per-form rows, and loads and saves them through
''' SmsDataAdapter. The constructor builds two tables: the SecurityLevel table is keyed on an ID
''' that counts down from -1 for new rows, and a details table is keyed on level and form and joined
''' to it by a relation. The adapter reads a page of levels in ID order, then the details of just
''' those levels. Update deletes details before levels and inserts levels before details. The
''' factories hand out adapters, and the simple factory makes a new adapter on its connection string
''' for each call.
''' </summary>
Public Class SecurityLevelDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SecurityLevelDataSet"
        Dim level As DataTable = AddTable(Me, "SecurityLevel", "SecurityLevelID", "SecurityLevelID Int32, SecurityLevelDescription String, SecurityLevelActive Boolean")
        Dim details As DataTable = AddTable(Me, "SecurityLevelDetails", "SecurityLevelID, SecurityLevelForm", "SecurityLevelID Int32, SecurityLevelForm String, SecurityLevelFieldsEnabled String")
        ' FillRows finds the details through this relation. Its constraint also carries a saved
        ' level's new database ID from -1 into that level's details before they are inserted.
        Relations.Add("SecurityLevelDetails", level.Columns("SecurityLevelID"), details.Columns("SecurityLevelID"))
    End Sub

    Public ReadOnly Property SecurityLevel() As DataTable
        Get
            Return Tables("SecurityLevel")
        End Get
    End Property
End Class

Public Interface ISecurityLevelDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As SecurityLevelDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

''' <summary>
''' Security levels with the per-form settings of each level loaded.
''' </summary>
Public Class SecurityLevelDataAdapter
    Inherits SmsDataAdapter
    Implements ISecurityLevelDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "SecurityLevel", "SecurityLevel", True)
        AddChild("SecurityLevelDetails", "SecurityLevelDetails")
    End Sub

    Public Function FillPage(ByVal dataSet As SecurityLevelDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISecurityLevelDataAdapter.FillPage
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter
        Return Provider.GetSecurityLevelDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSecurityLevelDataAdapter() As ISecurityLevelDataAdapter Implements IDataAdapterFactory.GetSecurityLevelDataAdapter
        Return New SecurityLevelDataAdapter(ConnectionString)
    End Function
End Class
