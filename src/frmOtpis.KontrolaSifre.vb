' Checks article codes typed into the write-off document's item grid, validates the items before
' saving, and writes the totals and item fields into the ledger and item rows. KontrolaSifre looks
' up a code in RobaDV and copies the article into Dekl's "presl" fields. It also sets the
' form-level PONISTI flag, which callers read to reject the entry. An unknown code can be added
' through frmArtikl and saved either through a web service or through DAcc. Kontrola numbers the
' item rows and reports the first incomplete row, and Spremi then fills the ledger row and item
' rows from the form totals. Deleting all rows records the deleted codes in ObrisaneStavke, which
' SrediObrisaneStavke later uses to recompute cards and write stock columns back.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Net
Imports System.Data.OleDb

Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    '---
    '---
    '---
    '---
    '---
    '---
    '---

    Private Sub KontrolaSifre(ByVal TValue As Object)
        ' Resolves TValue against RobaDV and either loads the article or offers to create it. On
        ' exit, PONISTI True means the caller must reject the code. A blank or whitespace-only
        ' value sets PONISTI False without any lookup.
        Try
            If Trim(TValue) <> "" Then
                Try

                    '--- nakon sto je dodao stavku, TEST u sifrarnik zbog daljceg punjena polja
                    Dim i
                    i = -1
                    '--- nakon sto je dodao stavku, TEST u sifrarnik zbog daljceg punjena polja
                    i = RobaDV.Find(TValue)
                    ' DataView.Find searches the view's sort key and returns the row index, or -1
                    ' when nothing matches.
                    If i > -1 Then
                        Dekl.preslSifra = RobaDV(i)("Sifra")
                        Dekl.preslNaziv = RobaDV(i)("Naziv")
                        Dekl.preslArtikl = RobaDV(i)("Artikl")
                        Dekl.preslSpec = RobaDV(i)("Spec")
                        Dekl.preslJed_mj = RobaDV(i)("Jed_mj")
                        Dekl.preslBarKod = RobaDV(i)("BarKod")
                        Dekl.preslPC = RobaDV(i)("PC")
                        Dekl.preslMPC = RobaDV(i)("MPC")
                        Dekl.preslPCVal = RobaDV(i)("PCval")
                        Dekl.preslProizvodac = RobaDV(i)("Proizvodac")
                        Dekl.preslMjera = RobaDV(i)("Mjera")
                        ' A stored Mjera of 0 is normalized to 1, so code reading preslMjera never
                        ' gets 0.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                        Dekl.preslTipPoreza = RobaDV(i)("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV(i)("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV(i)("StopaPDV")
                        Dekl.preslMinKol = RobaDV(i)("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV(i)("SifraGrupe")
                        '---
                        PreslStanje = RobaDV(i).Item(GTekKol)
                        If IsDBNull(PreslStanje) Then PreslStanje = 0
                        '---
                        PONISTI = False
                        '---
                        If RobaDV(i)("RobUsl") = 0 Then
                            MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za uslugu " + Dekl.preslNaziv + ".")
                            PONISTI = True
                            Exit Sub
                        End If
                        If RobaDV(i)("Normativ") = 1 Then
                            MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za složeni artikal " + Dekl.preslNaziv + ".")
                            PONISTI = True
                            Exit Sub
                        End If
                    Else

                        '---
                        If MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                            PONISTI = True
                            Exit Sub
                        Else
                            NOVI = True
                            DODAJ = True
                            Dekl.preslSifra = TValue
                            DozvoliRobUsl = False
                            '--- u dodavanju potrebno formirati grupu robe ---
                            Dim Forma As New frmArtikl
                            Forma.ShowDialog()
                            Forma.Dispose()
                            ' A new Roba row is built from the presl fields only if PONISTI is
                            ' still False after the dialog closes.
                            If PONISTI = False Then
                                Dim DataRow = dsListe.Tables("Roba").NewRow
                                '---
                                DataRow("Sifra") = Dekl.preslSifra
                                DataRow("Naziv") = Dekl.preslNaziv
                                DataRow("Artikl") = Dekl.preslArtikl
                                DataRow("Spec") = Dekl.preslSpec
                                DataRow("Jed_mj") = Dekl.preslJed_mj
                                DataRow("BarKod") = Dekl.preslBarKod
                                DataRow("PC") = Dekl.preslPC
                                DataRow("MPC") = Dekl.preslMPC
                                DataRow("PCVal") = Dekl.preslPCVal
                                DataRow("Proizvodac") = Dekl.preslProizvodac
                                DataRow("Mjera") = Dekl.preslMjera
                                DataRow("PCsaPDV") = Dekl.preslPCsaPDV
                                DataRow("StopaPDV") = Dekl.preslStopaPDV
                                DataRow("MinKol") = Dekl.preslMinKol
                                DataRow("Tbr") = Dekl.PreslTbr
                                '---
                                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then DataRow("TipPoreza") = "0"
                                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then DataRow("TipPoreza") = "1"
                                If Dekl.preslStopaPDV = 0 Then DataRow("TipPoreza") = "3"
                                '---
                                DataRow("Rabat1") = 0
                                DataRow("Rabat2") = 0
                                DataRow("Rabat3") = 0
                                DataRow("Rabat4") = 0
                                DataRow("Rabat5") = 0
                                '---
                                Dim k
                                ' Zeroes TekKol1 to TekKol50, TekSaldN1 to TekSaldN50 and
                                ' TekSaldP1 to TekSaldP50, which is 150 columns.
                                For k = 1 To 50
                                    DataRow("TekKol" & k.ToString) = 0
                                    DataRow("TekSaldN" & k.ToString) = 0
                                    DataRow("TekSaldP" & k.ToString) = 0
                                Next
                                '---
                                '---
                                DataRow("RobUsl") = 1
                                DataRow("Normativ") = 0
                                DataRow("GotProizv") = 0
                                ' The count is taken before the row is added, so 120 visible rows
                                ' give Rb 121.
                                DataRow("Rb") = RobaDV.Count + 1
                                '---
                                dsListe.Tables("Roba").Rows.Add(DataRow)
                                '---
                                DataRow.EndEdit()
                                '---
                                If dsListe.HasChanges Then
                                    ' The change goes either to the web service, with credentials
                                    ' and a URL built from IP_webservisa, or to DAcc.UpdateDstLok.
                                    ' AcceptChanges then marks the dataset as saved, so the same
                                    ' rows are not reported by HasChanges again.
                                    Cursor.Current = Cursors.WaitCursor
                                    Dim objWS As New Proizvodnja.RensaVia.FenmeFen
                                    '---
                                    If PREKO_WEB_SERVISA = True Then
                                        Dim theCredential As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                                        objWS.PreAuthenticate = True
                                        objWS.Credentials = theCredential
                                        objWS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                        objWS.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3) '--- 4 -ROBA
                                    Else
                                        DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3) '--- 4 -ROBA
                                    End If
                                    dsListe.AcceptChanges()
                                End If
                                ' Reloads Roba after the save branch, whether or not that branch
                                ' ran.
                                Funkcije.RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                                '---
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' On any failure the code is rejected and every Roba row still in Added state
                    ' is rolled back. RejectChanges on an Added row removes it from the table.
                    PONISTI = True
                    For Each r As DataRow In dsListe.Tables("Roba").Select("", "", DataViewRowState.Added)
                        r.RejectChanges()
                    Next
                    MessageBox.Show(ex.Message)
                End Try
            Else
                PONISTI = False
            End If
        Catch ex As Exception
            ' The outer handler only reports the error and leaves PONISTI as it was.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Walks DokStavkeDV in view order and sets Rb and RnNivSort to 1, 2, 3 and so on. It stops at
    ''' the first row with an empty Sifra (Greska 2) or an empty Naziv (Greska 1), so rows after
    ''' that one keep their old numbers. Returns 0 when every row passes and 3 when the failing
    ''' row's Counter is DBNull. After an exception it returns Nothing.
    ''' </summary>
    Public Function Kontrola()
        Try
            KONTR = 0
            Dim Tek_AKTIV_MAG_ID, Greska, I
            '---
            Greska = 0
            I = 1
            Tek_AKTIV_MAG_ID = -1
            For Each row As DataRowView In DokStavkeDV
                Dim TekDRow As DataRow = row.Row


                ' Sifra is tested before Naziv, so a row missing both reports Greska 2.
                Dim TSifra = row("Sifra")
                '---
                If IsDBNull(TSifra) Then TSifra = ""
                If Trim(TSifra) = "" Then
                    Tek_AKTIV_MAG_ID = row("Counter")
                    Greska = 2
                    Exit For
                End If
                Dim TNaziv = row("Naziv")
                '---
                If IsDBNull(TNaziv) Then TNaziv = ""
                If Trim(TNaziv) = "" Then
                    Tek_AKTIV_MAG_ID = row("Counter")
                    Greska = 1
                    Exit For
                End If
                TekDRow("Rb") = I
                TekDRow("RnNivSort") = I
                I = I + 1
                '---
            Next
            '--- provjera da u računu nije ostao prazan red
            If IsDBNull(Tek_AKTIV_MAG_ID) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & _
                "Upišite podatke ili obrišite  red.")
                Tek_AKTIV_MAG_ID = -2
                DokStavkeCM.Position = dsOtpis.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0
                Greska = 3
                C1TrueDBGrid1.Focus()
            End If
            '---
            If Tek_AKTIV_MAG_ID > -1 Then
                If Greska = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & _
                    "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                If Greska = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & _
                    "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                Call Funkcije._findRowJedanPoJedan0(Tek_AKTIV_MAG_ID, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If
            '---
            TDatum = txtDatum.Text
            Kontrola = Greska
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Updates the ledger row whose Tip is 14 and whose Idb equals ZDekl.IDB, then stamps every
    ''' item row with the document data.
    ''' </summary>
    Private Sub Spremi()
        Try
            ' The sort and filter are set first, so the Idb search runs over Tip 14 rows ordered
            ' by Red_br. The returned position is then applied to TrgKnjCM.
            TrgKnjDV.Sort = "Red_br"
            '---
            TrgKnjDV.RowFilter = "Tip=" & Str(14)
            '--- ispravak
            TekPozTrgKnj = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            '---
            TrgKnjCM.Position = TekPozTrgKnj
            Dim DRowTmp As DataRowView
            DRowTmp = TrgKnjCM.Current
            '---
            DRowTmp("Marza") = 0
            ' DateValue parses txtDatum. Unparsable text throws, and the error is shown by the
            ' handler at the end.
            DRowTmp("Datum") = DateValue(txtDatum.Text).ToShortDateString
            ' Str adds a leading space for non-negative numbers, so RedBrDok 5 gives "Otpis br.
            ' 5", while the item rows below get "Otpis br.5".
            DRowTmp("Opis") = "Otpis br." & Str(Dekl.RedBrDok)
            '---
            DRowTmp("UlIznNV") = -UkNV
            DRowTmp("UlIznPV") = -UkPVSaPDV
            '---
            DRowTmp("NV") = UkNV
            DRowTmp("RbTK") = Dekl.RbTK
            '---
            DRowTmp("SlobVez") = 0
            DRowTmp("PVBPDV") = 0
            DRowTmp("PDV") = 0
            DRowTmp("PV") = 0
            '---
            DRowTmp("UlPVBPDV") = -UkPVBPDV
            DRowTmp("UlPDV") = -UkPDV
            '---
            DRowTmp.EndEdit()
            '---
            For Each row As DataRowView In DokStavkeDV
                Dim TekDRow As DataRow = row.Row
                TekDRow("Datum") = DateValue(txtDatum.Text).ToShortDateString
                TekDRow("Sadrzaj") = Microsoft.VisualBasic.Left("Otpis br." & Dekl.RedBrDok.ToString, 100)
                TekDRow("RbTK") = Dekl.RbTK
                TekDRow("DugujeP") = -TekDRow("PV")
                TekDRow("PotrazujeN") = 0
                TekDRow("PotrazujeP") = 0
                TekDRow.EndEdit()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Handles entries 1 to UkBrojObrisanih of ObrisaneStavke, where column 2 holds the deleted
    ''' code. ObračunajKarticu runs for each code. If the code is found in RobaDV, the columns named
    ''' by GTekKol, GTekSaldP and GTekSaldN receive PreslStanje, PreslPSaldo and PreslNSaldo as they
    ''' stand after that call.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        Dim i
        For i = 1 To UkBrojObrisanih '--- ukupan broj obrisanih stavki
            Dim tmpDVF = DokStavkeDV.RowFilter
            '---
            Call SkladisneFunkcije.ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(i, 2), dsOtpis.Tables("DokStavkeZpc"), Me)
            '---
            Dim X = RobaDV.Find(ObrisaneStavke(i, 2))
            If X > -1 Then
                ' Setting RobaCM.Position makes Current the row that Find located.
                RobaCM.Position = X
                Dim RowV As DataRowView
                RowV = RobaCM.Current
                Dim TekDRow As DataRow = RowV.Row
                '---
                TekDRow.Item(GTekKol) = PreslStanje
                TekDRow.Item(GTekSaldP) = PreslPSaldo
                TekDRow.Item(GTekSaldN) = PreslNSaldo
                '---
                TekDRow.EndEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Has no Handles clause. When called, it shows the grid's current row index.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Row = C1TrueDBGrid1.Row
        MsgBox(Row)

    End Sub

    ''' <summary>
    ''' Ends grid editing, then asks for confirmation only when rows exist. On Error Resume Next
    ''' makes any failing statement continue with the next one.
    ''' </summary>
    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        C1TrueDBGrid1.EditActive = False
        If DokStavkeDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        '---
        On Error Resume Next
        '---
        Dim i
        Dim ROWV As DataRowView
        ' The row count is read once when the loop starts. Each pass deletes whatever row
        ' DokStavkeCM currently points at.
        For i = 0 To DokStavkeDV.Count - 1
            ROWV = DokStavkeCM.Current
            If Not IsDBNull(ROWV("Sifra")) AndAlso Trim(ROWV("Sifra")) <> "" Then
                '---
                If UkBrojObrisanih >= UBound(ObrisaneStavke, 1) Then
                    MsgBox("Nije moguće obrisati sve retke odjednom.")
                    Exit For
                End If
                UkBrojObrisanih = UkBrojObrisanih + 1
                '---
                ObrisaneStavke(UkBrojObrisanih, 1) = ROWV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = ROWV("Sifra")
            End If
            ' Rows with an empty Sifra are deleted without being recorded.
            ROWV.Delete()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' The three menu handlers forward to the matching button handlers, passing the same sender and
    ''' arguments.
    ''' </summary>
    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        Call btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        Call btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        Call btnBrisiretke_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Scans RobaDV for rows whose Oznaka is 1, treating DBNull as 0. Returns "Sifra-Naziv" for the
    ''' first such code that also appears among the document items, or an empty string when there is
    ''' none.
    ''' </summary>
    Public Function KontrolaDuplogArtikla()
        Dim Sifra, Naziv
        Dim DUP1 = False
        Dim DrOtp As DataRow
        For Each ROWV As DataRowView In RobaDV
            DrOtp = ROWV.Row
            '---
            Dim tbr = 0
            If Not IsDBNull(DrOtp("Oznaka")) Then tbr = DrOtp("Oznaka")
            If tbr = 1 Then
                Sifra = DrOtp("Sifra")
                Naziv = DrOtp("Naziv")
                Dim tmppoz = Funkcije._findRowJedanPoJedan0(Sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                If tmppoz > -1 Then
                    DUP1 = True
                    Exit For
                End If
            End If
        Next
        If DUP1 = True Then
            KontrolaDuplogArtikla = Sifra + "-" + Naziv
        Else
            KontrolaDuplogArtikla = ""
        End If
    End Function

    ''' <summary>
    ''' Up and Down are marked handled, so the date control does not act on them.
    ''' </summary>
    Private Sub txtDatum_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub

End Class
