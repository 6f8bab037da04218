' Manages the item lines of a document form. It adds blank lines, checks an entered item code
' against the article list and can create a missing article, and validates the lines before they
' are written into the document and ledger rows. State passes through the shared Dekl and ZDekl
' fields. KontrolaSifre fills the presl values and sets ZDekl.PONISTI to tell its caller to
' cancel. The delete handlers record removed codes, and SrediObrisaneStavke later walks that list
' to restore the article figures. Kontrola returns 0 when every line has both a code and a name,
' and a nonzero code for the first problem it finds.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb
Imports DataAccessLayer.DataAccess
Imports DataAccessLayer
Imports System.Net
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Appends one type-23 line to DokStavke with an empty code, a blank name, Mjera 1 and every
    ''' amount set to zero. Nothing is added when STATDOZV is 3.
    ''' </summary>
    Private Sub DodajPrazanRed()
        Dim NoviRed As DataRow
        Dim TCounter
        Dim TIDS
        'ne može ako je nepovezani izlaz (STATDOZV=3)
        If STATDOZV = 3 Then Exit Sub

        ' The line id is "23", then IDB, then a 1-based line number not used by another line, joined with no separator.
        ' For example, IDB 105 and the third line give "231053".
        TCounter = DokStavkeDV.Count + 1
        ' Starting at count + 1 is not enough on its own. After a line in the middle is deleted,
        ' count + 1 can equal a number still in use, so the loop keeps incrementing until
        ' IdsZauzet reports the id free.
        Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), "23" + IDB.ToString + TCounter.ToString)
            TCounter = TCounter + 1
        Loop
        TIDS = "23" + "" + IDB.ToString + "" + TCounter.ToString
        NoviRed = dsTrebovanje.Tables("DokStavke").NewRow()
        NoviRed("Sifra") = ""
        NoviRed("Tip") = 23
        NoviRed("Idb") = IDB
        NoviRed("Ids") = TIDS
        NoviRed("BrSkl") = Dekl.SklBroj
        ' A single space trims to empty, so Kontrola keeps flagging this line until a real name is
        ' entered.
        NoviRed("Naziv") = " "
        NoviRed("Red_br") = Dekl.RedBrDok
        NoviRed("Mjera") = 1
        NoviRed("Kolicina") = 0
        NoviRed("Jed_cj") = 0
        NoviRed("NC") = 0
        NoviRed("RabatPost") = 0
        NoviRed("Vrednost") = 0
        NoviRed("NV") = 0
        NoviRed("PC") = 0
        NoviRed("PocPC") = 0
        NoviRed("PV") = 0
        NoviRed("PVSaPDV") = 0
        NoviRed("PDV") = 0
        NoviRed("Jed_cjVal") = 0
        NoviRed("Vrednost") = 0
        NoviRed("VrednostVal") = 0
        NoviRed("ZavTrPost") = 0
        NoviRed("ZavTrIzn") = 0
        NoviRed("MarzaPost") = 0
        NoviRed("MarzaIzn") = 0
        NoviRed("DugujeN") = 0
        NoviRed("DugujeP") = 0
        NoviRed("PotrazujeN") = 0
        NoviRed("PotrazujeP") = 0
        NoviRed("NarKol") = 0
        NoviRed("IzdKolN") = 0
        NoviRed("Norm") = 0

        dsTrebovanje.Tables("DokStavke").Rows.Add(NoviRed)
        NoviRed.EndEdit()
    End Sub
    ''' <summary>
    ''' Resolves an entered item code into the Dekl presl fields. A blank code is accepted with
    ''' PONISTI False. A known code is copied in, unless it belongs to a service or a composite
    ''' article. An unknown code offers to open frmArtikl and then stores the new article. The
    ''' caller reads ZDekl.PONISTI afterwards: True means the entry must be undone.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try
            If Not Trim(TValue) = "" Then
                Try
                    Dim tt
                    tt = -1
                    ' DataView.Find matches against the view's Sort key and returns -1 when no row
                    ' matches, so RobaDV must be sorted on the code column for this lookup to
                    ' work.
                    tt = RobaDV.Find(TValue)

                    If tt > -1 Then 'pronašao je šifru pa je puni
                        Dekl.preslSifra = RobaDV(tt)("Sifra")
                        Dekl.preslNaziv = RobaDV(tt)("Naziv")
                        Dekl.preslArtikl = RobaDV(tt)("Artikl")
                        Dekl.preslSpec = RobaDV(tt)("Spec")
                        Dekl.preslJed_mj = RobaDV(tt)("Jed_mj")
                        Dekl.preslBarKod = RobaDV(tt)("BarKod")
                        Dekl.preslPC = RobaDV(tt)("PC")
                        Dekl.preslPCVal = RobaDV(tt)("PCval")
                        Dekl.preslProizvodac = RobaDV(tt)("Proizvodac")
                        Dekl.preslMjera = RobaDV(tt)("Mjera")
                        ' A stored Mjera of 0 is replaced by 1, so the presl value is never zero.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                        Dekl.preslTipPoreza = RobaDV(tt)("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV(tt)("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV(tt)("StopaPDV")
                        Dekl.preslMinKol = RobaDV(tt)("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV(tt)("SifraGrupe")
                        'Predpostavljamo pozitivnu provjeru 
                        ZDekl.PreslStanje = RobaDV(tt).Item(ZDekl.GTekKol)
                        ' Reset before the type checks so that an earlier rejection does not carry
                        ' over to this code.
                        ZDekl.PONISTI = False

                        ' Both rejections exit with PONISTI True, but the presl fields already
                        ' hold the rejected article's values.
                        If RobaDV(tt)("RobUsl") = 0 Then
                            MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za uslugu " + Dekl.preslNaziv + ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        ElseIf RobaDV(tt)("Normativ") = 1 Then
                            MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za složeni artikal " + Dekl.preslNaziv + ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If

                    Else  'ne nalazi šifru pa dodaje novi artikal

                        ' Answering No cancels without opening the article form.
                        If MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = DialogResult.No Then
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If
                        ' These flags and the code are set before the modal form opens. The form's
                        ' outcome comes back through ZDekl.PONISTI and the Dekl presl fields read
                        ' below.
                        Dekl.NOVI = True
                        Dekl.DODAJ = True
                        Dekl.preslSifra = TValue
                        ZDekl.DozvoliRobUsl = True
                        Dim Roba As New frmArtikl
                        Roba.ShowDialog()
                        Roba.Dispose()

                        If ZDekl.PONISTI = False Then
                            'ovdje napravi zapis novog artikla, napuni ga sa prosljedenim vrijdnostima
                            'i dodaj ga u artikle tako da su podaci "odmah" vidljivi u listi artikala
                            Dim NoviRed As DataRow

                            NoviRed = dsListe.Tables("Roba").NewRow()

                            NoviRed("Sifra") = Dekl.preslSifra
                            NoviRed("Naziv") = Dekl.preslNaziv
                            NoviRed("Artikl") = Dekl.preslArtikl
                            NoviRed("Spec") = Dekl.preslSpec
                            NoviRed("Jed_mj") = Dekl.preslJed_mj
                            NoviRed("BarKod") = Dekl.preslBarKod
                            NoviRed("PC") = Dekl.preslPC
                            NoviRed("MPC") = Dekl.preslMPC
                            NoviRed("PCVal") = Dekl.preslPCVal
                            NoviRed("Proizvodac") = Dekl.preslProizvodac
                            NoviRed("Mjera") = Dekl.preslMjera
                            NoviRed("PCsaPDV") = Dekl.preslPCsaPDV
                            NoviRed("StopaPDV") = Dekl.preslStopaPDV
                            NoviRed("MinKol") = Dekl.preslMinKol
                            NoviRed("Tbr") = Dekl.PreslTbr

                            ' Later assignments win. A rate of 0 that also equals ZDekl.StopaPDV
                            ' ends up as "3". A rate that matches none of the three leaves
                            ' TipPoreza unassigned.
                            If Dekl.preslStopaPDV = ZDekl.StopaPDV Then NoviRed("TipPoreza") = "0"
                            If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then NoviRed("TipPoreza") = "1"
                            If Dekl.preslStopaPDV = 0 Then NoviRed("TipPoreza") = "3"

                            NoviRed("Rabat1") = 0
                            NoviRed("Rabat2") = 0
                            NoviRed("Rabat3") = 0
                            NoviRed("Rabat4") = 0
                            NoviRed("Rabat5") = 0
                            Dim i
                            ' The numbered columns TekKol, TekSaldN and TekSaldP exist with
                            ' suffixes 1 through 50, and each one starts at zero for a new
                            ' article.
                            For i = 1 To 50
                                NoviRed("TekKol" + i.ToString) = 0
                                NoviRed("TekSaldN" + i.ToString) = 0
                                NoviRed("TekSaldP" + i.ToString) = 0
                            Next
                            NoviRed("RobUsl") = ZDekl.preslRobUsl
                            NoviRed("Normativ") = 0
                            NoviRed("GotProizv") = 0
                            ' Rb is computed before the row is added. For example, with 40 rows in
                            ' the view the new article gets Rb 41.
                            NoviRed("Rb") = RobaDV.Count + 1

                            dsListe.Tables("Roba").Rows.Add(NoviRed)
                            NoviRed.EndEdit()
                            ' The save goes to the web service when PREKO_WEB_SERVISA is set,
                            ' otherwise through the local data access call. AcceptChanges
                            ' afterwards stops the same row from being sent again, and
                            ' RefreshTable then reloads the article list.
                            If dsListe.HasChanges Then
                                Cursor.Current = Cursors.WaitCursor
                                'ovo je samo u slucaju kad je nov artikal dodan
                                Dim Servis As New Proizvodnja.RensaVia.FenmeFen
                                If PREKO_WEB_SERVISA = True Then
                                    Dim myCredentials As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                                    Servis.PreAuthenticate = True
                                    Servis.Credentials = myCredentials
                                    Servis.Url() = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                    Servis.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                Else
                                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                                End If
                                dsListe.AcceptChanges()
                            End If
                            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                        End If
                    End If
                Catch ex As System.Exception
                    ' Any failure during lookup or creation is reported and treated as a cancel.
                    ' The outer handler below shows the message without changing PONISTI.
                    ZDekl.PONISTI = True
                    MessageBox.Show(ex.Message)
                End Try
            Else
                ZDekl.PONISTI = False
                Exit Sub
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Scans the lines in view order and stops at the first one with a blank code (returns 2) or a
    ''' blank name (returns 1). The code is checked first, so a line blank in both returns 2. A
    ''' matched line whose Counter is DBNull returns 3 instead. The method also copies the date text
    ''' into TDatum. After an exception it returns Nothing.
    ''' </summary>
    Function Kontrola()
        Try

            Dim ret, znak
            KONTR = 0
            ret = 0
            znak = 1
            ' -1 means no line was flagged, so neither message block below runs.
            Dim TekCounter As Object = -1


            Dim DRV As DataRowView
            Dim TR As DataRow

            ''''''''''''''''pocetak


            For Each DRV In DokStavkeDV
                TR = DRV.Row
                Dim OSifra = DRV("Sifra")
                If IsDBNull(OSifra) Then OSifra = ""
                If Trim(OSifra) = "" Then
                    TekCounter = DRV("Counter")
                    ret = 2 'prazna sifra
                    GoTo afterlt
                End If

                Dim ONaziv = DRV("Naziv")
                If IsDBNull(ONaziv) Then ONaziv = ""
                If Trim(ONaziv) = "" Then
                    TekCounter = DRV("Counter")
                    ret = 1 'prazan naziv

                    GoTo afterlt
                End If

                znak += 1
            Next

