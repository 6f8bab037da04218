' Lets the user pick an article while typing in the document grid, prints the request document,
' and looks up article data by code. Typing in the Sifra or Naziv column searches RobaDV3 and
' shows the Table3 list positioned on the match. The keyboard handlers move through that list.
' Enter or a double-click copies the chosen article into the current DokStavke row, and Escape in
' the list blanks the row. Printing first fills the single header row of the Dummy table, then
' hands dsTrebovanje and a record filter to the shared report routines.
Imports System.IO

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    Private Sub C1TrueDBGrid1_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tekKol, pozicija3

        ' Col is the display index of the current grid column; its DataField decides whether this
        ' edit triggers an article search.
        tekKol = C1TrueDBGrid1.Col

        Dim NazivKolone = Me.C1TrueDBGrid1.Columns.Item(tekKol).DataField

        TPozDS = DokStavkeCM.Position
        If NazivKolone = "Sifra" Then
            ' The view is re-sorted by the column being typed, so the lookup runs against Sifra or
            ' Naziv ordering to match the column.
            RobaDV3.Sort = "Sifra"
            Dim Value3 = Me.C1TrueDBGrid1.Columns("Sifra").Text
            pozicija3 = -1
            pozicija3 = Funkcije.NadjiPozDVLike(RobaDV3, NazivKolone, Value3)
            If pozicija3 > -1 Then
                ' Text that is now empty hides the list even when the lookup reported a position.
                If Value3 = "" Then
                    Me.Table3.Visible = False
                Else
                    Me.Table3.Visible = True
                    Me.RobaCM3.Position = pozicija3
                End If
            Else
                Me.Table3.Visible = False
            End If

        End If

        If NazivKolone = "Naziv" Then
            RobaDV3.Sort = "Naziv"
            Dim Value3 = Me.C1TrueDBGrid1.Columns("Naziv").Text

            pozicija3 = -1
            pozicija3 = Funkcije.NadjiPozDVLike(RobaDV3, NazivKolone, Value3)
            If pozicija3 > -1 Then
                If Value3 = "" Then
                    Me.Table3.Visible = False
                Else
                    Me.Table3.Visible = True
                    Me.RobaCM3.Position = pozicija3
                End If
            Else
                Me.Table3.Visible = False
            End If
        End If
    End Sub
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim tekKol
        tekKol = C1TrueDBGrid1.Col
        ' The field name is read through split 0's display columns, so Col is taken as a display
        ' index here.
        Dim NazivKolone = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(tekKol).DataColumn.DataField
        If NazivKolone = "Sifra" Or NazivKolone = "Naziv" Then
            ' While the list is showing, every key in these columns is marked handled, so the grid
            ' does not move its own row; Up and Down move the list's current article instead.
            If Me.Table3.Visible = True Then
                If e.KeyCode = Keys.Down Then
                    Me.Table3.Focus()
                    ' PONISTI is set before the list position changes.
                    PONISTI = 5
                    Me.RobaCM3.Position += 1
                End If
                If e.KeyCode = Keys.Up Then
                    Me.Table3.Focus()
                    PONISTI = 5
                    Me.RobaCM3.Position -= 1
                End If
                e.Handled = True
            End If
            If e.KeyCode = Keys.Enter Then
                If Me.Table3.Visible = True Then
                    Me.Table3.Focus()
                End If
            End If
            If e.KeyCode = Keys.Escape Then
                If Me.Table3.Visible = True Then
                    Me.Table3.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        PreslikajartiklIzTable3()
    End Sub
    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Every key is consumed so nothing typed is applied to the list itself; only Enter and
        ' Escape cause an action.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If
    End Sub
    ''' <summary>
    ''' Copies the article selected in Table3 (RobaCM3.Current) onto the document line at
    ''' DokStavkeCM.Current, then moves the cursor to the quantity column.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim DokStavkeKopija As DataTable = dsTrebovanje.Tables("DokStavke").Copy
        Dim TekRed As DataRowView = DokStavkeCM.Current
        Dim Rrv As DataRowView = RobaCM3.Current
        Dim TekPoz
        Dim pozicija = DokStavkeCM.Position
        TekPoz = -1
        Dim Rsifra, Rnaziv
        Rsifra = Rrv("Sifra")
        Rnaziv = Rrv("Naziv")
        If Trim(Rsifra) <> "" Then
            Dim DokStavkeDV1 As DataView
            DokStavkeDV1 = New DataView()
            DokStavkeDV1 = New DataView()
            DokStavkeDV1.Table = DokStavkeKopija
            DokStavkeDV1.RowFilter = DokStavkeDV.RowFilter
            Dim DokStavkeCM1 As CurrencyManager
            DokStavkeCM1 = BindingContext(DokStavkeDV1)
        End If
        TekRed("Sifra") = Rrv("Sifra")
        TekRed("Naziv") = Rrv("Naziv")
        TekRed("Jed_mj") = Rrv("Jed_mj")
        TekRed("Mjera") = Rrv("Mjera")
        TekRed("Artikl") = Rrv("Artikl")
        TekRed("Spec") = Rrv("Spec")
        TekRed("PC") = Rrv("PC")
        ' PocPC receives the same price as PC, so a freshly picked line starts with both prices
        ' equal.
        TekRed("PocPC") = Rrv("PC")
        TekRed("StopaPDV") = Rrv("StopaPDV")
        ' FiktStanje is copied only for articles whose RobUsl is 1, taken from the column whose
        ' name is held in GTekKol; for other articles the line keeps its previous FiktStanje.
        If Rrv("RobUsl") = 1 Then
            TekRed("FiktStanje") = Rrv.Item(GTekKol)
        End If
        ' The four debit and credit amounts are reset to zero, so the line holds no totals from
        ' the article it replaced.
        TekRed("DugujeN") = 0
        TekRed("DugujeP") = 0
        TekRed("PotrazujeN") = 0
        TekRed("PotrazujeP") = 0

        Me.Table3.Visible = False
        Me.dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")

        Me.ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(Me.dc)  'vraca poziciju(index) trazene kolone

        ' Moving to Kolicina leaves the user ready to type the quantity for the article just
        ' copied.
        Me.C1TrueDBGrid1.Col = Me.ind
        Me.C1TrueDBGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Resets the current document line to empty article values and returns the cursor to the Sifra
    ''' column.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        ' With On Error Resume Next, a failing assignment is skipped and the remaining fields are
        ' still written.
        On Error Resume Next
        ' With no visible document lines there is no current row to clear.
        If DokStavkeDV.Count = 0 Then Exit Sub
        Dim TekRed As DataRowView = DokStavkeCM.Current
        Dim RTek As DataRowView = RobaCM.Current
        TekRed("Sifra") = ""
        TekRed("Naziv") = ""
        TekRed("Jed_mj") = ""
        ' Mjera is reset to 1, not 0, the same value NadjiSifruURobi substitutes for a zero
        ' measure.
        TekRed("Mjera") = 1
        TekRed("Artikl") = ""
        TekRed("Spec") = ""
        TekRed("PC") = 0
        TekRed("PocPC") = 0
        TekRed("StopaPDV") = 0
        TekRed("DugujeN") = 0
        TekRed("DugujeP") = 0
        TekRed("PotrazujeN") = 0
        TekRed("PotrazujeP") = 0

        Me.Table3.Visible = False
        Me.C1TrueDBGrid1.Focus()

        Me.dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra")

        Me.ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(Me.dc)  'vraca poziciju(index) trazene kolone

        ' The cursor lands on Sifra.
        Me.C1TrueDBGrid1.Col = Me.ind
    End Sub
    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub
    ''' <summary>
    ''' DEST 0 shows the report on screen; any other value sends it to the printer.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim strBaza As String
        strBaza = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        Dim strTekuciDir As String = IO.Directory.GetParent(strBaza).FullName
        strTekuciDir = IO.Directory.GetParent(strTekuciDir).FullName
        Dim sDirPath As String = strTekuciDir & "\Knjig"
        Cursor.Current = Cursors.WaitCursor

        ' The form's settings and the Dummy header row are both written before the report starts,
        ' so the report reads current values.
        Call Funkcije.spremiPostavuUBazu(Me, dsTrebovanje)
        Call spremiDummy()
        ImeReporta = "TREBOVANJEVP"
        ' The report layout comes from the list selection: index 0 gives OBLIK 1 and file
        ' TREBOVANJEVP1.rpt; with nothing selected (index -1) OBLIK is 0.
        OBLIK = Me.ListBox1.SelectedIndex + 1
        ' Str puts a leading space before a positive number (Str(1) is " 1"), so Trim keeps the
        ' file name free of spaces.
        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        dsRPT = dsTrebovanje
        ' Str(23) yields " 23", giving a formula such as {DokStavke.Tip}= 23 AND {DokStavke.Idb}=
        ' followed by the document's IDB, which limits the report to this document's lines.
        ReportFormula = "{DokStavke.Tip}=" + Str(23) + " AND {DokStavke.Idb}=" & Str(IDB)
        If DEST = 0 Then        'ekran
            Call Funkcije.stampajReportNaEkran(OBLIK)
        Else                    'printer
            Call Funkcije.stampajReportNaPapir(OBLIK)
        End If
    End Sub
    ''' <summary>
    ''' Keeps the Dummy table down to one header row for the report: an existing current row is
    ''' reused, otherwise a new row is created, and all text and number fields are cleared before
    ''' the form's values are written.
    ''' </summary>
    Public Sub spremiDummy()
        Dim Nov As Object
        Dim Row1 As DataRow
        Dim DummyDV As DataView
        Dim DummyCM As CurrencyManager
        Dim DrugiRed As DataRowView

        DummyDV = New DataView
        DummyDV.Table = dsTrebovanje.Tables("Dummy")
        DummyCM = Me.BindingContext(dsTrebovanje.Tables("Dummy"))
        ' DummyDV only counts the rows; DummyCM, bound to the same table, supplies the current row
        ' to reuse.
        If DummyDV.Count = 0 Then
            Nov = True
            Row1 = dsTrebovanje.Tables("Dummy").NewRow
        Else
            Nov = False
            Dim DummyRV As DataRowView
            DummyRV = DummyCM.Current
            Row1 = DummyRV.Row
        End If
        ' Every field is blanked first, so values left over from an earlier print cannot appear in
        ' the report.
        Row1("Text1") = ""
        Row1("Text2") = ""
        Row1("Text3") = ""
        Row1("Text4") = ""
        Row1("Text5") = ""
        Row1("Text6") = ""
        Row1("Text7") = ""
        Row1("Text8") = ""
        Row1("Text9") = ""
        Row1("Text10") = ""
        Row1("Text11") = ""
        Row1("Text12") = ""
        Row1("Text13") = ""
        Row1("Text14") = ""
        Row1("Text15") = ""
        Row1("Text16") = ""
        Row1("Text17") = ""
        Row1("Text18") = ""
        Row1("Text19") = ""
        Row1("Text20") = ""
        Row1("Text21") = ""
        Row1("Text22") = ""
        Row1("Text23") = ""
        Row1("Text24") = ""
        Row1("Text25") = ""
        Row1("Text26") = ""
        Row1("Text27") = ""
        Row1("Text28") = ""
        Row1("Text29") = ""
        Row1("Text30") = ""
        Row1("Text31") = ""
        Row1("Text32") = ""
        Row1("Text33") = ""
        Row1("Text34") = ""
        Row1("Text35") = ""
        Row1("Text36") = ""
        Row1("Text37") = ""
        Row1("Text38") = ""
        Row1("Text39") = ""
        Row1("Text40") = ""
        Row1("Text41") = ""
        Row1("Text42") = ""
        Row1("Text43") = ""
        Row1("Text44") = ""
        Row1("Text45") = ""
        Row1("Memo") = ""
        Row1("Broj1") = 0
        Row1("Broj2") = 0
        Row1("Broj3") = 0
        Row1("Broj4") = 0
        Row1("Broj5") = 0
        Row1("Broj6") = 0
        Row1("Broj7") = 0
        Row1("Broj8") = 0
        Row1("Broj9") = 0
        Row1("Broj10") = 0
        Row1("Broj11") = 0
        Row1("Broj12") = 0
        Row1("Broj13") = 0
        Row1("Broj14") = 0
        Row1("Broj15") = 0
        Row1("Broj16") = 0
        Row1("Broj17") = 0
        Row1("Broj18") = 0
        Row1("Broj19") = 0
        Row1("Broj20") = 0

        Row1("Text1") = txtDatum.Text
        Row1("Text3") = txtDokument.Text
        Row1("Text4") = Dekl.TekSkladiste
        Row1("Text6") = lblRB.Text
        Row1("Text7") = lblIDB.Text
        Row1("Memo") = Dekl.TDodTekst
        ' A new row is added only once its fields are set; a reused row is already in the table.
        If Nov = True Then
            dsTrebovanje.Tables("Dummy").Rows.Add(Row1)
        End If
        Row1.EndEdit()
        ' When the table holds two rows, the one at position 1 is deleted, leaving the row just
        ' written as the only header.
        If DummyDV.Count = 2 Then
            DummyCM.Position = 1
            DrugiRed = DummyCM.Current
            DrugiRed.Delete()
            ' AcceptChanges commits only Dummy, so document lines edited since the last save stay
            ' pending here.
            dsTrebovanje.Tables("Dummy").AcceptChanges()
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub Table3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Fills the presl variables from the RobaDV row whose sort key equals TValue.
    ''' </summary>
    Private Sub NadjiSifruURobi(ByVal TValue As Object)
        ' A code missing from the list (or blank) gets empty values, not those of the code looked up before it.
        IsprazniPreslArtikl()
        Try
            If Trim(TValue) <> "" Then
                Dim Pozicija
                Pozicija = -1
                ' Find searches on RobaDV's current sort column and returns -1 when there is no
                ' match, in which case the values from IsprazniPreslArtikl remain.
                Pozicija = RobaDV.Find(TValue)
                If Pozicija > -1 Then
                    preslSifra = RobaDV(Pozicija)("Sifra")
                    preslNaziv = RobaDV(Pozicija)("Naziv")
                    preslArtikl = RobaDV(Pozicija)("Artikl")
                    preslSpec = RobaDV(Pozicija)("Spec")
                    preslJed_mj = RobaDV(Pozicija)("Jed_mj")
                    preslBarKod = RobaDV(Pozicija)("BarKod")
                    preslPC = RobaDV(Pozicija)("PC")
                    preslPCVal = RobaDV(Pozicija)("PCval")
                    preslProizvodac = RobaDV(Pozicija)("Proizvodac")
                    preslMjera = RobaDV(Pozicija)("Mjera")
                    ' A zero measure is stored as 1.
                    If preslMjera = 0 Then preslMjera = 1
                    preslTipPoreza = RobaDV(Pozicija)("TipPoreza")
                    preslPCsaPDV = RobaDV(Pozicija)("PCsaPDV")
                    preslStopaPDV = RobaDV(Pozicija)("StopaPDV")
                    preslMinKol = RobaDV(Pozicija)("MinKol")
                    PreslSifraGrupe = RobaDV(Pozicija)("SifraGrupe")
                    preslRobUsl = RobaDV(Pozicija)("RobUsl")
                    ' The stock value is read from the column whose name is held in GTekKol.
                    PreslStanje = RobaDV(Pozicija).Item(GTekKol)
                End If
            End If
        Catch ex As Exception
            ' Any error during the lookup, such as a missing column, is shown to the user, and the
            ' presl values set up to that point are kept.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
