Imports System.Threading

<TestFixture>
Public Class Start

    ''' <summary>Top-level X windows' names, from xwininfo.</summary>
    Friend Shared Function Prozori() As String
        ' Runs xwininfo over the whole window tree, whose output gives each window's name in
        ' double quotes.
        Dim p = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reading all output before WaitForExit keeps a full pipe from stalling xwininfo.
        Dim s = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return s
    End Function

    <Test>
    Public Sub ProgramOpensMainWindowWithLoginDialog()
        Dim exe = GetType(Proizvodnja.frmGlavna).Assembly.Location
        ' The assembly path is quoted so a path with spaces reaches mono as one argument.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        Dim p = Process.Start(psi)
        Try
            Dim imena = ""
            ' Polls once a second for up to 60 seconds, failing at once if the program has exited.
            For i = 1 To 60
                Thread.Sleep(1000)
                Assert.That(p.HasExited, [Is].False, "the program ended")
                imena = Prozori()
                If imena.Contains("""Proizvodnja") AndAlso imena.Contains("""Početak""") Then Exit For
            Next
            StringAssert.Contains("""Proizvodnja""", imena)
            StringAssert.Contains("""Početak""", imena)
        Finally
            ' Kills the program so no window outlives the test.
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    ''' <summary>Izlaz of the main menu closes the main window, which ends the program.</summary>
    <Test>
    Public Sub IzlazClosesTheMainWindow()
        Dim glavna As New Proizvodnja.frmGlavna
        glavna.Show()
        glavna.mnuIzlaz.PerformClick()
        ' Closing a shown form disposes it, so IsDisposed shows the window was closed.
        Assert.That(glavna.IsDisposed)
    End Sub

End Class