afterlt:

            ''''''''''''''''kraj
            If IsDBNull(TekCounter) Then
                MsgBox("Dodali ste prazan red." & vbCr & "Upišite podatke ili obrišite  red.")
                TekCounter = -2

                DokStavkeCM.Position = dsTrebovanje.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0
                ret = 3
                C1TrueDBGrid1.Focus()
            End If

            ' Here the flagged line has a real counter, so the message is shown and
            ' _findRowJedanPoJedan0 is given that counter to move the grid to the line.
            If TekCounter > -1 Then
                If ret = 1 Then
                    MsgBox("Niste upisali naziv artikla." & vbCr & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                If ret = 2 Then
                    MsgBox("Niste upisali šifru artikla." & vbCr & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If
                _findRowJedanPoJedan0(TekCounter, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If


            TDatum = txtDatum.Text

            Return ret


        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            Exit Function

        End Try
    End Function
    ''' <summary>
    ''' Fills in the document's header and lines in memory only; nothing is written to storage here.
    ''' The header is the type-23 TrgKnj row whose Idb equals IDB. It gets the date, the description
    ''' and the UkPVBPDV, UkPDV and UkPVSaPDV totals, with the inflow fields set to zero.
    ''' </summary>
    Private Sub Spremi()
        Try
            'UPIS-IMA LI NEŠTO ZA SPREMITI?
            'TRGOVANJE
            TrgKnjDV.Sort = "Red_br"
            ' Str puts a leading space before positive numbers, which gives "Tip= 23"; the filter
            ' still parses this as Tip = 23.
            TrgKnjDV.RowFilter = "Tip=" & Str(23)
            ' The position returned for the matching Idb becomes the current row edited below.
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            TrgKnjCM.Position = TekPozTrgKnj
            Dim TekDV As DataRowView
            TekDV = TrgKnjCM.Current
            ' DateValue throws on unparseable text. The catch then reports it, leaving header
            ' fields already assigned changed and the lines untouched.
            TekDV("Datum") = DateValue(txtDatum.Text).ToShortDateString
            TekDV("Opis") = "Izd. br." & Str(Dekl.RedBrDok)
            TekDV("UlIznNV") = 0
            TekDV("UlIznPV") = 0
            TekDV("RbTK") = Dekl.RbTK
            TekDV("SlobVez") = 0
            TekDV("PVBPDV") = UkPVBPDV
            TekDV("PDV") = UkPDV
            TekDV("PV") = UkPVSaPDV
            TekDV("UlPVBPDV") = 0 ' Realizacija - iskorišteno
            TekDV("UlPDV") = 0
            TekDV("Marza") = 0
            TekDV("Povezano") = TPOVEZANO
            TekDV.EndEdit()
            Dim DRV As DataRowView
            Dim TR As DataRow

            'UPIS-STAVKE-DOKUMENTA-SPREMI NOVI RED U DOKUMENT
            For Each DRV In DokStavkeDV
                TR = DRV.Row
                TR("Datum") = DateValue(txtDatum.Text).ToShortDateString
                TR("Sadrzaj") = "Izd. br." & Dekl.RedBrDok.ToString
                TR("RbTK") = Dekl.RbTK
                ' The credit-side amounts of each line are copied from its NV and PV values.
                TR("PotrazujeN") = TR("NV")
                TR("PotrazujeP") = TR("PV")
                TR.EndEdit()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' For each recorded deletion (entries 1 through Dekl.UkBrojObrisanih, with the code in column
    ''' 2) it first calls ObračunajKarticu. It then writes ZDekl.PreslStanje, PreslPSaldo and
    ''' PreslNSaldo, as they stand after that call, into the article's columns named by the ZDekl G
    ''' fields.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        Dim i As Object
        Dim TStr, Pozicija
        For i = 1 To Dekl.UkBrojObrisanih
            TStr = DokStavkeDV.RowFilter
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsTrebovanje.Tables("DokStavkeZpc"), Me) 'uprosječivanje
            ' Codes that are no longer in the article list are skipped.
            Pozicija = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If Pozicija > -1 Then
                RobaCM.Position = Pozicija
                Dim TekDV As DataRowView
                TekDV = RobaCM.Current
                Dim TekDR As DataRow
                TekDR = TekDV.Row

                'TEKUĆA KOLIČINA
                TekDR.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                'TEKUĆI SALDO POČETNI
                TekDR.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                'TEKUĆI SALDO TEKUĆI
                TekDR.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo

                TekDR.EndEdit()

            End If

        Next
    End Sub
    ''' <summary>
    ''' Shows the grid's current row number in a message box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim trowbound As Object

        trowbound = C1TrueDBGrid1.Row
        MsgBox(trowbound)
    End Sub
    ''' <summary>
    ''' Deletes every line after a confirmation. Each line with a non-blank code is recorded first,
    ''' with its Idb and code, for SrediObrisaneStavke to process. Lines with a blank code are
    ''' deleted without a record.
    ''' </summary>
    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
        Dim i As Integer
        ' Ending the grid edit first keeps a pending cell edit from conflicting with the deletes.
        C1TrueDBGrid1.EditActive = False
        If Not DokStavkeDV.Count > 0 Then Exit Sub 'u slucaju da se prazna tabela pokuša još jednom obrisati sve retke
        If MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = DialogResult.No Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        On Error Resume Next

        ' The upper bound is evaluated once. Each pass deletes whatever row is current, and the
        ' currency manager then moves to a remaining row, so the loop removes the original count.
        ' On Error Resume Next skips any single failed delete.
        For i = 0 To DokStavkeDV.Count - 1
            Dim TekDV As DataRowView
            TekDV = DokStavkeCM.Current
            If Not IsDBNull(TekDV("Sifra")) AndAlso Trim(TekDV("Sifra")) <> "" Then
                UkBrojObrisanih = UkBrojObrisanih + 1
                ObrisaneStavke(UkBrojObrisanih, 1) = TekDV("Idb")
                ObrisaneStavke(UkBrojObrisanih, 2) = TekDV("Sifra")
            End If
            TekDV.Delete()

        Next
        C1TrueDBGrid1.Focus()


    End Sub
    ''' <summary>
    ''' The three menu items reuse the button handlers, so menu and buttons behave identically.
    ''' </summary>
    Private Sub DodajRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DodajRedToolStripMenuItem.Click
        btnDodaj_Click(sender, e)
    End Sub

    Private Sub BrišiRedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišiRedToolStripMenuItem.Click
        btnBrisi_Click(sender, e)
    End Sub

    Private Sub BrišisveretkeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrišisveretkeToolStripMenuItem.Click
        btnBrisiretke_Click(sender, e)
    End Sub
End Class
