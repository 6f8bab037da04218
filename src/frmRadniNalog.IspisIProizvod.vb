' Drives the work-order form's material grid, its report printing and its filling from a product's
' normative. A popup item grid, Table3, bound through RobaCM3, is steered from the main grid's
' Sifra and Naziv columns. Enter or double-click copies the chosen item into the current
' RadniNalozi row, and Escape blanks that row. Printing saves the data, refills the single Dummy
' row with header values, then sets shared report variables that stampajReportNaEkran or
' stampajReportNaPapir read. The product button gets its product and piece count from two modal
' dialogs through shared variables, reloads the tables, then writes one work-order row per
' normative line, pricing each line with NadjiZadnjuCijenu.
Imports DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports Ionic.Zip
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmRadniNalog
    Inherits System.Windows.Forms.Form

    Dim TConnStr2 As Object
    Dim TDatum As Object
    ''' <summary>
    ''' dc and ind are reused by PreslikajartiklIzTable3 and UpisiPraznineURed to hold a grid
    ''' display column and its index while moving the cursor; the KeyDown handler declares its own
    ''' local dc instead.
    ''' </summary>
    Dim dc, ind As Object

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Reacts only while the current column's data field is Sifra or Naziv, so the arrow keys in
    ''' those columns move the popup's row through RobaCM3 instead of the main grid's row.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim dc

        dc = C1TrueDBGrid1.Col

        ' Col gives a display index, which is turned into the bound field name so the check below
        ' does not depend on column order.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(dc).DataColumn.DataField

        If dc = "Sifra" Or dc = "Naziv" Then
            If (Table3.Visible = True) Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position += 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    PONISTI = 5
                    RobaCM3.Position -= 1
                End If
                ' Every key is marked handled while the popup is visible, including Enter and
                ' Escape, so the main grid does not act on them as well.
                e.Handled = True
            End If
            If e.KeyCode = Keys.Enter Then
                If Table3.Visible = True Then
                    Table3.Focus()
                End If
            End If
            If e.KeyCode = Keys.Escape Then
                If Table3.Visible = True Then
                    Table3.Visible = False
                End If
            End If
        End If
    End Sub

    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub

    ''' <summary>
    ''' Swallows every key in the popup; only Enter (copy the item) and Escape (blank the row) do
    ''' anything, so typing there has no effect.
    ''' </summary>
    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        Else
            If e.KeyChar = ChrW(Keys.Escape) Then
                UpisiPraznineURed()
            End If
        End If
    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' The highlight colour changes with focus, black while the popup has it and dark gray
        ' otherwise, showing which grid the keys go to.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub
    ''' <summary>
    ''' Copies Sifra, Naziv and Jed_mj from the popup's current row into the current work-order row,
    ''' hides the popup and moves the cursor to NarKol, so the quantity is entered next.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim RadniNaloziDT As DataTable
        Dim RobaDR As DataRowView
        Dim RadniNaloziDR As DataRowView
        Dim desc, Sifra2, Pozicija As Object
        Dim dvCM As CurrencyManager

        RadniNaloziDT = dsRadniNalog.Tables("RadniNalozi").Copy()
        RadniNaloziDR = RadniNaloziCM.Current
        RobaDR = RobaCM3.Current

        Pozicija = RadniNaloziCM.Position
        Sifra2 = -1

        Sifra2 = RobaDR.Item("Sifra")
        desc = RobaDR.Item("Naziv")
        If Trim(Sifra2) <> "" Then
            ' The view wraps a copy of RadniNalozi with the same RowFilter as RadniNaloziDV, so it
            ' does not touch the bound rows; the writes below go through RadniNaloziDR.
            Dim dv As New DataView
            dv = New DataView
            dv.Table = RadniNaloziDT
            dv.RowFilter = RadniNaloziDV.RowFilter
            dvCM = Me.BindingContext.Item(dv)
        End If

        RadniNaloziDR.Item("Sifra") = RobaDR.Item("Sifra")
        RadniNaloziDR.Item("Naziv") = RobaDR.Item("Naziv")
        RadniNaloziDR.Item("Jed_mj") = RobaDR.Item("Jed_mj")

        Table3.Visible = False

        ' Col takes an index, so the NarKol display column is looked up first and its position is
        ' used.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("NarKol")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind

        C1TrueDBGrid1.Focus()

    End Sub
    ''' <summary>
    ''' Blanks Sifra, Naziv and Jed_mj in the current row, hides the popup and returns the cursor to
    ''' Sifra; with On Error Resume Next a failing step is skipped and the rest still run.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        On Error Resume Next

        Dim RadniNaloziDR, RobaDR As DataRowView
        ' An empty view has no current row to blank, so the method stops here.
        If RadniNaloziDV.Count = 0 Then
            Exit Sub
        End If
        RadniNaloziDR = RadniNaloziCM.Current
        RadniNaloziDR = RadniNaloziCM.Current

        RobaDR = RobaCM.Current

        RadniNaloziDR.Item("Sifra") = ("")
        RadniNaloziDR.Item("Naziv") = ("")
        RadniNaloziDR.Item("Jed_mj") = ("")
        Table3.Visible = False
        C1TrueDBGrid1.Focus()
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        ' The cursor lands on Sifra.
        C1TrueDBGrid1.Col = ind

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_TabStopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.TabStopChanged

    End Sub

    Private Sub rbtIzlRn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If POC = True Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' DEST 0 shows the report on screen and any other value prints it. The data is saved and the
    ''' Dummy row refreshed before the shared report variables are set, so the report reads current
    ''' values.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST As Object)
        Dim AppPath, SlPath As String
        Dim SlDirName As String

        AppPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        SlDirName = System.IO.Directory.GetParent(AppPath).FullName
        SlDirName = System.IO.Directory.GetParent(SlDirName).FullName
        SlPath = SlDirName & "\Knjig"

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        spremiPostavuUBazu(Me, dsRadniNalog)
        spremiDummy()
        ImeReporta = "RadniNalog"
        ' The list index is zero-based, so selected index 2 gives OBLIK 3 and the file
        ' "RadniNalog3.rpt" under TekPath\MatReporti; Str(3) yields " 3", which Trim strips.
        OBLIK = ListBox1.SelectedIndex + 1
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        dsRPT = dsRadniNalog
        ' Str puts a leading space before non-negative numbers, so IDB 42 gives
        ' "{RadniNalozi.Idb}= 42", which limits the report to this order's rows.
        ReportFormula = "{RadniNalozi.Idb}=" + Str(IDB)

        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)

        End If
    End Sub
    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Public Sub PodesiVerzijuUProzoru()


    End Sub
    ''' <summary>
    ''' Keeps one row in the Dummy table holding the form's header values as text for the report. An
    ''' existing current row is reused, otherwise a new row is made. All Text and Broj columns are
    ''' reset first so values from an earlier print cannot remain.
    ''' </summary>
    Public Sub spremiDummy()
        Dim newDummy As Object
        Dim newDummyDW As New DataView
        Dim newDummyCM As CurrencyManager
        Dim newDummyDR As DataRow

        newDummyDW.Table = dsRadniNalog.Tables("Dummy")
        ' The currency manager is bound to the table itself, not to newDummyDW; its Current is the
        ' row reused when the view is not empty.
        newDummyCM = Me.BindingContext(dsRadniNalog.Tables("Dummy"))
        If newDummyDW.Count = 0 Then
            newDummy = True
            newDummyDR = dsRadniNalog.Tables("Dummy").NewRow()
        Else
            newDummy = False
            newDummyDR = CType(newDummyCM.Current, DataRowView).Row
        End If

        newDummyDR("Text1") = ""
        newDummyDR("Text2") = ""
        newDummyDR("Text3") = ""
        newDummyDR("Text4") = ""
        newDummyDR("Text5") = ""
        newDummyDR("Text6") = ""
        newDummyDR("Text7") = ""
        newDummyDR("Text8") = ""
        newDummyDR("Text9") = ""
        newDummyDR("Text10") = ""
        newDummyDR("Text11") = ""
        newDummyDR("Text12") = ""
        newDummyDR("Text13") = ""
        newDummyDR("Text14") = ""
        newDummyDR("Text15") = ""
        newDummyDR("Text16") = ""
        newDummyDR("Text17") = ""
        newDummyDR("Text18") = ""
        newDummyDR("Text19") = ""
        newDummyDR("Text20") = ""
        newDummyDR("Text21") = ""
        newDummyDR("Text22") = ""
        newDummyDR("Text23") = ""
        newDummyDR("Text24") = ""
        newDummyDR("Text25") = ""
        newDummyDR("Text26") = ""
        newDummyDR("Text27") = ""
        newDummyDR("Text28") = ""
        newDummyDR("Text29") = ""
        newDummyDR("Text30") = ""
        newDummyDR("Text31") = ""
        newDummyDR("Text32") = ""
        newDummyDR("Text33") = ""
        newDummyDR("Text34") = ""
        newDummyDR("Text35") = ""
        newDummyDR("Text36") = ""
        newDummyDR("Text37") = ""
        newDummyDR("Text38") = ""
        newDummyDR("Text39") = ""
        newDummyDR("Text40") = ""
        newDummyDR("Text41") = ""
        newDummyDR("Text42") = ""
        newDummyDR("Text43") = ""
        newDummyDR("Text44") = ""
        newDummyDR("Text45") = ""
        newDummyDR("Memo") = ""

        newDummyDR("Broj1") = 0
        newDummyDR("Broj2") = 0
        newDummyDR("Broj3") = 0
        newDummyDR("Broj4") = 0
        newDummyDR("Broj5") = 0
        newDummyDR("Broj6") = 0
        newDummyDR("Broj7") = 0
        newDummyDR("Broj8") = 0
        newDummyDR("Broj9") = 0
        newDummyDR("Broj10") = 0
        newDummyDR("Broj11") = 0
        newDummyDR("Broj12") = 0
        newDummyDR("Broj13") = 0
        newDummyDR("Broj14") = 0
        newDummyDR("Broj15") = 0
        newDummyDR("Broj16") = 0
        newDummyDR("Broj17") = 0
        newDummyDR("Broj18") = 0
        newDummyDR("Broj19") = 0
        newDummyDR("Broj20") = 0


        newDummyDR("Text1") = txtDatum.Text
        newDummyDR("Text2") = lblRBRn.Text
        newDummyDR("Text3") = lblIDB.Text

        newDummyDR("Text4") = TekSkladiste
        newDummyDR("Text5") = txtSifraProizvoda.Text
        newDummyDR("Text6") = txtNazivProizvoda.Text

        newDummyDR("Text7") = txtBrojKomada.Text
        newDummyDR("Text8") = lblBrKomIzd.Text
        newDummyDR("Text9") = lblBrKomSkl.Text

        newDummyDR("Text10") = lblProsCijena.Text
        newDummyDR("Text11") = lblProsCenaIzd.Text

        ' Text16 carries the same date text as Text1.
        newDummyDR("Text16") = txtDatum.Text
        newDummyDR("Text12") = lblNormVr.Text
        newDummyDR("Text13") = lblIzdNormVr.Text
        newDummyDR("Text14") = lblVr.Text
        newDummyDR("Text15") = lblOdst.Text

        newDummyDR("Memo") = preslDodTekst

        ' Only a newly made row is added; a reused row is edited in place, and EndEdit commits the
        ' pending edit in both cases.
        If newDummy = True Then
            dsRadniNalog.Tables("Dummy").Rows.Add(newDummyDR)
        End If
        newDummyDR.EndEdit()
        ' With two rows present, the one at position 1 is deleted so a single row is left for the
        ' report.
        If newDummyDW.Count = 2 Then
            newDummyCM.Position = 1
            CType(newDummyCM.Current, DataRowView).Delete()
            ' AcceptChanges runs only on Dummy, so pending RadniNalozi changes of dsRadniNalog
            ' are kept.
            dsRadniNalog.Tables("Dummy").AcceptChanges()
        End If

    End Sub


    ''' <summary>
    ''' The first dialog (with PRESLIKAJ set) and frmBrojKomada hand back their results through
    ''' shared variables: PONISTI for cancel, and preslSifraProizvoda, preslNazivProizvoda and
    ''' PreslBROJKOMADA for the choice. Cancelling the count dialog returns to the grid at once.
    ''' </summary>
    Private Sub btnProizvod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProizvod.Click
        Dim NarKol As Object
        Dim Redb As Object
        Dim RadniNoviSlog As Object
        Dim RadniNaloziDR As DataRow
        Dim RadniNaloziDR3 As DataRowView
        Dim frm As frmListaProizvoda
        Dim rowView As DataRowView
        Dim CijPot, NorKol, PreslK As Object
        Dim ZadnjaCijena As Object
        Try
            CijPot = 0
            ZadnjaCijena = 0
            PRESLIKAJ = True
            frm = New frmListaProizvoda
            frm.ShowDialog()
            frm.Dispose()

            If PONISTI = False Then
                TipProzora = 1
                Dim frm2 As New frmBrojKomada
                frm2.ShowDialog()
                frm2.Dispose()

                If PONISTI = True Then
                    C1TrueDBGrid1.Focus()

                    Exit Sub


                End If

                RefreshTable(dsListe, "Normativ", TConnStr3, IMELISTMDB, StrSQLListe(2))
                ' Pending RadniNalozi edits are saved before the table is reloaded, so the reload
                ' does not discard them.
                SpremiDataSetRadniNalozi()

                RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, IMEMDB, StrSQLP(2))

                PreslK = PreslBROJKOMADA

                txtSifraProizvoda.Text = preslSifraProizvoda
                txtNazivProizvoda.Text = preslNazivProizvoda
                txtBrojKomada.Text = PreslBROJKOMADA
                ' Quotes are doubled for the filter literal, so code A'1 becomes 'A''1'; sorting
                ' by Red_br makes Rb follow normative order.
                NormativDV.RowFilter = "SifrNorm='" + Replace(preslSifraProizvoda, "'", "''") + "'"
                NormativDV.Sort = "Red_br"
                Redb = 1

                For Each rowView In NormativDV
                    Dim dataRow As DataRow = rowView.Row
                    preslSifra = Trim(dataRow("Sifra"))
                    preslNaziv = Trim(dataRow("Naziv"))
                    NorKol = dataRow("Kolicina")
                    ' Ordered quantity is piece count times norm quantity, e.g. 10 pieces × 2.5
                    ' gives 25.
                    NarKol = PreslK * dataRow("Kolicina")

                    Dim searchIndex As Object = -1
                    ZadnjaCijena = 0
                    CijPot = 0
                    preslJed_mj = ""
                    ' Find searches RobaDV's sort key, so RobaDV must be sorted by Sifra; an
                    ' unknown code returns -1 and the line keeps price 0 and an empty Jed_mj.
                    searchIndex = Me.RobaDV.Find(preslSifra)
                    If searchIndex > -1 Then

                        preslNaziv = Me.RobaDV.Item(searchIndex).Item("Naziv")
                        preslArtikl = Me.RobaDV.Item(searchIndex).Item("Artikl")
                        preslSpec = Me.RobaDV.Item(searchIndex).Item("Spec")
                        preslJed_mj = Me.RobaDV.Item(searchIndex).Item("Jed_mj")
                        ' GTekKol and GTekSaldN name the stock and balance columns read here; a
                        ' DBNull in either counts as 0.
                        If Not IsDBNull(RobaDV.Item(searchIndex).Item(GTekKol)) Then
                            PreslStanje = RobaDV.Item(searchIndex).Item(GTekKol)
                        Else
                            PreslStanje = 0
                        End If

                        If Not IsDBNull(RobaDV.Item(searchIndex).Item(GTekSaldN)) Then
                            preslSaldoN = RobaDV.Item(searchIndex).Item(GTekSaldN)
                        Else
                            preslSaldoN = 0
                        End If
                        ZadnjaCijena = NadjiZadnjuCijenu(preslSifra, txtDatum.Text)

                        ' CijPot is the average price, balance over stock, e.g. 500 / 20 = 25,
                        ' falling back to the last price when stock is 0; the row below takes
                        ' Jed_cj from ZadnjaCijena.
                        If PreslStanje <> 0 Then
                            CijPot = preslSaldoN / PreslStanje
                        Else
                            CijPot = ZadnjaCijena
                        End If
                    End If
                    RadniNoviSlog = False
                    ' A current row whose Sifra is null or blank is filled in place; otherwise, or
                    ' when the view is empty, a new row is appended.
                    If RadniNaloziDV.Count = 0 Then
                        RadniNoviSlog = True
                    Else
                        RadniNaloziDR3 = RadniNaloziCM.Current

                        Dim PomSifraRN As Object = RadniNaloziDR3.Item("Sifra")
                        If IsDBNull(PomSifraRN) OrElse Trim(PomSifraRN) = "" Then
                            RadniNoviSlog = False
                        Else
                            RadniNoviSlog = True
                        End If

                    End If


                    If RadniNoviSlog = True Then
                        RadniNaloziDR = dsRadniNalog.Tables("RadniNalozi").NewRow()
                    Else
                        RadniNaloziDR = RadniNaloziCM.Current.Row
                    End If

                    If RadniNoviSlog = True Then
                        RadniNaloziDR = dsRadniNalog.Tables("RadniNalozi").NewRow()
                    End If
                    ' Datum is written twice, so it ends up as txtDatum's date rather than
                    ' today's.
                    RadniNaloziDR.Item("Idb") = IDB
                    RadniNaloziDR.Item("Sifra") = preslSifra
                    RadniNaloziDR.Item("Naziv") = preslNaziv
                    RadniNaloziDR.Item("Jed_mj") = preslJed_mj
                    RadniNaloziDR.Item("Datum") = Today.ToShortDateString

                    RadniNaloziDR.Item("NormKol") = NorKol
                    RadniNaloziDR.Item("NarKol") = NarKol
                    RadniNaloziDR.Item("Kolicina") = 0
                    RadniNaloziDR.Item("IzdKolN") = 0

                    RadniNaloziDR.Item("Jed_cj") = ZadnjaCijena
                    ' Norm value is ordered quantity times last price, e.g. 25 × 4 = 100; issued
                    ' quantities and values start at 0.
                    RadniNaloziDR.Item("NormVrijed") = NarKol * ZadnjaCijena
                    RadniNaloziDR.Item("IzdNormVr") = 0
                    RadniNaloziDR.Item("Vrijednost") = 0
                    RadniNaloziDR.Item("Preslikano") = ""
                    RadniNaloziDR.Item("Normt") = 1

                    RadniNaloziDR.Item("Rb") = Redb
                    RadniNaloziDR.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString

                    If RadniNoviSlog = True Then
                        dsRadniNalog.Tables("RadniNalozi").Rows.Add(RadniNaloziDR)
                    End If
                    RadniNaloziDR.EndEdit()
                    Redb += 1
                Next


            End If
            ' Totals are recomputed and Sifra is locked even when the first dialog was cancelled.
            IzrUk()
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True

            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            ' Any exception is only shown; rows already written by the loop stay in the table.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtSifraProizvoda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSifraProizvoda.KeyPress
        ' Every key is swallowed, so the product code cannot be typed and is set only by the
        ' product button.
        e.Handled = True
    End Sub

    Private Sub txtSifraProizvoda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSifraProizvoda.TextChanged

    End Sub
    ''' <summary>
    ''' Returns the NC of the item's last entry dated on or before TDatum, skipping Tip 3 rows, or 0
    ''' if none. Sorting by Datum then Counter makes the last row the latest entry. DokStavkeDV's
    ''' previous sort and filter are restored afterwards.
    ''' </summary>
    Public Function NadjiZadnjuCijenu(ByVal TSifra, ByVal TDatum)
        Dim PomDatum, FilterD, PC, FilterPom, SortPom As Object
        Dim Zadnja As DataRowView
        Dim Dan, Mj As Integer

        Dan = DateAndTime.Day(TDatum)
        Mj = Month(TDatum)
        ' The filter literal is month/day with the year from GODINA, not from TDatum; day 5 of
        ' month 3 gives "3/5/" followed by GODINA.
        PomDatum = Mj.ToString + "/" + Dan.ToString + "/" + GODINA.ToString
        FilterD = " AND Datum <= #" + PomDatum + "#"

        PC = 0
        SortPom = DokStavkeDV.Sort
        FilterPom = DokStavkeDV.RowFilter
        DokStavkeDV.Sort = "Datum, Counter"
        DokStavkeDV.RowFilter = "Sifra='" + Replace(TSifra, "'", "''") + "'" + FilterD + " AND Tip not in(3)"

        If DokStavkeDV.Count > 0 Then
            Zadnja = DokStavkeDV.Item(DokStavkeDV.Count - 1)
            PC = Zadnja.Item("NC")
        Else
            PC = 0
        End If
        NadjiZadnjuCijenu = PC
        DokStavkeDV.Sort = SortPom
        DokStavkeDV.RowFilter = FilterPom

    End Function
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub chkZavrsen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZavrsen.CheckedChanged

    End Sub

    Private Sub txtBrojKomada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBrojKomada.KeyPress
        ' Only digit characters and Backspace get through; any other key beeps and is discarded.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = ChrW(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    Private Sub txtBrojKomada_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBrojKomada.TextChanged

    End Sub


#End Region

End Class
