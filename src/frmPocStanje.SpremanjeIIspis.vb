' Saves, totals, prints and edits an opening-stock document held in the dsPocStanje dataset.
' Spremi writes the totals from IzrUk into the document's header row in TrgKnjDV, so IzrUk has to
' run first for the header to match the item rows. It also stamps every item row in DokStavkeDV
' and, for a new document, copies prices back into the article table. btnBrisiretke_Click records
' the codes of deleted articles in Dekl.ObrisaneStavke, and SrediObrisaneStavke later reads them
' back to recalculate each article's card. Printing fills the single Dummy row and builds a report
' name and record-selection formula before showing the report on screen or sending it to the
' printer.
Option Explicit On

Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer


Imports Proizvodnja.Funkcije

Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form




    Private Sub Spremi()
        Try

            ' The view is filtered to type-0 header rows so that the lookup by Idb only finds
            ' opening-stock headers. Str(0) gives " 0" with a leading sign space, which the filter
            ' expression accepts.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(0)
            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            ' The currency manager is moved to the found row so that Current below is the header
            ' row to overwrite.
            TrgKnjCM.Position = TekPozTrgKnj

            With CType(TrgKnjCM.Current, DataRowView)
                .Item("Opis") = "Početno stanje"
                .Item("RbTK") = Dekl.RbTK
                ' These totals come from the last IzrUk run; the outgoing and sales-value fields
                ' are reset to zero because an opening balance only has incoming amounts.
                .Item("UlIznNV") = UkUlIznNV
                .Item("UlIznPV") = UkUlIznPV
                .Item("PVBPDV") = 0
                .Item("PDV") = 0
                .Item("PV") = 0
                .Item("NV") = 0
                .Item("Marza") = 0
                .Item("UlPVBPDV") = UkPVBPDV
                .Item("UlPDV") = UkPDV
                .Item("Marza") = 0
                .EndEdit()
            End With

            Dim RcDV As DataRow
            For Each RcNDV2 As DataRowView In DokStavkeDV
                RcDV = RcNDV2.Row

                Dim SifraKljuc = RcDV("Sifra")

                ' Every item is dated 1 January of ZDekl.GODINA, stored as a short date string,
                ' and gets the header's RbTK and Idb so that it is linked to the header saved
                ' above.
                RcDV("Datum") = CType(New Date(ZDekl.GODINA, 1, 1), Date).ToShortDateString
                RcDV("Sadrzaj") = "Poc.stanje"
                RcDV("RbTK") = Dekl.RbTK
                ' The item's purchase value (Vrednost) and sales value (PV) are booked as debit
                ' amounts.
                RcDV("DugujeN") = RcDV("Vrednost")
                RcDV("DugujeP") = RcDV("PV")
                RcDV("Idb") = ZDekl.IDB
                RcDV.EndEdit()

                ' Article prices are only overwritten when saving a new document.
                If Dekl.NOVIDOK = True Then
                    ' DataView.Find searches on the view's sort key, so RobaDV has to be sorted by
                    ' article code for this lookup; -1 means the article is not present.
                    Dim RacRed As Object = RobaDV.Find(SifraKljuc)
                    If RacRed > -1 Then
                        RobaCM.Position = RacRed
                        Dim RowR As DataRowView = RobaCM.Current
                        Dim RbR As DataRow = RowR.Row
                        RbR("PC") = RcDV("PC")
                        ' Format with "Fixed" rounds the rate to two decimals before it is used.
                        ' For example, PC 100 and StopaPDV 25 give PCsaPDV 100 * (1 + 25/100) =
                        ' 125.
                        Dim StopaR As Object = CDbl(Format(RbR("StopaPDV"), "Fixed"))
                        RbR("PCsaPDV") = RcDV("PC") * (1 + StopaR / 100)
                        RbR.EndEdit()
                    End If
                End If

            Next


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SrediObrisaneStavke()
        ' Rows 1 to UkBrojObrisanih of ObrisaneStavke are read, and column 2 holds the article
        ' code stored by btnBrisiretke_Click.
        For B1 As Object = 1 To Dekl.UkBrojObrisanih
            ObračunajKarticu(Me.DokStavkeDV, Me.DokStavkeCM, Dekl.ObrisaneStavke(B1, 2), Me.dsPocStanje.Tables("DokStavkeZpc"), Me)
            Dim RacRed As Object = RobaDV.Find(Dekl.ObrisaneStavke(B1, 2))
            If RacRed > -1 Then
                RobaCM.Position = RacRed
                Dim RowR As DataRowView = RobaCM.Current
                Dim RbR As DataRow = RowR.Row

                ' After the card recalculation, the preset stock and the purchase-value and
                ' sales-value balances left in ZDekl are written into the article-table columns
                ' whose names ZDekl.GTekKol, GTekSaldP and GTekSaldN hold.
                RbR(ZDekl.GTekKol) = ZDekl.PreslStanje
                RbR(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                RbR(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                RbR.EndEdit()

            End If

        Next

    End Sub

    Private Sub btnBrisiretke_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        ' Grid editing is ended first so that a pending cell edit does not conflict with the row
        ' deletions.
        C1TrueDBGrid1.EditActive = False

        ' Confirmation is only asked when there is something to delete; No returns focus to the
        ' grid and deletes nothing.
        If DokStavkeDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve retke u početnom stanju?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        Dim RedDV As DataRowView
        Dim C As Integer

        On Error Resume Next
        For C = 0 To DokStavkeDV.Count - 1
            DokStavkeCM.Position = C
            RedDV = DokStavkeCM.Current
            ' Only rows with a non-blank code are recorded. The counter is incremented before it
            ' is used, so the first entry goes to index 1, matching the 1-based loop in
            ' SrediObrisaneStavke.
            If Not IsDBNull(RedDV("Sifra")) AndAlso "" & Trim(RedDV("Sifra")) & "" <> "" Then
                UkBrojObrisanih += 1
                Dekl.ObrisaneStavke(UkBrojObrisanih, 1) = RedDV("Idb")
                Dekl.ObrisaneStavke(UkBrojObrisanih, 2) = RedDV("Sifra")
            End If
            RedDV.Delete()
        Next

        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' The context-menu items only forward to the matching button handlers, so both paths share the
    ''' same logic.
    ''' </summary>
    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)

    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        btnBrisiretke_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Checks the articles flagged with Oznaka = 1 (a null flag counts as 0) against the document's
    ''' items. It stops at the first flagged article already on the document and returns its
    ''' "code-name", or an empty string when none is found.
    ''' </summary>
    Function KontrolaDuplogArtikla() As Object

        Dim Retval As Object
        Dim PojavljivanjeArtikla As Object = False
        Dim Sifra As Object
        Dim Naziv As Object
        For Each RedRD As DataRowView In RobaDV

            Dim RedR As DataRow = RedRD.Row

            Dim OznakaReda As Object = 0
            If Not IsDBNull(RedR("Oznaka")) Then OznakaReda = RedR("Oznaka")

            If OznakaReda = 1 Then
                Sifra = RedR("Sifra")
                Naziv = RedR("Naziv")

                Retval = _findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                If Retval > -1 Then
                    PojavljivanjeArtikla = True
                    Exit For
                End If
            End If
        Next

        If PojavljivanjeArtikla = True Then
            KontrolaDuplogArtikla = Sifra + "-" + Naziv
        Else
            KontrolaDuplogArtikla = ""
        End If
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Up and Down are swallowed so the arrow keys cannot change the date control's value.
    ''' </summary>
    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' ******************Zabrana pomaganje strelicama****************************
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Every typed character is marked as handled, so the date cannot be changed by typing
    ''' characters.
    ''' </summary>
    Private Sub txtDatum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatum.KeyPress
        ' ******************Zabrana pomaganje strelicama****************************
        e.Handled = True

    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged


    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Recomputes the document totals from all rows in DokStavkeDV. Labels and totals are zeroed
    ''' first, so an empty document shows 0. For example, rows with Vrednost 10 and 20 give
    ''' UkUlIznNV 30, shown as "30.00" by the Standard format.
    ''' </summary>
    Public Sub IzrUk()


        ' ********************************************************************
        ' *************PROCEDURA ZA IZRAČUN UKUPNE VRIJEDNOSTI DOKUMENTA******


        Try

            Dim DV As DataView = DokStavkeDV

            lblUkNv.Text = 0
            lblUkPv.Text = 0
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0

            'ako dokument nema stavki:
            If DokStavkeDV.Count = 0 Then Exit Sub


            Dim RedDV As DataRowView

            For Each RedDV In DV
                Dim RedR As DataRow = RedDV.Row

                'za sve zapise stvara se UK
                UkUlIznNV = UkUlIznNV + RedR("Vrednost")
                ' UkUlIznPV and UkPVSaPDV both add up PVSaPDV, while the label below shows the sum
                ' of PV (UkPVBPDV).
                UkUlIznPV = UkUlIznPV + RedR("PVSaPDV")

                UkPVSaPDV = UkPVSaPDV + RedR("PVSaPDV")
                UkPVBPDV = UkPVBPDV + RedR("PV")

                UkPDV = UkPDV + RedR("PDV")

            Next

            ' ukupne vrijednosti stavljaju se u odgovarajuća polja
            lblUkNv.Text = Format(UkUlIznNV, "Standard")
            lblUkPv.Text = Format(UkPVBPDV, "Standard")

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' The current filter and sort are saved and restored at the end so that the caller's view of
    ''' TrgKnjDV is left unchanged.
    ''' </summary>
    Private Sub OdrediRBTKiIdPocStanje()

        ' ********************************************************************
        ' *************PROCEDURA ZA IZRAČUN Nove maxRBTK i IDB*****************
        ' Logika: uzima polje RBTK iz DV TRGKNJZ i nudi zadnji vece za 1


        Dim CMAkt As String = TrgKnjDV.RowFilter
        Dim CMSort As String = TrgKnjDV.Sort
        ' The filter is cleared so that numbering runs across every row, not only the currently
        ' filtered document type.
        TrgKnjDV.RowFilter = ""
        TrgKnjDV.Sort = "RbTK"

        Dim RedDV As DataRowView
        If TrgKnjDV.Count > 0 Then
            ' With the view sorted ascending, the last row has the largest RbTK. For example, a
            ' maximum of 7 gives a new RbTK of 8, and an empty table starts at 1.
            RedDV = TrgKnjDV(TrgKnjDV.Count - 1)
            RbTK = RedDV("RbTK")
            RbTK = RbTK + 1
        Else
            RbTK = 1
        End If

        Dim RedDV2 As DataRowView
        TrgKnjDV.RowFilter = ""
        ' The same max-plus-one rule gives the next Idb.
        TrgKnjDV.Sort = "Idb"


        If TrgKnjDV.Count > 0 Then
            RedDV2 = TrgKnjDV(TrgKnjDV.Count - 1)
            NoviIDB = RedDV2("Idb")
            NoviIDB = NoviIDB + 1
        Else
            NoviIDB = 1
        End If
        TrgKnjDV.RowFilter = CMAkt
        TrgKnjDV.Sort = CMSort

    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' DEST 0 shows the report on screen; any other value prints it.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)


        Dim KnjigDir As String
        Dim startingPoint As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim strucDir As String
        strucDir = System.IO.Directory.GetParent(startingPoint).FullName
        strucDir = System.IO.Directory.GetParent(strucDir).FullName
        KnjigDir = strucDir & "\Knjig"

        Windows.Forms.Cursor.Current = Cursors.WaitCursor


        ' The layout is saved and the Dummy row is filled before the report reads dsPocStanje.
        spremiPostavuUBazu(Me, dsPocStanje)
        spremiDummy()

        ZDekl.ImeReporta = "POCST"
        ' The list index is 0-based, so the first entry selects layout 1. Trim(Str()) drops the
        ' leading space that Str adds, giving for example "POCST1.rpt".
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1

        'ovaj string koristi se kod eksportiranja pdf-a
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + _
        Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + _
        Trim(Str(ZDekl.OBLIK)) + ".rpt"

        '---------------------------------------- STAMPA SE SAMO NA EKRAN --------------------------------------
        ZDekl.dsRPT = dsPocStanje

        ' The selection formula limits the report to type-0 items of the current document's Idb.
        ZDekl.ReportFormula = "{DokStavke.Tip}=" & Str(0) & " AND {DokStavke.Idb}=" & Str(ZDekl.IDB)

        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub

    ''' <summary>
    ''' Keeps the Dummy table at one row of report parameters. The current row is reused when one
    ''' exists; otherwise a new one is added.
    ''' </summary>
    Public Sub spremiDummy()

        Dim NovUnos As Object
        Dim RedDV As DataView
        Dim RedR As DataRow

        RedDV = New DataView
        RedDV.Table = dsPocStanje.Tables("Dummy")
        Dim RedCM As CurrencyManager
        RedCM = BindingContext(dsPocStanje.Tables("Dummy"))

        ' Count is read before any row is added, so 0 means the table is still empty.
        If RedDV.Count = 0 Then
            NovUnos = True
            RedR = dsPocStanje.Tables("Dummy").NewRow
        Else
            NovUnos = False
            Dim RowV As DataRowView = RedCM.Current
            RedR = RowV.Row
        End If

        ' espliciti prazni stringovi u sve reporte
        RedR("Text1") = ""
        RedR("Text2") = ""
        RedR("Text3") = ""
        RedR("Text4") = ""
        RedR("Text5") = ""
        RedR("Text6") = ""
        RedR("Text7") = ""
        RedR("Text8") = ""
        RedR("Text9") = ""
        RedR("Text10") = ""
        RedR("Text11") = ""
        RedR("Text12") = ""
        RedR("Text13") = ""
        RedR("Text14") = ""
        RedR("Text15") = ""
        RedR("Text16") = ""
        RedR("Text17") = ""
        RedR("Text18") = ""
        RedR("Text19") = ""
        RedR("Text20") = ""
        RedR("Text21") = ""
        RedR("Text22") = ""
        RedR("Text23") = ""
        RedR("Text24") = ""
        RedR("Text25") = ""
        RedR("Text26") = ""
        RedR("Text27") = ""
        RedR("Text28") = ""
        RedR("Text29") = ""
        RedR("Text30") = ""
        RedR("Text31") = ""
        RedR("Text32") = ""
        RedR("Text33") = ""
        RedR("Text34") = ""
        RedR("Text35") = ""
        RedR("Text36") = ""
        RedR("Text37") = ""
        RedR("Text38") = ""
        RedR("Text39") = ""
        RedR("Text40") = ""
        RedR("Text41") = ""
        RedR("Text42") = ""
        RedR("Text43") = ""
        RedR("Text44") = ""
        RedR("Text45") = ""

        RedR("Memo") = ""

        RedR("Broj1") = 0
        RedR("Broj2") = 0
        RedR("Broj3") = 0
        RedR("Broj4") = 0
        RedR("Broj5") = 0
        RedR("Broj6") = 0
        RedR("Broj7") = 0
        RedR("Broj8") = 0
        RedR("Broj9") = 0
        RedR("Broj10") = 0
        RedR("Broj11") = 0
        RedR("Broj12") = 0
        RedR("Broj13") = 0
        RedR("Broj14") = 0
        RedR("Broj15") = 0
        RedR("Broj16") = 0
        RedR("Broj17") = 0
        RedR("Broj18") = 0
        RedR("Broj19") = 0
        RedR("Broj20") = 0

        ' Only the date, the warehouse and the document's Idb label are filled for this report.
        RedR("Text1") = txtDatum.Text
        RedR("Text4") = TekSkladiste
        RedR("Text7") = lblIDB.Text


        If NovUnos = True Then dsPocStanje.Tables("Dummy").Rows.Add(RedR)
        RedR.EndEdit()
        ' If the table ends up with two rows, the one at position 1 is removed so that the report
        ' sees a single row.
        If RedDV.Count = 2 Then
            RedCM.Position = 1
            Dim RowV As DataRowView = RedCM.Current
            RowV.Delete()
            ' AcceptChanges runs only on the Dummy table, so pending changes in other tables are
            ' kept.
            dsPocStanje.Tables("Dummy").AcceptChanges()
        End If

    End Sub

    ''' <summary>
    ''' Places the search box TextBox1 over the grid's current column.
    ''' </summary>
    Private Sub PostaviTextBox1()

        'Centrira TextBox iznad kolone
        '---------------------------


        ' određivanje pozicije s obzirom na micanje grida
        ' kolone u lijevo i stavljanje nereelne veličine

        Dim H As Point
        Dim Kol As Object = C1TrueDBGrid1.Col
        Dim ColWidth As Object = 0
        Dim NazivPolja As Object

        ' visibla je zadnja kolona?

        For I As Object = 0 To Kol - 1
            ' The widths of the visible columns to the left of the current one are added up, with
            ' 1 pixel for each divider. For example, columns 80 and 60 wide give 142.
            If C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(I).visible = True Then
                NazivPolja = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(I).datacolumn.datafield
                ColWidth = ColWidth + C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(I).Width + 1
            End If
        Next

        ' određivanje pozicije s obzirom na micanje grida
        ' kolone u lijevo i stavljane na realnu vel.

        H = Me.Location
        ' The horizontal scroll offset is subtracted so that the box follows the column when the
        ' grid is scrolled, and 23 is a fixed pixel correction.
        TextBox1.Left = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + ColWidth _
        - C1TrueDBGrid1.Splits.Item(0).HorizontalOffset - 23
        TextBox1.Width = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(Kol).Width


    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown


        'minimoran handler

        If e.KeyCode = Keys.Down Then
            ' Pressing Down hands focus back to the grid.
            C1TrueDBGrid1.Focus()
        End If

    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        'minimoran handler

        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Incremental search: each change looks up the typed text in the data field of the grid's
    ''' current column.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged


        'minimoran handler
        On Error Resume Next

        Dim KolStr As Object
        Dim Tekst As Object
        Dim Rez As Object = -1

        ' određivanje tekstualne vrijednosti, retka i kolone
        KolStr = C1TrueDBGrid1.Col
        Tekst = TextBox1.Text
        KolStr = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(KolStr).DataColumn.DataField

        ' ***************izlaz**************************


        If Trim(Tekst) = "" Then Exit Sub

        Rez = _findRowLike(Tekst, KolStr, DokStavkeCM)
        If Rez > -1 Then
            ' stavlja se DV na red gdje smo našli šifru (ili neko drugo polje)
            ' obilježi se DV

            DokStavkeCM.Position = Rez
            C1TrueDBGrid1.Row = Rez
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.FloatingEditor

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The single checkbox controls editing. Checked unlocks the split with a white background and
    ''' enables add, delete and delete-all; unchecked locks it, greys it out and disables those
    ''' buttons.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged

        If chkOmogIzm.Checked = True Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            With Me.C1TrueDBGrid1
                .Splits(0, 0).Style.BackColor = Color.White
            End With

            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnBrisiretke.Enabled = True

        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            With Me.C1TrueDBGrid1
                .Splits(0, 0).Style.BackColor = Color.Gainsboro
            End With
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnBrisiretke.Enabled = False

        End If


    End Sub

End Class
