''' <summary>
''' Holds the suburbs, with name, postcode and state as text, keyed on a SuburbID that counts down
''' from -1 for new rows, and loads and saves them through SmsDataAdapter. The factories hand out
''' its adapter, and the simple factory makes a new one for each call.
''' </summary>
Public Class SuburbDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "SuburbDataSet"
        AddTable(Me, "Suburb", "SuburbID", "SuburbID Int32, SuburbName String, SuburbPostcode String, SuburbState String")
    End Sub

    Public ReadOnly Property Suburb() As DataTable
        Get
            Return Tables("Suburb")
        End Get
    End Property
End Class

Public Interface ISuburbDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As SuburbDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class SuburbDataAdapter
    Inherits SmsDataAdapter
    Implements ISuburbDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "Suburb", "Suburb", True)
    End Sub

    Public Function FillPage(ByVal dataSet As SuburbDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements ISuburbDataAdapter.FillPage
        ' FillRows returns how many suburbs it read, so a count below maxRows marks the last page.
        ' Reading a page again merges rows by SuburbID instead of adding copies.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetSuburbDataAdapter() As ISuburbDataAdapter
        Return Provider.GetSuburbDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetSuburbDataAdapter() As ISuburbDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetSuburbDataAdapter() As ISuburbDataAdapter Implements IDataAdapterFactory.GetSuburbDataAdapter
        Return New SuburbDataAdapter(ConnectionString)
    End Function
End Class
