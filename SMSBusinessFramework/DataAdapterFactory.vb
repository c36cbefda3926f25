''' <summary>
''' Hands out the data adapters of the provider that the grids share. Each entity's file adds its
''' GetXxxDataAdapter here.
''' </summary>
Partial Public Class DataAdapterFactory
    Public Shared Property Provider As IDataAdapterFactory
End Class

''' <summary>
''' Creates the data adapters; each entity's file adds its GetXxxDataAdapter here.
''' </summary>
Partial Public Interface IDataAdapterFactory
End Interface

''' <summary>
''' Creates the adapters on the connection string named SMS in the host program's config file.
''' </summary>
Partial Public Class SimpleDataAdapterFactory
    Implements IDataAdapterFactory

    Private ReadOnly ConnectionString As String

    Public Sub New()
        Me.New(System.Configuration.ConfigurationManager.ConnectionStrings("SMS")?.ConnectionString)
    End Sub

    Public Sub New(ByVal connectionString As String)
        Me.ConnectionString = connectionString
    End Sub
End Class
