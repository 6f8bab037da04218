Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja

''' <summary>
''' Stock documents (receipts, issues, returns, transfers, write-offs) entered through their list
''' forms from the main menu as a user does, and the forms that show the stock: the stock list, the
''' stock card, the journal, the material turnover and the turnover calculation.
''' </summary>
<TestFixture>
Public Class Dokumenti

    ''' <summary>
    ''' Holds the first exception thrown inside an action registered through Kad. Kad catches it so
    ''' the form can close and the menu click that opened it can return. Pocni clears it before each
    ''' test and Zavrsi fails the test with it afterwards. Only the first is kept, so a later error
    ''' caused by it cannot hide the real cause.
    ''' </summary>
    Private Shared greska As Exception

    ''' <summary>
    ''' Runs once for the fixture, before any test. The supplier it adds is the one that Primka and
    ''' several tests type by name into txtDobavljac.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Pripremi()
        ' Tip 2 is what the partner card stores for a supplier (rbtDobavljac), and Idb 901 is a
        ' fixed number. The name 'Dobavljac Dok' must match exactly the text the receipts type.
        Liste("INSERT INTO ListPart (Idb,Broj,StrBroj,Tip,Ime_partnera,Sjediste,Matbr,OIB,RabKat,Adresa,Post_broj,Ime_osobe) VALUES (901,901,'901',2,'Dobavljac Dok','Split','1','12345678901',0,'Obala 1','21000','Ana')")
    End Sub

    ''' <summary>
    ''' Runs before each test. Many tests compare Ekran.Poruke with an exact list or expect it to be
    ''' empty, so each test has to start from a reset screen helper.
    ''' </summary>
    <SetUp>
    Public Sub Pocni()
        Ekran.Ponisti()
        greska = Nothing
    End Sub

    ''' <summary>
    ''' Runs after each test, also after one whose own assertions passed. An error swallowed by Kad
    ''' inside a form therefore still fails the test, and the full text of the exception, with its
    ''' stack, is reported.
    ''' </summary>
    <TearDown>
    Public Sub Zavrsi()
        If greska IsNot Nothing Then Assert.Fail(greska.ToString())
    End Sub

    ''' <summary>
    ''' Queries the company's lists database (ZDekl.IMELISTMDB), which holds Roba, ListPart,
    ''' Skladista, Normativ and ListGrp, as the tests here use them.
    ''' </summary>
    Private Shared Function Liste(sql As String) As DataTable
        Return Sesija.Upit(ZDekl.IMELISTMDB, sql)
    End Function

    ''' <summary>
    ''' Queries the year's database (ZDekl.IMEMDB), which holds the documents (TrgKnj headers,
    ''' DokStavke lines), ListRadNal and Dummy.
    ''' </summary>
    Private Shared Function Baza(sql As String) As DataTable
        Return Sesija.Upit(ZDekl.IMEMDB, sql)
    End Function

    ''' <summary>Dodaj redak, then a click on the button of the new line's Šifra cell; in the article list that opens, the articles sifre are picked (one as the current row, more marked) and Preslikaj hands them over.</summary>
    Private Shared Sub IzListe(f As Form, ParamArray sifre() As String)
        ' The action is registered before the click at the end, because that click opens the
        ' article list as a dialog, and the action must already be waiting for it.
        Kad(Of frmRobListN)(Sub(l)
                                Dim dv = CType(l.C1TrueDBGrid1.DataSource, DataView)
                                ' These are positions in the list's view, in the list's own order
                                ' rather than the order of sifre. A code the list does not show is
                                ' simply not picked.
                                Dim redovi = Enumerable.Range(0, dv.Count).Where(Function(i) sifre.Contains(CStr(dv(i)("Sifra")))).ToList()
                                ' With one code, its row becomes the current row, which Preslikaj
                                ' hands over. With several codes, the rows are marked in
                                ' SelectedRows and the current row stays where it is. For example,
                                ' IzListe(f, "DOK8", "DOK9") marks two rows, which fill the new
                                ' line and one line after it.
                                If redovi.Count = 1 Then l.C1TrueDBGrid1.Row = redovi(0) Else redovi.ForEach(Sub(i) l.C1TrueDBGrid1.SelectedRows.Add(i))
                                l.btnPreslikaj.PerformClick()
                            End Sub)
        ' Dodaj redak makes the new, empty line current, so g.Row below is that line.
        Dokumenti.K(f, "btnDodaj").PerformClick()
        Dim g As C1TrueDBGrid = Dokumenti.K(f, "C1TrueDBGrid1")
        ' k is the index in the grid's Columns collection, found by DataField. That is the index
        ' the DataGridView cell methods and event arguments take. Upisi instead sets g.Col from
        ' the first split's DisplayColumns.
        Dim k = g.Columns.Cast(Of C1DataColumn).ToList().FindIndex(Function(c) c.DataField = "Sifra")
        ' The rectangle is in grid coordinates. The click point is 5 pixels in from the cell's
        ' right edge and 5 pixels down from its top: r.Width - 5 is relative to the cell, r.Right
        ' - 5 and r.Top + 5 are relative to the grid.
        Dim r = g.GetCellDisplayRectangle(k, g.Row, False)
        g.BeginEdit(False) ' a click on the current cell begins its edit before the click event
        ' OnCellMouseClick is a non-public instance method of DataGridView, so reflection is the
        ' only way to reach it. Invoking it on g raises the grid's cell click as a real click
        ' would, without moving the mouse.
        Dim klik = GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        klik.Invoke(g, {New DataGridViewCellMouseEventArgs(k, g.Row, r.Width - 5, 5, New MouseEventArgs(MouseButtons.Left, 1, r.Right - 5, r.Top + 5, 0))})
    End Sub

    ''' <summary>An article without stock, as the article list stores it (robUsl 0: a service).</summary>
    Private Shared Sub Artikl(sifra As String, Optional robUsl As Integer = 1, Optional normativ As Integer = 0)
        ' Each article gets Rb 900, a sale price (PC) of 2, and VAT of 25, so PCsaPDV is 2 * 1.25
        ' = 2.5. The stock columns named by ZDekl.GTekKol, GTekSaldN and GTekSaldP are set to 0.
        ' Code and name go in as parameters @p0 and @p1, so a code with an apostrophe such as
        ' DOK'18 needs no escaping. Later tests expect the work-order lines to read "kom Vijak M8
        ' 2 25" from these values.
        Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Rb,Sifra,Naziv,Artikl,Spec,BarKod,Jed_mj,SifraGrupe,PC,MPC,PCVal,Mjera,StopaPDV,PCsaPDV,TipPoreza,MinKol,Proizvodac,RobUsl,Normativ,GotProizv,Oznaka," &
            ZDekl.GTekKol & "," & ZDekl.GTekSaldN & "," & ZDekl.GTekSaldP & ") VALUES (900,@p0,@p1,'Vijak','M8','','kom','',2,2.5,0,1,25,2.5,'0',0,''," & robUsl & "," & normativ & ",0,0,0,0,0)", sifra, "Vijak " & sifra)
    End Sub

    ''' <summary>As Ekran.KadSeOtvori; a failing action closes its form and fails the test.</summary>
    Private Shared Sub Kad(Of T As Form)(akcija As Action(Of T))
        ' The action runs when the next form of type T opens, not now. Callers must therefore
        ' register it before the click that opens that form.
        Ekran.KadSeOtvori(Of T)(Sub(f)
                                    Try
                                        akcija(f)
                                    Catch ex As Exception
                                        ' Only the first failure is kept; see the greska field.
                                        If greska Is Nothing Then greska = ex
                                        ' Closing the failed form ends its dialog, so the code
                                        ' that opened it returns and the test reaches Zavrsi
                                        ' rather than waiting on a window nobody closes.
                                        f.Close()
                                    End Try
                                End Sub)
    End Sub

    ''' <summary>A second materials warehouse, number broj, which the transfer's warehouse list picks when it opens.</summary>
    Private Shared Sub DrugoSkladiste(broj As Integer)
        ' Tip 2 'Materijalno' marks a materials warehouse. The stock moved into it lands in the
        ' Roba column TekKol followed by its number, which the tests read as TekKol9, TekKol11 and
        ' TekKol12. Each test uses its own number.
        Liste("INSERT INTO Skladista (Red_br,ImeSkl,Tip,ImeTipa) VALUES (" & broj & ",'Skladiste Dok " & broj & "',2,'Materijalno')")
        ' The transfer's Button1 opens the warehouse list. DrugoSkladiste must therefore be called
        ' before that click, since the action waits for the next frmSkladista.
        Kad(Of frmSkladista)(Sub(f)
                                 Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                 ' DataView.Find searches the view's sort key and returns the row
                                 ' index, or -1 if nothing matches. It relies on the warehouse
                                 ' list being sorted on the warehouse number.
                                 f.C1TrueDBGrid1.Row = dv.Find(broj)
                                 f.btnPreslikaj.PerformClick()
                             End Sub)
    End Sub

    ''' <summary>Puts the receipts list's current row on the receipt idb.</summary>
    Private Shared Sub NaPrimku(f As frmListaPrimki, idb As Object)
        Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
        ' idb is a boxed value read from a DataTable, so Equals compares it by value and type.
        ' First throws if the list does not show that receipt, which Kad then records as the
        ' test's error.
        f.C1TrueDBGrid1.Row = Enumerable.Range(0, dv.Count).First(Function(i) dv(i)("Idb").Equals(idb))
    End Sub

    ''' <summary>A control of form f by name.</summary>
    Private Shared Function K(f As Form, ime As String) As Object
        ' Searching all children finds controls nested inside panels and group boxes. First throws
        ' if no control has that name. The result is Object, so callers reach PerformClick,
        ' Checked, Row or Text through late binding, for any form type L or D.
        Return f.Controls.Find(ime, True).First()
    End Function

    ''' <summary>Types tekst into a cell of the current line as a user does, and ends the edit.</summary>
    Friend Shared Sub Upisi(g As C1TrueDBGrid, polje As String, tekst As String)
        ' g.Col takes a display-column index, so the field is looked up by name in the first
        ' split's DisplayColumns, not in g.Columns.
        g.Col = g.Splits(0).DisplayColumns.IndexOf(g.Splits(0).DisplayColumns(polje))
        ' A wait whose condition is never true, with 0 as its second argument, placed before and
        ' after the edit. The form thus gets a turn to handle the column change and the end of the
        ' edit before the next step.
        Ekran.Cekaj(Function() False, 0)
        ' Passing True selects the whole cell text, so the text set next replaces what the cell
        ' held.
        g.BeginEdit(True)
        g.Columns(polje).Text = tekst
        ' Ending the edit commits the value to the row and runs the form's handlers for a finished
        ' cell. The form looks the code up and fills the line there.
        g.EndEdit()
        Ekran.Cekaj(Function() False, 0)
    End Sub

    ''' <summary>Adds a line to document f: the code picked from the list that opens under it (Enter), then the other cells.</summary>
    Private Shared Sub Stavka(f As Form, sifra As String, ParamArray polja() As String)
        Dokumenti.K(f, "btnDodaj").PerformClick()
        Upisi(K(f, "C1TrueDBGrid1"), "Sifra", sifra)
        ' Typing a code must drop down Table3, the list of codes under the cell. If it does not
        ' appear, the Enter below would take nothing, so the test stops here with that message.
        Assert.That(K(f, "Table3").Visible, "the list of codes")
        ' Enter on Table3 takes its current article into the line, as a user picking from the
        ' dropdown would.
        Ekran.Tipkaj(K(f, "Table3"), vbCr)
        ' polja is taken as name and value pairs. For example, Stavka(f, "DOK1", "Kolicina", "10",
        ' "NabJcj", "1.5") types 10 into Kolicina, then 1.5 into NabJcj. An odd count would index
        ' past the end.
        For i = 0 To polja.Length - 1 Step 2
            Upisi(K(f, "C1TrueDBGrid1"), polja(i), polja(i + 1))
        Next
    End Sub

    ''' <summary>Opens list form L from the menu, presses "Nova", and fills and saves the document D that opens.</summary>
    Private Shared Sub Dokument(Of L As Form, D As Form)(meni As ToolStripMenuItem, popuni As Action(Of D))
        ' Both actions are registered before the menu click. The menu opens L as a dialog, L's
        ' Nova opens D inside it, and each action must already be waiting. Control runs: menu, L,
        ' Nova, D (popuni, then OK), back in L, close, and the menu click returns.
        Kad(Of D)(Sub(f)
                      popuni(f)
                      ' popuni may already have closed D, with Odustani or its own OK. OK is
                      ' pressed only while D is still shown. A D that refuses OK stays open, and
                      ' its test checks that.
                      If f.Visible Then K(f, "btnOK").PerformClick()
                  End Sub)
        Kad(Of L)(Sub(f)
                      K(f, "btnNova").PerformClick()
                      ' Closing the list after the document has returned lets the menu click, and
                      ' so Dokument, return.
                      f.Close()
                  End Sub)
        meni.PerformClick()
    End Sub

    ''' <summary>A receipt from the supplier, a line of the article for each quantity and price.</summary>
    Private Shared Sub Primka(sifra As String, ParamArray kolicinaCijena() As String)
        ' The supplier is typed by name. 'Dobavljac Dok' exists from Pripremi, so no new-partner
        ' card opens.
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Dobavljac Dok"
                                                                              ' One line per pair. Primka("DOK1", "10", "1.5",
                                                                              ' "4", "2") makes two lines, 10 pieces at 1.5 and 4
                                                                              ' at 2: 14 pieces worth 23.
                                                                              For i = 0 To kolicinaCijena.Length - 1 Step 2
                                                                                  Stavka(f, sifra, "Kolicina", kolicinaCijena(i), "NabJcj", kolicinaCijena(i + 1))
                                                                              Next
                                                                          End Sub)
    End Sub

    ''' <summary>Answers the next question of the issue's type (frmTipTrebovanja) with an ordinary issue.</summary>
    Private Shared Sub ObicnaIzdatnica()
        ' Starting a new issue asks its type first. ObicnaIzdatnica must be called before the
        ' issue menu's Nova, as Izdatnica does.
        Kad(Of frmTipTrebovanja)(Sub(f)
                                     f.rbtObično.Checked = True
                                     f.btnNastavi.PerformClick()
                                 End Sub)
    End Sub

    ''' <summary>A new issue made from the work order idb (the first type offered), the order picked in its list.</summary>
    Private Shared Sub IzdatnicaIzRadnogNaloga(idb As Integer)
        Kad(Of frmTipTrebovanja)(Sub(f)
                                     ' The first type offered is the issue made from a work order.
                                     ' It leads to the work-order list handled below.
                                     f.RadioButton1.Checked = True
                                     f.btnNastavi.PerformClick()
                                 End Sub)
        Kad(Of frmListRadNal)(Sub(f)
                                  Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                  ' The order is found by Idb and made current, so Preslikaj hands
                                  ' that order to the new issue. First throws if the list does not
                                  ' show it.
                                  f.C1TrueDBGrid1.Row = Enumerable.Range(0, dv.Count).First(Function(i) CInt(dv(i)("Idb")) = idb)
                                  f.btnPreslikaj.PerformClick()
                              End Sub)
    End Sub

    ''' <summary>A new issue for one product (frmTrebovanje, BRPROIZPODOK 1), ordinary or made from the work order
    ''' radniNalog, filled by popuni.</summary>
    Private Shared Sub IzdatnicaZaJedanProizvod(popuni As Action(Of frmTrebovanje), Optional radniNalog As Integer = 0)
        ' Dekl.BRPROIZPODOK is shared state. With it at 1, the issue's Nova opens frmTrebovanje
        ' (one product) instead of frmTrebovanjeVise. The old value is restored in Finally, so a
        ' failing document leaves later tests unchanged.
        Dim staro = Dekl.BRPROIZPODOK
        ' The type dialog's actions only wait, so it does not matter that they are registered
        ' before BRPROIZPODOK is set.
        If radniNalog = 0 Then ObicnaIzdatnica() Else IzdatnicaIzRadnogNaloga(radniNalog)
        Dekl.BRPROIZPODOK = 1
        Try
            Dokument(Of frmListaTrebovanja, frmTrebovanje)(Sesija.Glavna.mnuIntIzd, popuni)
        Finally
            Dekl.BRPROIZPODOK = staro
        End Try
    End Sub

    ''' <summary>An issue (obična) with a line of the article; then, before it is saved, its printout on screen if ispis.</summary>
    Private Shared Sub Izdatnica(sifra As String, kolicina As String, Optional ispis As Boolean = False)
        ObicnaIzdatnica()
        ' An ordinary issue opens as frmTrebovanjeVise. The type answer registered just above is
        ' consumed when Nova asks.
        Dokument(Of frmListaTrebovanja, frmTrebovanjeVise)(Sesija.Glavna.mnuIntIzd, Sub(f)
                                                                                       Stavka(f, sifra, "Kolicina", kolicina)
                                                                                       ' Na ekran is pressed before OK, so a frmReport
                                                                                       ' action registered by the caller sees the unsaved
                                                                                       ' issue's printout.
                                                                                       If ispis Then f.btnNaEkran.PerformClick()
                                                                                   End Sub)
    End Sub

    ''' <summary>The rows of the article sifra, as redak gives them, in the report that window F, opened with meni, shows with
    ''' Na ekran after priprema.</summary>
    Private Shared Function NaEkranu(Of F As Form)(meni As ToolStripMenuItem, sifra As String, redak As Func(Of DataRowView, Object), Optional priprema As Action(Of F) = Nothing) As List(Of Object)
        Dim ispis As New List(Of Object)
        Kad(Of frmReport)(Sub(r)
                              ' Only the report's rows for sifra are kept, each mapped through
                              ' redak. For example, Function(r) r("Kolicina") gives {5} for one
                              ' receipt of 5. Button1 leaves the report, so the window's Na ekran
                              ' returns.
                              ispis.AddRange(Ekran.Prikazano(r).Cast(Of DataRowView).Where(Function(v) v("Sifra").Equals(sifra)).Select(redak))
                              r.Button1.PerformClick()
                          End Sub)
        Kad(Of F)(Sub(w)
                      ' priprema is optional. The null-conditional call skips it when no
                      ' preparation is passed.
                      priprema?.Invoke(w)
                      K(w, "btnNaEkran").PerformClick()
                      ' ispis is already filled when the window closes, because the report action
                      ' ran inside the Na ekran click.
                      w.Close()
                  End Sub)
        meni.PerformClick()
        Return ispis
    End Function

    ''' <summary>Opens from list L the last saved document D of type tip with the article's line, changes allowed, deletes that line with Briši red and saves.</summary>
    Private Shared Sub BrisiRedak(Of L As Form, D As Form)(meni As ToolStripMenuItem, tip As Integer, sifra As String)
        ' This is the newest saved document of that type that has a line of sifra; 23 is used for
        ' issues and 14 for write-offs. With no such line, MAX gives DBNull and the list lookup
        ' below finds no row.
        Dim idb = Sesija.Upit(ZDekl.IMEMDB, "SELECT MAX(Idb) FROM DokStavke WHERE Tip=@p0 AND Sifra=@p1", tip, sifra).Rows(0)(0)
        Kad(Of D)(Sub(f)
                      ' A saved document's grid is locked until changes are allowed.
                      ' SavedReceiptIsChangedOnlyWithChangesAllowed checks that lock on a receipt.
                      K(f, "chkOmogIzm").Checked = True
                      Dim dv = CType(K(f, "C1TrueDBGrid1").DataSource, DataView)
                      ' The article's line is made current, so Briši red deletes that line and no
                      ' other.
                      K(f, "C1TrueDBGrid1").Row = Enumerable.Range(0, dv.Count).First(Function(i) dv(i)("Sifra").Equals(sifra))
                      K(f, "btnBrisi").PerformClick()
                      ' OK saves the document without the line. That is what gives the stock back
                      ' in the tests that use this.
                      K(f, "btnOK").PerformClick()
                  End Sub)
        Kad(Of L)(Sub(f)
                      Dim dv = CType(K(f, "C1TrueDBGrid1").DataSource, DataView)
                      ' The list is put on the document found above, so Otvori opens it and the D
                      ' action runs inside.
                      K(f, "C1TrueDBGrid1").Row = Enumerable.Range(0, dv.Count).First(Function(i) dv(i)("Idb") = idb)
                      K(f, "btnOtvori").PerformClick()
                      f.Close()
                  End Sub)
        meni.PerformClick()
    End Sub

    ''' <summary>The article's quantity on the stock list frmRoba.</summary>
    Private Shared Function Stanje(sifra As String) As Double
        ' It stays NaN if frmRoba never opens or its action fails. An assertion against a number
        ' then fails instead of passing on a default of 0.
        Dim st As Double = Double.NaN
        Kad(Of frmRoba)(Sub(f)
                            Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                            ' Find uses the view's sort key, so this relies on the stock list
                            ' being sorted on Sifra. ZDekl.GTekKol names the quantity column, the
                            ' same one Artikl sets to 0.
                            st = CDbl(dv(dv.Find(sifra))(CStr(ZDekl.GTekKol)))
                            f.Close()
                        End Sub)
        ' The Skladište menu opens the stock list. Stanje returns only after the action above has
        ' read the value and closed the form.
        Sesija.Glavna.mnuSkladiste.PerformClick()
        Return st
    End Function

    <Test>
    Public Sub ReceiptShowsOnTheStockCardAndAnIssueLowersTheStock()
        Artikl("DOK1")
        ' Two lines: 10 at 1.5 and 4 at 2. That gives 14 pieces in, worth 15 + 8 = 23.
        Primka("DOK1", "10", "1.5", "4", "2")
        Dim kartica As String() = Nothing
        ' The card picker opens with mnuKartice below. DOK1 is made current and Prikaži opens its
        ' card.
        Kad(Of frmIzbArt)(Sub(f)
                              Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                              f.C1TrueDBGrid1.Row = dv.Find("DOK1")
                              f.btnPrikazi.PerformClick()
                              f.Close()
                          End Sub)
        ' Then Period, as the period dialog opens (today to today), which holds the receipt.
        Kad(Of frmPeriod)(Sub(f) f.btnOK.PerformClick())
        Kad(Of frmKartica)(Sub(f)
                               ' Read before the period is set: in 14, out 0, turnover 14.
                               kartica = {f.lblSifra.Text, f.lblukUlaz.Text, f.lblukIzlaz.Text, f.lblPrometSt.Text}
                               f.btnPeriod.PerformClick()
                               ' After the period is set, the label shows today to today and the
                               ' receipt is still counted, so in stays 14.
                               kartica = kartica.Concat({f.lblPeriod.Text, f.lblukUlaz.Text}).ToArray()
                               f.Close()
                           End Sub)
        Sesija.Glavna.mnuKartice.PerformClick()
        Assert.That(kartica, [Is].EqualTo({"DOK1", "14", "0", "14", "Od " & Today & " do " & Today, "14"}))

        ' Its printout on screen after the journal's report of the receipts shows its own line.
        ZDekl.ReportFormula = "{DokStavke.Tip} In [ 1]"
        Dim ispis As New List(Of String)
        Kad(Of frmReport)(Sub(f)
                              ispis.AddRange(Ekran.Prikazano(f).Cast(Of DataRowView).Select(Function(r) $"{r("Tip")} {r("Sifra")} {r("Kolicina")}"))
                              f.Button1.PerformClick()
                          End Sub)
        ' Issuing 6 of the 14 pieces, with its printout before OK, so the frmReport action above
        ' collects the line.
        Izdatnica("DOK1", "6", True)
        Assert.That(ispis, [Is].EqualTo({"23 DOK1 6"}))
        ' 14 in minus 6 out leaves 8.
        Assert.That(Stanje("DOK1"), [Is].EqualTo(8))
        ' The issue is valued at the average purchase price: (10 * 1.5 + 4 * 2) / 14.
        Assert.That(CDbl(Baza("SELECT NV FROM DokStavke WHERE Sifra='DOK1' AND Tip=23").Rows(0)(0)), [Is].EqualTo(6 * 23 / 14).Within(0.0001))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>The stock cards printed on screen from the card picker (Kartice, Na ekran, no article marked) show the lines
    ''' of its articles, also while one of their codes has an apostrophe.</summary>
    <Test>
    Public Sub StockCardsPrintedFromThePickerTakeACodeWithAnApostrophe()
        ' DOK'18 has no stock; its apostrophe reaches the picker's filters. DOK19 gets one receipt
        ' line of 3 pieces at 2.
        Artikl("DOK'18") : Artikl("DOK19")
        Primka("DOK19", "3", "2")
        ' The picker prints cards for all its articles with none marked. Only DOK19's rows are
        ' kept, as Tip and quantity.
        Dim ispis = NaEkranu(Of frmIzbArt)(Sesija.Glavna.mnuKartice, "DOK19", Function(r) $"{r("Tip")} {r("Kolicina")}")
        ' The code with the apostrophe goes again, as the year closing's filters (frmZakljucak) do not take one yet.
        Sesija.Izvrsi(ZDekl.IMELISTMDB, "DELETE FROM Roba WHERE Sifra=@p0", "DOK'18")
        ' One line, Tip 1 (the receipt), quantity 3.
        Assert.That(ispis, [Is].EqualTo({"1 3"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    <Test>
    Public Sub ArticleListBehindTheCodeCellFillsTheLines()
        ' DOKD1 and DOKD2 share the prefix typed later, so the list of codes under the cell shows
        ' both.
        Artikl("DOK7") : Artikl("DOK8") : Artikl("DOK9") : Artikl("DOKD1") : Artikl("DOKD2")
        Dim sifre As New List(Of String)
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Dobavljac Dok"
                                                                              ' One code picked: it fills the new line.
                                                                              IzListe(f, "DOK7")
                                                                              ' Two codes marked: the first fills the new line and
                                                                              ' the second a line added after it, so there are
                                                                              ' three lines in all.
                                                                              IzListe(f, "DOK8", "DOK9")
                                                                              Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                                                              sifre.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                                                              ' Down in the list of codes under a typed code moves to the next article, and Enter takes it.
                                                                              f.btnDodaj.PerformClick()
                                                                              ' With DOKD1 and DOKD2 in the list, Down moves from
                                                                              ' the first to DOKD2, which the assertion expects in
                                                                              ' fourth place.
                                                                              Ekran.Pritisni(f, "DOKD" & ChrW(Keys.Down))
                                                                              Ekran.Tipkaj(f.Table3, vbCr)
                                                                              sifre.Add(f.C1TrueDBGrid1.Columns("Sifra").Text)
                                                                              ' A new line's code typed after an edit begun there was cancelled with Esc.
                                                                              f.btnDodaj.PerformClick()
                                                                              ' ChrW(27) is Esc. The typed x begins an edit, Esc
                                                                              ' cancels it, and DOK7 is typed afresh. The line
                                                                              ' must then read DOK7, not xDOK7.
                                                                              Ekran.Pritisni(f, "x" & ChrW(27) & "DOK7")
                                                                              sifre.Add(f.C1TrueDBGrid1.Columns("Sifra").Text)
                                                                              ' Cancelling hides the receipt, so Dokument presses
                                                                              ' no OK and nothing is saved.
                                                                              f.btnOdustani.PerformClick()
                                                                          End Sub)
        Assert.That(sifre, [Is].EqualTo({"DOK7", "DOK8", "DOK9", "DOKD2", "DOK7"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Articles marked in the list go below the lines already there, each line with its own Ids, also the next line added.</summary>
    <Test>
    Public Sub MarkedArticlesFromTheListGoBelowTheLinesAlreadyThere()
        ' Four articles without stock, picked into a receipt that is then cancelled.
        Artikl("DOKM1") : Artikl("DOKM2") : Artikl("DOKM3") : Artikl("DOKM4")
        Dim sifre As New List(Of String), ids As New List(Of String)
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Dobavljac Dok"
                                                                              IzListe(f, "DOKM1")
                                                                              IzListe(f, "DOKM2")
                                                                              ' The earlier lines come from single picks, so the
                                                                              ' two marked articles must land below them, in list
                                                                              ' order.
                                                                              IzListe(f, "DOKM3", "DOKM4")
                                                                              Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                                                              sifre.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                                                              ' One more Dodaj after the picks, so the next new
                                                                              ' line's Ids is checked too.
                                                                              f.btnDodaj.PerformClick()
                                                                              ' dv is the same view, now including the new line,
                                                                              ' so five Ids are read: four picked plus one added.
                                                                              ids.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Ids"))))
                                                                              f.btnOdustani.PerformClick()
                                                                          End Sub)
        Assert.That(sifre, [Is].EqualTo({"DOKM1", "DOKM2", "DOKM3", "DOKM4"}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(ids, Has.Count.EqualTo(5).And.Unique)
    End Sub

    <Test>
    Public Sub ReturnToTheSupplierLowersTheStock()
        Artikl("DOK2")
        ' 5 pieces in; the return below takes 2, leaving 3.
        Primka("DOK2", "5", "2")
        ' A return not tied to a receipt.
        Kad(Of frmNovaPovr)(Sub(f) f.btnOK.PerformClick())
        Dokument(Of frmListaPovratnica, frmPovratnicaNab)(Sesija.Glavna.mnuPovratnice, Sub(f)
                                                                                         f.txtDobavljac.Text = "Dobavljac Dok"
                                                                                         Stavka(f, "DOK2", "Kolicina", "2")
                                                                                     End Sub)
        Assert.That(Stanje("DOK2"), [Is].EqualTo(3))
        ' A return inserted before it renumbers the returns under the returns' own name.
        Kad(Of frmListaPovratnica)(Sub(f)
                                       ' Ubaci inserts a return in the list, which renumbers the
                                       ' returns. Each header's Opis must still start with the
                                       ' returns' prefix.
                                       f.mnuUbaci.PerformClick()
                                       f.Close()
                                   End Sub)
        Sesija.Glavna.mnuPovratnice.PerformClick()
        Assert.That(Baza("SELECT Opis FROM TrgKnj WHERE Tip=8").Rows.Cast(Of DataRow).Select(Function(r) r(0)), Has.All.StartWith("Povrat.nab.robe br."))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub TransferMovesTheStockToTheOtherWarehouse()
        Artikl("DOK3")
        Primka("DOK3", "5", "2")
        ' Warehouse 9 is registered before the transfer's Button1 opens the warehouse list, which
        ' then picks it.
        DrugoSkladiste(9)
        Dokument(Of frmListaMedjuskladisnica, frmMedjuskladisnica)(Sesija.Glavna.mnuMedjuskl, Sub(f)
                                                                                                  f.Button1.PerformClick()
                                                                                                  Stavka(f, "DOK3", "Kolicina", "3")
                                                                                              End Sub)
        ' 5 in, 3 moved out leaves 2 here, and warehouse 9 holds the 3.
        Assert.That(Stanje("DOK3"), [Is].EqualTo(2))
        Assert.That(Liste("SELECT TekKol9 FROM Roba WHERE Sifra='DOK3'").Rows(0)(0), [Is].EqualTo(3))
        ' The other warehouse receives the goods on a receipt.
        Assert.That(Baza("SELECT Kolicina FROM DokStavke WHERE Sifra='DOK3' AND BrSkl=9 AND Tip=1").Rows(0)(0), [Is].EqualTo(3))
        ' At the article's sale price, as the transfer's own line: 3 * 2.
        Assert.That(Baza("SELECT PV FROM DokStavke WHERE Sifra='DOK3' AND BrSkl=9 AND Tip=1").Rows(0)(0), [Is].EqualTo(6))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>A line deleted from a saved transfer, changes allowed, leaves the other warehouse's stock of that article and gives it back to this one;
    ''' another warehouse cannot be picked for it then, so its goods stay in the warehouse it was saved to.</summary>
    <Test>
    Public Sub LineDeletedFromATransferLeavesTheOtherWarehouse()
        Artikl("DOK15") : Artikl("DOK16")
        ' Both articles get 5 pieces here before the transfer moves 3 of DOK15 and 2 of DOK16 to
        ' warehouse 11.
        Primka("DOK15", "5", "2")
        Primka("DOK16", "5", "2")
        DrugoSkladiste(11)
        Dokument(Of frmListaMedjuskladisnica, frmMedjuskladisnica)(Sesija.Glavna.mnuMedjuskl, Sub(f)
                                                                                                  f.Button1.PerformClick()
                                                                                                  Stavka(f, "DOK15", "Kolicina", "3")
                                                                                                  Stavka(f, "DOK16", "Kolicina", "2")
                                                                                              End Sub)
        Assert.That(Liste("SELECT TekKol11 FROM Roba WHERE Sifra='DOK16'").Rows(0)(0), [Is].EqualTo(2))
        ' The transfer's own lines have Tip 2. Its Idb is used to open it again from the list.
        Dim idb = Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOK15' AND Tip=2").Rows(0)(0)
        ' Warehouse 12 waits for Button1 in the reopened transfer. If the form let another
        ' warehouse be picked, the stock would move there. The last assertion checks it did not.
        DrugoSkladiste(12)
        Kad(Of frmMedjuskladisnica)(Sub(f)
                                        f.chkOmogIzm.Checked = True
                                        Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                        f.C1TrueDBGrid1.Row = Enumerable.Range(0, dv.Count).First(Function(i) dv(i)("Sifra").Equals("DOK16"))
                                        f.btnBrisi.PerformClick()
                                        ' Pressed after the delete, as a user choosing another
                                        ' target would.
                                        f.Button1.PerformClick()
                                        f.btnOK.PerformClick()
                                    End Sub)
        Kad(Of frmListaMedjuskladisnica)(Sub(f)
                                             Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                             f.C1TrueDBGrid1.Row = Enumerable.Range(0, dv.Count).First(Function(i) dv(i)("Idb").Equals(idb))
                                             f.btnOtvori.PerformClick()
                                             f.Close()
                                         End Sub)
        Sesija.Glavna.mnuMedjuskl.PerformClick()
        ' DOK16's line is gone, so warehouse 11 drops from 2 to 0. DOK15 stays at 3 there.
        Assert.That(Liste("SELECT TekKol11 FROM Roba WHERE Sifra='DOK16'").Rows(0)(0), [Is].EqualTo(0), String.Join(vbLf, Ekran.Poruke))
        Assert.That(Liste("SELECT TekKol11 FROM Roba WHERE Sifra='DOK15'").Rows(0)(0), [Is].EqualTo(3))
        ' Here DOK16 goes back from 3 to 5: 5 in, 2 out, 2 returned.
        Assert.That(Stanje("DOK16"), [Is].EqualTo(5))
        ' COALESCE turns a NULL into 0, for an article that never had stock in warehouse 12.
        Assert.That(Liste("SELECT COALESCE(TekKol12, 0) FROM Roba WHERE Sifra='DOK15'").Rows(0)(0), [Is].EqualTo(0))
    End Sub

    ''' <summary>Articles picked together from the list behind a new line's code fill that line and new ones after it; the transfer's lines already there stay.</summary>
    <Test>
    Public Sub ArticlesPickedIntoATransferKeepItsLines()
        ' Articles without stock, so the transfer is checked only for which lines it keeps.
        For Each s In {"DOMS1", "DOMS2", "DOMS3", "DOMS4"} : Artikl(s) : Next
        DrugoSkladiste(10)
        Dokument(Of frmListaMedjuskladisnica, frmMedjuskladisnica)(Sesija.Glavna.mnuMedjuskl, Sub(f)
                                                                                                  f.Button1.PerformClick()
                                                                                                  Stavka(f, "DOMS1", "Kolicina", "1")
                                                                                                  Stavka(f, "DOMS2", "Kolicina", "1")
                                                                                                  ' The two marked articles go into a new line and one
                                                                                                  ' after it, below DOMS1 and DOMS2.
                                                                                                  IzListe(f, "DOMS3", "DOMS4")
                                                                                                  f.btnOK.PerformClick()
                                                                                                  ' If OK left the transfer open, Odustani closes it
                                                                                                  ' so the test goes on, and the assertion below then
                                                                                                  ' finds the lines missing.
                                                                                                  If f.Visible Then f.btnOdustani.PerformClick()
                                                                                              End Sub)
        ' All four codes must be among the saved transfer lines (Tip 2).
        Assert.That(Baza("SELECT Sifra FROM DokStavke WHERE Tip=2 AND Sifra LIKE 'DOMS%' ORDER BY Sifra").Rows.Cast(Of DataRow).Select(Function(r) r(0)), [Is].EqualTo({"DOMS1", "DOMS2", "DOMS3", "DOMS4"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>A return from production (Tip 6) raises the stock; its header carries the value of its lines.</summary>
    <Test>
    Public Sub ProductionReturnRaisesTheStockAtTheValueOfItsLines()
        Artikl("DOK6")
        ' 5 in, then an issue of 4 leaves 1 before the return.
        Primka("DOK6", "5", "2")
        Izdatnica("DOK6", "4")
        Kad(Of frmNovaPovr)(Sub(f) f.btnOK.PerformClick())
        Dim ukupno = ""
        Kad(Of frmPovratnicaProd)(Sub(f)
                                      ' Two lines: 2 pieces at 2.5 and 10 at 0.1. Stock rises by
                                      ' 12, from 1 to 13.
                                      Stavka(f, "DOK6", "Kolicina", "2", "Jed_cj", "2.5")
                                      Stavka(f, "DOK6", "Kolicina", "10", "Jed_cj", "0.1")
                                      ' Read while the form is open, before OK saves and closes
                                      ' it.
                                      ukupno = f.lblUkNV.Text
                                      f.btnOK.PerformClick()
                                  End Sub)
        Kad(Of frmListaPovratnica)(Sub(f)
                                       ' Choosing the production return makes Nova open
                                       ' frmPovratnicaProd, which the action above waits for.
                                       f.rbtProdRobe.Checked = True
                                       f.btnNova.PerformClick()
                                       f.Close()
                                   End Sub)
        Sesija.Glavna.mnuPovratnice.PerformClick()
        Assert.That(Stanje("DOK6"), [Is].EqualTo(13))
        ' The total under the grid is the lines' NV: 2 * 2.5 + 10 * 0.1.
        Assert.That(ukupno, [Is].EqualTo("6.00"))
        ' The return's Idb, found through its line (Tip 6), selects its header in TrgKnj.
        Dim idb = Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOK6' AND Tip=6").Rows(0)(0)
        ' The header's UlIznNV must equal the lines' total of 6.
        Assert.That(Baza("SELECT UlIznNV FROM TrgKnj WHERE Tip=6 AND Idb=" & idb).Rows(0)(0), [Is].EqualTo(6))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub WriteOffLowersTheStock()
        Artikl("DOK4")
        Primka("DOK4", "5", "2")
        ' 5 in, 2 written off leaves 3.
        Dokument(Of frmListaOtpisa, frmOtpis)(Sesija.Glavna.mnuOtpis, Sub(f) Stavka(f, "DOK4", "Kolicina", "2"))
        Assert.That(Stanje("DOK4"), [Is].EqualTo(3))
        ' The journal printed on screen for all documents lists the write-off as its screen does.
        Assert.That(NaEkranu(Of frmDnevnik)(Sesija.Glavna.mnuDnevnik, "DOK4", Function(r) r("Tip")), [Is].EquivalentTo({1, 14}))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub ArticlesFromTheListGoIntoTheNewLineOfAWriteOff()
        Artikl("DOT1") : Artikl("DOT2") : Artikl("DOT3") : Artikl("DOT4")
        Dim sifre As New List(Of String)
        Dokument(Of frmListaOtpisa, frmOtpis)(Sesija.Glavna.mnuOtpis, Sub(f)
                                                                           ' Stavka with no fields adds a line with only its
                                                                           ' code.
                                                                           Stavka(f, "DOT1")
                                                                           Stavka(f, "DOT2")
                                                                           ' The two marked articles fill a new line and one
                                                                           ' after it, below DOT1 and DOT2.
                                                                           IzListe(f, "DOT3", "DOT4")
                                                                           Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                                                           sifre.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                                                           f.btnOdustani.PerformClick()
                                                                       End Sub)
        Assert.That(sifre, [Is].EqualTo({"DOT1", "DOT2", "DOT3", "DOT4"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Articles marked in the list go into an issue's new line and one after it, below the lines left after one was deleted; every line has its own Ids.</summary>
    <Test>
    Public Sub ArticlesFromTheListGoIntoTheNewLineOfAnIssue()
        For Each s In {"DOI1", "DOI2", "DOI3", "DOI4", "DOI5"} : Artikl(s) : Next
        Dim sifre As New List(Of String), ids As New List(Of String)
        ObicnaIzdatnica()
        Dokument(Of frmListaTrebovanja, frmTrebovanjeVise)(Sesija.Glavna.mnuIntIzd, Sub(f)
                                                                                       Stavka(f, "DOI1")
                                                                                       Stavka(f, "DOI2")
                                                                                       Stavka(f, "DOI3")
                                                                                       ' Row is zero-based, so 1 is the second line, DOI2,
                                                                                       ' which is then deleted.
                                                                                       f.C1TrueDBGrid1.Row = 1
                                                                                       f.btnBrisi.PerformClick()
                                                                                       ' The marked DOI4 and DOI5 go below the remaining
                                                                                       ' DOI1 and DOI3.
                                                                                       IzListe(f, "DOI4", "DOI5")
                                                                                       Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                                                                       sifre.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                                                                       ids.AddRange(dv.Cast(Of DataRowView).Select(Function(r) CStr(r("Ids"))))
                                                                                       f.btnOdustani.PerformClick()
                                                                                   End Sub)
        Assert.That(sifre, [Is].EqualTo({"DOI1", "DOI3", "DOI4", "DOI5"}), String.Join(vbLf, Ekran.Poruke))
        ' Each of the four lines has a different Ids, including those added after the delete.
        Assert.That(ids, [Is].Unique)
    End Sub

    ''' <summary>A product already on an issue is refused on its next product line.</summary>
    <Test>
    Public Sub ProductAlreadyOnAnIssueIsRefusedOnTheNextLine()
        ' normativ 1 makes the article a composite product, which the issue's product grid
        ' accepts.
        Artikl("DOQP1", normativ:=1)
        Dim sifre As New List(Of String)
        ObicnaIzdatnica()
        Dokument(Of frmListaTrebovanja, frmTrebovanjeVise)(Sesija.Glavna.mnuIntIzd, Sub(f)
                                                                                       For i = 1 To 2
                                                                                           ' Each pass adds a product line to the second grid
                                                                                           ' and types the same code. The second is refused
                                                                                           ' with the message below, and its line stays empty.
                                                                                           f.btnDodProizv.PerformClick()
                                                                                           Upisi(f.C1TrueDBGrid2, "SifProiz", "DOQP1")
                                                                                       Next
                                                                                       sifre.AddRange(CType(f.C1TrueDBGrid2.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("SifProiz"))))
                                                                                       f.btnOdustani.PerformClick()
                                                                                   End Sub)
        Assert.That(Ekran.Poruke, Has.Member("Proizvod sa šifrom DOQP1 već postoji" & vbCr & "u ovoj izdatnici."))
        ' The refused line remains, with an empty code.
        Assert.That(sifre, [Is].EqualTo({"DOQP1", ""}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>An issue for one product (frmTrebovanje): a key typed in the quantity column once its only line is deleted is ignored.</summary>
    <Test>
    Public Sub IssueForOneProductIgnoresAKeyWithoutALine()
        Artikl("DOJ1")
        Dim sifre As New List(Of String)
        IzdatnicaZaJedanProizvod(Sub(f)
                                     Stavka(f, "DOJ1", "Kolicina", "5")
                                     ' After the delete the grid has no line. The key typed next
                                     ' must neither make a line nor raise an error.
                                     f.btnBrisi.PerformClick()
                                     Ekran.Tipkaj(f.C1TrueDBGrid1, "5")
                                     ' A line added again afterwards must work as usual, so
                                     ' exactly one line of 5 is expected.
                                     Stavka(f, "DOJ1", "Kolicina", "5")
                                     sifre.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) $"{r("Sifra")} {r("Kolicina")}"))
                                     f.btnOdustani.PerformClick()
                                 End Sub)
        Assert.That(sifre, [Is].EqualTo({"DOJ1 5"}))
        ' Only the delete question and the cancel question appear. The ignored key produces no
        ' message.
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Brišete redak?" & vbCr & "Jeste li sigurni?", "Jeste li sigurni da želite odustati od nove izdatnice?"}))
    End Sub

    ''' <summary>A line deleted with Briši red from a saved issue, ordinary or for one product, gives its stock back.</summary>
    <Test>
    Public Sub LineDeletedFromASavedIssueGivesItsStockBack()
        Artikl("DOJD1")
        Primka("DOJD1", "10", "2")
        ' 10 in, the ordinary issue takes 3 (7 left), and the one-product issue below takes 4 (3
        ' left).
        Izdatnica("DOJD1", "3")
        IzdatnicaZaJedanProizvod(Sub(f) Stavka(f, "DOJD1", "Kolicina", "4"))
        Assert.That(Stanje("DOJD1"), [Is].EqualTo(3))
        Dim staro = Dekl.BRPROIZPODOK
        ' With BRPROIZPODOK at 1, Otvori opens the document as frmTrebovanje. The newest Tip 23
        ' document with DOJD1 is the one-product issue, so its 4 pieces come back: 3 + 4 = 7.
        Dekl.BRPROIZPODOK = 1
        Try
            BrisiRedak(Of frmListaTrebovanja, frmTrebovanje)(Sesija.Glavna.mnuIntIzd, 23, "DOJD1")
        Finally
            Dekl.BRPROIZPODOK = staro
        End Try
        Assert.That(Stanje("DOJD1"), [Is].EqualTo(7), String.Join(vbLf, Ekran.Poruke))
        ' Now the newest Tip 23 document still holding a DOJD1 line is the ordinary issue, opened
        ' as frmTrebovanjeVise. Its 3 come back: 7 + 3 = 10.
        BrisiRedak(Of frmListaTrebovanja, frmTrebovanjeVise)(Sesija.Glavna.mnuIntIzd, 23, "DOJD1")
        Assert.That(Stanje("DOJD1"), [Is].EqualTo(10), String.Join(vbLf, Ekran.Poruke))
    End Sub

    <Test>
    Public Sub LineDeletedFromASavedWriteOffGivesItsStockBack()
        Artikl("DOK17")
        Primka("DOK17", "5", "2")
        ' 5 in, 2 written off, then the line is deleted from the saved write-off, so the stock is
        ' 5 again.
        Dokument(Of frmListaOtpisa, frmOtpis)(Sesija.Glavna.mnuOtpis, Sub(f) Stavka(f, "DOK17", "Kolicina", "2"))
        BrisiRedak(Of frmListaOtpisa, frmOtpis)(Sesija.Glavna.mnuOtpis, 14, "DOK17")
        Assert.That(Stanje("DOK17"), [Is].EqualTo(5), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Documents added to list L with its menu items menije (Dodaj redak, Ubaci redak), not yet opened, leave the list
    ''' opening again without an error and with the total of its documents of type tip.</summary>
    Private Shared Sub DodaniOstavljajuZbroj(Of L As Form)(meni As ToolStripMenuItem, tip As Integer, menije As Func(Of L, MenuItem()))
        Kad(Of L)(Sub(f)
                      ' Each menu item adds a document row to the list without opening it. The
                      ' list is then closed.
                      For Each m In menije(f) : m.PerformClick() : Next
                      f.Close()
                  End Sub)
        meni.PerformClick()
        Dim ukupno = ""
        ' Reopening the list must show no error message, and its total label is read.
        Kad(Of L)(Sub(f)
                      ukupno = K(f, "lblUkNV").Text
                      f.Close()
                  End Sub)
        meni.PerformClick()
        Assert.That(Ekran.Poruke, [Is].Empty)
        ' The total must match the sum of NV of that type in the current warehouse, Dekl.SklBroj.
        ' COALESCE gives 0 when there are none, formatted with "Standard" as the label is.
        Assert.That(ukupno, [Is].EqualTo(Format(CDbl(Sesija.Upit(ZDekl.IMEMDB, "SELECT COALESCE(SUM(NV), 0) FROM TrgKnj WHERE Tip=@p0 AND BrSkl=@p1", tip, Dekl.SklBroj).Rows(0)(0)), "Standard")))
    End Sub

    <Test>
    Public Sub WriteOffsAndReturnsAddedToTheirListsLeaveTheirTotals()
        ' Write-offs are Tip 14 and returns to the supplier Tip 8.
        DodaniOstavljajuZbroj(Of frmListaOtpisa)(Sesija.Glavna.mnuOtpis, 14, Function(f) {f.mnuDodaj, f.mnuUbaci})
        DodaniOstavljajuZbroj(Of frmListaPovratnica)(Sesija.Glavna.mnuPovratnice, 8, Function(f) {f.mnuDodaj, f.mnuUbaci})
    End Sub

    ''' <summary>An issue for one product filled from the norm of a product marked in the products list: a material missing
    ''' from the article list takes no article name from the one before it, and the list of codes under a line keeps its filter.</summary>
    <Test>
    Public Sub IssueForOneProductFilledFromAMarkedProductsNorm()
        Artikl("DOJM1") : Artikl("DOJP1")
        ' Oznaka 1 marks the product for the products list. It is reset in Finally, so later lists
        ' do not show it marked.
        Liste("UPDATE Roba SET Normativ=1, Oznaka=1 WHERE Sifra='DOJP1'")
        ' The norm: 2 of DOJM1 per piece, and 1 of DOJX1, which is not in Roba.
        Liste("INSERT INTO Normativ (Red_br,SifrNorm,Sifra,Naziv,Kolicina) VALUES (1,'DOJP1','DOJM1','Vijak DOJM1',2)")
        Liste("INSERT INTO Normativ (Red_br,SifrNorm,Sifra,Naziv,Kolicina) VALUES (2,'DOJP1','DOJX1','Matica',1)")
        Dim redovi As New List(Of String), filtri As New List(Of String)
        Kad(Of frmListaProizvoda)(Sub(l)
                                      ' The product is marked, not made current. Find relies on
                                      ' the products list being sorted on Sifra.
                                      l.C1TrueDBGrid1.SelectedRows.Add(CType(l.C1TrueDBGrid1.DataSource, DataView).Find("DOJP1"))
                                      l.btnPreslikaj.PerformClick()
                                  End Sub)
        ' 3 pieces, so the norm's quantities are multiplied by 3.
        Kad(Of frmBrKomadaIBrRN)(Sub(b)
                                     b.txtBrojKomada.Text = "3"
                                     b.btnOK.PerformClick()
                                 End Sub)
        Try
            IzdatnicaZaJedanProizvod(Sub(f)
                                         ' The filter of the code list is read before the norm
                                         ' fills the grid and again after; both must match.
                                         filtri.Add(CType(f.Table3.DataSource, DataView).RowFilter)
                                         f.btnListaNormativa.PerformClick()
                                         redovi.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) $"{r("Sifra")} {r("Kolicina")} {r("Artikl")}"))
                                         filtri.Add(CType(f.Table3.DataSource, DataView).RowFilter)
                                         f.btnOdustani.PerformClick()
                                     End Sub)
        Finally
            Liste("UPDATE Roba SET Oznaka=0 WHERE Sifra='DOJP1'")
        End Try
        ' 2 * 3 = 6 of DOJM1 with its Artikl 'Vijak'. 1 * 3 = 3 of DOJX1, with an empty Artikl and
        ' not the one above it.
        Assert.That(redovi.Where(Function(r) r.StartsWith("DOJ")), [Is].EqualTo({"DOJM1 6 Vijak", "DOJX1 3 "}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(filtri(1), [Is].EqualTo(filtri(0)))
    End Sub

    ''' <summary>An issue made from a work order shows the order's product above its lines; a material of the order missing
    ''' from the article list takes no unit, article, spec, price or VAT rate of the material before it.</summary>
    <Test>
    Public Sub IssueFromAWorkOrderShowsItsProduct()
        Artikl("DOQP2", normativ:=1) : Artikl("DOQM2")
        ' The next free work-order Idb. The same number also serves as Red_br and RbSort in the
        ' insert below.
        Dim idb = CInt(Baza("SELECT COALESCE(MAX(Idb), 0) + 1 FROM ListRadNal").Rows(0)(0)), vidljiv = False
        Dim redovi As New List(Of String)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO ListRadNal (Idb, Red_br, RbSort, Datum, Status, Opis, BrKomIzd, BrKomSkl, UkVr, UkNormVr, UkIzdNormVr, OdstPlus, OdstMinus) " &
                      "VALUES (@p0, @p0, @p0, @p1, ' ', 'RN', 0, 0, 0, 0, 0, 0, 0)", idb, Today)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadNalProizv (Idb, Red_br, SifProiz, Naziv, Kolicina, BrKomIzd, BrKomSkl, UkRNPVr) VALUES (@p0, 1, 'DOQP2', 'Stol', 2, 0, 0, 0)", idb)
        ' DOQM2 is in Roba with 6 ordered. DOQX2 (2 ordered) is not, so it must get empty unit,
        ' article and spec, and 0 for price and VAT.
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadniNalozi (Idb, Rb, SifProiz, Sifra, Naziv, NarKol, NormKol, Kolicina, Oznaka) VALUES (@p0, 1, 'DOQP2', 'DOQM2', 'Vijak DOQM2', 6, 3, 0, '1')", idb)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadniNalozi (Idb, Rb, SifProiz, Sifra, Naziv, NarKol, NormKol, Kolicina, Oznaka) VALUES (@p0, 2, 'DOQP2', 'DOQX2', 'Matica', 2, 1, 0, '1')", idb)
        IzdatnicaIzRadnogNaloga(idb)
        Dokument(Of frmListaTrebovanja, frmTrebovanjeVise)(Sesija.Glavna.mnuIntIzd, Sub(f)
                                                                                       vidljiv = f.grpProizvod.Visible
                                                                                       redovi.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) $"{r("Sifra")} {r("Kolicina")} {r("Jed_mj")} {r("Artikl")} {r("Spec")} {r("PC")} {r("StopaPDV")}"))
                                                                                       f.btnOdustani.PerformClick()
                                                                                   End Sub)
        Assert.That(vidljiv, String.Join(vbLf, Ekran.Poruke))
        ' DOQM2 takes Artikl's values: kom, Vijak, M8, price 2, VAT 25. The spaces in the second
        ' string are the empty unit, article and spec.
        Assert.That(redovi, [Is].EqualTo({"DOQM2 6 kom Vijak M8 2 25", "DOQX2 2    0 0"}))
    End Sub

    ''' <summary>An issue for one product made from a work order takes its materials at the pieces asked for; a material of
    ''' the order missing from the article list takes no unit, article, spec, price or VAT rate of the material before it.</summary>
    <Test>
    Public Sub IssueForOneProductFromAWorkOrderTakesItsMaterials()
        Artikl("DOJM3")
        Dim idb = CInt(Baza("SELECT COALESCE(MAX(Idb), 0) + 1 FROM ListRadNal").Rows(0)(0))
        Dim redovi As New List(Of String)
        ' The order is for 4 pieces of DOJP3, and its materials carry NormKol per piece.
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO ListRadNal (Idb, Red_br, RbSort, Datum, Status, Opis, SifraProizvoda, NazivProizvoda, Kolicina, BrKomIzd, BrKomSkl, UkVr, UkNormVr, UkIzdNormVr, OdstPlus, OdstMinus) " &
                      "VALUES (@p0, @p0, @p0, @p1, ' ', 'RN', 'DOJP3', 'Stol', 4, 0, 0, 0, 0, 0, 0, 0)", idb, Today)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadniNalozi (Idb, Rb, Sifra, Naziv, NarKol, NormKol, Kolicina, Oznaka) VALUES (@p0, 1, 'DOJM3', 'Vijak DOJM3', 8, 2, 0, '1')", idb)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO RadniNalozi (Idb, Rb, Sifra, Naziv, NarKol, NormKol, Kolicina, Oznaka) VALUES (@p0, 2, 'DOJX3', 'Matica', 4, 1, 0, '1')", idb)
        ' 2 pieces are asked for, so the quantities come from NormKol times 2, not from NarKol
        ' (made for 4).
        Kad(Of frmBrojKomada)(Sub(b)
                                  b.txtBrojKomada.Text = "2"
                                  b.btnOK.PerformClick()
                              End Sub)
        IzdatnicaZaJedanProizvod(Sub(f)
                                     redovi.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) $"{r("Sifra")} {r("Kolicina")} {r("Jed_mj")} {r("Artikl")} {r("Spec")} {r("PC")} {r("StopaPDV")}"))
                                     f.btnOdustani.PerformClick()
                                 End Sub, idb)
        ' DOJM3: 2 * 2 = 4. DOJX3: 1 * 2 = 2, without the previous material's unit, article, spec,
        ' price or VAT.
        Assert.That(redovi, [Is].EqualTo({"DOJM3 4 kom Vijak M8 2 25", "DOJX3 2    0 0"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    <Test>
    Public Sub MaterialTurnoverAndJournalShowTheDocuments()
        Artikl("DOK5")
        ' 7 in at 3, then 3 out. With a single receipt the average price is 3.
        Primka("DOK5", "7", "3")
        Izdatnica("DOK5", "3")
        Dim red As DataRowView = Nothing, tipovi As List(Of Object) = Nothing
        Kad(Of frmPrometMaterijala)(Sub(f)
                                        f.btnIzracunaj.PerformClick()
                                        Dim dv = CType(f.C1TrueDBGrid1.DataSource, DataView)
                                        red = dv(dv.Find("DOK5"))
                                        f.Close()
                                    End Sub)
        Sesija.Glavna.mnuPrometMaterijala.PerformClick()
        ' In 7, out 3, balance 4. Debit 7 * 3 = 21 and credit 3 * 3 = 9.
        Assert.That({red("Ulaz"), red("Izlaz"), red("Stanje"), red("DugujeN"), red("PotrazujeN")}, [Is].EqualTo({7, 3, 4, 21, 9}))
        ' The journal with only the issues picked out.
        Kad(Of frmDokumentiDnevnik)(Sub(f)
                                        ' The journal's Izdvajanja opens frmIzdvajanjaDnevnik,
                                        ' whose Dokumenti opens this window. All three actions
                                        ' wait for their own form, so the order they are
                                        ' registered in does not matter.
                                        f.chkIzdat.Checked = True
                                        f.btnPreslikaj.PerformClick()
                                    End Sub)
        Kad(Of frmIzdvajanjaDnevnik)(Sub(f)
                                         f.btnDokumenti.PerformClick()
                                         f.btnPreslikaj.PerformClick()
                                     End Sub)
        Kad(Of frmDnevnik)(Sub(f)
                               f.btnIzdvajanja.PerformClick()
                               tipovi = CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("Tip")).Distinct().ToList()
                               f.Close()
                           End Sub)
        Sesija.Glavna.mnuDnevnik.PerformClick()
        ' With only issues ticked, the journal shows Tip 23 alone.
        Assert.That(tipovi, [Is].EqualTo({23}))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>An article picked out for the journal, then given up in its picker (Izlaz), leaves the journal's printout,
    ''' as its screen, at all articles.</summary>
    <Test>
    Public Sub JournalPrintoutDropsAnArticleGivenUpInThePicker()
        Artikl("DOK20") : Artikl("DOK21")
        Primka("DOK20", "5", "2")
        Dim puta = 0
        Kad(Of frmIzbArt)(Sub(f)
                              ' The picker opens twice. The first time DOK21 is picked with
                              ' Preslikaj; the second time it is given up with Izlaz.
                              puta += 1
                              f.C1TrueDBGrid1.Row = CType(f.C1TrueDBGrid1.DataSource, DataView).Find("DOK21")
                              If puta = 1 Then f.btnPreslikaj.PerformClick() Else f.button4.PerformClick()
                          End Sub)
        Kad(Of frmIzdvajanjaDnevnik)(Sub(f)
                                         ' The first click picks DOK21 and the second gives it up,
                                         ' before the selection is handed over.
                                         f.btnArtikli.PerformClick()
                                         f.btnArtikli.PerformClick()
                                         f.btnPreslikaj.PerformClick()
                                     End Sub)
        Dim ispis = NaEkranu(Of frmDnevnik)(Sesija.Glavna.mnuDnevnik, "DOK20", Function(r) r("Kolicina"), Sub(f) f.btnIzdvajanja.PerformClick())
        ' The printout must still include DOK20's receipt of 5, since no article filter is left.
        Assert.That(ispis, [Is].EqualTo({5}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Document types picked with none ticked and that window then closed leave the journal's selection at all documents.</summary>
    <Test>
    Public Sub JournalWithNoDocumentTypeTickedShowsAllDocuments()
        Artikl("DOK11")
        Primka("DOK11", "5", "2")
        Kad(Of frmDokumentiDnevnik)(Sub(f)
                                        ' Preslikaj with no type ticked gives the message asserted
                                        ' at the end. The window is then closed with its X.
                                        f.btnPreslikaj.PerformClick()
                                        f.Close()
                                    End Sub)
        Kad(Of frmIzdvajanjaDnevnik)(Sub(f)
                                         f.btnDokumenti.PerformClick()
                                         f.btnPreslikaj.PerformClick()
                                     End Sub)
        ' Shown without a dialog, so the test reads the grid itself, and Finally closes the
        ' journal even when the assertion fails.
        Dim dnevnik As New frmDnevnik
        Try
            dnevnik.Show()
            dnevnik.btnIzdvajanja.PerformClick()
            Dim tipovi = CType(dnevnik.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Where(Function(r) r("Sifra") = "DOK11").Select(Function(r) r("Tip"))
            ' With no type selected, the receipt (Tip 1) still shows.
            Assert.That(tipovi, [Is].EqualTo({1}))
        Finally
            dnevnik.Close()
        End Try
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Niste označili ni jednu vrstu dokumenata."}))
    End Sub

    ''' <summary>The material turnover of an article group over a period counts only that period's lines; a period without them totals 0.</summary>
    <Test>
    Public Sub MaterialTurnoverOfAGroupKeepsThePeriod()
        Artikl("DOK10")
        Liste("UPDATE Roba SET SifraGrupe='GP10' WHERE Sifra='DOK10'")
        Liste("INSERT INTO ListGrp (Sifra, Naziv, Oznaka) VALUES ('GP10', 'Grupa DOK10', 0)")
        Primka("DOK10", "5", "2")
        ' One and two days away from today, backwards unless that would leave the year, forwards
        ' on its first days.
        Dim drugi = If(Today.DayOfYear > 1, Today.AddDays(-1), Today.AddDays(1)), treci = If(Today.DayOfYear > 2, Today.AddDays(-2), Today.AddDays(2))
        ' The first receipt of 5 is moved to the other day. Only the second, of 3, stays on today.
        Baza("UPDATE DokStavke SET Datum='" & drugi.ToString("yyyy-MM-dd") & "' WHERE Sifra='DOK10'")
        Primka("DOK10", "3", "2")
        ' The two periods asked for are today to today, then the third day to itself. The shared
        ' period ZDekl.PocDatum and ZavDatum is saved and put back after the run.
        Dim ulaz As List(Of Object) = Nothing, ukupno = "", dani As New Queue(Of Date)({Today, treci}), poc = ZDekl.PocDatum, zav = ZDekl.ZavDatum
        Kad(Of frmGrupe)(Sub(f)
                             f.C1TrueDBGrid1.Row = CType(f.C1TrueDBGrid1.DataSource, DataView).Find("GP10")
                             f.btnPreslikaj.PerformClick()
                         End Sub)
        Kad(Of frmPeriod)(Sub(f)
                              ' Peek then Dequeue set both ends of the period to the same day,
                              ' each opening taking the next day.
                              f.txtPocDatum.Value = dani.Peek() : f.txtZavDatum.Value = dani.Dequeue()
                              f.btnOK.PerformClick()
                          End Sub)
        Kad(Of frmPrometMaterijala)(Sub(f)
                                        f.btnGrupa.PerformClick()
                                        f.btnPeriod.PerformClick()
                                        f.btnIzracunaj.PerformClick()
                                        ' In the first period, only today's receipt of 3 counts.
                                        ulaz = CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Where(Function(r) r("Sifra") = "DOK10").Select(Function(r) r("Ulaz")).ToList()
                                        f.btnPeriod.PerformClick()
                                        f.btnIzracunaj.PerformClick()
                                        ' The second period holds no lines of the group, so the
                                        ' total is 0.
                                        ukupno = f.lblUkDuguje.Text
                                        f.Close()
                                    End Sub)
        Sesija.Glavna.mnuPrometMaterijala.PerformClick()
        ZDekl.PocDatum = poc : ZDekl.ZavDatum = zav
        Assert.That(ulaz, [Is].EqualTo({3}), String.Join(vbLf, Ekran.Poruke))
        Assert.That(ukupno, [Is].EqualTo(Format(0, "Standard")))
    End Sub

    <Test>
    Public Sub TurnoverCalculationRestoresTheStock()
        Artikl("DOK7")
        Primka("DOK7", "4", "2")
        ' The stock is set to a wrong 99. Recalculation from the documents must bring it back to
        ' the receipt's 4.
        Liste("UPDATE Roba SET " & ZDekl.GTekKol & "=99 WHERE Sifra='DOK7'")
        Kad(Of frmObracunavanje)(Sub(f)
                                     f.btnObracunajSve.PerformClick()
                                     f.Close()
                                 End Sub)
        Sesija.Glavna.mnuObracunavanje.PerformClick()
        Assert.That(Stanje("DOK7"), [Is].EqualTo(4))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>A price adjustment (Tip 3) saved without the manual flag RucnaNiv: the calculation and the RBTK numbering read it as manual and mark it so.</summary>
    <Test>
    Public Sub TurnoverCalculationTakesAnAdjustmentWithoutItsManualFlag()
        ' Inserted with no RucnaNiv. After Obračunaj sve and the RBTK numbering, it must read 1.
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb,Tip,BrSkl,Red_br,Datum,RbTK,RbTrgKnj,Opis) VALUES (9903,3,@p0,1,@p1,1,0,'Niv')", Dekl.SklBroj, Date.Today)
        Kad(Of frmObracunavanje)(Sub(f)
                                     f.btnObracunajSve.PerformClick()
                                     f.btnObracunaRBTK.PerformClick()
                                     f.Close()
                                 End Sub)
        Sesija.Glavna.mnuObracunavanje.PerformClick()
        Assert.That(Baza("SELECT RucnaNiv FROM TrgKnj WHERE Tip=3 AND Idb=9903").Rows(0)(0), [Is].EqualTo(1))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub SavedReceiptIsChangedOnlyWithChangesAllowed()
        Artikl("DOK8")
        Primka("DOK8", "5", "2")
        Dim idb = Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOK8'").Rows(0)(0)
        Kad(Of frmPrimka)(Sub(f)
                              ' A saved receipt opens locked, and only the ticked box allows the
                              ' change.
                              Assert.That(f.C1TrueDBGrid1.Splits(0).Locked)
                              f.chkOmogIzm.Checked = True
                              ' The quantity goes from 5 to 8, and the saved change sets the stock
                              ' to 8, not 13.
                              Upisi(f.C1TrueDBGrid1, "Kolicina", "8")
                              f.btnOK.PerformClick()
                          End Sub)
        Kad(Of frmListaPrimki)(Sub(f)
                                   NaPrimku(f, idb)
                                   f.btnOtvori.PerformClick()
                                   f.Close()
                               End Sub)
        Sesija.Glavna.mnuPrimke.PerformClick()
        Assert.That(Stanje("DOK8"), [Is].EqualTo(8))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    ''' <summary>A receipt deleted from the list renumbers the price adjustments (Tip 3), their lines with them.</summary>
    <Test>
    Public Sub DeletedReceiptRenumbersThePriceAdjustmentsWithTheirLines()
        Artikl("DOK12")
        Primka("DOK12", "5", "2")
        ' The adjustment's header and its line both have Red_br 7. After the receipt is deleted,
        ' both must carry the same new number.
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO TrgKnj (Idb,Tip,BrSkl,Red_br,Datum,RbTK,RbTrgKnj,Opis) VALUES (9931,3,@p0,7,@p1,9931,0,'Nivelacija br. 7')", Dekl.SklBroj, Date.Today)
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO DokStavke (Idb,Tip,BrSkl,Red_br,Sifra,Sadrzaj,Datum) VALUES (9931,3,@p0,7,'DOK12N','Niv br.7',@p1)", Dekl.SklBroj, Date.Today)
        Dim idb = Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOK12'").Rows(0)(0)
        Kad(Of frmListaPrimki)(Sub(f)
                                   NaPrimku(f, idb)
                                   f.mnuBrisi.PerformClick()
                                   f.Close()
                               End Sub)
        Sesija.Glavna.mnuPrimke.PerformClick()
        Dim niv = Baza("SELECT Red_br FROM TrgKnj WHERE Tip=3 AND Idb=9931").Rows(0)(0)
        Assert.That(niv, [Is].Not.EqualTo(7))
        Assert.That(Baza("SELECT Red_br FROM DokStavke WHERE Tip=3 AND Idb=9931").Rows(0)(0), [Is].EqualTo(niv), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>A view-only login (permission 3) deletes no receipt through the list's context menu.</summary>
    <Test>
    Public Sub ViewOnlyLoginDeletesNoReceiptFromTheList()
        Artikl("DOK13")
        Primka("DOK13", "5", "2")
        Dim idb = Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOK13'").Rows(0)(0)
        ' Both shared values are saved. Permission 3 is set only around the menu click, and
        ' Finally puts both back, so later tests get their own permission.
        Dim dozvola = ZDekl.STATDOZV, zabrana = ZDekl.TZabrIzmjene
        Kad(Of frmListaPrimki)(Sub(f)
                                   NaPrimku(f, idb)
                                   f.mnuBrisi.PerformClick()
                                   f.Close()
                               End Sub)
        Try
            ZDekl.STATDOZV = 3
            Sesija.Glavna.mnuPrimke.PerformClick()
        Finally
            ZDekl.STATDOZV = dozvola : ZDekl.TZabrIzmjene = zabrana
        End Try
        ' The receipt's header is still there.
        Assert.That(Baza("SELECT Idb FROM TrgKnj WHERE Tip=1 AND Idb=" & idb).Rows, Has.Count.EqualTo(1))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub ReceiptWithAnEmptyLineIsSavedOnlyOnceTheLineIsDeleted()
        Artikl("DOK9")
        Dim otvoren As Boolean
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Dobavljac Dok"
                                                                              Stavka(f, "DOK9", "Kolicina", "5", "NabJcj", "2")
                                                                              ' The empty line added after the filled one makes OK
                                                                              ' refuse to save, so the receipt stays shown.
                                                                              f.btnDodaj.PerformClick()
                                                                              f.btnOK.PerformClick()
                                                                              otvoren = f.Visible
                                                                              ' Deleting the empty line asks its question.
                                                                              ' Dokument then presses OK, which saves the 5
                                                                              ' pieces.
                                                                              f.btnBrisi.PerformClick()
                                                                          End Sub)
        Assert.That(otvoren, "the receipt stays open")
        ' The refusal, then the question before the line is deleted.
        Assert.That(Ekran.Poruke.Count, [Is].EqualTo(2))
        Assert.That(Ekran.Poruke(1), Does.StartWith("Brišete redak?"))
        Assert.That(Baza("SELECT Kolicina FROM DokStavke WHERE Sifra='DOK9'").Rows.Count, [Is].EqualTo(1))
        Assert.That(Stanje("DOK9"), [Is].EqualTo(5))
    End Sub

    ''' <summary>A supplier not yet in the list, added from the receipt, gets the next Idb over all partners, also where the partner with the highest Broj has a lower Idb.</summary>
    <Test>
    Public Sub NewSupplierAddedFromAReceiptGetsTheNextIdb()
        Artikl("DOKP")
        ' A partner with Broj 1 but an Idb 50 above the highest. The new supplier must therefore
        ' get that Idb plus 1, not a number based on Broj.
        Dim idb = CLng(Liste("SELECT MAX(Idb) FROM ListPart").Rows(0)(0)) + 50
        Liste("INSERT INTO ListPart (Idb,Broj,StrBroj,Tip,Ime_partnera) VALUES (" & idb & ",1,'001',1,'Kupac Dok')")
        ' The typed supplier is not in the list, so the partner card opens for it. Spremi saves
        ' it.
        Kad(Of frmKupDob)(Sub(k) k.btnSpremi.PerformClick())
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Novi dobavljac Dok"
                                                                              Stavka(f, "DOKP", "Kolicina", "1", "NabJcj", "2")
                                                                          End Sub)
        Assert.That(Liste("SELECT Idb FROM ListPart WHERE Ime_partnera='Novi dobavljac Dok'").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))), [Is].EqualTo({idb + 1}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>A receipt shown on screen before OK, while the Dummy table holds two rows, still saves its line.</summary>
    <Test>
    Public Sub ReceiptPrintedBeforeOKIsSaved()
        Artikl("DOK14")
        ' Dummy is set to exactly two rows before the receipt is printed, and emptied afterwards.
        Sesija.Izvrsi(ZDekl.IMEMDB, "DELETE FROM Dummy")
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO Dummy (Text1) VALUES ('')")
        Sesija.Izvrsi(ZDekl.IMEMDB, "INSERT INTO Dummy (Text1) VALUES ('')")
        ' The printout is left at once, so Na ekran returns and Dokument presses OK.
        Kad(Of frmReport)(Sub(f) f.Button1.PerformClick())
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.txtDobavljac.Text = "Dobavljac Dok"
                                                                              Stavka(f, "DOK14", "Kolicina", "5", "NabJcj", "2")
                                                                              f.btnNaEkran.PerformClick()
                                                                          End Sub)
        Sesija.Izvrsi(ZDekl.IMEMDB, "DELETE FROM Dummy")
        Assert.That(Stanje("DOK14"), [Is].EqualTo(5))
        Assert.That(Ekran.Poruke, [Is].Empty)
    End Sub

    <Test>
    Public Sub ServiceIsRefusedAndTheCancelledReceiptLeavesNoDocument()
        ' robUsl 0 stores DOKU as a service, which a receipt refuses.
        Artikl("DOKU", 0)
        Dim prije = Baza("SELECT Idb FROM TrgKnj").Rows.Count
        Dokument(Of frmListaPrimki, frmPrimka)(Sesija.Glavna.mnuPrimke, Sub(f)
                                                                              f.btnDodaj.PerformClick()
                                                                              Upisi(f.C1TrueDBGrid1, "Sifra", "DOKU")
                                                                              f.btnOdustani.PerformClick()
                                                                          End Sub)
        Assert.That(Ekran.Poruke, [Is].EqualTo({"Šifra DOKU je upotrebljena za uslugu Vijak DOKU.", "Jeste li sigurni da želite odustati od nove primke?"}))
        ' The cancelled receipt leaves no header and no line behind.
        Assert.That(Baza("SELECT Idb FROM TrgKnj").Rows.Count, [Is].EqualTo(prije))
        Assert.That(Baza("SELECT Idb FROM DokStavke WHERE Sifra='DOKU'").Rows, [Is].Empty)
    End Sub

    ''' <summary>A return tied to a document takes the lines of the receipt, or of the issue, whose number is typed, not of the last one, whose number and ID the window offers.</summary>
    <Test>
    Public Sub LinkedReturnTakesTheLinesOfTheDocumentWhoseNumberIsTyped()
        Artikl("DOKV1") : Artikl("DOKV2")
        Primka("DOKV1", "5", "2")
        ' The number of the first receipt, read from its header. A later receipt and a later issue
        ' follow, so the window's offer is not this one.
        Dim prva = Baza("SELECT Red_br FROM TrgKnj WHERE Tip=1 AND Idb=(SELECT MAX(Idb) FROM DokStavke WHERE Sifra='DOKV1')").Rows(0)(0).ToString()
        Primka("DOKV2", "5", "2")
        Izdatnica("DOKV1", "1")
        Dim prvaIzd = Baza("SELECT Red_br FROM TrgKnj WHERE Tip=23 AND Idb=(SELECT MAX(Idb) FROM DokStavke WHERE Sifra='DOKV1' AND Tip=23)").Rows(0)(0).ToString()
        Izdatnica("DOKV2", "1")
        Dim sifre As New List(Of String)
        ' Tip 8 types the receipt's number into txtRBPr for a return to the supplier. Tip 6 types
        ' the issue's number into txtRBOtpr for a return from production.
        For Each tip In {8, 6}
            Kad(Of frmNovaPovr)(Sub(f)
                                    f.rbtVezana.Checked = True
                                    Dim rb = If(tip = 8, f.txtRBPr, f.txtRBOtpr)
                                    rb.Focus()
                                    ' Selecting all makes the typed number replace the offered
                                    ' one. The vbCr then confirms it.
                                    rb.SelectAll()
                                    Ekran.Pritisni(f, If(tip = 8, prva, prvaIzd) & vbCr)
                                End Sub)
            Kad(Of frmPovratnicaNab)(Sub(f)
                                         sifre.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                         f.btnOdustani.PerformClick()
                                     End Sub)
            Kad(Of frmPovratnicaProd)(Sub(f)
                                          sifre.AddRange(CType(f.C1TrueDBGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                                          f.btnOdustani.PerformClick()
                                      End Sub)
            Kad(Of frmListaPovratnica)(Sub(f)
                                           If tip = 6 Then f.rbtProdRobe.Checked = True
                                           f.btnNova.PerformClick()
                                           f.Close()
                                       End Sub)
            Sesija.Glavna.mnuPovratnice.PerformClick()
        Next
        ' Both returns must take DOKV1, the article of the typed documents, not DOKV2 of the later
        ' ones.
        Assert.That(sifre, [Is].EqualTo({"DOKV1", "DOKV1"}), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Uskladi on the stock list: a stock corrected there (Ispravi) is saved, also when the check is then stopped (Prekini).</summary>
    <Test>
    Public Sub StockCorrectedByUskladiIsSavedWhenTheCheckIsStopped()
        Artikl("DOKS1") : Artikl("DOKS2")
        Primka("DOKS1", "5", "1")
        Primka("DOKS2", "5", "1")
        ' Both stocks are set to a wrong 9, where the receipts give 5.
        Liste("UPDATE Roba SET " & ZDekl.GTekKol & "=9 WHERE Sifra IN ('DOKS1','DOKS2')")
        Kad(Of frmUskladiStanja)(Sub(f)
                                     Dim p = f.lblPoruka.Text
                                     ' The check names an article in lblPoruka: DOKS1 is
                                     ' corrected, DOKS2 stops the check, and any other is skipped.
                                     CType(If(p.Contains("DOKS1"), f.btnIspravi, If(p.Contains("DOKS2"), f.btnPrekini, f.btnPreskoci)), Button).PerformClick()
                                 End Sub)
        Kad(Of frmRoba)(Sub(f)
                            f.btnUskladi.Visible = True ' as a click on lblDodatak shows it
                            f.btnUskladi.PerformClick()
                            f.Close()
                        End Sub)
        Sesija.Glavna.mnuSkladiste.PerformClick()
        ' DOKS1 must keep the corrected 5 though the check was stopped.
        Assert.That(Stanje("DOKS1"), [Is].EqualTo(5), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>The stock list printed after a filter typed in its filter bar (Izdvajanje) is cleared, by Svi or by leaving the filter bar, holds the articles the filter hid, as the list then shows them.</summary>
    <Test>
    Public Sub StockListPrintedAfterItsFilterIsClearedHoldsTheArticlesTheFilterHid()
        Artikl("DOKF1") : Artikl("DOKF2")
        Dim ispis As New List(Of String)
        Kad(Of frmReport)(Sub(f)
                              ispis.AddRange(Ekran.Prikazano(f).Cast(Of DataRowView).Select(Function(r) CStr(r("Sifra"))))
                              f.Button1.PerformClick()
                          End Sub)
        ' The first pass clears the filter with Svi, the second by leaving the filter bar with
        ' Izdvajanje again.
        For Each svi In {True, False}
            Kad(Of frmRoba)(Sub(f)
                                f.btnIzdvajanje.PerformClick()
                                Dim g As DataGridView = f.C1TrueDBGrid1
                                ' The left edge of the Sifra column. The filter bar's text box for
                                ' that column is the visible one at the same x.
                                Dim x = g.GetColumnDisplayRectangle(g.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "Sifra").Index, False).X
                                Dim filtar = g.Controls.OfType(Of TextBox).First(Function(t) t.Visible AndAlso t.Left = x)
                                filtar.Focus()
                                filtar.Text = "DOKF1"
                                If svi Then f.rbtSvi.PerformClick() Else f.btnIzdvajanje.PerformClick()
                                f.btnNaEkran.PerformClick()
                                f.Close()
                            End Sub)
            Sesija.Glavna.mnuSkladiste.PerformClick()
        Next
        ' DOKF2, hidden by the filter, must be in both printouts: once per pass.
        Assert.That(ispis.Where(Function(s) s = "DOKF2").Count(), [Is].EqualTo(2), String.Join(vbLf, Ekran.Poruke))
    End Sub

End Class
