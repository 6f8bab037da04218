<TestFixture>
Public Class Prijava

    ''' <summary>The login created the company's databases with their tables.</summary>
    <Test>
    Public Sub LoginCreatesTheCompanyDatabases()
        Dim baze = Sesija.Upit("master", "SELECT name FROM master..sysdatabases").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToList()
        Assert.That(baze, [Is].SupersetOf({"AdInitZ", "KnjigZ", "ListeZ1", ZDekl.IMEMDB, ZDekl.IMEUIMDB}))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM Roba").Columns.Contains("Sifra"))
    End Sub

    ''' <summary>frmLoginN logs in with Windows integrated security (NTLM through the stand-in) and keeps that choice.</summary>
    <Test>
    Public Sub IntegratedLoginOnTheLoginDialog()
        Dim bilo = {ZDekl.Authent, ZDekl.LoginID, ZDekl.Password}
        Ekran.Ponisti()
        Ekran.KadSeOtvori(Of frmLoginN)(Sub(f)
                                            f.txtServer.Text = Sesija.Server
                                            f.rbtWindows.Checked = True
                                            f.btnLogiraj.PerformClick()
                                            f.Close() ' a failed login leaves the dialog open
                                        End Sub)
        Try
            Using f As New frmLoginN
                f.ShowDialog()
            End Using
            Assert.That({ZDekl.PONISTI, ZDekl.Authent}, [Is].EqualTo({False, 1}), String.Join(vbLf, Ekran.Poruke))
        Finally
            ZDekl.Authent = bilo(0) : ZDekl.LoginID = bilo(1) : ZDekl.Password = bilo(2)
        End Try
    End Sub

End Class
