Imports System.Reflection

''' <summary>Every form of the program opens through its own constructor and Show.</summary>
<TestFixture>
Public Class Forme

    ''' <summary>
    ''' Forms that cannot open on this machine, for reasons outside the program: frmPomocN reads its
    ''' table from the SQL Server at "(local)", port 1433 of this machine, not the tests' stand-in;
    ''' frmUpisiSifruZaPDVN3 reads Environment.SystemDirectory, which is empty off Windows.
    ''' </summary>
    Private Shared ReadOnly NeOtvarajuSeOvdje As String() = {"frmPomocN", "frmUpisiSifruZaPDVN3"}

    <Test>
    Public Sub EveryFormOpens()
        Ekran.Ponisti()
        Dim greske As New List(Of String)
        Dim ime = ""
        ' An exception in a form's event handler reaches the message loop's handler, not Show's caller.
        Dim prijavi As Threading.ThreadExceptionEventHandler = Sub(s, e) greske.Add(ime & ": " & e.Exception.GetType().Name & ": " & e.Exception.Message.Split(Chr(10))(0))
        AddHandler Application.ThreadException, prijavi
        ' The forms change the session's globals as they open; each form starts from the logged-in ones.
        Dim globalne = {GetType(ZDekl), GetType(Dekl), GetType(DeklVer)}.SelectMany(Function(m) m.GetFields(BindingFlags.Static Or BindingFlags.Public)).Where(Function(p) Not p.IsInitOnly AndAlso Not p.IsLiteral).ToList()
        Dim prijavljen = globalne.Select(Function(p) p.GetValue(Nothing)).ToList()
        For Each t In GetType(frmGlavna).Assembly.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x) AndAlso Not x.IsAbstract AndAlso x.GetConstructor(Type.EmptyTypes) IsNot Nothing AndAlso Not NeOtvarajuSeOvdje.Contains(x.Name)).OrderBy(Function(x) x.Name)
            ime = t.Name
            Try
                Using f = CType(Activator.CreateInstance(t), Form)
                    f.Show()
                    Application.DoEvents()
                    f.Hide()
                End Using
            Catch ex As Exception
                Dim e = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                greske.Add(t.Name & ": " & e.GetType().Name & ": " & e.Message.Split(Chr(10))(0))
            End Try
            For i = 0 To globalne.Count - 1
                globalne(i).SetValue(Nothing, prijavljen(i))
            Next
        Next
        RemoveHandler Application.ThreadException, prijavi
        Assert.That(greske, [Is].Empty, String.Join(Environment.NewLine, greske))
    End Sub

End Class
