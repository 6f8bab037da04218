Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja

''' <summary>Companies, warehouses, the business year and the code lists (units, tax rates, groups, employees).</summary>
<TestFixture>
Public Class Sifrarnici

    Private Greska As Exception
    Private modul As Object, korisnik As Object()

    ''' <summary>What frmGlavna_Shown does before the login and the session skips: the module, and the licensed user's data.</summary>
    <OneTimeSetUp>
    Public Sub Modul11()
        modul = ZDekl.TMODUL
        korisnik = {ZDekl.TImeKrsnk, ZDekl.TSerBrojKrsnk, ZDekl.TGradKrsnk, ZDekl.TAdresaKrsnk, ZDekl.TBrojFirmiKrsnk, ZDekl.WebServisKrsnk, ZDekl.MrezaKrsnk, ZDekl.VERZIJAARH}
        ZDekl.TMODUL = 11
        UzmiKorisnike()
        ProcitajKorisnika(ZDekl.TBrojKrsnk)
    End Sub

    <OneTimeTearDown>
    Public Sub Vrati()
        ZDekl.TMODUL = modul
        ZDekl.TImeKrsnk = korisnik(0) : ZDekl.TSerBrojKrsnk = korisnik(1) : ZDekl.TGradKrsnk = korisnik(2) : ZDekl.TAdresaKrsnk = korisnik(3)
        ZDekl.TBrojFirmiKrsnk = korisnik(4) : ZDekl.WebServisKrsnk = korisnik(5) : ZDekl.MrezaKrsnk = korisnik(6) : ZDekl.VERZIJAARH = korisnik(7)
    End Sub

    <SetUp>
    Public Sub Pocni()
        Ekran.Ponisti()
        Greska = Nothing
    End Sub

    ''' <summary>
    ''' Like Ekran.KadSeOtvori, but the steps wait until the form's Load has returned (a status window
    ''' shown from Load pumps messages), and a failing step closes the dialog and is reported by the test.
    ''' </summary>
    Private Sub Kad(Of T As Form)(akcija As Action(Of T))
        Ekran.KadSeOtvori(Of T)(Sub(f) Izvedi(f, akcija))
    End Sub

    Private Sub Izvedi(Of T As Form)(f As T, akcija As Action(Of T))
        If New StackTrace().GetFrames().Any(Function(s) s.GetMethod() Is UcitajForme) Then
            Dim sat As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler sat.Tick, Sub()
                                     sat.Dispose()
                                     Izvedi(f, akcija)
                                 End Sub
            Return
        End If
        Try
            akcija(f)
        Catch ex As Exception
            Greska = ex
            f.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Private Shared ReadOnly UcitajForme As Reflection.MethodBase = GetType(Form).GetMethod("OnLoad", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    Private Sub Provjeri()
        If Greska IsNot Nothing Then Assert.Fail(Greska.ToString() & vbLf & String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>
    ''' Types tekst over (or, with zamijeni False, after) the current row's cell of column polje, as the
    ''' keyboard does; returns the text the cell took.
    ''' </summary>
    Private Shared Function Upisi(g As C1TrueDBGrid, polje As String, tekst As String, Optional zamijeni As Boolean = True) As String
        Dim dg As DataGridView = g
        Dim stupac = dg.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DataPropertyName = polje)
        dg.CurrentCell = dg.Rows(dg.CurrentCellAddress.Y).Cells(stupac.Index)
        dg.BeginEdit(True)
        If zamijeni Then dg.EditingControl.Text = ""
        Ekran.Tipkaj(dg.EditingControl, tekst)
        Dim upisano = dg.EditingControl.Text
        dg.EndEdit()
        Return upisano
    End Function

    Private Shared Function Stupac(baza As String, sql As String) As List(Of String)
        Return Sesija.Upit(baza, sql).Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(0))).ToList()
    End Function

    ''' <summary>Units of measure: the grid shows the default units; a unit added with Dodaj and typed in the grid is saved on exit.</summary>
    <Test>
    Public Sub UnitOfMeasureAddedInGridIsSaved()
        Dim redaka = -1
        Kad(Of frmListaJedMj)(Sub(f)
                                  redaka = CType(f.C1TrueDBGrid1, DataGridView).Rows.Count
                                  f.chkOmogIzmj.Checked = True
                                  f.btnDodaj.PerformClick()
                                  Upisi(f.C1TrueDBGrid1, "Jed_mj", "pak")
                                  f.btnIzlaz.PerformClick()
                              End Sub)
        ZDekl.PRESLIKAJ = True
        Using f As New frmListaJedMj
            f.ShowDialog()
        End Using
        Provjeri()
        Assert.That(redaka, [Is].GreaterThanOrEqualTo(5))
        Dim t = Sesija.Upit(ZDekl.IMEMDB, "SELECT Broj, Jed_mj FROM ListJedMj ORDER BY Broj")
        Assert.That(t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Jed_mj"))), Has.Member("kom").And.Member("pak"))
        Assert.That(t.Rows(t.Rows.Count - 1)("Jed_mj"), [Is].EqualTo("pak"))
    End Sub

    ''' <summary>
    ''' Tax rates: entering the grid's add-new row adds a rate numbered after the last one (RowColChange);
    ''' its number cannot be typed while its rate is 0 (KeyPress); the rate typed is saved when the list is closed
    ''' with its X, which picks no rate (PONISTI True).
    ''' </summary>
    <Test>
    Public Sub TaxRateAddedFromGridsNewRowIsSaved()
        Dim prije = Stupac(ZDekl.IMELISTMDB, "SELECT Tbr FROM ListTbr")
        Dim tbr = ""
        Kad(Of frmListTBR)(Sub(f)
                               Dim g = f.C1TrueDBGrid1, n = f.dsListTbr.Tables(0).Rows.Count
                               f.chkOmogIzmj.Checked = True
                               g.Row = CType(g, DataGridView).NewRowIndex
                               Ekran.Cekaj(Function() f.dsListTbr.Tables(0).Rows.Count > n, 5)
                               tbr = Upisi(g, "Tbr", "9", False)
                               Upisi(g, "StopaPDV", "13")
                               f.Close()
                           End Sub)
        Sesija.Glavna.mnuListaTarifnihBrojeva.PerformClick()
        Provjeri()
        Dim t = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Tbr, StopaPDV FROM ListTbr WHERE StopaPDV = 13")
        Assert.That(t.Rows.Count, [Is].EqualTo(1))
        Assert.That(CInt(t.Rows(0)("Tbr")), [Is].EqualTo(prije.Select(Function(x) CInt(x)).DefaultIfEmpty(4).Max() + 1))
        Assert.That(tbr, [Is].EqualTo(CStr(t.Rows(0)("Tbr"))), "the number of a 0 % rate took a key")
        Assert.That(ZDekl.PONISTI, [Is].True, "the list closed with its X after a rate was added")
    End Sub

    ''' <summary>Article groups: Preslikaj on the empty list picks nothing; a group added with Dodaj, code then name typed in the grid, is saved when the list is closed with its X, which picks no group (PONISTI True).</summary>
    <Test>
    Public Sub ArticleGroupAddedInGridIsSaved()
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "DELETE FROM ListGrp")
        Kad(Of frmGrupe)(Sub(f)
                             f.btnPreslikaj.PerformClick()
                             f.chkOmogIzmj.Checked = True
                             f.btnDodaj.PerformClick()
                             Upisi(f.C1TrueDBGrid1, "Sifra", "G7")
                             Upisi(f.C1TrueDBGrid1, "Naziv", "Vijci")
                             f.Close()
                         End Sub)
        Sesija.Glavna.mnuListaGrupa.PerformClick()
        Provjeri()
        Assert.That(Stupac(ZDekl.IMELISTMDB, "SELECT Naziv FROM ListGrp WHERE Sifra = 'G7'"), [Is].EqualTo({"Vijci"}))
        Assert.That(ZDekl.PONISTI, [Is].True, "the list closed with its X after a group was added")
    End Sub

    ''' <summary>Employees: an employee added with Dodaj gets the next number and id; the name and code typed are saved.</summary>
    <Test>
    Public Sub EmployeeAddedInGridIsSaved()
        Kad(Of frmListaZaposlenih)(Sub(f)
                                       f.chkOmogIzmj.Checked = True
                                       f.btnDodaj.PerformClick()
                                       Upisi(f.C1TrueDBGrid1, "Ime", "Ana Horvat")
                                       Upisi(f.C1TrueDBGrid1, "Sifra", "3434")
                                       f.btnIzlaz.PerformClick()
                                   End Sub)
        Sesija.Glavna.mnuZaposleni.PerformClick()
        Provjeri()
        Dim t = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Red_br, IDZap, Sifra FROM Zaposleni WHERE Ime = 'Ana Horvat'")
        Assert.That(t.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(t.Rows(0)("Sifra"), [Is].EqualTo("3434"))
        Assert.That(CInt(t.Rows(0)("IDZap")), [Is].GreaterThan(1))
    End Sub

    ''' <summary>An employee row left without a name keeps the list open with a message, until it is named.</summary>
    <Test>
    Public Sub EmployeeWithoutNameIsNotSaved()
        Dim otvoren = False
        Kad(Of frmListaZaposlenih)(Sub(f)
                                       f.chkOmogIzmj.Checked = True
                                       f.btnDodaj.PerformClick()
                                       f.btnIzlaz.PerformClick()
                                       otvoren = f.Visible
                                       Upisi(f.C1TrueDBGrid1, "Ime", "Ivo")
                                       Upisi(f.C1TrueDBGrid1, "Sifra", "77")
                                       f.btnIzlaz.PerformClick()
                                   End Sub)
        Sesija.Glavna.mnuZaposleni.PerformClick()
        Provjeri()
        Assert.That(otvoren)
        Assert.That(Ekran.Poruke, Has.Some.StartsWith("Niste upisali ime."))
        Assert.That(Stupac(ZDekl.IMELISTMDB, "SELECT Ime FROM Zaposleni WHERE Ime = '' OR Ime IS NULL"), [Is].Empty)
    End Sub

    ''' <summary>
    ''' Exchange rates: in the price recalculation's currency list, Prikaži opens the rates of the
    ''' chosen currency; a rate row added with Dodaj and its three rates typed are saved, and Preslikaj
    ''' on the cell of the first rate hands that rate and the currency to the recalculation. The
    ''' currency list closed with its X (after a currency is added with Dodaj), and Preslikaj on a
    ''' currency without rates, pick nothing: the currency and the rate typed since stay.
    ''' </summary>
    <Test>
    Public Sub ExchangeRatePickedInItsCellGoesToThePriceRecalculation()
        Dim tecaj = "", valuta = "", tecaj2 = "", valuta2 = "", tecaj3 = "", valuta3 = "", valute = {"EUR €", "", "USD $"}, otvorena = 0
        Kad(Of frmTecajevi)(Sub(f)
                                If CStr(ZDekl.VALUTA) = valute(0) Then
                                    f.btnDodaj.PerformClick()
                                    Upisi(f.C1TrueDBGrid1, "Tecaj2", "7.25")
                                    Upisi(f.C1TrueDBGrid1, "Tecaj3", "7.75")
                                    Upisi(f.C1TrueDBGrid1, "Tecaj1", "7.5")
                                End If
                                f.btnPreslikaj.PerformClick()
                            End Sub)
        Kad(Of frmValute)(Sub(f)
                              otvorena += 1
                              If valute(otvorena - 1) = "" Then
                                  f.btnDodaj.PerformClick()
                                  Upisi(f.C1TrueDBGrid1, "Valuta", "CHF")
                                  f.Close()
                                  Return
                              End If
                              Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                              f.BindingContext(dv).Position = dv.Cast(Of DataRowView).ToList().FindIndex(Function(r) CStr(r("Valuta")) = valute(otvorena - 1))
                              f.btnPrikazi.PerformClick()
                          End Sub)
        Kad(Of frmPreracunCena)(Sub(f)
                                    f.btnNapred.PerformClick()
                                    f.Button1.PerformClick()
                                    tecaj = f.txtTecaj.Text : valuta = f.txtVal.Text
                                    f.txtTecaj.Text = ""
                                    Ekran.Tipkaj(f.txtTecaj, "7.6")
                                    f.Button1.PerformClick()
                                    tecaj2 = f.txtTecaj.Text : valuta2 = f.txtVal.Text
                                    f.Button1.PerformClick()
                                    tecaj3 = f.txtTecaj.Text : valuta3 = f.txtVal.Text
                                    f.btnIzlaz.PerformClick()
                                End Sub)
        Using f As New frmPreracunCena
            f.ShowDialog()
        End Using
        Provjeri()
        Dim t = Sesija.Upit(ZDekl.PrefiksBaza & "KnjigZ", "SELECT Tecaj1, Tecaj2, Tecaj3 FROM Tecajevi WHERE Valuta = 'EUR €'")
        Assert.That(t.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That({t.Rows(0)(0), t.Rows(0)(1), t.Rows(0)(2)}, [Is].EqualTo({7.5, 7.25, 7.75}))
        Assert.That(valuta, [Is].EqualTo("EUR €"))
        Assert.That(CDbl(tecaj), [Is].EqualTo(7.5))
        Assert.That(otvorena, [Is].EqualTo(3))
        Assert.That({valuta2, tecaj2}, [Is].EqualTo({"EUR €", "7.6"}), "the currency list closed with its X")
        Assert.That({valuta3, tecaj3}, [Is].EqualTo({"EUR €", "7.6"}), "Preslikaj on a currency without rates")
    End Sub

    ''' <summary>A new company from the company list is saved under the next number and becomes the open one, with its own databases and its name in its lists' settings (Postava); the first one opens again. One given up with the window's X is not kept.</summary>
    <Test>
    Public Sub NewCompanyIsSavedAndOpened()
        Dim rb = CInt(ZDekl.RbFirme)
        Kad(Of frmTFirma)(Sub(f) f.Close())
        Kad(Of frmListaFirmi)(Sub(f)
                                  f.btnNova.PerformClick() : f.Close()
                              End Sub)
        Sesija.Glavna.mnuFirme.PerformClick()
        Assert.That({Stupac("KnjigZ", "SELECT Rbr FROM Firme WHERE Naziv = ''").Count, CInt(ZDekl.RbFirme)}, [Is].EqualTo({0, rb}), String.Join(vbLf, Ekran.Poruke))
        Kad(Of frmTFirma)(Sub(f)
                              f.txtNaziv.Text = "Druga firma"
                              f.btnOK.PerformClick()
                          End Sub)
        Kad(Of frmListaFirmi)(Sub(f) f.btnNova.PerformClick())
        Try
            Sesija.Glavna.mnuFirme.PerformClick()
            Provjeri()
            Dim nova = Stupac("KnjigZ", "SELECT Rbr FROM Firme WHERE Naziv = 'Druga firma'")
            Assert.That(nova, [Is].EqualTo({CStr(ZDekl.RbFirme)}), String.Join(vbLf, Ekran.Poruke))
            Assert.That(Stupac("master", "SELECT name FROM master..sysdatabases"), [Is].SupersetOf({"MatZ" & nova(0) & "_" & ZDekl.GODINA, "UraIraZ" & nova(0) & "_" & ZDekl.GODINA}))
            Assert.That(Stupac("ListeZ" & nova(0), "SELECT ImeFirme FROM Postava"), [Is].EqualTo({"Druga firma"}))
        Finally
            OtvoriFirmu(rb)
        End Try
        Assert.That(CInt(ZDekl.RbFirme), [Is].EqualTo(rb))
    End Sub

    ''' <summary>Opens the company rb from the company list (Firme, Otvori) and closes its data with OK.</summary>
    Private Sub OtvoriFirmu(rb As Integer)
        Kad(Of frmTFirma)(Sub(f) f.btnOK.PerformClick())
        Kad(Of frmListaFirmi)(Sub(f)
                                  Dim firme = CType(f.C1TrueDBGrid2.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CInt(r("Rbr"))).ToList()
                                  f.BindingContext(f.C1TrueDBGrid2.DataSource).Position = firme.IndexOf(rb) : f.btnOtvori.PerformClick()
                              End Sub)
        Sesija.Glavna.mnuFirme.PerformClick()
    End Sub

    ''' <summary>Warehouses: with changes enabled a warehouse is added and chosen with OK; it is saved and becomes the current one.</summary>
    <Test>
    Public Sub WarehouseAddedAndChosenBecomesCurrent()
        Dim sklBroj = Dekl.SklBroj, tekSkl = Dekl.TekSkladiste
        Kad(Of frmSkladista)(Sub(f)
                                 f.CheckBox1.Checked = True
                                 f.btnDodaj.PerformClick()
                                 Upisi(f.C1TrueDBGrid1, "ImeSkl", "Glavno")
                                 f.btnOK.PerformClick()
                             End Sub)
        Try
            Sesija.Glavna.mnuSkladista.PerformClick()
            Provjeri()
            Dim t = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Red_br, Tip FROM Skladista WHERE ImeSkl = 'Glavno'")
            Assert.That(t.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
            Assert.That(t.Rows(0)("Tip"), [Is].EqualTo(2))
            Assert.That(Dekl.SklBroj, [Is].EqualTo(t.Rows(0)("Red_br")))
            Assert.That(ZDekl.GTekKol, [Is].EqualTo("TekKol" & t.Rows(0)("Red_br").ToString()))
            Assert.That(Sesija.Glavna.lblSkladiste.Text, [Is].EqualTo("Glavno"))
            ' The company opened again (Firme, Otvori) keeps it.
            OtvoriFirmu(CInt(ZDekl.RbFirme))
            Provjeri()
            Assert.That(Dekl.SklBroj, [Is].EqualTo(t.Rows(0)("Red_br")), String.Join(vbLf, Ekran.Poruke))
        Finally
            Dekl.SklBroj = sklBroj : Dekl.TekSkladiste = tekSkl
            OdrediGTekKol(sklBroj)
        End Try
    End Sub

    ''' <summary>
    ''' The warehouse list opened by a transfer or a hand-over note to pick the target (Preslikaj) and closed
    ''' with its X picks none: PONISTI, False from the pick before, turns True, so the document does not take
    ''' the warehouse picked last (preslRedBrSkl) as its target.
    ''' </summary>
    <Test>
    Public Sub WarehouseListClosedWithItsXPicksNone()
        ZDekl.DODAVANJE = False : ZDekl.PRESLIKAJ = True : ZDekl.PONISTI = False
        Dim otvoren = False
        Kad(Of frmSkladista)(Sub(f)
                                 otvoren = f.btnPreslikaj.Visible
                                 f.Close()
                             End Sub)
        Using f As New frmSkladista
            f.ShowDialog()
        End Using
        Provjeri()
        Assert.That(otvoren)
        Assert.That(ZDekl.PONISTI, [Is].EqualTo(True), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>
    ''' The company's bank accounts (the company card's Žiro račun button) closed with its X pick none (PONISTI True),
    ''' also once an account is added in the grid's new row, so the card keeps its own account; the account typed is saved.
    ''' </summary>
    <Test>
    Public Sub CompanyAccountListClosedWithItsXPicksNone()
        Dim ponisti As New List(Of Object), brisi = False
        For Each dodaj In {False, True}
            Kad(Of frmZiroRacuniFirme)(Sub(f)
                                           If dodaj Then
                                               Dim g = f.C1TrueDBGrid1, n = f.dsZiroRacuniFirme.Tables(0).Rows.Count
                                               f.chkOmogIzmj.Checked = True
                                               g.Row = CType(g, DataGridView).NewRowIndex
                                               Ekran.Cekaj(Function() f.dsZiroRacuniFirme.Tables(0).Rows.Count > n, 5)
                                               brisi = f.btnBrisi.Enabled
                                               Upisi(g, "ZirRacun", "2360000-1101234565")
                                           End If
                                           f.Close()
                                       End Sub)
            ZDekl.PRESLIKAJ = False
            Using f As New frmZiroRacuniFirme
                f.ShowDialog()
            End Using
            Provjeri()
            ponisti.Add(ZDekl.PONISTI)
        Next
        Assert.That(ponisti, [Is].EqualTo({True, True}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(brisi, "Briši stays enabled on the account added")
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT RbFirme FROM ZiroRacuniFirme WHERE ZirRacun = @p0", "2360000-1101234565").Rows.Count, [Is].EqualTo(1))
    End Sub

    ''' <summary>A new business year from the menu creates that year's module and URA/IRA databases; switching back keeps them.</summary>
    <Test>
    Public Sub NewBusinessYearCreatesItsDatabases()
        Dim godina = CInt(ZDekl.GODINA), mdb = ZDekl.IMEMDB
        Kad(Of frmGodina)(Sub(f)
                              f.txtGodina.Value = godina + 1
                              f.chkProvjeriBaze.Checked = True
                              f.Button2.PerformClick()
                          End Sub)
        Try
            Sesija.Glavna.mnuGodina.PerformClick()
            Provjeri()
            Assert.That(CInt(ZDekl.GODINA), [Is].EqualTo(godina + 1), String.Join(vbLf, Ekran.Poruke))
            Assert.That(ZDekl.IMEMDB, [Is].EqualTo("MatZ" & ZDekl.RbFirme & "_" & (godina + 1)))
            Assert.That(Sesija.Glavna.lblGodina.Text, [Is].EqualTo(CStr(godina + 1)))
            Assert.That(Stupac("master", "SELECT name FROM master..sysdatabases"), [Is].SupersetOf({ZDekl.IMEMDB, ZDekl.IMEUIMDB}))
        Finally
            Kad(Of frmGodina)(Sub(f)
                                  f.txtGodina.Value = godina
                                  f.Button2.PerformClick()
                              End Sub)
            Sesija.Glavna.mnuGodina.PerformClick()
        End Try
        Assert.That(ZDekl.IMEMDB, [Is].EqualTo(mdb))
    End Sub

    ''' <summary>A year that is not four digits keeps the year dialog open with a message; the year stays as it was.</summary>
    <Test>
    Public Sub YearOfThreeDigitsIsRefused()
        Dim godina = CInt(ZDekl.GODINA), otvoren = False
        Kad(Of frmGodina)(Sub(f)
                              f.txtGodina.Value = 999
                              f.Button2.PerformClick()
                              otvoren = f.Visible
                              f.txtGodina.Value = godina
                              f.Button2.PerformClick()
                          End Sub)
        Sesija.Glavna.mnuGodina.PerformClick()
        Provjeri()
        Assert.That(otvoren)
        Assert.That(Ekran.Poruke, Has.Member("Nepravilno upisana godina."))
        Assert.That(CInt(ZDekl.GODINA), [Is].EqualTo(godina))
    End Sub

End Class
