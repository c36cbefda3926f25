Imports System.Data.Common
Imports Npgsql

''' <summary>
''' What every SMS adapter does the same way: it reads one table of a data set, and the child
''' tables related to it, from a PostgreSQL table, view or subquery, pages over the master rows in
''' key order, and, for a base table, writes the data set's changes back.
''' </summary>
Public MustInherit Class SmsDataAdapter
    Implements IDataAdapter

    Private ReadOnly connectionString As String
    Private ReadOnly writable As Boolean
    ''' <summary>The data set's tables that this adapter fills, the master first.</summary>
    Private ReadOnly tableNames As New List(Of String)
    ''' <summary>Where each table is read from: a table or view name, or a subquery in parentheses.</summary>
    Private ReadOnly sources As New List(Of String)
    Private ReadOnly mappings As New DataTableMappingCollection

    ''' <param name="writable">False for a view: Update then refuses.</param>
    Protected Sub New(ByVal connectionString As String, ByVal tableName As String, ByVal source As String, ByVal writable As Boolean)
        Me.connectionString = connectionString
        Me.writable = writable
        AddChild(tableName, source)
    End Sub

    ''' <summary>
    ''' Adds a child table; its rows are read for the master rows loaded, through the data set's
    ''' relation from the master table.
    ''' </summary>
    Protected Sub AddChild(ByVal tableName As String, ByVal source As String)
        tableNames.Add(tableName)
        sources.Add(source)
    End Sub

    Public Property MissingMappingAction As MissingMappingAction = MissingMappingAction.Passthrough Implements IDataAdapter.MissingMappingAction
    Public Property MissingSchemaAction As MissingSchemaAction = MissingSchemaAction.Add Implements IDataAdapter.MissingSchemaAction

    Public ReadOnly Property TableMappings As ITableMappingCollection Implements IDataAdapter.TableMappings
        Get
            Return mappings
        End Get
    End Property

    Public Function FillSchema(ByVal dataSet As DataSet, ByVal schemaType As SchemaType) As DataTable() Implements IDataAdapter.FillSchema
        Return tableNames.ConvertAll(Function(name) dataSet.Tables(name)).ToArray()
    End Function

    Public Function GetFillParameters() As IDataParameter() Implements IDataAdapter.GetFillParameters
        Return New IDataParameter() {}
    End Function

    ''' <summary>Appends every row, unfiltered.</summary>
    Public Function Fill(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Fill
        Return FillRows(dataSet, Nothing, 0, -1)
    End Function

    ''' <summary>
    ''' Appends the master rows that match where (values are its parameters @p0, @p1, …), in key
    ''' order, from startRow on and at most maxRows of them (all when maxRows is negative), then the
    ''' child rows of those masters. Returns the number of master rows read.
    ''' </summary>
    Protected Function FillRows(ByVal dataSet As DataSet, ByVal where As String, ByVal startRow As Integer, ByVal maxRows As Integer, ByVal ParamArray values() As Object) As Integer
        Try
            Using connection As NpgsqlConnection = Open()
                Dim master As DataTable = dataSet.Tables(tableNames(0))
                Dim sql As String = SelectFrom(master, sources(0))
                If Not String.IsNullOrEmpty(where) Then sql &= " WHERE " & where
                sql &= " ORDER BY " & ColumnList(master.PrimaryKey)
                If maxRows >= 0 Then sql &= " OFFSET @startRow LIMIT @maxRows"
                Dim command As NpgsqlCommand = NewCommand(connection, sql, values)
                command.Parameters.AddWithValue("startRow", startRow)
                command.Parameters.AddWithValue("maxRows", maxRows)
                Dim loaded As List(Of DataRow) = Load(master, command)
                For i As Integer = 1 To tableNames.Count - 1
                    Dim child As DataTable = dataSet.Tables(tableNames(i))
                    Dim relation As DataRelation = FindRelation(master, child)
                    Dim keys As Array = Array.CreateInstance(relation.ParentColumns(0).DataType, loaded.Count)
                    For k As Integer = 0 To loaded.Count - 1
                        keys.SetValue(loaded(k)(relation.ParentColumns(0)), k)
                    Next
                    command = NewCommand(connection, SelectFrom(child, sources(i)) & " WHERE " & Quote(relation.ChildColumns(0).ColumnName) & " = ANY(@keys) ORDER BY " & ColumnList(child.PrimaryKey))
                    command.Parameters.AddWithValue("keys", keys)
                    Load(child, command)
                Next
                Return loaded.Count
            End Using
        Catch ex As DbException
            Throw DataError(ex)
        Catch ex As DataException
            Throw DataError(ex)
        End Try
    End Function

    ''' <summary>Runs a statement that changes data, with the parameters @p0, @p1, ….</summary>
    Protected Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Try
            Using connection As NpgsqlConnection = Open()
                Return NewCommand(connection, sql, values).ExecuteNonQuery()
            End Using
        Catch ex As DbException
            Throw DataError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes the added, changed and deleted rows of the adapter's tables into the tables of the same
    ''' names, in one transaction, with only the columns those tables have.
    ''' </summary>
    Public Overridable Function Update(ByVal dataSet As DataSet) As Integer Implements IDataAdapter.Update
        If Not writable Then Throw New Global.Deklarit.Exception(tableNames(0) & " is a view; its rows cannot be saved.")
        Dim tables As List(Of DataTable) = tableNames.ConvertAll(Function(name) dataSet.Tables(name))
        Dim count As Integer = 0
        Try
            Using connection As NpgsqlConnection = Open()
                Using transaction As NpgsqlTransaction = connection.BeginTransaction()
                    For i As Integer = tables.Count - 1 To 0 Step -1
                        For Each row As DataRow In tables(i).Select("", "", DataViewRowState.Deleted)
                            count += Delete(connection, row)
                        Next
                    Next
                    For Each table As DataTable In tables
                        Dim own As List(Of DataColumn) = OwnColumns(connection, table)
                        For Each row As DataRow In table.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                            If row.RowState = DataRowState.Added Then
                                count += Insert(connection, row, own)
                            Else
                                count += Change(connection, row, own)
                            End If
                        Next
                    Next
                    transaction.Commit()
                End Using
            End Using
        Catch ex As DbException
            Throw DataError(ex)
        Catch ex As DataException
            Throw DataError(ex)
        End Try
        tables.ForEach(Sub(table) table.AcceptChanges())
        Return count
    End Function

    Private Function Open() As NpgsqlConnection
        If String.IsNullOrEmpty(connectionString) Then Throw New Global.Deklarit.Exception("There is no connection string named SMS in the program's config file.")
        Dim connection As New NpgsqlConnection(connectionString)
        connection.Open()
        Return connection
    End Function

    Private Shared Function DataError(ByVal ex As System.Exception) As Global.Deklarit.Exception
        Dim message As String = ex.Message
        If ex.InnerException IsNot Nothing Then message &= " (" & ex.InnerException.Message & ")"
        Return New Global.Deklarit.Exception("Data error: " & message, ex)
    End Function

    Private Shared Function NewCommand(ByVal connection As NpgsqlConnection, ByVal sql As String, ByVal ParamArray values() As Object) As NpgsqlCommand
        Dim command As New NpgsqlCommand(sql, connection)
        For i As Integer = 0 To values.Length - 1
            ' An unset text filter is sent as "" so that "@p = ''" finds it.
            command.Parameters.AddWithValue("p" & i, If(values(i), ""))
        Next
        Return command
    End Function

    Private Shared Function Quote(ByVal name As String) As String
        Return """" & name & """"
    End Function

    Private Shared Function ColumnList(ByVal columns As IEnumerable(Of DataColumn)) As String
        Return String.Join(", ", columns.Select(Function(c) Quote(c.ColumnName)))
    End Function

    Private Shared Function SelectFrom(ByVal table As DataTable, ByVal source As String) As String
        If Not source.StartsWith("(") Then source = Quote(source)
        Return "SELECT " & ColumnList(table.Columns.Cast(Of DataColumn)) & " FROM " & source & " AS src"
    End Function

    Private Shared Function FindRelation(ByVal master As DataTable, ByVal child As DataTable) As DataRelation
        Return master.ChildRelations.Cast(Of DataRelation).First(Function(r) r.ChildTable Is child)
    End Function

    ''' <summary>Merges the rows read into the table by primary key and returns them.</summary>
    Private Shared Function Load(ByVal table As DataTable, ByVal command As NpgsqlCommand) As List(Of DataRow)
        Dim rows As New List(Of DataRow)
        Using reader As NpgsqlDataReader = command.ExecuteReader()
            Dim values(reader.FieldCount - 1) As Object
            table.BeginLoadData()
            While reader.Read()
                reader.GetValues(values)
                rows.Add(table.LoadDataRow(values, LoadOption.OverwriteChanges))
            End While
            table.EndLoadData()
        End Using
        Return rows
    End Function

    ''' <summary>The table's columns that its database table has; joined lookup columns are left out.</summary>
    Private Shared Function OwnColumns(ByVal connection As NpgsqlConnection, ByVal table As DataTable) As List(Of DataColumn)
        Dim own As New List(Of DataColumn)
        Using reader As NpgsqlDataReader = NewCommand(connection, "SELECT * FROM " & Quote(table.TableName) & " WHERE false").ExecuteReader()
            For i As Integer = 0 To reader.FieldCount - 1
                If table.Columns.Contains(reader.GetName(i)) Then own.Add(table.Columns(reader.GetName(i)))
            Next
        End Using
        Return own
    End Function

    ''' <summary>A WHERE clause on the row's original key values, as parameters @k0, @k1, ….</summary>
    Private Shared Function KeyWhere(ByVal command As NpgsqlCommand, ByVal row As DataRow) As String
        Dim key As DataColumn() = row.Table.PrimaryKey
        Dim parts(key.Length - 1) As String
        For i As Integer = 0 To key.Length - 1
            parts(i) = Quote(key(i).ColumnName) & " = @k" & i
            command.Parameters.AddWithValue("k" & i, row(key(i), DataRowVersion.Original))
        Next
        Return " WHERE " & String.Join(" AND ", parts)
    End Function

    Private Shared Function Delete(ByVal connection As NpgsqlConnection, ByVal row As DataRow) As Integer
        Dim command As NpgsqlCommand = NewCommand(connection, "")
        command.CommandText = "DELETE FROM " & Quote(row.Table.TableName) & KeyWhere(command, row)
        Return command.ExecuteNonQuery()
    End Function

    Private Shared Function Change(ByVal connection As NpgsqlConnection, ByVal row As DataRow, ByVal own As List(Of DataColumn)) As Integer
        Dim command As NpgsqlCommand = NewCommand(connection, "")
        Dim sets As New List(Of String)
        For Each column As DataColumn In own
            sets.Add(Quote(column.ColumnName) & " = @p" & sets.Count)
            command.Parameters.AddWithValue("p" & (sets.Count - 1), row(column))
        Next
        command.CommandText = "UPDATE " & Quote(row.Table.TableName) & " SET " & String.Join(", ", sets) & KeyWhere(command, row)
        Return command.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Inserts the row; a key still counting down from -1 is given by the database, and read back
    ''' into the row (and through the relations into its child rows).
    ''' </summary>
    Private Shared Function Insert(ByVal connection As NpgsqlConnection, ByVal row As DataRow, ByVal own As List(Of DataColumn)) As Integer
        Dim command As NpgsqlCommand = NewCommand(connection, "")
        Dim columns As List(Of DataColumn) = own.FindAll(Function(c) Not (c.AutoIncrement AndAlso CInt(row(c)) < 0))
        For i As Integer = 0 To columns.Count - 1
            command.Parameters.AddWithValue("p" & i, row(columns(i)))
        Next
        command.CommandText = "INSERT INTO " & Quote(row.Table.TableName) & " (" & ColumnList(columns) & ") VALUES (" &
            String.Join(", ", columns.Select(Function(c, i) "@p" & i)) & ") RETURNING " & ColumnList(row.Table.PrimaryKey)
        Using reader As NpgsqlDataReader = command.ExecuteReader()
            reader.Read()
            For i As Integer = 0 To reader.FieldCount - 1
                row(reader.GetName(i)) = reader.GetValue(i)
            Next
        End Using
        Return 1
    End Function
