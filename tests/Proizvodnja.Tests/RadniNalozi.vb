Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja

''' <summary>
''' Work orders, hand-over notes, products and norms; opening stock and inventories. The tests work
''' in a materials warehouse of their own (number Skl), chosen as frmSkladista's OK does.
''' </summary>
<TestFixture>
Public Class RadniNalozi

    Private Const Skl = 17
    Private staro As Object(), kultura As Globalization.CultureInfo

    <OneTimeSetUp>
    Public Sub Priprema()
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Skladista (Red_br, ImeSkl, Tip, ImeTipa) VALUES (@p0, 'Proizvodnja RN', 2, 'Materijalno')", Skl)
    End Sub

    ''' <summary>Dates go as short date text into hr-HR data sets, as on the Croatian Windows the program is made for; the
    ''' module is the one the main window sets when it is shown.</summary>
    <SetUp>
    Public Sub Pocetak()
        Ekran.Ponisti()
        kultura = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("hr-HR")
        staro = {Dekl.SklBroj, ZDekl.TMODUL}
        ZDekl.TMODUL = 11
        Dekl.SklBroj = Skl
        SkladisneFunkcije.OdrediGTekKol(Skl)
    End Sub

    <TearDown>
    Public Sub Kraj()
        Threading.Thread.CurrentThread.CurrentCulture = kultura
        Dekl.SklBroj = staro(0)
        ZDekl.TMODUL = staro(1)
        SkladisneFunkcije.OdrediGTekKol(Dekl.SklBroj)
    End Sub

    ''' <summary>A product added in the products list gets a norm and is marked a finished product (GotProizv 0), though
    ''' another product comes before it in the list, and a work order for 3 of it lists the norm's materials (one
    ''' whose code has an apostrophe) at 3 times their norm, and keeps a description longer than 30 characters, as its box
    ''' takes up to 100.</summary>
    <Test>
    Public Sub WorkOrderTakesTheMaterialsOfTheProductsNorm()
        Artikl("RN-M1", "Lim", 0)
        Artikl("RN-P0", "Vrata", 1)
        Ekran.KadSeOtvori(Of fmTipArtikla)(Sub(f)
            f.btnDodaj.PerformClick()
            Upisi(f.C1TrueDBGrid1, "Sifra", "RN-M1")
            Upisi(f.C1TrueDBGrid1, "Kolicina", "2")
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaProizvoda)(Sub(f)
            Raspored(f.C1TrueDBGrid1, "Sifra", "Naziv")
            f.btnDodaj.PerformClick()
            Upisi(f.C1TrueDBGrid1, "Sifra", "RN-P1")
            Upisi(f.C1TrueDBGrid1, "Naziv", "Ormar")
            f.btnNormativ.PerformClick()
            f.btnIzlaz.PerformClick()
        End Sub)
        Sesija.Glavna.mnuListaProizvoda.PerformClick()
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT Sifra, Kolicina FROM Normativ WHERE SifrNorm='RN-P1'"), [Is].EqualTo({"RN-M1 2"}), Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT GotProizv FROM Roba WHERE Sifra='RN-P1'"), [Is].EqualTo({"0"}), Poruke)
        Artikl("RN-M'1", "Cijev 1/2'", 0)
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Normativ (Red_br, SifrNorm, Sifra, Naziv, Jed_mj, Kolicina) VALUES (2, 'RN-P1', @p0, 'Cijev', 'kom', 1)", "RN-M'1")
        Ekran.KadSeOtvori(Of frmRadniNalogVise)(Sub(f)
            f.btnDodProizv.PerformClick()
            Upisi(f.C1TrueDBGrid2, "SifProiz", "RN-P1")
            Upisi(f.C1TrueDBGrid2, "Kolicina", "3")
            f.txtOpis.Focus()
            Ekran.Tipkaj(f.txtOpis, "Ormari za skladiste u drugoj hali, hitno")
            f.btnOK.PerformClick()
            If f.Visible Then f.btnOdustani.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            f.btnNova.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Dim sql = "SELECT r.Sifra, r.NarKol FROM RadniNalozi r, RadNalProizv p WHERE r.Idb=p.Idb AND p.SifProiz='RN-P1' AND p.Kolicina=3"
        Assert.That(Redovi(ZDekl.IMEMDB, sql), [Is].EquivalentTo({"RN-M1 6", "RN-M'1 3"}), Poruke)
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT l.Opis FROM ListRadNal l, RadNalProizv p WHERE l.Idb=p.Idb AND p.SifProiz='RN-P1'"), [Is].EqualTo({"Ormari za skladiste u drugoj hali, hitno"}), Poruke)
    End Sub

    ''' <summary>A hand-over note of a work order's product to a sales warehouse takes its pieces into that warehouse's stock,
    ''' as a receipt in the wholesale books at the order's cost, and marks them delivered on the order, once even when the note
    ''' is saved again; a line deleted then takes its pieces back out of that warehouse's stock.</summary>
    <Test>
    Public Sub HandOverNotePutsTheWorkOrdersProductIntoStock()
        Artikl("RN-P2", "Stolica", 1, 0, 80)
        Artikl("RN-P11", "Ormaric", 1, 0, 30)
        Dim prodaja = ProdajnoSkladiste()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(Idb), 0) + 1 FROM ListRadNal").Rows(0)(0))
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO ListRadNal (Idb, Red_br, RbSort, Datum, Status, Opis, BrKomIzd, BrKomSkl, UkVr, UkNormVr, UkIzdNormVr, OdstPlus, OdstMinus) " &
               "VALUES (@p0, @p0, @p0, @p1, ' ', 'RN', 0, 0, 0, 0, 0, 0, 0)", idb, New Date(CInt(ZDekl.GODINA), 3, 1))
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadNalProizv (Idb, Red_br, SifProiz, Naziv, Kolicina, BrKomIzd, BrKomSkl, UkRNPVr) VALUES (@p0, 1, 'RN-P2', 'Stolica', 4, 0, 0, 200)", idb)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadNalProizv (Idb, Red_br, SifProiz, Naziv, Kolicina, BrKomIzd, BrKomSkl, UkRNPVr) VALUES (@p0, 2, 'RN-P11', 'Ormaric', 2, 0, 0, 60)", idb)
        NovaPredatnica(prodaja, idb, Sub(f)
            f.Button1.PerformClick()
            f.btnListaRN.PerformClick()
            f.btnOK.PerformClick()
        End Sub)
        Dim stanje = "SELECT Sifra, TekKol" & prodaja & " FROM Roba WHERE Sifra IN ('RN-P2', 'RN-P11') ORDER BY Sifra"
        Assert.That(Redovi(ZDekl.IMELISTMDB, stanje), [Is].EqualTo({"RN-P11 2", "RN-P2 4"}), Poruke)
        Assert.That(Redovi("ROBZ" & ZDekl.RbFirme & "_" & ZDekl.GODINA, "SELECT Ulaz, NV FROM DokStavke WHERE Sifra='RN-P2'"), [Is].EqualTo({"4 200"}))
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT l.Status, p.BrKomSkl FROM ListRadNal l, RadNalProizv p WHERE l.Idb=p.Idb AND p.Idb=" & idb & " AND p.SifProiz='RN-P2'"), [Is].EqualTo({"x 4"}))
        ' Saved again without one line, the note leaves the other's pieces delivered as they were; another sales warehouse
        ' cannot be picked for it then, so its goods stay in the warehouse it was saved to.
        Dim druga = CInt(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT MAX(Red_br) + 1 FROM Skladista").Rows(0)(0))
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Skladista (Red_br, ImeSkl, Tip, ImeTipa) VALUES (@p0, 'Prodaja RN 2', 1, 'Veleprodaja')", druga)
        Ekran.KadSeOtvori(Of frmPredatnica)(Sub(f)
            f.chkOmogIzm.Checked = True
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P11")
            f.btnBrisi.PerformClick()
            Ekran.KadSeOtvori(Of frmSkladista)(Sub(s)
                Redak(s.C1TrueDBGrid1, "Red_br", druga)
                s.btnPreslikaj.PerformClick()
            End Sub)
            f.Button1.PerformClick()
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaPredatnica)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Idb", Sesija.Upit(ZDekl.IMEMDB, "SELECT Idb FROM Predatnice WHERE Sifra='RN-P2'").Rows(0)(0))
            f.btnOtvori.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuPredatnice.PerformClick()
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT BrKomSkl FROM RadNalProizv WHERE SifProiz='RN-P2' AND Idb=" & idb), [Is].EqualTo({"4"}), Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, stanje), [Is].EqualTo({"RN-P11 0", "RN-P2 4"}), Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT COALESCE(TekKol" & druga & ", 0) FROM Roba WHERE Sifra='RN-P2'"), [Is].EqualTo({"0"}), Poruke)
    End Sub

    ''' <summary>A work order for one product, put into the list of its products by frmSrediViseProizv (which the main window
    ''' opens on start with several products on a document), is handed over at the order's cost, 150 for its 5 pieces.</summary>
    <Test>
    Public Sub WorkOrderForOneProductHandedOverAfterItsProductIsListed()
        Artikl("RN-P12", "Klupa", 1)
        Dim prodaja = ProdajnoSkladiste()
        Dim idb = ListaniRadniNalog("RN-P12")
        NovaPredatnica(prodaja, idb, Sub(f)
            f.Button1.PerformClick()
            Try
                f.btnListaRN.PerformClick()
                f.btnOK.PerformClick()
            Catch ex As Exception
                Ekran.Poruke.Add(ex.Message)
                f.btnOdustani.PerformClick()
            End Try
        End Sub)
        Assert.That(Redovi("ROBZ" & ZDekl.RbFirme & "_" & ZDekl.GODINA, "SELECT Ulaz, NV FROM DokStavke WHERE Sifra='RN-P12'"), [Is].EqualTo({"5 150"}), Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT TekKol" & prodaja & " FROM Roba WHERE Sifra='RN-P12'"), [Is].EqualTo({"5"}), Poruke)
    End Sub

    ''' <summary>A hand-over note whose lines are all deleted (Briši sve retke) is saved with OK and leaves the products' stock
    ''' in the note's own warehouse as it was.</summary>
    <Test>
    Public Sub HandOverNoteClearedOfAllLinesLeavesTheirStockHere()
        Artikl("RN-P16", "Klupa", 1, 3, 40)
        Artikl("RN-P17", "Stolac", 1)
        Dim prodaja = ProdajnoSkladiste()
        Dim idb = ListaniRadniNalog("RN-P16")
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadNalProizv (Idb, Red_br, SifProiz, Naziv, Kolicina, BrKomIzd, BrKomSkl, UkRNPVr) VALUES (@p0, 2, 'RN-P17', 'Stolac', 2, 0, 0, 60)", idb)
        Dim otvorena = True
        NovaPredatnica(prodaja, idb, Sub(f)
            f.Button1.PerformClick()
            f.btnListaRN.PerformClick()
            f.btnBrisiretke.PerformClick()
            f.btnOK.PerformClick()
            otvorena = f.Visible
            If otvorena Then f.btnOdustani.PerformClick()
        End Sub)
        Assert.That(otvorena, [Is].False, Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT TekKol" & Skl & ", TekSaldN" & Skl & " FROM Roba WHERE Sifra='RN-P16'"), [Is].EqualTo({"3 120"}), Poruke)
    End Sub

    ''' <summary>A work order for one product, put into the list of its products by frmSrediViseProizv, takes another product in
    ''' the window for several products, numbered after the first.</summary>
    <Test>
    Public Sub ListedWorkOrderForOneProductTakesAnotherProduct()
        Artikl("RN-P13", "Klupa", 1)
        Artikl("RN-P14", "Stolac", 1)
        Dim idb = ListaniRadniNalog("RN-P13")
        Ekran.KadSeOtvori(Of frmRadniNalogVise)(Sub(f)
            f.btnDodProizv.PerformClick()
            ' The code is typed only into a line that was added.
            If CType(f.C1TrueDBGrid2.DataSource, DataView).Count = 2 Then Upisi(f.C1TrueDBGrid2, "SifProiz", "RN-P14")
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Idb", idb)
            f.btnOtvori.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT SifProiz, Red_br FROM RadNalProizv WHERE SifProiz IN ('RN-P13', 'RN-P14') ORDER BY Red_br"), [Is].EqualTo({"RN-P13 1", "RN-P14 2"}), Poruke)
    End Sub

    ''' <summary>Opening stock of 10 at 2 shows in the warehouse's stock; an inventory that counts 7 gives a shortage of 3 in
    ''' the differences and leaves 7 in stock.</summary>
    <Test>
    Public Sub OpeningStockShowsInStockAndInventoryGivesTheDifference()
        Artikl("RN-M3", "Vijak", 0)
        Ekran.KadSeOtvori(Of frmPocStanje)(Sub(f)
            f.btnDodaj.PerformClick()
            Upisi(f.C1TrueDBGrid1, "Sifra", "RN-M3")
            Upisi(f.C1TrueDBGrid1, "Kolicina", "10")
            Upisi(f.C1TrueDBGrid1, "Jed_cj", "2")
            f.btnOK.PerformClick()
        End Sub)
        Sesija.Glavna.mnuPocSt.PerformClick()
        Dim stanje = "SELECT TekKol" & Skl & ", TekSaldN" & Skl & " FROM Roba WHERE Sifra='RN-M3'"
        Assert.That(Redovi(ZDekl.IMELISTMDB, stanje), [Is].EqualTo({"10 20"}), Poruke)
        Dim razlike As DataView = Nothing
        Ekran.KadSeOtvori(Of frmInventura)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-M3")
            Upisi(f.C1TrueDBGrid1, "InvStanje", "7")
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmInvRazlike)(Sub(f)
            razlike = CType(CType(f.C1TrueDBGrid1, DataGridView).DataSource, DataView)
            f.btnIzlaz.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaInventura)(Sub(f)
            f.btnNova.PerformClick()
            f.btnRazlike.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuInvent.PerformClick()
        Assert.That(razlike.Cast(Of DataRowView).Select(Function(r) r("Sifra") & " " & r("Tip") & " " & r("Kolicina")), [Is].EqualTo({"RN-M3 18 3"}), Poruke)
        Assert.That(Redovi(ZDekl.IMELISTMDB, stanje)(0), Does.StartWith("7 "))
    End Sub

    ''' <summary>An inventory shown on screen before OK, while the Dummy table holds two rows, still saves its count.</summary>
    <Test>
    Public Sub InventoryPrintedBeforeOKIsSaved()
        Artikl("RN-M7", "Matica", 0, 6, 2)
        Sesija.Izvrsi(ZDekl.IMEMDB, "DELETE FROM Dummy")
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO Dummy (Text1) VALUES ('')")
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO Dummy (Text1) VALUES ('')")
        Ekran.KadSeOtvori(Of frmReport)(Sub(f) f.Button1.PerformClick())
        Ekran.KadSeOtvori(Of frmInventura)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-M7")
            Upisi(f.C1TrueDBGrid1, "InvStanje", "4")
            f.btnNaEkran.PerformClick()
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaInventura)(Sub(f)
            f.btnNova.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuInvent.PerformClick()
        Sesija.Izvrsi(ZDekl.IMEMDB, "DELETE FROM Dummy")
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT InvStanje FROM InvListe WHERE Sifra='RN-M7'"), [Is].EqualTo({"4"}), Poruke)
    End Sub

    ''' <summary>The differences of a later inventory in the list show that inventory's ID number, not the first one's.</summary>
    <Test>
    Public Sub InventoryDifferencesShowTheirOwnInventory()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(Idb), 0) + 1 FROM TrgKnj").Rows(0)(0))
        Dim rbtk = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(RbTK), 0) + 1 FROM TrgKnj").Rows(0)(0))
        For i = 0 To 1
            Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb, VezniIdb, Tip, Opis, BrSkl, Red_br, RbSort, RbTK, IdbZPC, RucnaNiv, Datum) VALUES (@p0, 0, 16, 'Inventura', @p1, @p0, @p0, @p2, -1, 1, @p3)",
                          idb + i, Skl, rbtk + i, New Date(CInt(ZDekl.GODINA), 6, 1))
        Next
        Dim prikazan = ""
        Ekran.KadSeOtvori(Of frmInvRazlike)(Sub(f)
            prikazan = f.lblIDB.Text
            f.btnIzlaz.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaInventura)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Idb", idb + 1)
            f.btnRazlike.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuInvent.PerformClick()
        Assert.That(prikazan, [Is].EqualTo((idb + 1).ToString()), Poruke)
    End Sub

    ''' <summary>An inventory deleted from the list (context menu Briši) gives its article back the stock from before it
    ''' and leaves the list of another warehouse's inventory of the same ID number.</summary>
    <Test>
    Public Sub DeletedInventoryGivesBackTheStockBeforeIt()
        Artikl("RN-M9", "Zakovica", 0, 10, 2)
        ' A receipt of its 10 pieces on the 2nd of January.
        Dim primka = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(Idb), 0) + 1 FROM TrgKnj").Rows(0)(0)), dan = New Date(CInt(ZDekl.GODINA), 1, 2)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb, Tip, BrSkl, RbTK, Opis, Datum) VALUES (@p0, 1, @p1, 0, 'Primka', @p2)", primka, Skl, dan)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO DokStavke (Idb, Ids, Tip, BrSkl, RbTK, Datum, Sifra, Naziv, Jed_mj, StopaPDV, Mjera, Kolicina, NC, PC, NV, PV, Ulaz, Izlaz, Stanje, NSaldo, PSaldo) " &
                      "VALUES (@p0, '1', 1, @p1, 0, @p2, 'RN-M9', 'Zakovica', 'kom', 0, 1, 10, 2, 2, 20, 20, 10, 0, 10, 20, 20)", primka, Skl, dan)
        Ekran.KadSeOtvori(Of frmInventura)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-M9")
            Upisi(f.C1TrueDBGrid1, "InvStanje", "7")
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaInventura)(Sub(f)
            f.btnNova.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuInvent.PerformClick()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT MAX(Idb) FROM TrgKnj WHERE Tip=16 AND BrSkl=@p0", Skl).Rows(0)(0))
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO InvListe (BrSkl, Idb, Red_br, Sifra, InvStanje) VALUES (@p0, @p1, 1, 'RN-M9', 4)", Skl + 1, idb)
        Ekran.KadSeOtvori(Of frmListaInventura)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Idb", idb)
            f.mnuBrisi.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuInvent.PerformClick()
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT TekKol" & Skl & " FROM Roba WHERE Sifra='RN-M9'"), [Is].EqualTo({"10"}), Poruke)
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT BrSkl FROM InvListe WHERE Sifra='RN-M9'"), [Is].EqualTo({(Skl + 1).ToString()}), Poruke)
    End Sub

    ''' <summary>A material's code is refused as a work order's product, and the order given up on entry leaves nothing.</summary>
    <Test>
    Public Sub WorkOrderRefusesAMaterialAsProductAndLeavesNothingWhenGivenUp()
        Artikl("RN-M4", "Boja", 0)
        Dim prije = Redovi(ZDekl.IMEMDB, "SELECT COUNT(*) FROM ListRadNal")
        Ekran.KadSeOtvori(Of frmRadniNalogVise)(Sub(f)
            f.btnDodProizv.PerformClick()
            Upisi(f.C1TrueDBGrid2, "SifProiz", "RN-M4")
            CType(f.C1TrueDBGrid2, DataGridView).CancelEdit()
            f.btnOdustani.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            f.btnNova.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Assert.That(Ekran.Poruke, Has.Member("Šifre RN-M4 nema u listi proizvoda."))
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT COUNT(*) FROM ListRadNal"), [Is].EqualTo(prije), Poruke)
        Assert.That(Redovi(ZDekl.IMEMDB, "SELECT Idb FROM RadNalProizv WHERE SifProiz='RN-M4'"), [Is].Empty)
    End Sub

    ''' <summary>A line added to the work orders' list with Dodaj redak, not yet opened, leaves the list opening again
    ''' without an error and with the totals of its orders.</summary>
    <Test>
    Public Sub LineAddedToTheWorkOrdersListLeavesItsTotals()
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            f.mnuDodaj.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Dim ukupno = ""
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            ukupno = f.lblVr.Text
            f.Close()
        End Sub)
        Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Assert.That(Ekran.Poruke, [Is].Empty)
        Assert.That(ukupno, [Is].EqualTo(Format(CDbl(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(SUM(UkVr), 0) FROM ListRadNal").Rows(0)(0)), "Standard")))
    End Sub

    ''' <summary>In the work orders' list filtered by a product, Otvori opens the work order, not the window that copies
    ''' an order's materials.</summary>
    <Test>
    Public Sub ListFilteredByProductOpensTheWorkOrder()
        Artikl("RN-P9", "Vitrina", 1)
        Dim idb = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(Idb), 0) + 1 FROM ListRadNal").Rows(0)(0))
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO ListRadNal (Idb, Red_br, RbSort, Datum, Status, Opis, SifraProizvoda, NazivProizvoda, Kolicina, BrKomIzd, BrKomSkl, UkVr, UkNormVr, UkIzdNormVr, OdstPlus, OdstMinus) " &
               "VALUES (@p0, @p0, @p0, @p1, ' ', 'RN', 'RN-P9', 'Vitrina', 1, 0, 0, 0, 0, 0, 0, 0)", idb, New Date(CInt(ZDekl.GODINA), 3, 1))
        Dim otvoreno As New List(Of String), brproiz = Dekl.BRPROIZPODOK
        Ekran.KadSeOtvori(Of frmListaProizvoda)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P9")
            f.btnPreslikaj.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmRadniNalog)(Sub(f)
            otvoreno.Add(f.Name)
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmPreslikajRadniNalog)(Sub(f)
            otvoreno.Add(f.Name)
            f.btnOdustani.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            f.btnProizvod.PerformClick()
            Redak(f.C1TrueDBGrid1, "Idb", idb)
            f.btnOtvori.PerformClick()
            If f.Visible Then f.Close()
        End Sub)
        Try
            Dekl.BRPROIZPODOK = 1
            Sesija.Glavna.mnuRadniNalozi.PerformClick()
        Finally
            Dekl.BRPROIZPODOK = brproiz
        End Try
        Assert.That(otvoreno, [Is].EqualTo({"frmRadniNalog"}), Poruke)
    End Sub

    ''' <summary>A product still in stock is not removed from the products list.</summary>
    <Test>
    Public Sub ProductInStockIsNotRemovedFromTheList()
        Artikl("RN-P5", "Polica", 1, 5, 10)
        Ekran.KadSeOtvori(Of frmListaProizvoda)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P5")
            f.btnBrisi.PerformClick()
            f.btnIzlaz.PerformClick()
        End Sub)
        Sesija.Glavna.mnuListaProizvoda.PerformClick()
        Assert.That(Ekran.Poruke, Has.Member("Ne možete izbaciti sa popisa" & Chr(13) & "artikl čije stanje nije na nuli."))
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT Naziv FROM Roba WHERE Sifra='RN-P5'"), [Is].EqualTo({"Polica"}))
    End Sub

    ''' <summary>A product renamed in the products list keeps its stock.</summary>
    <Test>
    Public Sub RenamedProductKeepsItsStock()
        Artikl("RN-P8", "Regal", 1, 5, 10)
        Ekran.KadSeOtvori(Of frmListaProizvoda)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P8")
            Upisi(f.C1TrueDBGrid1, "Naziv", "Regal bijeli")
            f.btnIzlaz.PerformClick()
        End Sub)
        Sesija.Glavna.mnuListaProizvoda.PerformClick()
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT Naziv, TekKol" & Skl & " FROM Roba WHERE Sifra='RN-P8'"), [Is].EqualTo({"Regal bijeli 5"}), Poruke)
    End Sub

    ''' <summary>Copying another product's norm (chosen in frmListaPrizvodaZaNormativ) adds its quantities to the materials
    ''' already in the norm and adds the others.</summary>
    <Test>
    Public Sub CopiedNormAddsToTheMaterialsAlreadyThere()
        Artikl("RN-M5", "Daska", 0)
        Artikl("RN-M6", "Ljepilo", 0)
        Artikl("RN-P6", "Klupa", 1)
        Artikl("RN-P7", "Stol", 1)
        For Each n In {"RN-P6 RN-M5 2", "RN-P6 RN-M6 1", "RN-P7 RN-M5 1"}
            Dim d = n.Split(" "c)
            Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Normativ (Red_br, SifrNorm, Sifra, Naziv, Jed_mj, Kolicina) VALUES (1, @p0, @p1, @p1, 'kom', @p2)", d(0), d(1), CInt(d(2)))
        Next
        Ekran.KadSeOtvori(Of frmListaPrizvodaZaNormativ)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P6")
            f.btnPreslikaj.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of fmTipArtikla)(Sub(f)
            f.btnPrekopiraj.PerformClick()
            f.btnOK.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListaProizvoda)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Sifra", "RN-P7")
            f.btnNormativ.PerformClick()
            f.btnIzlaz.PerformClick()
        End Sub)
        Sesija.Glavna.mnuListaProizvoda.PerformClick()
        Assert.That(Redovi(ZDekl.IMELISTMDB, "SELECT Sifra, Kolicina FROM Normativ WHERE SifrNorm='RN-P7' ORDER BY Sifra"), [Is].EqualTo({"RN-M5 3", "RN-M6 1"}), Poruke)
    End Sub

    ''' <summary>A work order for 5 pieces of the product sifra at 150, made for one product and put into the list of its
    ''' products by frmSrediViseProizv, as the main window does on start with several products on a document.</summary>
    Private Shared Function ListaniRadniNalog(sifra As String) As Integer
        Dim idb = CInt(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(MAX(Idb), 0) + 1 FROM ListRadNal").Rows(0)(0))
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO ListRadNal (Idb, Red_br, RbSort, Datum, Status, Opis, SifraProizvoda, NazivProizvoda, Kolicina, BrKomIzd, BrKomSkl, UkVr, UkNormVr, UkIzdNormVr, OdstPlus, OdstMinus) " &
               "VALUES (@p0, @p0, @p0, @p1, ' ', 'RN', @p2, 'Klupa', 5, 0, 0, 150, 0, 0, 0, 0)", idb, New Date(CInt(ZDekl.GODINA), 3, 1), sifra)
        Ekran.KadSeOtvori(Of frmSrediViseProizv)(Sub(f) f.Button1.PerformClick())
        Using sredi As New frmSrediViseProizv
            sredi.ShowDialog()
        End Using
        Return idb
    End Function

    ''' <summary>The program's settings, saved as when its window is left, tell the wholesale program's stand-in the open
    ''' company and year; it makes the wholesale warehouse and books. Returns that warehouse's number.</summary>
    Private Shared Function ProdajnoSkladiste() As Object
        Dim postava As New frmPostava
        postava.Show()
        postava.Close()
        Global.Veleprodaja.Main({ZDekl.PostavaPath})
        Return Sesija.Upit(ZDekl.IMELISTMDB, "SELECT MIN(Red_br) FROM Skladista WHERE Tip=1").Rows(0)(0)
    End Function

    ''' <summary>Obrada, Predatnice, Nova: the sales warehouse prodaja and the work order idb picked, then unos on the note.</summary>
    Private Shared Sub NovaPredatnica(prodaja As Object, idb As Integer, unos As Action(Of frmPredatnica))
        Ekran.KadSeOtvori(Of frmSkladista)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Red_br", prodaja)
            f.btnPreslikaj.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmListRadNal)(Sub(f)
            Redak(f.C1TrueDBGrid1, "Idb", idb)
            f.btnPreslikaj.PerformClick()
        End Sub)
        Ekran.KadSeOtvori(Of frmPredatnica)(unos)
        Ekran.KadSeOtvori(Of frmListaPredatnica)(Sub(f)
            f.btnNova.PerformClick()
            f.Close()
        End Sub)
        Sesija.Glavna.mnuPredatnice.PerformClick()
    End Sub

    ''' <summary>Puts an article (a material when normativ is 0, a product when 1) into the list, with the columns the forms
    ''' read, and kol of it at cijena in warehouse Skl.</summary>
    Private Shared Sub Artikl(sifra As String, naziv As String, normativ As Integer, Optional kol As Double = 0, Optional cijena As Double = 0)
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "INSERT INTO Roba (Rb, Sifra, Naziv, Artikl, Spec, SifraGrupe, Jed_mj, BarKod, PC, MPC, PCVal, PCsaPDV, StopaPDV, StopaPPotr, " &
               "TipPoreza, Proizvodac, Mjera, MinKol, Normativ, GotProizv, RobUsl, DodanArt, TekKol" & Skl & ", TekSaldN" & Skl & ", TekSaldP" & Skl & ") " &
               "VALUES (1, @p0, @p1, '', '', '', 'kom', '', @p2, @p2, 0, @p2, 0, 0, '0', '', 1, 0, @p3, 0, 1, 2, @p4, @p5, @p5)", sifra, naziv, cijena, normativ, kol, kol * cijena)
    End Sub

    ''' <summary>The rows of a query on baza, each as its values joined by spaces.</summary>
    Private Shared Function Redovi(baza As String, sql As String) As String()
        Return Sesija.Upit(baza, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function

    Private Shared Function Poruke() As String
        Return String.Join(vbLf, Ekran.Poruke)
    End Function

    ''' <summary>Puts the columns first in this order, as the form's grid layout (a resource this build lacks) has them.</summary>
    Private Shared Sub Raspored(g As DataGridView, ParamArray polja() As String)
        Dim stupci = g.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) If(polja.Contains(c.DataPropertyName), Array.IndexOf(polja, c.DataPropertyName), 1000 + c.DisplayIndex)).ToList()
        For i = 0 To stupci.Count - 1
            stupci(i).DisplayIndex = i
        Next
    End Sub

    ''' <summary>Clicks the grid's row whose polje holds vrijednost.</summary>
    Private Shared Sub Redak(g As DataGridView, polje As String, vrijednost As Object)
        Dim x = g.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DataPropertyName = polje).Index
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow)().First(Function(r) Equals(r.Cells(x).Value?.ToString(), vrijednost.ToString())).Cells(x)
    End Sub

    ''' <summary>Clicks the current row's cell of the column and types tekst into it as the keyboard does, ending with Enter.</summary>
    Private Shared Sub Upisi(g As C1TrueDBGrid, stupac As String, tekst As String)
        g.Focus()
        Dim k = g.Splits(0).DisplayColumns.IndexOf(g.Splits(0).DisplayColumns(stupac))
        If g.Col <> k Then g.Col = k
        Dim dg As DataGridView = g
        dg.CurrentCell = dg.Rows(dg.CurrentCellAddress.Y).Cells(dg.CurrentCellAddress.X)
        g.EditActive = True
        g.EditingControl.Text = ""
        Ekran.Tipkaj(g.EditingControl, tekst & vbCr)
        Ekran.Cekaj(Function() Not g.EditActive, 5)
    End Sub

End Class
