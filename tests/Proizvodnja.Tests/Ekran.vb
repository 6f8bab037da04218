Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the program's forms in this process: pumps messages while waiting, and from a timer that
''' ticks inside modal loops answers the dialogs and message boxes that the program opens.
''' </summary>
Friend Module Ekran

    ''' <summary>The texts of the message boxes closed so far.</summary>
    Friend Poruke As New List(Of String)
    ''' <summary>The button that answers a message box (its first button where it has no such one).</summary>
    Friend Odgovor As DialogResult = DialogResult.Yes
    Private ReadOnly Akcije As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Obradjeni As New HashSet(Of Form)
    Private ReadOnly Aktivirani As New HashSet(Of Form)
    Private WithEvents Sat As System.Windows.Forms.Timer
    Private ReadOnly Ucitana As FieldInfo = GetType(Form).GetField("is_loaded", BindingFlags.Instance Or BindingFlags.NonPublic)

    ''' <summary>Runs akcija once on each form of type T that opens from now on.</summary>
    Friend Sub KadSeOtvori(Of T As Form)(akcija As Action(Of T))
        Akcije(GetType(T)) = Sub(f) akcija(CType(f, T))
    End Sub

    Friend Sub Ponisti()
        Akcije.Clear()
        Poruke.Clear()
        Odgovor = DialogResult.Yes
        If Sat Is Nothing Then Sat = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
    End Sub

    Private Sub Sat_Tick(sender As Object, e As EventArgs) Handles Sat.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Obradjeni.Contains(f) OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Obradjeni.Add(f)
                Dim polje = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Poruke.Add(If(polje Is Nothing, f.Text, CStr(polje.GetValue(f))))
                Dim gumbi = f.Controls.OfType(Of Button)().ToList()
                Dim gumb = If(gumbi.FirstOrDefault(Function(b) b.DialogResult = Odgovor), gumbi.FirstOrDefault())
                f.BeginInvoke(Sub() If gumb IsNot Nothing Then gumb.PerformClick() Else f.Close())
            ElseIf Akcije.ContainsKey(f.GetType()) Then
                ' Mono shows a form before its Load ends; a Load that pumps messages (a status window) must end first.
                If Not CBool(Ucitana.GetValue(f)) Then Continue For
                Obradjeni.Add(f)
                Dim akcija = Akcije(f.GetType())
                f.BeginInvoke(Sub() akcija(f))
            ElseIf Aktivirani.Add(f) Then
                ' Xvfb has no window manager to activate a new window, as a user's click does.
                Dim aktiviraj = GetType(Form).GetMethod("OnActivated", BindingFlags.Instance Or BindingFlags.NonPublic)
                f.BeginInvoke(Sub() aktiviraj.Invoke(f, {EventArgs.Empty}))
            End If
        Next
    End Sub

    ''' <summary>Types tekst into c key by key, as the keyboard does: KeyPress first, then the text.</summary>
    Friend Sub Tipkaj(c As Control, tekst As String)
        Dim kp = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each z In tekst
            Dim e As New KeyPressEventArgs(z)
            kp.Invoke(c, {e})
            If Not e.Handled Then c.Text &= e.KeyChar
        Next
    End Sub

    ''' <summary>Presses the keys of tekst in form f as the keyboard does: each goes to the control that has the focus
    ''' (none: the key is lost), as a key-down message and then its character, each through the control's
    ''' PreProcessMessage (dialog keys such as Esc) before its window.</summary>
    Friend Sub Pritisni(f As Form, tekst As String)
        Dim wp = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each z In tekst
            Dim c As Control = f
            Do Until c Is Nothing OrElse c.Focused
                c = c.Controls.Cast(Of Control).FirstOrDefault(Function(d) d.ContainsFocus)
            Loop
            If c Is Nothing Then Continue For
            For Each m In {Message.Create(c.Handle, &H100, New IntPtr(AscW(Char.ToUpper(z))), IntPtr.Zero), Message.Create(c.Handle, &H102, New IntPtr(AscW(z)), IntPtr.Zero)}
                If c.IsDisposed OrElse c.PreProcessMessage(m) Then Exit For
                wp.Invoke(c, {m})
            Next
        Next
    End Sub

    ''' <summary>The rows the report viewer of f (the Crystal Reports stand-in) shows.</summary>
    Friend Function Prikazano(f As frmReport) As DataView
        Return f.CrystalReportViewer1.Controls.OfType(Of DataGridView)().First().DataSource
    End Function

    ''' <summary>Pumps messages until uvjet holds, at most sekundi seconds.</summary>
    Friend Function Cekaj(uvjet As Func(Of Boolean), Optional sekundi As Integer = 30) As Boolean
        Dim kraj = Now.AddSeconds(sekundi)
        Do Until uvjet()
            If Now > kraj Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

End Module
