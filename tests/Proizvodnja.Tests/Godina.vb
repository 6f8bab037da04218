Imports System.Data.SqlClient
Imports Proizvodnja

''' <summary>
''' Year end and upkeep: closing and deleting a year, archives, stepping the stock back, the working
''' copy, deleting a company, the databases as XML, options, languages, permissions and the user.
''' </summary>
<TestFixture>
Public Class Godina

    Private Kultura As Globalization.CultureInfo, Modul As Object

    <SetUp>
    Public Sub Pocetak()
        ' The program writes dates as short date text into hr-HR data sets, as on the Croatian Windows it is made for.
        Kultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hr-HR")
        Ekran.Ponisti()
        ' The main window sets the module when it is first shown, which the session skips.
        Modul = ZDekl.TMODUL
        ZDekl.TMODUL = 11
    End Sub

    <TearDown>
    Public Sub Kraj()
        Threading.Thread.CurrentThread.CurrentCulture = Kultura
        ZDekl.TMODUL = Modul
    End Sub


    ''' <summary>The first column of the query's rows.</summary>
    Private Shared Function Stupac(baza As String, sql As String) As Object()
        Return Sesija.Upit(baza, sql).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray()
    End Function

    Private Shared Function Vrijednost(baza As String, sql As String) As Object
        Return Stupac(baza, sql).FirstOrDefault()
    End Function

    ''' <summary>Makes the retail year's database (MaloprZ1, unless another test left it) with a table Stari in it, and runs
    ''' koraci with it as the module's database (TMODUL 6), Briši godinu going on with Nastavi and Briši (a failed drop
    ''' leaves the dialog open); the module's database and connection are put back after. Returns its name.</summary>
    Private Shared Function UMaloprodaji(koraci As Action(Of String)) As String
        Dim baza = ZDekl.IMEMDB, veza = ZDekl.TConnStr, malopr = "MaloprZ1_" & ZDekl.GODINA
        If Sesija.Upit("master", "SELECT name FROM sysdatabases WHERE name=@p0", malopr).Rows.Count = 0 Then Sesija.Izvrsi("master", "CREATE DATABASE " & malopr)
        Sesija.Izvrsi(malopr, "CREATE TABLE Stari (Broj int)")
        Ekran.KadSeOtvori(Of frmBrisiGodinu)(Sub(f)
                                                 f.btnNastavi.PerformClick() : f.chkUraIra.Checked = False : f.btnBrisi.PerformClick() : f.Close()
                                             End Sub)
        Try
            ZDekl.TMODUL = 6 : ZDekl.IMEMDB = malopr
            koraci(malopr)
        Finally
            ZDekl.IMEMDB = baza : ZDekl.TConnStr = veza
        End Try
        Return malopr
    End Function

    ''' <summary>The installation folder (Alati, Arhiviranje): two directories above the program's, as the program reaches it.</summary>
    Private Shared Function Instalacija() As String
        Return IO.Directory.GetParent(IO.Directory.GetParent(AppDomain.CurrentDomain.SetupInformation.ApplicationBase).FullName).FullName
    End Function

    ''' <summary>A receipt of kolicina pieces of article sifra at 2.00 (selling price 3.00) into warehouse 1, on its card.</summary>
    Private Shared Sub Primka(sifra As String, idb As Integer, kolicina As Double, datum As Date)
        If Vrijednost(ZDekl.IMELISTMDB, "SELECT COUNT(*) FROM Roba WHERE Sifra='" & sifra & "'") = 0 Then
            Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra, Naziv, Jed_mj, PC, StopaPDV, Mjera) VALUES (@p0, @p0, 'kom', 3, 25, 1)", sifra)
        End If
        Dim prije = Vrijednost(ZDekl.IMEMDB, "SELECT SUM(Ulaz - Izlaz) FROM DokStavke WHERE Tip<>20 AND Sifra='" & sifra & "'")
        Dim stanje = kolicina + If(IsDBNull(prije), 0, prije)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb, Tip, BrSkl, RbTK, Opis, Datum) VALUES (@p0, 1, 1, @p0, 'Primka', @p1)", idb, datum)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO DokStavke (Idb, Ids, Tip, BrSkl, RbTK, Datum, Sifra, Naziv, Jed_mj, StopaPDV, Mjera, Kolicina, NC, PC, NV, PV, Ulaz, Izlaz, Stanje, NSaldo, PSaldo) " &
               "VALUES (@p0, '1', 1, 1, @p0, @p1, @p2, @p2, 'kom', 25, 1, @p3, 2, 3, @p3 * 2, @p3 * 3, @p3, 0, @p4, @p4 * 2, @p4 * 3)", idb, datum, sifra, kolicina, stanje)
    End Sub

    ''' <summary>Closing the year creates next year's databases and carries each card's stock into them as opening stock.</summary>
    <Test>
    Public Sub ClosingTheYearCarriesTheStockIntoTheNextYear()
        Primka("GZ1", 90001, 10, New Date(ZDekl.GODINA, 3, 1))
        Ekran.KadSeOtvori(Of frmZakljucak)(Sub(f) f.btnOK.PerformClick())
        Sesija.Glavna.mnuZakljuci.PerformClick()
        Dim iduca = "MatZ1_" & (ZDekl.GODINA + 1)
        Assert.That(Vrijednost("master", "SELECT COUNT(*) FROM sysdatabases WHERE name IN ('" & iduca & "', 'UraIraZ1_" & (ZDekl.GODINA + 1) & "')"), [Is].EqualTo(2), String.Join(vbLf, Ekran.Poruke))
        Dim poc = Sesija.Upit(iduca, "SELECT Kolicina, NSaldo, PSaldo, Datum FROM DokStavke WHERE Tip=0 AND Sifra='GZ1'").Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray)
        Assert.That(poc, [Is].EqualTo({New Object() {10.0, 20.0, 30.0, New Date(ZDekl.GODINA + 1, 1, 1)}}))
        Assert.That(Vrijednost(ZDekl.IMEMDB, "SELECT Ulaz FROM DokStavke WHERE Tip=20 AND Sifra='GZ1'"), [Is].EqualTo(-10.0))
        Assert.That(Vrijednost(iduca, "SELECT COUNT(*) FROM TrgKnj WHERE Tip=0"), [Is].EqualTo(1))
        ' The closing document and the opening one carry the value of the closing lines.
        Dim ukupno = Vrijednost(ZDekl.IMEMDB, "SELECT SUM(NV) FROM DokStavke WHERE Tip=20")
        Assert.That(ukupno, [Is].GreaterThanOrEqualTo(20.0))
        Assert.That({Vrijednost(iduca, "SELECT UlIznNV FROM TrgKnj WHERE Tip=0"), -Vrijednost(ZDekl.IMEMDB, "SELECT UlIznNV FROM TrgKnj WHERE Tip=20")}, [Is].EqualTo({ukupno, ukupno}).Within(0.001))
    End Sub

    ''' <summary>Closing the year carries the stock and its values into the next year with their decimals (hr-HR writes them with a comma).</summary>
    <Test>
    Public Sub ClosingTheYearKeepsTheDecimalsOfTheStock()
        Primka("GZ4", 90004, 2.5, New Date(ZDekl.GODINA, 3, 4))
        Ekran.KadSeOtvori(Of frmZakljucak)(Sub(f) f.btnOK.PerformClick())
        Sesija.Glavna.mnuZakljuci.PerformClick()
        Dim poc = Sesija.Upit("MatZ1_" & (ZDekl.GODINA + 1), "SELECT Kolicina, NSaldo, PSaldo FROM DokStavke WHERE Tip=0 AND Sifra='GZ4'").Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray)
        Assert.That(poc, [Is].EqualTo({New Object() {2.5, 5.0, 7.5}}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Closing again after a new receipt replaces the opening stock and the closing entry instead of adding to them.</summary>
    <Test>
    Public Sub ClosingAgainReplacesTheOpeningStock()
        Primka("GZ2", 90002, 4, New Date(ZDekl.GODINA, 3, 2))
        Ekran.KadSeOtvori(Of frmZakljucak)(Sub(f) f.btnOK.PerformClick())
        Sesija.Glavna.mnuZakljuci.PerformClick()
        Primka("GZ2", 90003, 5, New Date(ZDekl.GODINA, 3, 3))
        Sesija.Glavna.mnuZakljuci.PerformClick()
        Assert.That(Stupac("MatZ1_" & (ZDekl.GODINA + 1), "SELECT Ulaz FROM DokStavke WHERE Tip=0 AND Sifra='GZ2'"), [Is].EqualTo({9.0}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Stupac(ZDekl.IMEMDB, "SELECT Ulaz FROM DokStavke WHERE Tip=20 AND Sifra='GZ2'"), [Is].EqualTo({-9.0}))
        StringAssert.Contains("Ponovo zaključena godina " & ZDekl.GODINA, Ekran.Poruke.LastOrDefault())
    End Sub

    ''' <summary>Closing again keeps the warehouse's own opening document when another warehouse has one in the next year.</summary>
    <Test>
    Public Sub ClosingAgainKeepsTheWarehousesOwnOpeningDocument()
        Dim iduca = "MatZ1_" & (ZDekl.GODINA + 1)
        Primka("GZH4", 94401, 3, New Date(ZDekl.GODINA, 3, 5))
        Ekran.KadSeOtvori(Of frmZakljucak)(Sub(f) f.btnOK.PerformClick())
        Sesija.Glavna.mnuZakljuci.PerformClick()
        Sesija.Izvrsi(iduca, "INSERT INTO TrgKnj (Idb, Tip, BrSkl, RbTK, Opis) VALUES (4477, 0, 9, -1, 'Početno stanje')")
        Try
            Sesija.Glavna.mnuZakljuci.PerformClick()
        Finally
            Sesija.Izvrsi(iduca, "DELETE FROM TrgKnj WHERE BrSkl=9")
        End Try
        Dim idb = Vrijednost(iduca, "SELECT Idb FROM TrgKnj WHERE Tip=0 AND BrSkl=1")
        Assert.That(idb, [Is].Not.EqualTo(4477), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Stupac(iduca, "SELECT Idb FROM DokStavke WHERE Tip=0 AND Sifra='GZH4'"), [Is].EqualTo({idb}))
    End Sub

    ''' <summary>Deleting a year drops its database and makes it again, empty; for retail through FormirajBazuMalopr. The database so made can be deleted again.</summary>
    <Test>
    Public Sub DeletingTheYearLeavesAnEmptyDatabase()
        Dim malopr = UMaloprodaji(Sub(baza)
                                      Sesija.Glavna.mnuBrisiGod.PerformClick()
                                      Sesija.Izvrsi(baza, "CREATE TABLE Stari (Broj int)")
                                      Sesija.Glavna.mnuBrisiGod.PerformClick()
                                  End Sub)
        StringAssert.Contains("knjigovodstvo za firmu " & ZDekl.ime_firme & " za godinu", Ekran.Poruke.FirstOrDefault())
        Assert.That(Stupac(malopr, "SELECT name FROM sysobjects WHERE type='U'"), [Is].SupersetOf({"TrgKnj", "DokStavke", "InvListe"}).And.Not.Contains("Stari"), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Vrijednost(malopr, "SELECT COUNT(*) FROM DokStavke"), [Is].EqualTo(0))
    End Sub

    ''' <summary>Stepping the stock back deletes the last document with its lines and sets the article's stock back.</summary>
    <Test>
    Public Sub SteppingBackDeletesTheLastDocument()
        Primka("GZ3", 99001, 6, New Date(ZDekl.GODINA, 12, 30))
        Primka("GZ3", 99002, 2, New Date(ZDekl.GODINA, 12, 31))
        Ekran.KadSeOtvori(Of frmVratiStanje)(Sub(f)
                                                 f.btnVratiZaKorak.PerformClick() : f.Close()
                                             End Sub)
        Sesija.Glavna.mnuNastimavanje.PerformClick()
        Assert.That(Vrijednost(ZDekl.IMEMDB, "SELECT COUNT(*) FROM TrgKnj WHERE Idb=99002"), [Is].EqualTo(0), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Stupac(ZDekl.IMEMDB, "SELECT Idb FROM DokStavke WHERE Sifra='GZ3'"), [Is].EqualTo({99001}))
        Assert.That(Vrijednost(ZDekl.IMELISTMDB, "SELECT " & ZDekl.GTekKol & " FROM Roba WHERE Sifra='GZ3'"), [Is].EqualTo(6.0))
    End Sub

    ''' <summary>Working in a copy: going back to the original drops what was changed in the copy.</summary>
    <Test>
    Public Sub GoingBackFromTheCopyRestoresTheOriginal()
        Ekran.KadSeOtvori(Of frmKopija)(Sub(f) f.Button2.PerformClick())
        Sesija.Glavna.mnuKopija.PerformClick()
        Assert.That(ZDekl.KOPIJA, [Is].True, String.Join(vbLf, Ekran.Poruke))
        StringAssert.EndsWith("(KOPIJA)", Sesija.Glavna.Text)
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra, Naziv) VALUES ('GZK', 'Samo u kopiji')")
        Sesija.Glavna.mnuKopija.PerformClick()
        Assert.That(ZDekl.KOPIJA, [Is].False)
        Assert.That(Vrijednost(ZDekl.IMELISTMDB, "SELECT COUNT(*) FROM Roba WHERE Sifra='GZK'"), [Is].EqualTo(0))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>Deleting a company from the company list drops all its databases and its row; the company in use is refused, and one whose deletion window is closed with its X is kept.</summary>
    <Test>
    Public Sub DeletingACompanyDropsItsDatabases()
        Sesija.Izvrsi("KnjigZ", "INSERT INTO Firme (Rbr, Naziv) VALUES (7, 'Firma za brisanje'), (6, 'Firma koja ostaje')")
        For Each b In {"ListeZ7", "MatZ7_" & ZDekl.GODINA, "UraIraZ7_" & ZDekl.GODINA}
            Sesija.Izvrsi("master", "CREATE DATABASE " & b)
        Next
        Dim otvorena = 0, ostala = False
        Ekran.KadSeOtvori(Of frmBrisiFirmu)(Sub(f)
                                                otvorena += 1
                                                If otvorena = 2 Then f.Close() Else f.btnNastavi.PerformClick() : f.btnBrisi.PerformClick()
                                            End Sub)
        Ekran.KadSeOtvori(Of frmListaFirmi)(Sub(f)
                                                Dim firme = CType(f.C1TrueDBGrid2.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CInt(r("Rbr"))).ToList()
                                                f.BindingContext(f.C1TrueDBGrid2.DataSource).Position = firme.IndexOf(CInt(ZDekl.RbFirme)) : f.btnBrisi.PerformClick()
                                                ' F3 in the grid refuses it too.
                                                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.C1TrueDBGrid2, {New KeyEventArgs(Keys.F3)})
                                                f.BindingContext(f.C1TrueDBGrid2.DataSource).Position = firme.IndexOf(7) : f.btnBrisi.PerformClick()
                                                ' Company 6's deletion closed with its X, then deleted for good.
                                                f.BindingContext(f.C1TrueDBGrid2.DataSource).Position = firme.IndexOf(6) : f.btnBrisi.PerformClick()
                                                ostala = CType(f.C1TrueDBGrid2.DataSource, DataView).Cast(Of DataRowView).Any(Function(r) r("Rbr") = 6)
                                                f.btnBrisi.PerformClick() : f.Close()
                                            End Sub)
        Sesija.Glavna.mnuFirme.PerformClick()
        StringAssert.StartsWith("Ne možete obrisati firmu na kojoj trenutno radite.", Ekran.Poruke.FirstOrDefault())
        Assert.That(Stupac("master", "SELECT name FROM sysdatabases WHERE name LIKE '%Z7%' OR name = 'ListeZ1'"), [Is].EqualTo({"ListeZ1"}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Stupac("KnjigZ", "SELECT Naziv FROM Firme"), Has.Member(ZDekl.ime_firme).And.No.Member("Firma za brisanje").And.No.Member("Firma koja ostaje"))
        Assert.That(ostala, [Is].True)
    End Sub

    ''' <summary>
    ''' Archiving from the module backs up and compresses the common, list, invoice and materials
    ''' databases into a daily archive, which the archive list then offers for the module; restoring
    ''' the module's archive brings its database back as it was archived.
    ''' </summary>
    <Test>
    Public Sub ArchivingBacksUpTheCompanysDatabases()
        Dim postava = ZDekl.PostavaPath, veza = ZDekl.TConnStr, ponudjene As DataView = Nothing
        Ekran.KadSeOtvori(Of frmNovaArhiva)(Sub(f)
                                                f.btnArhiviraj.PerformClick() : f.btnNatrag.PerformClick()
                                            End Sub)
        Ekran.KadSeOtvori(Of frmArhive)(Sub(f)
                                            ponudjene = f.C1TrueDBGrid1.DataSource
                                            Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb, Opis) VALUES (99990, 'Poslije arhive')")
                                            f.btnRestauriraj.PerformClick() : f.btnNatrag.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmRestauriram)(Sub(f) f.btnOK.PerformClick())
        Ekran.KadSeOtvori(Of frmIzborArhive)(Sub(f)
                                                 f.btnSpremiN.PerformClick() : f.btnUzmiArhivuN.PerformClick() : f.btnIzlaz.PerformClick()
                                             End Sub)
        Try
            Sesija.Glavna.mnuArhiviranje.PerformClick()
        Finally
            ZDekl.PostavaPath = postava : ZDekl.TConnStr = veza
        End Try
        Dim arhive = Sesija.Upit("Arhiva", "SELECT Modul, Staza, ImeFajla FROM Arhive ORDER BY Red_br")
        Assert.That(arhive.Rows.Cast(Of DataRow).Select(Function(r) r(0)), [Is].EqualTo({"KnjigZ", "ListeZ", "Ura/Ira", "Materijalno/proizvodnja"}), String.Join(vbLf, Ekran.Poruke))
        For Each r As DataRow In arhive.Rows
            Assert.That(IO.File.Exists(IO.Path.Combine(r("Staza"), r("ImeFajla") & ".kompres")), r("ImeFajla"))
        Next
        StringAssert.EndsWith("MatZ1_" & ZDekl.GODINA, arhive.Rows(3)("ImeFajla"))
        Assert.That(ponudjene.Cast(Of DataRowView).Select(Function(r) r("ImeFajla")), [Is].EqualTo({arhive.Rows(3)("ImeFajla")}))
        Assert.That(Ekran.Poruke, Has.Member("Podaci iz arhive uspješno restaurirani."))
        Assert.That(Vrijednost(ZDekl.IMEMDB, "SELECT COUNT(*) FROM TrgKnj WHERE Idb=99990"), [Is].EqualTo(0))
    End Sub

    ''' <summary>The year picked in the archive list filters it, also when a dialog before was closed without a pick.</summary>
    <Test>
    Public Sub ArchiveListTakesThePickedYear()
        Dim filtar = "", postava = ZDekl.PostavaPath
        Ekran.KadSeOtvori(Of frmGodina)(Sub(f)
                                            f.txtGodina.Value = 2020 : f.Button2.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmArhive)(Sub(f)
                                            f.btnGodina.PerformClick() : filtar = CType(f.C1TrueDBGrid1.DataSource, DataView).RowFilter : f.btnNatrag.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmIzborArhive)(Sub(f)
                                                 f.btnUzmiArhivuN.PerformClick() : f.btnIzlaz.PerformClick()
                                             End Sub)
        ' As the restore dialog left with Natrag leaves it.
        ZDekl.PONISTI = True
        Try
            Sesija.Glavna.mnuArhiviranje.PerformClick()
        Finally
            ZDekl.PostavaPath = postava
        End Try
        StringAssert.Contains("Godina In (0,2020)", filtar, String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The company picked for archiving is the one archived, also when another company's name begins with its name.</summary>
    <Test>
    Public Sub ArchivingThePickedCompanyArchivesThatCompany()
        Dim postava = ZDekl.PostavaPath, veza = ZDekl.TConnStr, arhivirane As Object() = Nothing
        Sesija.Izvrsi("KnjigZ", "INSERT INTO Firme (Rbr, Naziv) VALUES (41, 'Drvo Export')")
        Sesija.Izvrsi("KnjigZ", "INSERT INTO Firme (Rbr, Naziv) VALUES (42, 'Drvo')")
        For Each b In {"ListeZ41", "ListeZ42"}
            Sesija.Izvrsi("master", "CREATE DATABASE " & b)
        Next
        Ekran.KadSeOtvori(Of frmNovaArhiva)(Sub(f)
                                                f.cmbFirma.Text = "Drvo"
                                                f.btnArhiviraj.PerformClick() : f.btnNatrag.PerformClick()
                                            End Sub)
        Ekran.KadSeOtvori(Of frmIzborArhive)(Sub(f)
                                                 f.btnSpremiN.PerformClick() : f.btnIzlaz.PerformClick()
                                             End Sub)
        Try
            Sesija.Glavna.mnuArhiviranje.PerformClick()
            Dim dan = Vrijednost("Arhiva", "SELECT MAX(IDDnArh) FROM Arhive")
            arhivirane = Stupac("Arhiva", "SELECT BrFirme FROM Arhive WHERE BrFirme<>0 AND IDDnArh=" & dan)
            Sesija.Izvrsi("Arhiva", "DELETE FROM Arhive WHERE IDDnArh=@p0", dan)
            Sesija.Izvrsi("Arhiva", "DELETE FROM DnevneArhive WHERE ID=@p0", dan)
        Finally
            ZDekl.PostavaPath = postava : ZDekl.TConnStr = veza
            Sesija.Izvrsi("KnjigZ", "DELETE FROM Firme WHERE Rbr IN (41, 42)")
            For Each b In {"ListeZ41", "ListeZ42"}
                Sesija.Izvrsi("master", "DROP DATABASE " & b)
            Next
        End Try
        Assert.That(arhivirane, [Is].EqualTo({42}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The year's database just archived from the module can then be deleted: archiving leaves no connection naming it.</summary>
    <Test>
    Public Sub YearArchivedFromTheModuleCanThenBeDeleted()
        Dim postava = ZDekl.PostavaPath, veza = ZDekl.TConnStr, malopr = ""
        Ekran.KadSeOtvori(Of frmNovaArhiva)(Sub(f)
                                                f.btnArhiviraj.PerformClick() : f.btnNatrag.PerformClick()
                                            End Sub)
        Ekran.KadSeOtvori(Of frmIzborArhive)(Sub(f)
                                                 f.btnSpremiN.PerformClick() : f.btnIzlaz.PerformClick()
                                             End Sub)
        Try
            malopr = UMaloprodaji(Sub()
                                      ' As after a start on databases that already exist, the connection names no database.
                                      ZDekl.TConnStr = Text.RegularExpressions.Regex.Replace(veza, "DataBase=[^;]*", "DataBase=")
                                      Sesija.Glavna.mnuArhiviranje.PerformClick()
                                      Sesija.Glavna.mnuBrisiGod.PerformClick()
                                  End Sub)
        Finally
            ZDekl.PostavaPath = postava
            Dim dan = Vrijednost("Arhiva", "SELECT MAX(IDDnArh) FROM Arhive")
            Sesija.Izvrsi("Arhiva", "DELETE FROM Arhive WHERE IDDnArh=@p0", dan)
            Sesija.Izvrsi("Arhiva", "DELETE FROM DnevneArhive WHERE ID=@p0", dan)
        End Try
        Assert.That(Stupac(malopr, "SELECT name FROM sysobjects WHERE type='U'"), Has.Member("TrgKnj").And.No.Member("Stari"), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The year's database checked with Opcije, PopraviNaN, Ispitaj i popravi podatke can then be deleted: the check leaves no connection naming it.</summary>
    <Test>
    Public Sub YearCheckedForNaNCanThenBeDeleted()
        Ekran.KadSeOtvori(Of frmOpcije)(Sub(f)
                                            f.TabControl1.SelectedTab = f.TabPage3 : f.btnPopraviNaN.PerformClick() : f.Button1.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmPopraviNaN)(Sub(f)
                                                f.btnIspitajPopravi.PerformClick() : f.Close()
                                            End Sub)
        Dim malopr = UMaloprodaji(Sub()
                                      Sesija.Glavna.mnuOpcije.PerformClick()
                                      Sesija.Glavna.mnuBrisiGod.PerformClick()
                                  End Sub)
        Assert.That(Stupac(malopr, "SELECT name FROM sysobjects WHERE type='U'"), Has.Member("TrgKnj").And.No.Member("Stari"), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>
    ''' A database saved as an XML data file and loaded back is dropped, made again and refilled from
    ''' the file: an article renamed after the save has its old name back, and no row is lost.
    ''' </summary>
    <Test>
    Public Sub SavedXmlLoadsBackIntoTheDatabase()
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra, Naziv) VALUES ('GZX', 'Prije spremanja')")
        Dim redovi = Function() Stupac(ZDekl.IMELISTMDB, "SELECT name FROM sysobjects WHERE type='U' ORDER BY name").Select(Function(t) t & " " & Vrijednost(ZDekl.IMELISTMDB, "SELECT COUNT(*) FROM [" & t & "]")).ToList()
        Dim izabran = "", prije = redovi()
        Ekran.KadSeOtvori(Of frmSpremiUXML)(Sub(f)
                                                f.btnNapred.PerformClick() : f.ListBox1.SelectedItem = ZDekl.IMELISTMDB : f.btnNapred.PerformClick()
                                                f.RadioButton2.Checked = True
                                                For i = 1 To 3 : f.btnNapred.PerformClick() : Next
                                                izabran = IO.Path.Combine(f.lblLokacija.Text, f.lblFajl.Text) : f.Close()
                                            End Sub)
        Sesija.Glavna.mnuSpremiXML.PerformClick()
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "UPDATE Roba SET Naziv='Poslije spremanja' WHERE Sifra='GZX'")
        Ekran.KadSeOtvori(Of frmSpremiUXML)(Sub(f)
                                                f.RadioButton3.Checked = True : f.btnNapred.PerformClick() : f.ListBox1.SelectedItem = ZDekl.IMELISTMDB
                                                For i = 1 To 3 : f.btnNapred.PerformClick() : Next
                                                f.lblLokacija.Text = izabran & ".nema" : f.btnUcitaj.PerformClick() : f.lblLokacija.Text = izabran
                                                f.btnUcitaj.PerformClick() : f.Close()
                                            End Sub)
        Sesija.Glavna.mnuSpremiXML.PerformClick()
        IO.File.Delete(izabran)
        StringAssert.EndsWith("ne postoji.", Ekran.Poruke.FirstOrDefault())
        Assert.That(Vrijednost(ZDekl.IMELISTMDB, "SELECT Naziv FROM Roba WHERE Sifra='GZX'"), [Is].EqualTo("Prije spremanja"), String.Join(vbLf, Ekran.Poruke))
        Assert.That(redovi(), [Is].EqualTo(prije))
    End Sub

    ''' <summary>
    ''' Saving the databases for sending writes each as XML into the working folder c:\TempBaze, notes
    ''' company, module and year in the common database and zips them into Baze.zip; loading that
    ''' package back makes the company's databases again from it.
    ''' </summary>
    <Test>
    Public Sub PackedDatabasesLoadBack()
        Dim veza = ZDekl.TConnStr, radni = IO.Path.Combine("c:", "TempBaze")
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra, Naziv) VALUES ('GZP', 'Prije pakiranja')")
        Ekran.KadSeOtvori(Of frmSpremiSaljiBaze)(Sub(f)
                                                     f.btnNapred.PerformClick() : f.btnPretvori.PerformClick() : f.btnZapakuj.PerformClick() : f.Close()
                                                 End Sub)
        Sesija.Glavna.mnuSnimiZapakuj.PerformClick()
        Dim ds As New DataSet
        Using tok = IO.File.OpenRead(IO.Path.Combine(radni, "ListeZ1.XML"))
            ds.ReadXml(tok)
        End Using
        Assert.That(ds.Tables.Contains("Roba"), String.Join(vbLf, Ekran.Poruke))
        Assert.That({"MatZ1", "UraIraZ1", "Knjg" & ZDekl.GODINA}.Where(Function(b) Not IO.File.Exists(IO.Path.Combine(radni, b & ".XML"))), [Is].Empty)
        Assert.That(IO.File.Exists(IO.Path.Combine(radni, "Baze.zip")), String.Join(vbLf, Ekran.Poruke))
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "UPDATE Roba SET Naziv='Poslije pakiranja' WHERE Sifra='GZP'")
        Ekran.KadSeOtvori(Of frmSpremiSaljiBaze)(Sub(f)
                                                     f.rbtUcitavanje.Checked = True : f.btnNapred.PerformClick() : f.btnNapred2.PerformClick()
                                                     f.btnUcitaj.PerformClick() : f.Close()
                                                 End Sub)
        Try
            Sesija.Glavna.mnuSnimiZapakuj.PerformClick()
        Finally
            ' As opening the loaded company from the company list does.
            ZDekl.TConnStr = veza : omoguci(Sesija.Glavna, True)
        End Try
        Assert.That(Ekran.Poruke, Has.Some.StartsWith("Baze učitane."), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Vrijednost(ZDekl.IMELISTMDB, "SELECT Naziv FROM Roba WHERE Sifra='GZP'"), [Is].EqualTo("Prije pakiranja"))
        Dim d = Sesija.Upit("KnjigZ", "SELECT Text1, Text2, Text4, Broj1 FROM Dummy").Rows(0)
        Assert.That(d.ItemArray, [Is].EqualTo({ZDekl.ime_firme, "Proizvodnja", CStr(ZDekl.GODINA), 1.0}))
    End Sub

    ''' <summary>The options dialogs hand their settings back on closing; leaving levelling for later is warned about.</summary>
    <Test>
    Public Sub OptionsAreTakenOverOnClosing()
        Ekran.KadSeOtvori(Of frmOpcije)(Sub(f)
                                            f.chkObrNiv.Checked = False : f.lblBoja.BackColor = Drawing.Color.LightBlue : f.Button1.PerformClick()
                                        End Sub)
        Ekran.KadSeOtvori(Of frmOpcijeProiz)(Sub(f)
                                                 f.rbtJedan.Checked = True : f.btnOK.PerformClick()
                                             End Sub)
        Dim boja = Sesija.Glavna.BackColor
        Try
            Sesija.Glavna.mnuOpcije.PerformClick()
            Sesija.Glavna.mnuOpcijeProizvodnje.PerformClick()
            Assert.That({ZDekl.OBRNIV, Sesija.Glavna.BackColor.ToArgb, Dekl.BRPROIZPODOK}, [Is].EqualTo({False, Drawing.Color.LightBlue.ToArgb, 1}))
            StringAssert.StartsWith("Skinuli ste oznaku", Ekran.Poruke.FirstOrDefault())
        Finally
            ZDekl.OBRNIV = True : Dekl.BRPROIZPODOK = 2 : Sesija.Glavna.BackColor = boja
        End Try
    End Sub

    ''' <summary>A word added in the dictionary is saved, and choosing English translates the language dialog by it.</summary>
    <Test>
    Public Sub DictionaryWordTranslatesTheChosenLanguage()
        Dim rjecnik = IO.Path.Combine(Instalacija(), "Alati", "Dictionary.xml"), jezik = ZDekl.JEZIK, gumb = ""
        Ekran.KadSeOtvori(Of frmRjecnik)(Sub(f)
                                             f.btnDodaj.PerformClick() : Dim red = CType(f.C1TrueDBGrid1.DataSource, DataView)(0)
                                             red("HRV") = "Odustani" : red("ENG") = "Cancel" : red.EndEdit() : f.btnOK.PerformClick()
                                         End Sub)
        Ekran.KadSeOtvori(Of frmJezici)(Sub(f)
                                            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.LBLRjecnik, {EventArgs.Empty})
                                            f.ComboBox1.SelectedItem = "English" : gumb = f.btnOdustani.Text : f.btnOK.PerformClick()
                                        End Sub)
        Try
            ZDekl.JEZIK = 0
            ' Opened as the login dialog's language label opens it.
            Dim jezici As New frmJezici
            jezici.ShowDialog()
            jezici.Dispose()
            Assert.That({ZDekl.JEZIK, gumb}, [Is].EqualTo({1, "Cancel"}), String.Join(vbLf, Ekran.Poruke))
            Dim spremljen As New DataSet
            Using tok = IO.File.OpenRead(rjecnik)
                spremljen.ReadXml(tok)
            End Using
            Assert.That(spremljen.Tables("Rjecnik").Rows(0)("ENG"), [Is].EqualTo("Cancel"))
        Finally
            ZDekl.JEZIK = jezik : ZDekl.RJECNIKUCITAN = False
            IO.File.Delete(rjecnik)
        End Try
    End Sub

    ''' <summary>An employee made view-only keeps it, with the list of options that can be allowed.</summary>
    <Test>
    Public Sub PermissionsAreSavedForTheEmployee()
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Zaposleni (Red_br, IDZap, Ime, Sifra, StatDozv, ZabrIzmjene) VALUES (77, 77, 'Djelatnik', 'GZD', 1, 0)")
        Ekran.KadSeOtvori(Of frmDozvole)(Sub(f)
                                             f.rbtSamoPregled.Checked = True : f.btnIzlaz.PerformClick()
                                         End Sub)
        Ekran.KadSeOtvori(Of frmListaZaposlenih)(Sub(f)
                                                     Dim zaposleni As DataView = f.C1TrueDBGrid1.DataSource
                                                     f.BindingContext(zaposleni).Position = zaposleni.Cast(Of DataRowView).ToList().FindIndex(Function(r) r("Sifra") = "GZD")
                                                     f.Button1.PerformClick() : f.btnIzlaz.PerformClick()
                                                 End Sub)
        Sesija.Glavna.mnuZaposleni.PerformClick()
        Assert.That(Vrijednost(ZDekl.IMELISTMDB, "SELECT StatDozv FROM Zaposleni WHERE IDZap=77"), [Is].EqualTo(3), String.Join(vbLf, Ekran.Poruke))
        ' SpremiXML is added after the defaults were first saved, so it is saved by an update after inserts.
        Assert.That(Stupac(ZDekl.IMEMDB, "SELECT Sifra FROM DozvTemp WHERE IDZap=77"), [Is].SupersetOf({"ZakljGod", "BrisiGod", "Arhiviranje", "Kopija", "SpremiXML"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>A view-only login (permission 3) can open closing and deleting a year but not run them.</summary>
    <Test>
    Public Sub ViewOnlyLoginCannotCloseOrDeleteTheYear()
        Dim dozvola = ZDekl.STATDOZV, omoguceni As New List(Of Boolean)
        Ekran.KadSeOtvori(Of frmZakljucak)(Sub(f)
                                               omoguceni.Add(f.btnOK.Enabled) : f.btnOdustani.PerformClick()
                                           End Sub)
        Ekran.KadSeOtvori(Of frmBrisiGodinu)(Sub(f)
                                                 omoguceni.Add(f.btnNastavi.Enabled) : f.btnOdustani.PerformClick()
                                             End Sub)
        Try
            ZDekl.STATDOZV = 3
            Sesija.Glavna.mnuZakljuci.PerformClick()
            Sesija.Glavna.mnuBrisiGod.PerformClick()
        Finally
            ZDekl.STATDOZV = dozvola
        End Try
        Assert.That(omoguceni, [Is].EqualTo({False, False}))
    End Sub

    ''' <summary>The user dialog shows the licensed user the program read.</summary>
    <Test>
    Public Sub UserDialogShowsTheLicensedUser()
        Dim podaci = ""
        Ekran.KadSeOtvori(Of frmKorisnik)(Sub(f)
                                              podaci = f.lblPodaci.Text : f.btnIzlaz.PerformClick()
                                          End Sub)
        Sesija.Glavna.mnuKorisnik.PerformClick()
        Assert.That(podaci.Split({vbCrLf}, StringSplitOptions.None), [Is].EqualTo({ZDekl.TImeKrsnk, ZDekl.TAdresaKrsnk, ZDekl.TGradKrsnk, ZDekl.TSerBrojKrsnk, CStr(ZDekl.TBrojFirmiKrsnk)}))
    End Sub

End Class