End Class

''' <summary>
''' Builds the typed tables of the SMS data sets.
''' </summary>
Friend Module DataSetTables
    ''' <summary>
    ''' Adds a table with the columns of spec, written "Name Type, Name Type, …" with the System
    ''' type names (Int32, String, Boolean, DateTime, Decimal, …), keyed on the comma-separated key
    ''' columns.
    ''' </summary>
    Function AddTable(ByVal dataSet As DataSet, ByVal tableName As String, ByVal key As String, ByVal spec As String) As DataTable
        Dim table As DataTable = dataSet.Tables.Add(tableName)
        For Each column As String In spec.Split(","c)
            Dim parts As String() = column.Trim().Split(" "c)
            Dim added As DataColumn = table.Columns.Add(parts(0), Type.GetType("System." & parts(1), True))
            ' New rows start unticked, as the database's boolean columns do.
            If added.DataType Is GetType(Boolean) Then added.DefaultValue = False
        Next
        table.PrimaryKey = key.Split(","c).Select(Function(name) table.Columns(name.Trim())).ToArray()
        ' A single whole-number key of a new row counts down from -1 until the database gives it
        ' its own on saving.
        If table.PrimaryKey.Length = 1 AndAlso {GetType(Int16), GetType(Int32)}.Contains(table.PrimaryKey(0).DataType) Then
            table.PrimaryKey(0).AutoIncrement = True
            table.PrimaryKey(0).AutoIncrementSeed = -1
            table.PrimaryKey(0).AutoIncrementStep = -1
        End If
        Return table
    End Function
End Module
