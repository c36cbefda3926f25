''' <summary>
''' Shows one control of the library in a form: SelveDorComponents.Example.exe ControlClassName
''' [Property=value …], for instance GroupUserDataGrid or EmployeeViewUserDataGrid
''' ParameterstrFirstName=An.
''' </summary>
Module Program
    <STAThread>
    Sub Main(ByVal args As String())
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: SelveDorComponents.Example.exe <ControlClassName> [Property=value ...]")
            Environment.Exit(2)
        End If
        ' The library is found through a type it contains, so any control class in that assembly
        ' can be named.
        Dim library As Reflection.Assembly = GetType(SelveDor.Components.GroupDataGrid).Assembly
        ' CreateInstance returns Nothing when no type has that full name, which the check below
        ' reports; the class needs a public parameterless constructor.
        Dim control As Control = CType(library.CreateInstance("SelveDor.Components." & args(0)), Control)
        If control Is Nothing Then
            Console.Error.WriteLine("No control named " & args(0) & " in the library.")
            Environment.Exit(2)
        End If
        For Each setting As String In args.Skip(1)
            ' For "PageSize=30", equals is 8, so the property name is "PageSize" and "30" is
            ' converted to Int32 with the invariant culture.
            Dim equals As Integer = setting.IndexOf("="c)
            Dim target As Reflection.PropertyInfo = control.GetType().GetProperty(setting.Substring(0, equals))
            target.SetValue(control, Convert.ChangeType(setting.Substring(equals + 1), target.PropertyType, Globalization.CultureInfo.InvariantCulture))
        Next
        Dim form As New Form With {.Text = args(0), .Width = 900, .Height = 600}
        control.Dock = DockStyle.Fill
        form.Controls.Add(control)
        ' Run returns only after the form is closed.
        Application.Run(form)
    End Sub
End Module
