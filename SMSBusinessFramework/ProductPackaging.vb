''' <summary>
''' Keeps the packaging kinds as ID and name pairs and reads them a page at a time. The dataset
''' defines a two-column table keyed by ProductPackagingID. The adapter fills it through
''' SmsDataAdapter with no filter. The factory members make the adapter available through
''' DataAdapterFactory and its Provider.
''' </summary>
Public Class ProductPackagingDataSet
    Inherits DataSet

    Public Sub New()
        DataSetName = "ProductPackagingDataSet"
        ' The name column shares the table's name, so both the Tables lookup below and the column
        ' are "ProductPackaging", and renaming one does not rename the other.
        AddTable(Me, "ProductPackaging", "ProductPackagingID", "ProductPackagingID Int32, ProductPackaging String")
    End Sub

    Public ReadOnly Property ProductPackaging() As DataTable
        Get
            Return Tables("ProductPackaging")
        End Get
    End Property
End Class

Public Interface IProductPackagingDataAdapter
    Inherits IDataAdapter
    Function FillPage(ByVal dataSet As ProductPackagingDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer
End Interface

Public Class ProductPackagingDataAdapter
    Inherits SmsDataAdapter
    Implements IProductPackagingDataAdapter

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString, "ProductPackaging", "ProductPackaging", True)
    End Sub

    Public Function FillPage(ByVal dataSet As ProductPackagingDataSet, ByVal startRow As Integer, ByVal maxRows As Integer) As Integer Implements IProductPackagingDataAdapter.FillPage
        ' Nothing as the filter leaves paging as the only limit on the rows read.
        Return FillRows(dataSet, Nothing, startRow, maxRows)
    End Function
End Class

Partial Public Class DataAdapterFactory
    Public Shared Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter
        ' This delegates to Provider, so replacing the provider changes which adapter every caller
        ' receives.
        Return Provider.GetProductPackagingDataAdapter()
    End Function
End Class

Partial Public Interface IDataAdapterFactory
    Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter
End Interface

Partial Public Class SimpleDataAdapterFactory
    Public Function GetProductPackagingDataAdapter() As IProductPackagingDataAdapter Implements IDataAdapterFactory.GetProductPackagingDataAdapter
        Return New ProductPackagingDataAdapter(ConnectionString)
    End Function
End Class
