Imports Proizvodnja

''' <summary>The article list and card (frmRobListN, frmArtikl, fmTipArtikla, frmIzbArt) and the partner list (frmListKupDob, frmKupDob).</summary>
<TestFixture>
Public Class Artikli

    <SetUp>
    Public Sub Priprema()
        Ekran.Ponisti()
    End Sub

    ''' <summary>Runs radnja on the next form of type T that opens; an exception it throws is kept as a message and closes the form.</summary>
    Private Shared Sub Na(Of T As Form)(radnja As Action(Of T))
        Ekran.KadSeOtvori(Of T)(Sub(f)
            Try
                radnja(f)
            Catch ex As Exception
                Ekran.Poruke.Add(ex.ToString())
                f.Close()
            End Try
        End Sub)
    End Sub

    ''' <summary>Opens the article list from the main menu (on article sifra), turns editing on, runs radnja, leaves by Izlaz.</summary>
    Private Shared Sub Lista(radnja As Action(Of frmRobListN), Optional sifra As String = "")
        ZDekl.ZArtikl = sifra
        Na(Of frmRobListN)(Sub(f)
            f.chkOmogIzm.Checked = True
            radnja(f)
            f.btnIzlaz.PerformClick()
        End Sub)
        Sesija.Glavna.mnuListArt.PerformClick()
    End Sub

    ''' <summary>Opens the article list as a document's code cell does: Preslikaj on, services and composites hidden.</summary>
    Private Shared Sub ListaKaoIzDokumenta()
        Dim stanje = {ZDekl.PRESLIKAJ, ZDekl.PRIKAZUJ_USLUGE, ZDekl.PRIKAZUJ_NORMATIV}
        ZDekl.PRESLIKAJ = True : ZDekl.PRIKAZUJ_USLUGE = False : ZDekl.PRIKAZUJ_NORMATIV = False
        Try
            Dim lista As New frmRobListN
            lista.ShowDialog()
            lista.Dispose()
        Finally
            ZDekl.PRESLIKAJ = stanje(0) : ZDekl.PRIKAZUJ_USLUGE = stanje(1) : ZDekl.PRIKAZUJ_NORMATIV = stanje(2)
        End Try
    End Sub

    ''' <summary>Fills the next article card with a code and a name, then runs kraj (OK by default).</summary>
    Private Shared Sub Kartica(sifra As String, naziv As String, Optional kraj As Action(Of frmArtikl) = Nothing)
        Na(Of frmArtikl)(Sub(k)
            k.txtSifra.Text = sifra
            Ekran.Tipkaj(k.txtNaziv, naziv)
            If kraj Is Nothing Then k.btnOK.PerformClick() Else kraj(k)
        End Sub)
    End Sub

    Private Shared Function Roba(sifra As String) As DataTable
        Return Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM Roba WHERE Sifra='" & sifra & "'")
    End Function

    ''' <summary>An article put straight into the list's table, with kolicina on stock in the first warehouse.</summary>
    Private Shared Sub UpisiArtikl(sifra As String, naziv As String, kolicina As Integer)
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra,Naziv,Artikl,Spec,Jed_mj,BarKod,Proizvodac,SifraGrupe,PC,MPC,PCVal,Mjera,TipPoreza,PCsaPDV,StopaPDV,StopaPPotr,Tbr,RobUsl,Normativ,GotProizv,TekKol1) " &
                    "VALUES ('" & sifra & "','" & naziv & "','','','kom','','','',10,0,0,1,'0',12.5,25,0,3,1,0,0," & kolicina & ")")
    End Sub

    ''' <summary>The user's list saved as an XML file: the rows, then the Dummy row giving the list's type.</summary>
    Private Shared Function XmlLista(tip As Integer, redovi As String) As String
        Dim fajl = IO.Path.GetTempFileName()
        IO.File.WriteAllText(fajl, "<NewDataSet>" & redovi & "<Dummy><Broj1>" & tip & "</Broj1><Text1>Lista</Text1><Text2>1.12.2026.</Text2><Text3>Druga firma</Text3></Dummy></NewDataSet>")
        Return fajl
    End Function

    Private Shared Function Partneri(uvjet As String) As DataTable
        Return Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM ListPart WHERE " & uvjet)
    End Function

    ''' <summary>Opens the partner list from the main menu (on partner idb), runs radnja, leaves by Izlaz.</summary>
    Private Shared Sub ListaPartnera(radnja As Action(Of frmListKupDob), Optional idb As Integer = -1)
        ZDekl.IDPartnPartnera = idb
        Na(Of frmListKupDob)(Sub(f)
            radnja(f)
            f.button4.PerformClick()
        End Sub)
        Sesija.Glavna.mnuKupDob.PerformClick()
    End Sub

    <Test>
    Public Sub NewArticleFromTheListIsSavedInRoba()
        Kartica("ART1", "Vijak M8")
        Lista(Sub(f) f.btnNovi.PerformClick())
        Dim t = Roba("ART1")
        Assert.That(t.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That({t.Rows(0)("Naziv"), t.Rows(0)("Jed_mj"), t.Rows(0)("RobUsl")}, [Is].EqualTo({"Vijak M8", "kom", 1}))
    End Sub

    ''' <summary>Dodaj redak: the new line's Šifra and Naziv are typed in the grid, and the list saves the article.</summary>
    <Test>
    Public Sub ArticleTypedIntoANewLineOfTheListIsSaved()
        Dim sifraOtkljucana = False
        Lista(Sub(f)
            f.btnDodaj.PerformClick()
            sifraOtkljucana = Not f.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra").Locked
            Dokumenti.Upisi(f.C1TrueDBGrid1, "Sifra", "ART10")
            Dokumenti.Upisi(f.C1TrueDBGrid1, "Naziv", "Zakovica")
        End Sub)
        Assert.That(sifraOtkljucana, String.Join(vbLf, Ekran.Poruke))
        Assert.That(Roba("ART10").Rows.Cast(Of DataRow).Select(Function(r) r("Naziv")), [Is].EqualTo({"Zakovica"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The card's FormClosing: its X is a cancel, also after a failed OK, even when an earlier card was confirmed.</summary>
    <Test>
    Public Sub ClosingTheCardWithItsXAddsNothing()
        Dim broj = -1
        Kartica("ART2", "Matica M8")
        Lista(Sub(f)
            f.btnNovi.PerformClick()
            Kartica("ART3", "Podloška", Sub(k) k.Close())
            f.btnNovi.PerformClick()
            Kartica("ART3", "", Sub(k)
                k.btnOK.PerformClick()
                k.Close()
            End Sub)
            f.btnNovi.PerformClick()
            broj = f.dsRobList.Tables("Roba").Select("Sifra='ART3'").Length
        End Sub)
        Assert.That(broj, [Is].EqualTo(0))
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Niste upisali naziv."}))
        Assert.That(Roba("ART2").Rows.Count, [Is].EqualTo(1))
        Assert.That(Roba("ART3").Rows.Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>izrStopuTrosarine as the excise boxes of an opened article are typed into; the list saves the rate.</summary>
    <Test>
    Public Sub ExciseRateIsTheSumOfTheRateBoxes()
        UpisiArtikl("ART4", "Ulje", 0)
        Dim stopa = ""
        Na(Of frmArtikl)(Sub(k)
            For Each b In {k.TextBox1, k.TextBox2, k.TextBox3, k.TextBox4, k.TextBox5}
                b.Text = ""
            Next
            Ekran.Tipkaj(k.TextBox1, "5")
            Ekran.Tipkaj(k.TextBox3, "2,5")
            stopa = k.txtStopaTrosarine.Text
            k.btnOK.PerformClick()
        End Sub)
        Lista(Sub(f) f.btnOtvori.PerformClick(), "ART4")
        Assert.That(stopa, [Is].EqualTo("7.5"), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Roba("ART4").Rows(0)("StopaTros"), [Is].EqualTo(7.5))
    End Sub

    <Test>
    Public Sub ArticleCodeAlreadyInTheListIsNotAddedAgain()
        UpisiArtikl("ART5", "Lim", 0)
        Kartica("ART5", "Drugi lim")
        Lista(Sub(f) f.btnNovi.PerformClick())
        Assert.That(Ekran.Poruke.Single(), [Does].StartWith("Artikl sa šifrom ART5 već postoji"))
        Assert.That(Roba("ART5").Rows.Cast(Of DataRow).Select(Function(r) r("Naziv")), [Is].EqualTo({"Lim"}))
    End Sub

    <Test>
    Public Sub OnlyAnArticleWithoutStockIsDeleted()
        UpisiArtikl("ART6", "Cijev", 4)
        UpisiArtikl("ART7", "Profil", 0)
        Lista(Sub(f) f.btnBrisi.PerformClick(), "ART6")
        Lista(Sub(f) f.btnBrisi.PerformClick(), "ART7")
        Assert.That(Ekran.Poruke.Where(Function(p) p.Contains("nije na nuli")).Count(), [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Roba("ART6").Rows.Count, [Is].EqualTo(1))
        Assert.That(Roba("ART7").Rows.Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>A row whose code was left empty (NULL) is deleted like any other.</summary>
    <Test>
    Public Sub ArticleWithoutACodeIsDeleted()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Naziv,Jed_mj,RobUsl) VALUES ('ARNUL','kom',1)")
        Lista(Sub(f)
            Dim dv As DataView = f.C1TrueDBGrid1.DataSource
            f.BindingContext(dv).Position = Enumerable.Range(0, dv.Count).First(Function(i) IsDBNull(dv(i)("Sifra")))
            f.btnBrisi.PerformClick()
        End Sub)
        Assert.That(Ekran.Poruke.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM Roba WHERE Naziv='ARNUL'").Rows.Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>Opened to pick for a document (services hidden), the list stands on the last article used; Preslikaj hands it over.</summary>
    <Test>
    Public Sub PickingListStandsOnTheLastArticleUsed()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra,Naziv,Jed_mj,RobUsl) VALUES ('ARU1','Prijevoz','kom',0)")
        UpisiArtikl("ARX1", "Ljepilo", 0)
        UpisiArtikl("ARX2", "Kist", 0)
        ZDekl.ZArtikl = "ARX1"
        Na(Of frmRobListN)(Sub(f) f.btnPreslikaj.PerformClick())
        ListaKaoIzDokumenta()
        Assert.That(ZDekl.PONISTI, [Is].False, String.Join(vbLf, Ekran.Poruke))
        Assert.That(Dekl.preslSifra, [Is].EqualTo("ARX1"))
    End Sub

    ''' <summary>The list's Jed_mj button: the unit picked with Preslikaj goes into the article; a unit added in the
    ''' unit list that is then closed with its X picks none, and the next article keeps its own unit.</summary>
    <Test>
    Public Sub UnitListClosedWithItsXLeavesTheArticlesUnit()
        UpisiArtikl("ARJ1", "Matica M6", 0)
        UpisiArtikl("ARJ2", "Matica M8", 0)
        Dim dodaj = False
        Na(Of frmListaJedMj)(Sub(j)
            If dodaj Then
                j.chkOmogIzmj.Checked = True
                j.btnDodaj.PerformClick()
                Dokumenti.Upisi(j.C1TrueDBGrid1, "Jed_mj", "kut")
                j.Close()
            Else
                Dim dv = CType(j.C1TrueDBGrid1.DataSource, DataView)
                j.BindingContext(dv).Position = dv.Cast(Of DataRowView).ToList().FindIndex(Function(r) CStr(r("Jed_mj")) = "kg")
                j.btnPreslikaj.PerformClick()
            End If
        End Sub)
        Lista(Sub(f)
            Dim g = f.C1TrueDBGrid1
            For Each sifra In {"ARJ1", "ARJ2"}
                Dim dv = CType(g.DataSource, DataView)
                g.Row = Enumerable.Range(0, dv.Count).First(Function(i) CStr(dv(i)("Sifra")) = sifra)
                g.Col = g.Splits(0).DisplayColumns.IndexOf(g.Splits(0).DisplayColumns("Jed_mj"))
                Dim k = g.Columns.Cast(Of C1.Win.C1TrueDBGrid.C1DataColumn).ToList().FindIndex(Function(c) c.DataField = "Jed_mj")
                Dim r = CType(g, DataGridView).GetCellDisplayRectangle(k, g.Row, False)
                Dim klik = GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                klik.Invoke(g, {New DataGridViewCellMouseEventArgs(k, g.Row, r.Width - 5, 5, New MouseEventArgs(MouseButtons.Left, 1, r.Right - 5, r.Top + 5, 0))})
                dodaj = True
            Next
        End Sub)
        Assert.That(Roba("ARJ1").Rows(0)("Jed_mj"), [Is].EqualTo("kg"), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Roba("ARJ2").Rows(0)("Jed_mj"), [Is].EqualTo("kom"))
        Assert.That(Sesija.Upit(ZDekl.IMEMDB, "SELECT Broj FROM ListJedMj WHERE Jed_mj = 'kut'").Rows.Count, [Is].EqualTo(1))
    End Sub

    ''' <summary>Opened from a document, the list hides composites; an article added there by Novi or Dodaj redak is still
    ''' numbered (Rb) after all the rows of Roba, not after the rows shown.</summary>
    <Test>
    Public Sub ArticleAddedWhileCompositesAreHiddenIsNumberedAfterAllArticles()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra,Naziv,Jed_mj,RobUsl,Normativ,GotProizv) VALUES ('RBF1','Ormar','kom',1,1,1)")
        Dim rb As New List(Of Object), broj As New List(Of Object)
        Kartica("RBF2", "Ručka")
        Na(Of frmRobListN)(Sub(f)
            Dim t = f.dsRobList.Tables("Roba")
            f.rbUredi.Checked = True
            f.chkOmogIzm.Checked = True
            f.btnNovi.PerformClick()
            rb.Add(t.Select("Sifra='RBF2'")(0)("Rb")) : broj.Add(t.Rows.Count)
            f.btnDodaj.PerformClick()
            rb.Add(t.Rows(t.Rows.Count - 1)("Rb")) : broj.Add(t.Rows.Count)
            Dokumenti.Upisi(f.C1TrueDBGrid1, "Sifra", "RBF3")
            Dokumenti.Upisi(f.C1TrueDBGrid1, "Naziv", "Šarka")
            f.btnIzlaz.PerformClick()
        End Sub)
        ListaKaoIzDokumenta()
        Assert.That(broj.Count, [Is].EqualTo(2), String.Join(vbLf, Ekran.Poruke))
        Assert.That(rb, [Is].EqualTo(broj))
    End Sub

    ''' <summary>fmTipArtikla from the list's Normativ button: a composite article is marked in Roba; a simple article added
    ''' with Novi after it is no composite's product (GotProizv 0), as the stock card's picker wants.</summary>
    <Test>
    Public Sub ArticleTypeComposedIsSaved()
        UpisiArtikl("ART8", "Stol", 0)
        Na(Of fmTipArtikla)(Sub(t)
            t.rbtSlozeni.Checked = True
            t.btnOK.PerformClick()
        End Sub)
        Lista(Sub(f) f.btnNormativ.PerformClick(), "ART8")
        Assert.That(Roba("ART8").Rows(0)("Normativ"), [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Kartica("ART12", "Šarka")
        Lista(Sub(f) f.btnNovi.PerformClick())
        Assert.That(Roba("ART12").Rows(0)("GotProizv"), [Is].EqualTo(0), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>F9's new VAT rates (UpisiPDVove): each article moves from its old rate once, also where the first
    ''' new rate is the second old one; an article without a rate keeps none.</summary>
    <Test>
    Public Sub NewVatRatesMoveEachArticleOnce()
        UpisiArtikl("ARV1", "Boja", 0)
        UpisiArtikl("ARV2", "Lak", 0)
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra,Naziv,Jed_mj,RobUsl) VALUES ('ARV0','Razrjeđivač','kom',1)")
        Sesija.Upit(ZDekl.IMELISTMDB, "UPDATE Roba SET StopaPDV=7 WHERE Sifra='ARV1'; UPDATE Roba SET StopaPDV=9 WHERE Sifra='ARV2'")
        ZDekl.StpPDV1St = 7 : ZDekl.StpPDV1Nv = 9 : ZDekl.StpPDV2St = 9 : ZDekl.StpPDV2Nv = 11
        ZDekl.PromjPDVvel = False : ZDekl.PromjPDVmal = False
        Lista(Sub(f) f.UpisiPDVove())
        Dim stope = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT StopaPDV FROM Roba WHERE Sifra LIKE 'ARV_' ORDER BY Sifra").Rows.Cast(Of DataRow).Select(Function(r) r(0))
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Gotovo."}))
        Assert.That(stope, [Is].EqualTo({DBNull.Value, 9, 11}))
    End Sub

    ''' <summary>A material put into the norm of an article made composite stays in its norm when the type is switched to
    ''' simple and back before the norm is closed.</summary>
    <Test>
    Public Sub NormLineStaysWhenTheTypeIsSwitchedBack()
        UpisiArtikl("ART14", "Polica", 0)
        UpisiArtikl("ART15", "Vijak", 0)
        Na(Of fmTipArtikla)(Sub(t)
            t.rbtSlozeni.Checked = True
            t.btnDodaj.PerformClick()
            Dokumenti.Upisi(t.C1TrueDBGrid1, "Sifra", "ART15")
            Dokumenti.Upisi(t.C1TrueDBGrid1, "Kolicina", "4")
            t.rbtJednostavni.Checked = True
            t.rbtSlozeni.Checked = True
            t.btnOK.PerformClick()
        End Sub)
        Lista(Sub(f) f.btnNormativ.PerformClick(), "ART14")
        Dim norma = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Sifra, Kolicina FROM Normativ WHERE SifrNorm='ART14'").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1))
        Assert.That(norma, [Is].EqualTo({"ART15 4"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The stock-card picker (frmIzbArt) finds the typed code and opens the card for it.</summary>
    <Test>
    Public Sub ArticlePickerOpensTheCardOfTheFoundArticle()
        UpisiArtikl("ARP9", "Brusna ploča", 0)
        UpisiArtikl("ART9", "Brusni papir", 0)
        Dim sifra = ""
        Na(Of frmKartica)(Sub(k)
            sifra = k.lblSifra.Text & " " & k.lblNaziv.Text
            k.Close()
        End Sub)
        Na(Of frmIzbArt)(Sub(f)
            Dim stupci = f.C1TrueDBGrid1.Splits(0).DisplayColumns
            f.C1TrueDBGrid1.Col = stupci.IndexOf(stupci("Sifra"))
            f.TextBox1.Text = "ART9"
            f.btnPrikazi.PerformClick()
            f.button4.PerformClick()
        End Sub)
        Sesija.Glavna.mnuKartice.PerformClick()
        Assert.That(sifra, [Is].EqualTo("ART9 Brusni papir"), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Two partners added through frmKupDob get the next Broj and Idb, and StrBroj from Broj.</summary>
    <Test>
    Public Sub NewPartnerFromThePartnerListIsSavedInListPart()
        Dim prije = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT ISNULL(MAX(Broj),0)+1, ISNULL(MAX(Idb),0)+1 FROM ListPart").Rows(0)
        Dim broj = CInt(prije(0)), idb = CLng(prije(1))
        Dim ime = "Drvo d.o.o."
        Na(Of frmKupDob)(Sub(k)
            Ekran.Tipkaj(k.txtNaziv, ime)
            k.txtOIB.Text = "12345678901"
            k.rbtDobavljac.Checked = True
            k.btnSpremi.PerformClick()
        End Sub)
        ListaPartnera(Sub(f)
            f.btnDodaj.PerformClick()
            ime = "Metal d.o.o."
            f.btnDodaj.PerformClick()
        End Sub)
        Dim t = Partneri("Ime_partnera IN ('Drvo d.o.o.','Metal d.o.o.') ORDER BY Broj")
        Assert.That(t.Rows.Count, [Is].EqualTo(2), String.Join(vbLf, Ekran.Poruke))
        Assert.That({t.Rows(0)("OIB"), t.Rows(0)("Tip")}, [Is].EqualTo({"12345678901", 2}))
        Assert.That({t.Rows(0)("Broj"), t.Rows(1)("Broj")}, [Is].EqualTo({broj, broj + 1}))
        Assert.That({t.Rows(0)("Idb"), t.Rows(1)("Idb")}, [Is].EqualTo({idb, idb + 1}))
        Assert.That(t.Rows(1)("StrBroj"), [Is].EqualTo(Format(broj + 1, "000")))
    End Sub

    ''' <summary>An address changed in the wide grid stays changed when a partner is then added through frmKupDob in the narrow one.</summary>
    <Test>
    Public Sub PartnerEditedInTheGridIsKeptWhenAnotherIsAddedThroughTheCard()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT ISNULL(MAX(Idb),0)+1 FROM ListPart").Rows(0)(0))
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip,Adresa) VALUES (" & idb & "," & idb & ",'" & idb & "','Cigla d.o.o.',1,'Ilica 2')")
        Na(Of frmKupDob)(Sub(k)
            Ekran.Tipkaj(k.txtNaziv, "Crijep d.o.o.")
            k.btnSpremi.PerformClick()
        End Sub)
        ListaPartnera(Sub(f)
            f.Button2.PerformClick()
            f.CheckBox1.Checked = True
            ' The edit as the grid writes it into the current row, the partner the list opened on.
            CType(f.BindingContext(f.C1TrueDBGrid1.DataSource).Current, DataRowView)("Adresa") = "Savska 7"
            f.Button3.PerformClick()
            f.btnDodaj.PerformClick()
        End Sub, idb)
        Assert.That(Partneri("Ime_partnera='Crijep d.o.o.'").Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Partneri("Idb=" & idb).Rows(0)("Adresa"), [Is].EqualTo("Savska 7"))
    End Sub

    ''' <summary>An address changed in the grid is saved on Izlaz also when the list was then filtered down to no rows.</summary>
    <Test>
    Public Sub PartnerEditIsSavedWhenTheListIsClosedOnAnEmptyFilter()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT ISNULL(MAX(Idb),0)+1 FROM ListPart").Rows(0)(0))
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip,Adresa) VALUES (" & idb & "," & idb & ",'" & idb & "','Beton d.o.o.',1,'Ilica 3')")
        Dim prazno = False
        ListaPartnera(Sub(f)
            f.Button2.PerformClick()
            f.CheckBox1.Checked = True
            ' The edit as the grid writes it into the current row, the partner the list opened on.
            CType(f.BindingContext(f.C1TrueDBGrid1.DataSource).Current, DataRowView)("Adresa") = "Savska 9"
            ' Customers-and-suppliers (Tip 3), of whom the list has none.
            f.rbtKupDob.Checked = True
            prazno = CType(f.C1TrueDBGrid1.DataSource, DataView).Count = 0
        End Sub, idb)
        Assert.That(prazno, String.Join(vbLf, Ekran.Poruke))
        Assert.That(Partneri("Idb=" & idb).Rows(0)("Adresa"), [Is].EqualTo("Savska 9"))
    End Sub

    ''' <summary>Dodaj in the wide grid on Kupci+dobavljači adds a customer-and-supplier and makes it the current row, so the name typed goes into it.</summary>
    <Test>
    Public Sub PartnerAddedInTheGridOnCustomersAndSuppliersIsOneOfThem()
        Dim idb = CInt(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT ISNULL(MAX(Idb),0)+1 FROM ListPart").Rows(0)(0))
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip,Sjediste,OIB) VALUES (" & idb & "," & idb & ",'" & idb & "','Žbuka d.o.o.',3,'Zagreb','11111111111')")
        Try
            ListaPartnera(Sub(f)
                f.Button2.PerformClick()
                f.rbtKupDob.Checked = True
                f.btnDodaj.PerformClick()
                Dokumenti.Upisi(f.C1TrueDBGrid1, "Ime_partnera", "Gips d.o.o.")
                Dokumenti.Upisi(f.C1TrueDBGrid1, "Sjediste", "Split")
                Dokumenti.Upisi(f.C1TrueDBGrid1, "OIB", "22222222222")
            End Sub, idb)
            Assert.That(Partneri("Idb=" & idb).Rows(0)("Ime_partnera"), [Is].EqualTo("Žbuka d.o.o."), String.Join(vbLf, Ekran.Poruke))
            Dim t = Partneri("Idb=" & idb + 1)
            Assert.That(t.Rows.Count, [Is].EqualTo(1))
            Assert.That({t.Rows(0)("Ime_partnera"), t.Rows(0)("Tip")}, [Is].EqualTo({"Gips d.o.o.", 3}))
        Finally
            ' PartnerEditIsSavedWhenTheListIsClosedOnAnEmptyFilter needs a list with no customers-and-suppliers.
            Sesija.Upit(ZDekl.IMELISTMDB, "DELETE FROM ListPart WHERE Idb IN (" & idb & "," & idb + 1 & ")")
        End Try
    End Sub

    <Test>
    Public Sub PartnerWithoutANameIsNotSaved()
        Dim broj = Partneri("1=1").Rows.Count
        Na(Of frmKupDob)(Sub(k)
            k.txtOIB.Text = "98765432109"
            k.btnSpremi.PerformClick()
            k.btnOdustani.PerformClick()
        End Sub)
        ListaPartnera(Sub(f) f.btnDodaj.PerformClick())
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Niste upisali naziv partnera."}))
        Assert.That(Partneri("1=1").Rows.Count, [Is].EqualTo(broj))
    End Sub

    ''' <summary>Prikaži opens the current partner in frmKupDob; Spremi changes its row, adding none.</summary>
    <Test>
    Public Sub EditedPartnerIsSavedInItsRow()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip,Adresa) VALUES (901,901,'901','Boje d.o.o.',1,'Ilica 1')")
        Dim adresa = ""
        Na(Of frmKupDob)(Sub(k)
            adresa = k.txtAdresa.Text
            k.txtAdresa.Text = "Vukovarska 5"
            k.btnSpremi.PerformClick()
        End Sub)
        ListaPartnera(Sub(f) f.btnPrikazi.PerformClick(), 901)
        Assert.That(adresa, [Is].EqualTo("Ilica 1"))
        Dim t = Partneri("Ime_partnera='Boje d.o.o.'")
        Assert.That(t.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(t.Rows(0)("Adresa"), [Is].EqualTo("Vukovarska 5"))
    End Sub

    ''' <summary>Deleting a partner also deletes its accounts (ListaKupDobKonta) and their chart rows (KonPlan).</summary>
    <Test>
    Public Sub DeletedPartnerTakesItsAccountsAlong()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip) VALUES (902,902,'902','Staklo d.o.o.',1);" &
                    "INSERT INTO ListaKupDobKonta (Idb,Broj,Konto,Opis) VALUES (902,1,'1200902','Staklo d.o.o.');" &
                    "INSERT INTO KonPlan (Konto,Opis) VALUES ('1200902','Staklo d.o.o.')")
        ListaPartnera(Sub(f) f.btnBrisi.PerformClick(), 902)
        Assert.That(Partneri("Idb=902").Rows.Count, [Is].EqualTo(0), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM ListaKupDobKonta WHERE Idb=902").Rows.Count, [Is].EqualTo(0))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT * FROM KonPlan WHERE Konto='1200902'").Rows.Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>A partner whose StrBroj is another partner's Idb (numbered per type, as an imported list is) takes its own accounts along, not the other's.</summary>
    <Test>
    Public Sub DeletedPartnerTakesItsOwnAccountsNotThoseOfItsStrBroj()
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip) VALUES (903,4,'904','Kamen d.o.o.',1);" &
                    "INSERT INTO ListPart (Idb,Broj,StrBroj,Ime_partnera,Tip) VALUES (904,5,'905','Pijesak d.o.o.',1);" &
                    "INSERT INTO ListaKupDobKonta (Idb,Broj,Konto,Opis) VALUES (903,1,'1200903','Kamen d.o.o.');" &
                    "INSERT INTO ListaKupDobKonta (Idb,Broj,Konto,Opis) VALUES (904,1,'1200904','Pijesak d.o.o.');" &
                    "INSERT INTO KonPlan (Konto,Opis) VALUES ('1200903','Kamen d.o.o.');" &
                    "INSERT INTO KonPlan (Konto,Opis) VALUES ('1200904','Pijesak d.o.o.')")
        ListaPartnera(Sub(f) f.btnBrisi.PerformClick(), 903)
        Assert.That(Partneri("Idb IN (903,904)").Rows.Cast(Of DataRow).Select(Function(r) CLng(r("Idb"))), [Is].EqualTo({904L}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Idb FROM ListaKupDobKonta WHERE Idb IN (903,904)").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))), [Is].EqualTo({904L}))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Konto FROM KonPlan WHERE Konto IN ('1200903','1200904')").Rows.Cast(Of DataRow).Select(Function(r) r(0)), [Is].EqualTo({"1200904"}))
    End Sub

    ''' <summary>Učitaj listu artikala: every article of the user's XML list that the list lacks is added.</summary>
    <Test>
    Public Sub ArticlesOfAnXmlListAreAllAdded()
        UpisiArtikl("UV0", "Lim", 0)
        Dim fajl = XmlLista(2, String.Concat({"UV1", "UV2", "UV3"}.Select(Function(s) "<Roba><Sifra>" & s & "</Sifra><Naziv>Uvoz</Naziv></Roba>")))
        Na(Of frmUcitListArt)(Sub(u)
            u.lblDir.Text = fajl
            u.btnUzmi.PerformClick()
            u.btnPrekopiraj.PerformClick()
            u.btnIzlaz.PerformClick()
        End Sub)
        Lista(Sub(f) f.btnUcitaj.PerformClick())
        IO.File.Delete(fajl)
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Gotovo. Artikli prekopirani."}))
        Assert.That(Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Sifra FROM Roba WHERE Naziv='Uvoz' ORDER BY Sifra").Rows.Cast(Of DataRow).Select(Function(r) r(0)), [Is].EqualTo({"UV1", "UV2", "UV3"}))
    End Sub

    ''' <summary>Učitaj of the partner list: the partners of the user's XML list are added, and the import dialog returns to the list.</summary>
    <Test>
    Public Sub PartnersOfAnXmlListAreAddedAndTheListGoesOn()
        Dim fajl = XmlLista(1, "<ListPart><Ime_partnera>Uvoz d.o.o.</Ime_partnera><Tip>1</Tip></ListPart>")
        Dim natrag = False
        Na(Of frmUcitListPartn)(Sub(u)
            u.lblDir.Text = fajl
            u.btnUzmi.PerformClick()
            u.btnPrekopiraj.PerformClick()
        End Sub)
        ListaPartnera(Sub(f)
            f.btnUcitaj.PerformClick()
            natrag = True
        End Sub)
        IO.File.Delete(fajl)
        Assert.That(natrag)
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Gotovo. Partneri prekopirani."}))
        Assert.That(Partneri("Ime_partnera='Uvoz d.o.o.'").Rows.Count, [Is].EqualTo(1))
    End Sub

End Class
