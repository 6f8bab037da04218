' Checks item codes entered on document lines against the article view RobaDV and validates,
' stamps and cleans up those lines before saving. A found code copies the article's fields into
' the shared presl variables. A missing code can create a new article through a modal frmArtikl
' and save it either through a web service or locally. PONISTI is the shared cancel flag:
' KontrolaSifre sets it, and it is read back after frmArtikl closes. btnBrisiRedove_Click records
' deleted codes in ObrisaneStavke/UkBrojObrisanih from index 1 upward. SrediObrisaneStavke later
' reads them back to recompute stock for those articles.
Imports DataAccessLayer

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Looks up TValue with RobaDV.Find, which searches on the view's sort key and returns -1 when
    ''' no row matches. On a hit, the row's fields go into the presl variables, and service items
    ''' and composite items are then rejected. On a miss, the user may create the article.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)

        Try
            ' A blank or whitespace-only code is not an error: PONISTI is cleared and the presl
            ' values keep whatever they held before.
            If Trim(TValue) <> "" Then
                Try
                    Dim TPoz = -1
                    TPoz = RobaDV.Find(TValue)
                    If TPoz > -1 Then
                        preslSifra = RobaDV.Item(TPoz)("Sifra")
                        preslNaziv = RobaDV.Item(TPoz)("Naziv")
                        preslArtikl = RobaDV.Item(TPoz)("Artikl")
                        preslSpec = RobaDV.Item(TPoz)("Spec")
                        preslJed_mj = RobaDV.Item(TPoz)("Jed_mj")
                        preslBarKod = RobaDV.Item(TPoz)("BarKod")
                        preslPC = RobaDV.Item(TPoz)("PC")
                        preslPCVal = RobaDV.Item(TPoz)("PCval")
                        preslProizvodac = RobaDV.Item(TPoz)("Proizvodac")
                        preslMjera = RobaDV.Item(TPoz)("Mjera")
                        ' A stored Mjera of 0 is carried forward as 1, so preslMjera is never zero
                        ' after a successful lookup.
                        If preslMjera = 0 Then preslMjera = 1
                        preslTipPoreza = RobaDV.Item(TPoz)("TipPoreza")
                        preslPCsaPDV = RobaDV.Item(TPoz)("PCsaPDV")
                        preslStopaPDV = RobaDV.Item(TPoz)("StopaPDV")
                        preslMinKol = RobaDV.Item(TPoz)("MinKol")
                        PreslSifraGrupe = RobaDV.Item(TPoz)("SifraGrupe")
                        ' GTekKol holds a column name set elsewhere, so which stock column is read
                        ' depends on that value at call time.
                        ZDekl.PreslStanje = RobaDV.Item(TPoz).Item(GTekKol)
                        ' PONISTI is cleared before the type checks. The presl values are already
                        ' overwritten even when a check below rejects the code.
                        PONISTI = False

                        ' RobUsl = 0 and Normativ = 1 both reject the code with PONISTI = True;
                        ' the first matching check wins.
                        If RobaDV.Item(TPoz)("RobUsl") = 0 Then
                            MsgBox("Šifra " & preslSifra & " je upotrebljena za uslugu " & preslNaziv & ".")
                            PONISTI = True
                            Exit Sub
                        End If
                        If RobaDV.Item(TPoz)("Normativ") = 1 Then
                            MsgBox("Šifra " & preslSifra & " je upotrebljena za složeni artikal " & preslNaziv & ".")
                            PONISTI = True
                            Exit Sub
                        End If
                    Else
                        If MessageBox.Show("Šifre " & TValue & " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            PONISTI = True
                        Else
                            ' These flags and preslSifra are set before the modal frmArtikl is
                            ' shown. PONISTI is tested after it closes to decide whether a new
                            ' Roba row is built from the presl values.
                            NOVI = True
                            DODAJ = True
                            preslSifra = TValue
                            DozvoliRobUsl = True
                            Dim oFrmArtikl As New frmArtikl
                            oFrmArtikl.ShowDialog()
                            oFrmArtikl.Dispose()
                            If PONISTI = False Then
                                Dim rowRoba As DataRow = dsListe.Tables("Roba").NewRow

                                rowRoba("Sifra") = preslSifra
                                rowRoba("Naziv") = preslNaziv
                                rowRoba("Artikl") = preslArtikl
                                rowRoba("Spec") = preslSpec
                                rowRoba("Jed_mj") = preslJed_mj
                                rowRoba("BarKod") = preslBarKod
                                rowRoba("PC") = preslPC
                                rowRoba("MPC") = preslMPC
                                rowRoba("PCVal") = preslPCVal
                                rowRoba("Proizvodac") = preslProizvodac
                                rowRoba("Mjera") = preslMjera
                                rowRoba("PCsaPDV") = preslPCsaPDV
                                rowRoba("StopaPDV") = preslStopaPDV
                                rowRoba("MinKol") = preslMinKol
                                rowRoba("Tbr") = PreslTbr
                                ' The three checks run in order, so a later match overwrites an
                                ' earlier one: if StopaPDVP equals StopaPDV the type becomes "1",
                                ' and a rate of 0 ends as "3". A rate matching none leaves the
                                ' column's default.
                                If preslStopaPDV = StopaPDV Then rowRoba("TipPoreza") = "0"
                                If preslStopaPDV = StopaPDVP Then rowRoba("TipPoreza") = "1"
                                If preslStopaPDV = 0 Then rowRoba("TipPoreza") = "3"

                                rowRoba("Rabat1") = 0
                                rowRoba("Rabat2") = 0
                                rowRoba("Rabat3") = 0
                                rowRoba("Rabat4") = 0
                                rowRoba("Rabat5") = 0

                                Dim i
                                ' Zeroes the numbered columns TekKol1–50, TekSaldN1–50 and
                                ' TekSaldP1–50. A missing column throws, which the inner Catch
                                ' turns into PONISTI = True.
                                For i = 1 To 50
                                    rowRoba("TekKol" & i.ToString) = 0
                                    rowRoba("TekSaldN" & i.ToString) = 0
                                    rowRoba("TekSaldP" & i.ToString) = 0
                                Next

                                rowRoba("RobUsl") = preslRobUsl
                                rowRoba("Normativ") = 0
                                rowRoba("GotProizv") = 0
                                ' Rb is computed before the row is added, so a view showing 4 rows
                                ' gives the new row 5; the count follows RobaDV's current filter.
                                rowRoba("Rb") = RobaDV.Count + 1

                                dsListe.Tables("Roba").Rows.Add(rowRoba)
                                ' HasChanges is checked for the whole dataset, and AcceptChanges
                                ' afterwards marks everything unchanged so the same rows are not
                                ' sent again.
                                rowRoba.EndEdit()

                                If dsListe.HasChanges Then
                                    Cursor.Current = Cursors.WaitCursor
                                    Dim ws As New RensaVia.FenmeFen
                                    ' PREKO_WEB_SERVISA chooses the path: the web service gets
                                    ' credentials and a URL built from IP_webservisa, otherwise
                                    ' DAcc writes locally. Both receive the same query, database
                                    ' name, table and connection string.
                                    If PREKO_WEB_SERVISA = True Then
                                        Dim wc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                                        ws.PreAuthenticate = True
                                        ws.Credentials = wc
                                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                                        ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    Else
                                        DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    End If
                                    dsListe.AcceptChanges()
                                End If
                                ' Reloads Roba even when nothing was pending, so RobaDV reflects
                                ' the stored table afterwards.
                                RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure during lookup or creation cancels the code with PONISTI = True.
                    PONISTI = True
                    MessageBox.Show(ex.Message)
                End Try
            Else
                PONISTI = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when every line has both code and name, 2 for the first line with an empty code, 1
    ''' for an empty name, and 3 when the offending line's Counter is DBNull. The code is checked
    ''' before the name, so a line missing both returns 2. The scan stops at the first bad line.
    ''' </summary>
    Public Function Kontrola()
        Try
            KONTR = 0

            Dim UPoruci
            Dim i = 0
            Dim RedoviUDG = 1
            Dim TPoz = -1

            Dim rowView As DataRowView
            Dim row As DataRow

            Dim Sifra, Naz
            For Each rowView In DokStavkeDV
                row = rowView.Row

                Sifra = rowView.Item("Sifra")
                If IsDBNull(Sifra) Then Sifra = ""
                If Trim(Sifra) = "" Then
                    TPoz = rowView.Item("Counter")
                    i = 2
                    Exit For
                End If

                Naz = rowView.Item("Naziv")
                If IsDBNull(Naz) Then Naz = ""
                If Trim(Naz) = "" Then
                    TPoz = rowView.Item("Counter")
                    i = 1
                    Exit For
                End If
                RedoviUDG += 1
            Next
            ' A DBNull Counter marks a freshly added blank row. TPoz becomes -2 so the branch
            ' below is skipped, and the grid moves to the last line instead.
            If IsDBNull(TPoz) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                TPoz = -2
                DokStavkeCM.Position = dsTrebovanje.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 2
                i = 3
                C1TrueDBGrid1.Focus()
            End If
            If TPoz > -1 Then

                If i = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 2
                End If
                If i = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 2
                End If
                ' Positions the grid on the line whose Counter equals TPoz, so the user lands on
                ' the line to fix.
                Funkcije._findRowJedanPoJedan0(TPoz, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.[Select]()
            End If
            ' TDatum is refreshed on every call, whatever the result.
            TDatum = txtDatum.Text
            Kontrola = i
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Writes the date, description and totals UkPVBPDV/UkPDV/UkPVSaPDV into the header row whose
    ''' Idb equals IDB. Then stamps every document line with the date, text and RbTK, and copies NV
    ''' and PV into PotrazujeN and PotrazujeP. It changes rows only and does not send them to the
    ''' database.
    ''' </summary>
    Private Sub Spremi()

        Try

            Dim rowView As DataRowView
            Dim row As DataRow

            ' The position returned by the search is applied to TrgKnjCM, so this sort and the Tip
            ' = 23 filter define which row that position names.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(23)

            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj
            rowView = TrgKnjCM.Current

            ' An unparseable date throws here; the Catch shows the message and the remaining
            ' fields and lines are not written.
            rowView.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString()
            ' Str puts a leading space before positive numbers, so Str(7) gives "Izd. br. 7",
            ' while the lines below use ToString and get "Izd. br.7".
            rowView.Item("Opis") = "Izd. br." & Str(RedBrDok)
            rowView.Item("UlIznNV") = 0
            rowView.Item("UlIznPV") = 0
            rowView.Item("RbTK") = RbTK
            rowView.Item("SlobVez") = 0
            rowView.Item("PVBPDV") = UkPVBPDV
            rowView.Item("PDV") = UkPDV
            rowView.Item("PV") = UkPVSaPDV
            rowView.Item("UlPVBPDV") = 0
            rowView.Item("UlPDV") = 0
            rowView.Item("Marza") = 0
            rowView.Item("Povezano") = TPOVEZANO
            rowView.EndEdit()

            For Each rowView In DokStavkeDV
                row = rowView.Row

                row.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString()
                row.Item("Sadrzaj") = "Izd. br." & RedBrDok.ToString
                row.Item("RbTK") = RbTK
                row.Item("PotrazujeN") = row.Item("NV")
                row.Item("PotrazujeP") = row.Item("PV")
                row.EndEdit()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' For each recorded deleted code from 1 to UkBrojObrisanih, runs ObračunajKarticu for that
    ''' code and then writes ZDekl.PreslStanje, PreslPSaldo and PreslNSaldo into the code's Roba
    ''' row. The values written are read after that call, so the order matters. Codes not found in
    ''' RobaDV get no write, and a code deleted twice is processed twice.
    ''' </summary>
    Public Sub SrediObrisaneStavke()

        Dim rowView As DataRowView
        Dim row As DataRow
        Dim Idb, FiltDv, r, i
        For i = 1 To UkBrojObrisanih
            FiltDv = DokStavkeDV.RowFilter
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(i, 2), dsTrebovanje.Tables("DokStavkeZpc"), Me)
            r = RobaDV.Find(ObrisaneStavke(i, 2))
            If r > -1 Then
                ' r is a position from RobaDV.Find, applied to RobaCM to reach the row through its
                ' Current item.
                RobaCM.Position = r
                rowView = RobaCM.Current
                row = rowView.Row
                row.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                row.Item(ZDekl.GTekSaldP) = PreslPSaldo
                row.Item(ZDekl.GTekSaldN) = PreslNSaldo
                row.EndEdit()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Shows the grid's current row index in a message box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim row
        row = C1TrueDBGrid1.Row
        MsgBox(row)
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when lines exist, then deletes every line. Each line with a
    ''' non-blank Sifra appends its Idb and Sifra to ObrisaneStavke after incrementing
    ''' UkBrojObrisanih, so entries start at index 1. With On Error Resume Next, a failing statement
    ''' is skipped and the loop continues.
    ''' </summary>
    Private Sub btnBrisiRedove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiRedove.Click
        C1TrueDBGrid1.EditActive = False
        If DokStavkeDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve redove?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        On Error Resume Next
        Dim RedniBroj As Integer
        Dim rowView As DataRowView
        ' The upper bound is fixed when the loop starts, so 3 lines give 3 passes, each deleting
        ' whichever row is current at that moment.
        For RedniBroj = 0 To DokStavkeDV.Count - 1
            rowView = DokStavkeCM.Current
            If Not IsDBNull(rowView.Item("Sifra")) AndAlso Trim(rowView.Item("Sifra")) <> "" Then
                UkBrojObrisanih += 1
                ObrisaneStavke(UkBrojObrisanih, 1) = rowView.Item("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = rowView.Item("Sifra")
            End If
            rowView.Delete()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveRedoveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrišisveRedoveToolStripMenuItem.Click
        btnBrisiRedove_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Scans RobaDV for rows whose Oznaka is 1 (DBNull counts as 0) and checks whether that Sifra
    ''' appears among the document lines. The return value is a Boolean flag during the scan and is
    ''' then replaced by "Sifra-Naziv" of the first match, e.g. "A12-Bolt", or by "" when none is
    ''' found.
    ''' </summary>
    Public Function KontrolaDuplogArtikla()
        Dim rowView As DataRowView
        Dim row As DataRow
        Dim TPoz, Oznaka
        Dim Sifra, Naziv
        KontrolaDuplogArtikla = False
        For Each rowView In RobaDV
            row = rowView.Row

            Oznaka = 0
            If Not IsDBNull(row.Item("Oznaka")) Then Oznaka = row.Item("Oznaka")
            If Oznaka = 1 Then
                Sifra = row.Item("Sifra")
                Naziv = row.Item("Naziv")
                TPoz = _findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                If TPoz > -1 Then
                    KontrolaDuplogArtikla = True
                    Exit For
                End If
            End If
        Next
        If KontrolaDuplogArtikla = True Then
            KontrolaDuplogArtikla = Sifra & "-" & Naziv
        Else
            KontrolaDuplogArtikla = ""
        End If
    End Function

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Marks Up and Down as handled so the control does not process those arrow keys further.
        If e.KeyCode = Windows.Forms.Keys.Down Or e.KeyCode = Windows.Forms.Keys.Up Then e.Handled = True
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub
End Class
