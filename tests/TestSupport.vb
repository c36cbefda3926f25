Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Seeds and reads the test database through the SMS connection string of the tests' config file.
''' </summary>
Public Module Db
    Public ReadOnly ConnectionString As String = System.Configuration.ConfigurationManager.ConnectionStrings("SMS").ConnectionString

    ''' <summary>Runs sql with the parameters @p0, @p1, … and returns the first value, if any.</summary>
    Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using connection As New NpgsqlConnection(ConnectionString)
            connection.Open()
            Using command As New NpgsqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Runs an INSERT … RETURNING of a whole-number key and returns the key.</summary>
    Public Function NewId(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Return CInt(Execute(sql, values))
    End Function
End Module

Public Module Ui
    ''' <summary>
    ''' Shows the control docked in a form, so that its InitLayout and Load run as in a program, and
    ''' fails when a message box came up meanwhile.
    ''' </summary>
    Public Function Show(ByVal control As Control, Optional ByVal height As Integer = 400) As Form
        Dim form As New Form With {.Width = 600, .Height = height}
        control.Dock = DockStyle.Fill
        form.Controls.Add(control)
        CloseMessageBoxes.Start()
        Dialogs.Clear()
        form.Show()
        Application.DoEvents()
        If Dialogs.Count > 0 Then Throw New InvalidOperationException("Message box shown: " & String.Join(" | ", Dialogs))
        Return form
    End Function

    ''' <summary>The texts of the message boxes closed by CloseMessageBoxes.</summary>
    Public ReadOnly Dialogs As New List(Of String)

    ''' <summary>
    ''' Closes the modal message boxes that would block a headless run, keeping their text; it ticks
    ''' within the message box's own message loop.
    ''' </summary>
    Private WithEvents CloseMessageBoxes As New Timer With {.Interval = 100}

    Private Sub CloseMessageBoxes_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CloseMessageBoxes.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
            Dim text As Reflection.FieldInfo = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dialogs.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
            box.Close()
        Next
    End Sub

    ''' <summary>The values of one column of the view, in the view's order.</summary>
    Public Function Column(ByVal view As DataView, ByVal name As String) As Object()
        Return view.Cast(Of DataRowView).Select(Function(r) r(name)).ToArray()
    End Function

    ''' <summary>The values of one column of the view, in the view's order, joined by commas.</summary>
    Public Function Shown(ByVal view As DataView, ByVal name As String) As String
        Return String.Join(",", Column(view, name))
    End Function
End Module
