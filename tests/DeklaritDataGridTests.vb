Imports System.Reflection
Imports Deklarit.Components

''' <summary>
''' How InvokeFillByMethod fills a FillBy method's parameters from the grid's properties.
''' </summary>
Public Class DeklaritDataGridTests
    ''' <summary>An adapter whose FillBy methods record the arguments they were called with.</summary>
    Public Class RecordingAdapter
        Inherits SMS.EmployeePositionDataAdapter
        ''' <summary>
        ''' Each FillByCode or FillPageByCode call overwrites this, so every assertion reads only
        ''' the latest call's arguments.
        ''' </summary>
        Public Arguments As Object()
        Public Sub New()
            MyBase.New("")
        End Sub
        Public Sub FillByCode(ByVal ds As DataSet, ByVal code As String, ByVal level As Integer)
            Arguments = {ds, code, level}
        End Sub
        Public Sub FillPageByCode(ByVal ds As DataSet, ByVal code As String, ByVal level As Integer, ByVal startRow As Integer, ByVal maxRows As Integer)
            Arguments = {ds, code, level, startRow, maxRows}
        End Sub
        ''' <summary>
        ''' CodeGrid has no FillByMissingother property, so filling this parameter is expected to
        ''' fail with that name in the message.
        ''' </summary>
        Public Sub FillByMissing(ByVal ds As DataSet, ByVal other As Integer)
        End Sub
        Public Sub FillByFailing(ByVal ds As DataSet)
            Throw New Deklarit.Exception("failed")
        End Sub
    End Class

    ''' <summary>A grid with the properties that FillByCode's parameters are read from.</summary>
    Public Class CodeGrid
        Inherits DeklaritDataGrid
        Public Property FillByCodecode As String = "AB"
        ''' <summary>
        ''' This is Decimal while FillByCode's level is Integer, so the call going through shows
        ''' that the value is converted to the parameter's type.
        ''' </summary>
        Public Property FillByCodelevel As Decimal = 3
        Public Sub Invoke(ByVal name As String, ByVal adapter As IDataAdapter, ByVal ds As DataSet, ByVal paged As Boolean)
            ' Substring(6) drops the letters of FillBy, so FillByCode becomes FillPageByCode. A
            ' name the adapter lacks, such as FillByName, leaves method as Nothing.
            Dim method As MethodInfo = adapter.GetType.GetMethod(If(paged, "FillPageBy" & name.Substring(6), name))
            If paged Then
                ' 20 and 10 are expected after the filter arguments, as startRow and maxRows.
                InvokeFillByMethod(name, adapter, ds, method, 20, 10)
            Else
                InvokeFillByMethod(name, adapter, ds, method)
            End If
        End Sub
    End Class

    <Fact>
    Public Sub ParametersComeFromTheGridPropertiesWithPagingLast()
        Dim adapter As New RecordingAdapter
        Dim ds As New DataSet
        Dim grid As New CodeGrid
        grid.Invoke("FillByCode", adapter, ds, False)
        Assert.Equal(New Object() {ds, "AB", 3}, adapter.Arguments)
        grid.Invoke("FillByCode", adapter, ds, True)
        Assert.Equal(New Object() {ds, "AB", 3, 20, 10}, adapter.Arguments)
    End Sub

    <Fact>
    Public Sub MissingMethodsPropertiesAndAdapterErrorsRaiseDeklaritExceptions()
        Dim adapter As New RecordingAdapter
        Dim grid As New CodeGrid
        Assert.Contains("FillByName", Assert.Throws(Of Deklarit.Exception)(Sub() grid.Invoke("FillByName", adapter, New DataSet, False)).Message)
        Assert.Contains("FillByMissingother", Assert.Throws(Of Deklarit.Exception)(Sub() grid.Invoke("FillByMissing", adapter, New DataSet, False)).Message)
        ' The adapter's own Deklarit.Exception is expected to arrive with its message unchanged.
        Assert.Equal("failed", Assert.Throws(Of Deklarit.Exception)(Sub() grid.Invoke("FillByFailing", adapter, New DataSet, False)).Message)
    End Sub
End Class
