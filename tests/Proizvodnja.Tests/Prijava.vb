<TestFixture>
Public Class Prijava

    ''' <summary>The login created the company's databases with their tables.</summary>
    <Test>
    Public Sub LoginCreatesTheCompanyDatabases()
        Dim baze = Sesija.Upit("master", "SELECT name FROM master..sysdatabases").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToList()
        Assert.That(baze, [Is].SupersetOf({"AdInitZ", "KnjigZ", "ListeZ1", ZDekl.IMEMDB, ZDekl.IMEUIMDB}))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM Roba").Columns.Contains("Sifra"))
    End Sub

End Class
