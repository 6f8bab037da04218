Imports System.Net
Imports System.Web.Services
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.File
Imports System.Math
Imports DataAccessLayer
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Looks up the typed code TValue in RobaDV and, when it is found, copies that article's fields
    ''' into the Dekl.presl* globals for the calling code to use. When it is not found, the user may
    ''' create the article through frmArtikl, and it is then appended to the Roba table and saved.
    ''' ZDekl.PONISTI carries the result: True tells the caller to discard the entry, False lets it
    ''' continue.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try

            ' Blank or whitespace-only input skips the lookup and sets PONISTI to False, so an
            ' empty cell is not treated as a rejection.
            If Trim(TValue) <> "" Then
                Try
                    Dim tr As Object
                    tr = -1
                    ' DataView.Find searches on the view's sort key and returns the row index in
                    ' that order, or -1 when no row matches.
                    tr = RobaDV.Find(TValue) 'naci sifru 
                    If tr > -1 Then
                        Dekl.preslSifra = RobaDV.Item(tr).Item("Sifra")
                        Dekl.preslNaziv = RobaDV.Item(tr).Item("Naziv")
                        Dekl.preslArtikl = RobaDV.Item(tr).Item("Artikl")
                        Dekl.preslSpec = RobaDV.Item(tr).Item("Spec")
                        Dekl.preslJed_mj = RobaDV.Item(tr).Item("Jed_mj")
                        Dekl.preslBarKod = RobaDV.Item(tr).Item("BarKod")
                        Dekl.preslPC = RobaDV.Item(tr).Item("PC")
                        Dekl.preslMPC = RobaDV.Item(tr).Item("MPC")
                        Dekl.preslPCVal = RobaDV.Item(tr).Item("PCval")
                        Dekl.preslProizvodac = RobaDV.Item(tr).Item("Proizvodac")
                        Dekl.preslMjera = RobaDV.Item(tr).Item("Mjera")
                        ' A Mjera of zero is replaced by 1, so later code that scales by the
                        ' measure never gets zero for an existing article.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1

                        Dekl.preslTipPoreza = RobaDV.Item(tr).Item("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV.Item(tr).Item("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV.Item(tr).Item("StopaPDV")
                        Dekl.preslMinKol = RobaDV.Item(tr).Item("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV.Item(tr).Item("SifraGrupe")

                        ' ZDekl.GTekKol and GTekSaldN hold column names (one of the
                        ' TekKol/TekSaldN columns numbered 1 to 50, as filled below), so only the
                        ' active warehouse's stock and net balance are read.
                        ZDekl.PreslStanje = RobaDV.Item(tr).Item(ZDekl.GTekKol)  'trenutno stanje

                        Dekl.preslSaldoN = RobaDV.Item(tr).Item(ZDekl.GTekSaldN) 'saldo neto

                        ' PONISTI is reset before the service check, so a True left from an
                        ' earlier lookup cannot cancel a valid article.
                        ZDekl.PONISTI = False
                        ' A RobUsl of 0 marks a service; the code is rejected after the user is
                        ' told. Articles added below get RobUsl = 1.
                        If RobaDV.Item(tr).Item("RobUsl") = 0 Then 'ako je usluga
                            MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za uslugu " + Dekl.preslNaziv + ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If
                    Else 'kad ne nadje sifru

                        ' Answering No cancels the entry. Yes opens the article form with the
                        ' typed code.
                        If MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            ZDekl.PONISTI = True
                        Else
                            ' These shared flags and preslSifra are set before the modal frmArtikl
                            ' opens, so the dialog starts with them.
                            Dekl.NOVI = True
                            Dekl.DODAJ = True
                            Dekl.preslSifra = TValue
                            ZDekl.DozvoliRobUsl = False
                            Dim FrmArtikl As New frmArtikl
                            FrmArtikl.ShowDialog()
                            FrmArtikl.Dispose()
                            ' Once the dialog has closed, PONISTI False means the article was
                            ' confirmed; the Dekl.presl* values it left behind are copied into the
                            ' new row.
                            If ZDekl.PONISTI = False Then
                                '//////DODAVANJE ROBE U DST/////////////////////////////////////////////////
                                Dim novired As DataRow = dsListe.Tables("Roba").NewRow
                                novired("Sifra") = Dekl.preslSifra
                                novired("Naziv") = Dekl.preslNaziv
                                novired("Artikl") = Dekl.preslArtikl
                                novired("Spec") = Dekl.preslSpec
                                novired("Jed_mj") = Dekl.preslJed_mj
                                novired("BarKod") = Dekl.preslBarKod
                                novired("PC") = Dekl.preslPC
                                novired("MPC") = Dekl.preslMPC
                                novired("PCVal") = Dekl.preslPCVal
                                novired("Proizvodac") = Dekl.preslProizvodac
                                novired("Mjera") = Dekl.preslMjera
                                novired("PCsaPDV") = Dekl.preslPCsaPDV
                                novired("StopaPDV") = Dekl.preslStopaPDV
                                novired("MinKol") = Dekl.preslMinKol
                                novired("Tbr") = Dekl.PreslTbr

                                ' TipPoreza is derived from the rate: the standard rate (StopaPDV)
                                ' gives "0", StopaPDVP gives "1" and a zero rate gives "3". The
                                ' checks run in order, so if a configured rate is itself 0, the
                                ' last one, "3", wins. A rate that matches none leaves the column
                                ' unset.
                                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then novired("TipPoreza") = "0"
                                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then novired("TipPoreza") = "1"
                                If Dekl.preslStopaPDV = 0 Then novired("TipPoreza") = "3"

                                novired("Rabat1") = 0
                                novired("Rabat2") = 0
                                novired("Rabat3") = 0
                                novired("Rabat4") = 0
                                novired("Rabat5") = 0
                                ' All 50 per-warehouse triplets of quantity, net and gross balance
                                ' start at zero, so the new article has no stock in any warehouse.
                                For i As Object = 1 To 50
                                    novired("TekKol" & i.ToString) = 0
                                    novired("TekSaldN" & i.ToString) = 0
                                    novired("TekSaldP" & i.ToString) = 0
                                Next

                                novired("RobUsl") = 1
                                novired("Normativ") = 0
                                novired("GotProizv") = 0
                                ' Rb is one past the current view count; with 120 visible
                                ' articles, for example, the new one gets 121.
                                novired("Rb") = RobaDV.Count + 1

                                ' Rows.Add leaves the row in the Added state. That makes
                                ' HasChanges true, and the update below then inserts the row.
                                dsListe.Tables("Roba").Rows.Add(novired)
                                novired.EndEdit()

                                If dsListe.HasChanges() = True Then
                                    Cursor.Current = Cursors.WaitCursor
                                    Dim ws As New RensaVia.FenmeFen
                                    ' The same update goes either through the web service,
                                    ' authenticated with the configured credentials at
                                    ' IP_webservisa, or through the local data access layer,
                                    ' chosen by PREKO_WEB_SERVISA.
                                    If PREKO_WEB_SERVISA = True Then
                                        Dim netCred As New  _
                                              Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                                        ws.PreAuthenticate = True
                                        ws.Credentials = netCred
                                        ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                        ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    Else
                                        DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    End If

                                    ' AcceptChanges runs only after the update, so the row is not
                                    ' sent again on the next save. RefreshTable then reloads Roba
                                    ' with StrSQLListe(1).
                                    dsListe.AcceptChanges()
                                End If
                                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' Any failure during the lookup or the add marks the entry as cancelled before
                    ' the error is shown.
                    ZDekl.PONISTI = True
                    MessageBox.Show(ex.Message)
                End Try
            Else
                ZDekl.PONISTI = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Checks the PredatniceDV rows in view order. The first row with an empty Sifra gives 2, and
    ''' the first with a code but an empty Naziv gives 1. Each valid row before it is renumbered in
    ''' Rb from 1. Returns 0 when every row passes, and 3 when the failing row has a null Counter.
    ''' On an exception the error is shown and the function returns without a value.
    ''' </summary>
    Public Function Kontrola()
        'provjerava jesu li sva  polja ispunjena
        Try
            KONTR = 0
            Dim GR As DataRowView
            Dim GR1 As DataRow
            Dim Z As Object
            Dim UpClDGR As Object = 0
            Dim BrojacDGR As Object = 1
            Dim Counter As Object = -1


            For Each GR In PredatniceDV
                GR1 = GR.Row
                Z = GR.Item("Sifra")
                ' DBNull becomes "", so Trim does not fail and null and blank values are handled
                ' alike.
                If IsDBNull(Z) = True Then Z = ""
                If Trim(Z) = "" Then
                    Counter = GR.Item("Counter")
                    UpClDGR = 2 ' Nema upisane sifre ni naziva
                    Exit For
                End If
                Z = GR.Item("Naziv")
                If IsDBNull(Z) = True Then Z = ""
                If Trim(Z) = "" Then
                    Counter = GR.Item("Counter")
                    UpClDGR = 1 ' Nema upisane naziva
                    Exit For
                End If

                ' Renumbering stops at the first invalid row, so the rows after it keep their old
                ' Rb values.
                GR1.Item("Rb") = BrojacDGR
                BrojacDGR = BrojacDGR + 1
            Next

            ' A null Counter means the failing row was just added. The grid moves to the last row
            ' of the view, and result 3 replaces 1 or 2. Setting Counter to -2 skips the block
            ' below.
            If IsDBNull(Counter) = True Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                Counter = -2
                PredatniceCM.Position = dsPredatnice.Tables("Predatnice").DefaultView.Count - 1

                C1TrueDBGrid1.Col = 0
                UpClDGR = 3
                C1TrueDBGrid1.Focus()
            End If

            ' For a row that has a Counter, the message names the missing field and
            ' _findRowJedanPoJedan0 moves the grid to that row by its Counter value.
            If Counter > -1 Then
                If UpClDGR = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If

                If UpClDGR = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                _findRowJedanPoJedan0(CStr(Counter), "Counter", PredatniceCM, PredatniceDV)

                C1TrueDBGrid1.Select()
            End If

            ' TDatum is refreshed on every call, even a failing one, so later code such as
            ' OdrediRbTKN in ObracunajOdredisnoSkladiste uses the date currently shown.
            TDatum = txtDatum.Text
            Return UpClDGR
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Writes the current document's header fields into its ListaPredatnica row, found by
    ''' ZDekl.IDB, and stamps every item row with the document date. Only in-memory rows are edited
    ''' here.
    ''' </summary>
    Private Sub Spremi()

        Try

            TekPozListaPredatnica = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", ListaPredatnicaCM, ListaPredatnicaDV)
            ListaPredatnicaCM.Position = TekPozListaPredatnica

            With CType(ListaPredatnicaCM.Current, DataRowView)
                ' DateValue throws if txtDatum.Text is not a valid date. The error is caught and
                ' shown, and rows already edited stay edited.
                .Item("Datum") = DateValue(txtDatum.Text).ToShortDateString()
                .Item("ImeSkl2") = ImeSkl2
                .Item("TipSkl2") = TipSkl2
                .Item("BrSkl2") = Red_brSkl2
                ' Str puts a leading space before non-negative numbers, giving for example
                ' "Medjuskl.br. 7".
                .Item("Opis") = "Medjuskl.br." & Str(Dekl.RedBrDok)
                .Item("IDBPRIM") = Dekl.IDBPRIM
                .EndEdit()
            End With

            Dim GR As DataRowView
            Dim GR1 As DataRow

            For Each GR In PredatniceDV
                GR1 = GR.Row
                GR1.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString()
                GR1.EndEdit()
            Next


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Walks Dekl.ObrisaneStavke from 1 to UkBrojObrisanih and finds each code (column 2) in
    ''' RobaDV. For each one found it loads the current-warehouse quantity and balances into the
    ''' ZDekl.Presl* globals and writes them back to the row. Codes missing from Roba are skipped.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        For i As Object = 1 To Dekl.UkBrojObrisanih
            'nadji poziciju u listi artikala
            Dim RCF As Object = PredatniceDV.RowFilter

            Dim tr As Object = RobaDV.Find(Dekl.ObrisaneStavke(i, 2)) 'potraži šifru otpisane robe
            If tr > -1 Then
                RobaCM.Position = tr
                Dim RCMC As DataRowView = RobaCM.Current
                Dim rw As DataRow = RCMC.Row
                ' The note leaves the stock of its own warehouse as it is: what goes back is the article's own.
                ZDekl.PreslStanje = rw.Item(ZDekl.GTekKol) : ZDekl.PreslPSaldo = rw.Item(ZDekl.GTekSaldP) : ZDekl.PreslNSaldo = rw.Item(ZDekl.GTekSaldN)
                rw.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                rw.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                rw.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                rw.EndEdit()
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Object
        i = C1TrueDBGrid1.Row
        MsgBox(i)
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every item row. The Idb and Sifra of each row with a non-blank
    ''' code are recorded in the 1-based Dekl.ObrisaneStavke, and UkBrojObrisanih counts them, for
    ''' SrediObrisaneStavke to use later.
    ''' </summary>
    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        Dim i As Integer
        C1TrueDBGrid1.EditActive = False ' moram zatvoriti, inace puca na primjeru brisanja zadnjeg reda!!!
        ' With no rows the question is skipped, and the loop below runs zero times.
        If PredatniceDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", _
             MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        Try
            Dim CurRow As DataRowView
            ' The pass count is fixed at the starting row count. Each pass deletes
            ' PredatniceCM.Current and relies on the currency manager moving to a remaining row,
            ' so N passes remove N rows.
            For i = 0 To PredatniceDV.Count - 1
                CurRow = PredatniceCM.Current

                If Not IsDBNull(CurRow.Item("Sifra")) AndAlso Trim(CurRow.Item("Sifra")) <> "" Then
                    Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                    Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = CurRow.Item("Idb")
                    Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = CurRow.Item("Sifra")
                End If

                CurRow.Delete()

            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)

    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        btnBrisiretke_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Checks every article whose Oznaka is 1, with null counted as 0. Returns "Sifra-Naziv" for
    ''' the first one whose code is also in the item grid, or "" when none is.
    ''' </summary>
    Public Function KontrolaDuplogArtikla()
        'provjerava dupli artikl
        Dim OznDuplog As Object = False
        Dim sifra As Object = Nothing
        Dim naziv As Object = Nothing
        For Each GR As DataRowView In RobaDV
            Dim GR1 As DataRow = GR.Row
            Dim Oznaka As Object = 0
            If IsDBNull(GR1.Item("Oznaka")) = False Then Oznaka = GR1.Item("Oznaka")

            If Oznaka = 1 Then
                sifra = GR1.Item("Sifra")
                naziv = GR1.Item("Naziv")
                Dim poz As Object = _findRowJedanPoJedan0(sifra, "Sifra", PredatniceCM, PredatniceDV)
                If poz > -1 Then
                    OznDuplog = True
                    Exit For
                End If
            End If
        Next
        If OznDuplog = True Then
            Return sifra + "-" + naziv
        Else
            Return ""
        End If
    End Function

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown

        ' Up and Down presses are marked handled, so the date control does not act on them.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub


    ''' <summary>
    ''' Zeroes the four document totals. When there are items, it also sets GotProizv to 0 on the
    ''' Roba row of each item code; codes not found in Roba are skipped.
    ''' </summary>
    Public Sub IzrUk()
        Try


            With PredatniceDV
                UkPVSaPDV = 0
                UkPVBPDV = 0
                UkPDV = 0
                UkNV = 0

                ' Leaving here with no items still leaves all four totals at zero.
                If PredatniceDV.Count = 0 Then Exit Sub

            End With

            Dim novired As DataRowView
            Dim novired1 As DataRow
            Dim tr As Object
            Dim Z As Object

            For Each novired In PredatniceDV
                novired1 = novired.Row

                Z = novired1.Item("Sifra")
                'pozicija u listi robe
                tr = RobaDV.Find(Z) 'potraži šifru prijavljivanog artikla
                If tr > -1 Then
                    RobaCM.Position = tr
                    Dim tRobacm As DataRowView = RobaCM.Current
                    Dim rowtRobacm As DataRow = tRobacm.Row

                    rowtRobacm.Item("GotProizv") = 0
                    rowtRobacm.EndEdit()
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


End Class
