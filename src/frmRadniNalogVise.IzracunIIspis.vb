' Validates, totals and prints an order held in a grid of item rows. Kontrola looks for an item
' row with no description. IzrUk adds up item values per product and then for the whole order,
' storing the results in the shared G-prefixed fields and the total labels. SpremiListRadNal
' writes those fields into the matching row of the order list. IzrUk reads TekPozListRadNal, which
' SpremiListRadNal sets. Typing in the Sifra or Naziv column positions a lookup list (Table3)
' through RobaCM3, and PreslikajartiklIzTable3 copies the chosen article into the current item.
' Stampaj fills the Dummy table from the form through spremiDummy and passes the dataset to the
' report functions.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System
Imports System.Windows.Forms

Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns 1 when an item row has an empty or null Naziv, and 0 otherwise; it also warns and
    ''' moves the grid to that row. No value is assigned when an exception is caught, so the result
    ''' is then Nothing.
    ''' </summary>
    Function Kontrola()
        Try

            Dim dr As DataRowView
            Dim cnt, KONTR1, KONTR2 As Object
            KONTR = 0
            cnt = 0
            KONTR2 = -1
            ' Stops at the first row with a blank description, so only that row's Counter is kept
            ' in KONTR2.
            For Each dr In RadniNaloziDV
                KONTR1 = dr("Naziv")
                If IsDBNull(KONTR1) Then
                    KONTR1 = ""
                End If

                If Trim(KONTR1) = "" Then
                    KONTR2 = dr("Counter")
                    cnt = 1
                    Exit For
                End If
            Next dr
            ' Taken only when the blank row has no Counter value. KONTR2 is set to -2 so that the
            ' positioning below is skipped, and the last row of the view is selected instead.
            If IsDBNull(KONTR2) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                KONTR2 = -2

                RadniNaloziCM.Position = dsRadniNalog.Tables("RadniNalozi").DefaultView.Count - 1

                C1TrueDBGrid1.Col = 1
                C1TrueDBGrid1.Focus()
            End If

            ' KONTR2 stays -1 when no blank row exists, so nothing happens. A real Counter value
            ' is passed to _findRowJedanPoJedan0 to bring that row into view.
            If KONTR2 > -1 Then
                If cnt = 1 Then
                    MsgBox("Niste upisali opis." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 1
                End If
                Funkcije._findRowJedanPoJedan0(KONTR2, "Counter", RadniNaloziCM, RadniNaloziDV)

                C1TrueDBGrid1.Select()
            End If
            Dim kontr3
            kontr3 = txtDatum.Text

            Kontrola = cnt
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Writes the date, the finished flag and the grand totals from IzrUk into the order-list row
    ''' whose Idb matches ZDekl.IDB. Run IzrUk first, or stale G-prefixed values are stored.
    ''' </summary>
    Private Sub SpremiListRadNal()
        Try
            ' The found position is also kept in TekPozListRadNal, which IzrUk uses to reach the
            ' same row.
            TekPozListRadNal = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString(), "Idb", ListRadNalCM, ListRadNalDV)
            ListRadNalCM.Position = TekPozListRadNal


            Dim drv As DataRowView = ListRadNalCM.Current
            ' The date text is parsed and stored as a short-date string in the current culture.
            ' Text that can't be parsed throws, and the Catch block shows the error.
            drv("Datum") = DateValue(txtDatum.Text).ToShortDateString

            If chkZavrsen.Checked = True Then
                drv("Status") = "x"
            Else
                drv("Status") = " "
            End If

            drv("UkNormVr") = GUkNormVrijed
            drv("UkIzdNormVr") = GUkIzdNormVr
            drv("UkVr") = GUkVr
            Dim GOdstupanje1
            ' The difference is split into two non-negative columns. For example, GUkIzdNormVr 100
            ' and GUkVr 120 give -20, so OdstPlus = 20 and OdstMinus = 0.
            GOdstupanje1 = GUkIzdNormVr - GUkVr
            If GOdstupanje1 >= 0 Then
                drv("OdstMinus") = GOdstupanje1
                drv("OdstPlus") = 0
            Else
                drv("OdstPlus") = -GOdstupanje1
                drv("OdstMinus") = 0
            End If
            drv("DodTekst") = Dekl.preslDodTekst

            ' EndEdit commits the row's changes so that bound controls and the dataset see them.
            drv.EndEdit()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub


    ''' <summary>
    ''' For each product row, adds up Vrijednost, NormVrijed and IzdNormVr over the item rows with
    ''' the same SifProiz. It then derives the averages, writes them back, and adds all product rows
    ''' into the grand totals and labels.
    ''' </summary>
    Private Sub IzrUk()

        Try

            Dim drv As DataRowView

            ListRadNalCM.Position = TekPozListRadNal
            drv = ListRadNalCM.Current
            TBrKomIzd = drv("BrKomIzd")

            Dim BrKomIzd As Object
            Dim dv As DataView = RadniNaloziDV

            Dim dr1 As DataRow
            Dim SifProiz1, Kolicina, UkVrPoKol, SifProiz, Jed_cj As Object

            SifProiz1 = ""
            Kolicina = 0

            For Each drv In RadNalProizvDV

                dr1 = drv.Row

                SifProiz1 = dr1("SifProiz")

                ' BrKomIzd and Kolicina are reset for every product, so a null in one row doesn't
                ' carry over the previous product's value.
                TBrKomIzd = 0
                If Not IsDBNull(dr1("BrKomIzd")) Then
                    TBrKomIzd = dr1("BrKomIzd")
                End If
                Kolicina = 0

                If Not IsDBNull(dr1("Kolicina")) Then
                    Kolicina = dr1("Kolicina")
                End If

                UkVrPoKol = 0
                UkVr = 0
                UkNormVrijed = 0
                UkIzdNormVr = 0

                ' A null SifProiz on an item becomes "xx02". Such items are therefore added only
                ' to a product whose code is that same text.
                SifProiz = "xx02"
                For Each drv1 As DataRowView In dv
                    Dim dr As DataRow = drv1.Row
                    SifProiz = "xx02"
                    Jed_cj = dr("Jed_cj")
                    If Not IsDBNull(dr("SifProiz")) Then
                        SifProiz = dr("SifProiz")
                    End If
                    If SifProiz = SifProiz1 Then
                        UkVr = UkVr + dr("Vrijednost")
                        UkNormVrijed = UkNormVrijed + dr("NormVrijed")
                        UkIzdNormVr = UkIzdNormVr + dr("IzdNormVr")
                    End If
                Next drv1

                BrKomIzd = 0
                ' Division runs only for a positive divisor. For example, UkVr 600 with BrKomIzd 4
                ' gives ProsCijena 150, and BrKomIzd 0 gives 0.
                If TBrKomIzd > 0 Then
                    BrKomIzd = (UkVr / TBrKomIzd)
                Else
                    BrKomIzd = 0
                End If

                If Kolicina > 0 Then
                    UkVrPoKol = (UkVr / Kolicina)
                Else
                    UkVrPoKol = 0
                End If

                drv("ProsCijena") = BrKomIzd
                drv("ProsCenaIzd") = UkVrPoKol
                drv("UkRNPVr") = UkVr
                drv("UkRNPNormVr") = UkNormVrijed
                drv("UkRNPIzdNormVr") = UkIzdNormVr
                ' The sign here is value minus issued norm value, the opposite of the difference
                ' SpremiListRadNal computes.
                drv("OdstupanjeRNP") = UkVr - UkIzdNormVr

                drv.EndEdit()

            Next drv

            Dim drU As DataRowView
            ' The grand totals are rebuilt from the stored product columns rather than from the
            ' item rows, so they match what was written just above.
            GUkVr = 0
            GUkNormVrijed = 0
            GUkIzdNormVr = 0
            GOdstupanje = 0

            For Each drU In RadNalProizvDV
                dr1 = drU.Row

                GUkVr = GUkVr + drU("UkRNPVr")
                GUkNormVrijed = GUkNormVrijed + drU("UkRNPNormVr")
                GUkIzdNormVr = GUkIzdNormVr + drU("UkRNPIzdNormVr")
                GOdstupanje = GOdstupanje + drU("OdstupanjeRNP")
            Next drU

            ' The "Standard" format shows the numbers with digit grouping and two decimals.
            lblVr.Text = Format(GUkVr, "Standard")
            lblNormVr.Text = Format(GUkNormVrijed, "Standard")
            lblIzdNormVr.Text = Format(GUkIzdNormVr, "Standard")
            lblOdst.Text = Format(GOdstupanje, "Standard")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' While a Sifra or Naziv cell is being edited, RobaDV3 is sorted by that column and the typed
    ''' text is matched with NadjiPozDVLike. The lookup list is shown at the match, or hidden when
    ''' the text is empty or nothing matches.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change

        Dim inda
        inda = C1TrueDBGrid1.Col
        Dim imekol
        imekol = C1TrueDBGrid1.Columns(inda).datafield
        If imekol = "Sifra" Then

            ' The view is re-sorted before the search, because the position returned refers to
            ' rows in that sort order.
            RobaDV3.Sort = "Sifra"
            Dim iznos1, indx As Object

            iznos1 = C1TrueDBGrid1.Columns("Sifra").Text
            indx = -1
            indx = Funkcije.NadjiPozDVLike(RobaDV3, imekol, iznos1)

            If indx > -1 Then
                If iznos1 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = indx
                End If
            Else
                Table3.Visible = False
            End If
        End If

        If imekol = "Naziv" Then
            RobaDV3.Sort = "Naziv"

            Dim iznos1, indx As Object
            iznos1 = C1TrueDBGrid1.Columns("Naziv").Text
            indx = -1
            indx = Funkcije.NadjiPozDVLike(RobaDV3, imekol, iznos1)
            If indx > -1 Then
                If iznos1 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = indx
                End If
            Else
                Table3.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lets the keyboard drive the lookup list from inside the grid while editing Sifra or Naziv.
    ''' Up and Down move RobaCM3 and focus Table3, Return focuses the list, and Escape hides it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        Dim inda
        inda = C1TrueDBGrid1.Col
        Dim imekol
        imekol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(inda).DataColumn.DataField
        If imekol = "Sifra" Or imekol = "Naziv" Then
            If (Table3.Visible = True) Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    ' This moves RobaCM3, which the Change handler positions.
                    RobaCM3.Position += 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position -= 1

                End If
                ' The key is marked handled for any key while the list is visible, so the grid
                ' doesn't also act on Up or Down.
                e.Handled = True
            End If
            If (e.KeyCode = Keys.Return) Then
                If (Table3.Visible = True) Then
                    Table3.Focus()
                End If
            End If
            If (e.KeyCode = Keys.Escape) Then
                If (Table3.Visible = True) Then
                    Table3.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        PreslikajartiklIzTable3()
    End Sub

    ''' <summary>
    ''' Copies Sifra, Naziv and Jed_mj from the current lookup row into the current item row, hides
    ''' the list and moves the grid to the NarKol column for quantity entry.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim dtPrenosPodataka As DataTable = dsRadniNalog.Tables("RadniNalozi").Copy
        ' Both rows are read from their currency managers, so they depend on the grid's current
        ' row and RobaCM3's position at the moment of the call.
        Dim drwLijevi As DataRowView = RadniNaloziCM.Current, drwDesni As DataRowView = RobaCM3.Current
        Dim dvPrenosPodataka As DataView
        Dim cmPrenosPodataka As CurrencyManager
        Dim pozicija = RadniNaloziCM.Position, pozicijaDesni
        pozicijaDesni = -1
        Dim Sifra = drwDesni("Sifra"), Naziv = drwDesni("Naziv")
        If Trim(Sifra) <> "" Then

            dvPrenosPodataka = New DataView()
            dvPrenosPodataka = New DataView
            dvPrenosPodataka.Table = dtPrenosPodataka
            dvPrenosPodataka.RowFilter = RadniNaloziDV.RowFilter
            cmPrenosPodataka = BindingContext(dvPrenosPodataka)

        End If

        drwLijevi("Sifra") = drwDesni("Sifra")
        drwLijevi("Naziv") = drwDesni("Naziv")
        drwLijevi("Jed_mj") = drwDesni("Jed_mj")

        Table3.Visible = False
        ' dc and ind are shared form fields, also used by UpisiPraznineURed to pick a column by
        ' name.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("NarKol")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Clears the article fields of the current item row and returns the cursor to the Sifra
    ''' column. On Error Resume Next skips any statement that fails, so the remaining steps still
    ''' run.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        On Error Resume Next
        If RadniNaloziDV.Count = 0 Then
            Exit Sub
        End If

        Dim drw As DataRowView = RadniNaloziCM.Current
        drw = RadniNaloziCM.Current
        Dim drwDesni As DataRowView = RobaCM.Current
        drw("Sifra") = ""
        drw("Naziv") = ""
        drw("Jed_mj") = ""


        Table3.Visible = False
        C1TrueDBGrid1.Focus()

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_TabStopChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.TabStopChanged
    End Sub

    Private Sub rbtIzlRn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If POC = True Then
        Else
        End If

    End Sub

    ''' <summary>
    ''' DEST 0 sends the report to the screen, and any other value sends it to the printer. The
    ''' report settings are placed in ZDekl before the print call reads them.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim path As String

        Dim currentDirectory As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim parentDirectory As String = IO.Directory.GetParent(currentDirectory).FullName
        parentDirectory = IO.Directory.GetParent(parentDirectory).FullName
        path = parentDirectory + "\Knjig"
        Cursor.Current = Cursors.WaitCursor
        Funkcije.spremiPostavuUBazu(Me, dsRadniNalog)
        ' The Dummy row must be filled before the dataset is handed over, because the report reads
        ' the form values from it.
        spremiDummy()

        ZDekl.ImeReporta = "RadniNalogVP"
        ' The report file is chosen by the list selection. For example, index 0 gives OBLIK 1 and
        ' "RadniNalogVP1.rpt". With no selection, the index is -1, which gives
        ' "RadniNalogVP0.rpt".
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.dsRPT = dsRadniNalog
        ZDekl.ReportFormula = ""

        If (DEST = 0) Then
            Funkcije.stampajReportNaEkran(ZDekl.OBLIK)
        Else
            Funkcije.stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Sub PodesiVerzijuUProzoru()
    End Sub

    ''' <summary>
    ''' Keeps the Dummy table as a single row that holds the form's current values for the report.
    ''' </summary>
    Public Sub spremiDummy()

        Dim nadjenRed   'Da li je za stampu dodat novi red
        'ili se stampa vec postojeci red u tabeli

        Dim dv As DataView
        dv = New DataView()
        dv.Table = dsRadniNalog.Tables("Dummy")
        Dim cm As CurrencyManager
        ''Ovo kazuje formi ko je menadzer Podataka
        cm = Me.BindingContext(dsRadniNalog.Tables("Dummy"))

        Dim dr As DataRow
        Dim drv As DataRowView

        ' An empty table gets a new detached row, which is added only after it is filled.
        ' Otherwise the current row of the table's currency manager is reused.
        If dv.Count = 0 Then
            nadjenRed = True
            dr = dsRadniNalog.Tables("Dummy").NewRow()
        Else
            nadjenRed = False
            drv = cm.Current
            dr = drv.Row
        End If

        ' Every text, memo and number column is reset first, so nothing from a previous print is
        ' left in the fields that aren't set below.
        dr("Text1") = ""
        dr("Text2") = ""
        dr("Text3") = ""
        dr("Text4") = ""
        dr("Text5") = ""
        dr("Text6") = ""
        dr("Text7") = ""
        dr("Text8") = ""
        dr("Text9") = ""
        dr("Text10") = ""
        dr("Text11") = ""
        dr("Text12") = ""
        dr("Text13") = ""
        dr("Text14") = ""
        dr("Text15") = ""
        dr("Text16") = ""
        dr("Text17") = ""
        dr("Text18") = ""
        dr("Text19") = ""
        dr("Text20") = ""
        dr("Text21") = ""
        dr("Text22") = ""
        dr("Text23") = ""
        dr("Text24") = ""
        dr("Text25") = ""
        dr("Text26") = ""
        dr("Text27") = ""
        dr("Text28") = ""
        dr("Text29") = ""
        dr("Text30") = ""
        dr("Text31") = ""
        dr("Text32") = ""
        dr("Text33") = ""
        dr("Text34") = ""
        dr("Text35") = ""
        dr("Text36") = ""
        dr("Text37") = ""
        dr("Text38") = ""
        dr("Text39") = ""
        dr("Text40") = ""
        dr("Text41") = ""
        dr("Text42") = ""
        dr("Text43") = ""
        dr("Text44") = ""
        dr("Text45") = ""
        dr("Memo") = ""

        dr("Broj1") = 0
        dr("Broj2") = 0
        dr("Broj3") = 0
        dr("Broj4") = 0
        dr("Broj5") = 0
        dr("Broj6") = 0
        dr("Broj7") = 0
        dr("Broj8") = 0
        dr("Broj9") = 0
        dr("Broj10") = 0
        dr("Broj11") = 0
        dr("Broj12") = 0
        dr("Broj13") = 0
        dr("Broj14") = 0
        dr("Broj15") = 0
        dr("Broj16") = 0
        dr("Broj17") = 0
        dr("Broj18") = 0
        dr("Broj19") = 0
        dr("Broj20") = 0

        dr("Text1") = txtDatum.Text

        dr("Text2") = lblRBRn.Text
        dr("Text3") = lblIDB.Text
        dr("Text4") = Dekl.TekSkladiste

        dr("Text5") = txtSifraProizvoda.Text
        dr("Text6") = txtNazivProizvoda.Text
        dr("Text7") = txtBrojKomada.Text
        dr("Text8") = lblBrKomIzd.Text
        dr("Text9") = lblBrKomSkl.Text
        dr("Text10") = lblProsCijena.Text
        dr("Text11") = lblProsCenaIzd.Text

        ' Text16 receives the same date as Text1.
        dr("Text16") = txtDatum.Text
        dr("Text12") = lblNormVr.Text
        dr("Text13") = lblIzdNormVr.Text
        dr("Text14") = lblVr.Text
        dr("Text15") = lblOdst.Text
        dr("Memo") = Dekl.preslDodTekst

        If nadjenRed = True Then

            dsRadniNalog.Tables("Dummy").Rows.Add(dr)
        End If

        dr.EndEdit()
        ' If the table holds two rows, the row at position 1 is deleted, which leaves one row.
        If dv.Count = 2 Then
            cm.Position = 1
            drv = cm.Current
            drv.Delete()

            ' AcceptChanges runs only on Dummy, so pending edits in dsRadniNalog's other tables
            ' are kept.
            dsRadniNalog.Tables("Dummy").AcceptChanges()
        End If

    End Sub

End Class
