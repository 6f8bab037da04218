' Checks and prepares an inter-warehouse transfer document held in the form's data sets.
' KontrolaSifre looks up an entered code in RobaDV and copies the item's fields into shared Dekl
' and ZDekl values. For an unknown code it can create the item through frmArtikl, append it to the
' Roba table and send it to the database through the web service or locally. Kontrola checks each
' line for a code and a name and numbers the valid lines; Spremi then writes negated totals into
' the TrgKnj header row and stamps every line. btnBrisiretke_Click records deleted codes in
' Dekl.ObrisaneStavke, and SrediObrisaneStavke later uses them to recalculate cards and write
' stock back to the item rows.
Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Blank input sets ZDekl.PONISTI to False and does nothing else. PONISTI becomes True for a
    ''' service code, a composite item, a refused creation or any exception. After a successful
    ''' lookup it is False; after a creation it holds whatever the item form leaves.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue)
        Try
            ' Trim(TValue) = "" yields a Boolean that is compared with False, so this branch runs
            ' only for non-blank input.
            If Trim(TValue) = "" = False Then
                Try
                    Dim TRed = -1
                    ' DataView.Find matches against the view's Sort column and returns the row
                    ' index, or -1 when no row matches.
                    TRed = RobaDV.Find(TValue)
                    If TRed > -1 Then
                        Dekl.preslSifra = RobaDV.Item(TRed).Item("Sifra")
                        Dekl.preslNaziv = RobaDV.Item(TRed).Item("Naziv")
                        Dekl.preslArtikl = RobaDV.Item(TRed).Item("Artikl")
                        Dekl.preslSpec = RobaDV.Item(TRed).Item("Spec")
                        Dekl.preslJed_mj = RobaDV.Item(TRed).Item("Jed_mj")
                        Dekl.preslBarKod = RobaDV.Item(TRed).Item("BarKod")
                        Dekl.preslPC = RobaDV.Item(TRed).Item("PC")
                        Dekl.preslMPC = RobaDV.Item(TRed).Item("MPC")
                        Dekl.preslPCVal = RobaDV.Item(TRed).Item("PCval")
                        Dekl.preslProizvodac = RobaDV.Item(TRed).Item("Proizvodac")
                        Dekl.preslMjera = RobaDV.Item(TRed).Item("Mjera")
                        ' A stored Mjera of 0 is normalised to 1, so the shared value is never
                        ' zero.
                        If Dekl.preslMjera = 0 Then Dekl.preslMjera = 1
                        Dekl.preslTipPoreza = RobaDV.Item(TRed).Item("TipPoreza")
                        Dekl.preslPCsaPDV = RobaDV.Item(TRed).Item("PCsaPDV")
                        Dekl.preslStopaPDV = RobaDV.Item(TRed).Item("StopaPDV")
                        Dekl.preslMinKol = RobaDV.Item(TRed).Item("MinKol")
                        Dekl.PreslSifraGrupe = RobaDV.Item(TRed).Item("SifraGrupe")
                        ' Stock and net balance come from columns chosen at run time through
                        ' ZDekl.GTekKol and GTekSaldN. A DBNull stock becomes 0, but the balance
                        ' is copied as it is.
                        ZDekl.PreslStanje = RobaDV.Item(TRed).Item(ZDekl.GTekKol)
                        If IsDBNull(ZDekl.PreslStanje) Then ZDekl.PreslStanje = 0
                        Dekl.PreslSaldoN = RobaDV.Item(TRed).Item(ZDekl.GTekSaldN)
                        ZDekl.PONISTI = False

                        ' RobUsl = 0 marks a service here (new items below get 1). The code is
                        ' rejected, yet the Dekl fields already hold that item's values when the
                        ' method exits.
                        If RobaDV.Item(TRed).Item("RobUsl") = 0 Then
                            MsgBox("Šifra " & Dekl.preslSifra & " je upotrebljena za uslugu " & Dekl.preslNaziv & ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If

                        ' Normativ = 1 rejects composite items in the same way, after the fields
                        ' have been copied.
                        If RobaDV.Item(TRed).Item("Normativ") = 1 Then
                            MsgBox("Šifra " & Dekl.preslSifra & " je upotrebljena za složeni artikal " & Dekl.preslNaziv & ".")
                            ZDekl.PONISTI = True
                            Exit Sub
                        End If

                    Else
                        ' Answering No leaves the Dekl values untouched and cancels the entry.
                        If MessageBox.Show("Šifre " & TValue & " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                            ZDekl.PONISTI = True
                        Else
                            ' These shared flags and the entered code are set before the modal
                            ' frmArtikl opens. The new row below is built only from Dekl values,
                            ' so they must describe the item once the dialog closes.
                            Dekl.NOVI = True
                            Dekl.DODAJ = True
                            Dekl.preslSifra = TValue
                            ZDekl.DozvoliRobUsl = False
                            Dim FrmArt As New frmArtikl
                            FrmArt.ShowDialog()
                            FrmArt.Dispose()
                            If ZDekl.PONISTI = False Then
                                Dim New_Row As DataRow = dsListe.Tables("Roba").NewRow()
                                New_Row("Sifra") = Dekl.preslSifra
                                New_Row("Naziv") = Dekl.preslNaziv
                                New_Row("Artikl") = Dekl.preslArtikl
                                New_Row("Spec") = Dekl.preslSpec
                                New_Row("Jed_mj") = Dekl.preslJed_mj
                                New_Row("BarKod") = Dekl.preslBarKod
                                New_Row("PC") = Dekl.preslPC
                                New_Row("MPC") = Dekl.preslMPC
                                New_Row("PCVal") = Dekl.preslPCVal
                                New_Row("Proizvodac") = Dekl.preslProizvodac
                                New_Row("Mjera") = Dekl.preslMjera
                                New_Row("PCsaPDV") = Dekl.preslPCsaPDV
                                New_Row("StopaPDV") = Dekl.preslStopaPDV
                                New_Row("MinKol") = Dekl.preslMinKol
                                New_Row("Tbr") = Dekl.PreslTbr
                                ' The checks run in order, so a rate matching both StopaPDV and 0
                                ' ends as "3". A rate matching none of the three leaves TipPoreza
                                ' unset.
                                If Dekl.preslStopaPDV = ZDekl.StopaPDV Then New_Row("TipPoreza") = "0"
                                If Dekl.preslStopaPDV = ZDekl.StopaPDVP Then New_Row("TipPoreza") = "1"
                                If Dekl.preslStopaPDV = 0 Then New_Row("TipPoreza") = "3"
                                New_Row("Rabat1") = 0
                                New_Row("Rabat2") = 0
                                New_Row("Rabat3") = 0
                                New_Row("Rabat4") = 0
                                New_Row("Rabat5") = 0
                                ' Zeroes TekKol1 through TekSaldP50, so the Roba table must
                                ' contain all 150 of these columns for the row to be added.
                                For n As Object = 1 To 50
                                    New_Row("TekKol" & n.ToString) = 0
                                    New_Row("TekSaldN" & n.ToString) = 0
                                    New_Row("TekSaldP" & n.ToString) = 0
                                Next n
                                New_Row("RobUsl") = 1
                                New_Row("Normativ") = 0
                                New_Row("GotProizv") = 0
                                ' Rb is one past the view's count at this moment, e.g. 120 visible
                                ' items give 121.
                                New_Row("Rb") = RobaDV.Count + 1
                                dsListe.Tables("Roba").Rows.Add(New_Row)
                                New_Row.EndEdit()
                                ' The changed Roba table goes either to the web service at
                                ' ZDekl.IP_webservisa with the stored credentials or to
                                ' DAcc.UpdateDstLok. AcceptChanges runs only after that call
                                ' returns, so a thrown error leaves the row pending and is caught
                                ' below.
                                If dsListe.HasChanges = True Then
                                    Cursor.Current = Cursors.WaitCursor
                                    Dim WebServisAdac As New RensaVia.FenmeFen
                                    If ZDekl.PREKO_WEB_SERVISA = True Then
                                        Dim TWebCrdt As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                                        WebServisAdac.PreAuthenticate = True
                                        WebServisAdac.Credentials = TWebCrdt
                                        WebServisAdac.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                                        WebServisAdac.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    Else
                                        DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                                    End If
                                    dsListe.AcceptChanges()
                                End If
                                ' Reloads Roba from the database, so RobaDV reflects the stored
                                ' rows.
                                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure during lookup or creation cancels the entry as well as showing
                    ' the message.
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
    ''' Returns 0 when every line has a code and a name, 2 at the first line with a blank code and 1
    ''' at the first with a blank name. If an exception is shown, the return value is never
    ''' assigned.
    ''' </summary>
    Public Function Kontrola()
        Try
            KONTR = 0

            Dim J = 0
            Dim RnNivSort = 1
            Dim FRed = -1

            ' Lines before the first bad one are numbered in view order. For example, with lines
            ' A, B and then a blank code, A gets 1, B gets 2, J becomes 2 and FRed holds the third
            ' line's Counter.
            For Each DVRow As DataRowView In DokStavkeDV
                Dim DRow As DataRow = DVRow.Row
                Dim TSifra = DVRow.Item("Sifra")

                If IsDBNull(TSifra) Then TSifra = ""

                ' The code is checked before the name, so a line missing both reports 2.
                If Trim(TSifra) = "" Then
                    FRed = DVRow.Item("Counter")
                    J = 2
                    Exit For
                End If

                Dim TNaziv = DVRow.Item("Naziv")

                If IsDBNull(TNaziv) Then TNaziv = ""

                If Trim(TNaziv) = "" Then
                    FRed = DVRow.Item("Counter")
                    J = 1
                    Exit For
                End If

                DRow.Item("Rb") = RnNivSort
                DRow.Item("RnNivSort") = RnNivSort
                RnNivSort = RnNivSort + 1

            Next

            If IsDBNull(FRed) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                FRed = -2
                DokStavkeCM.Position = dsMedjuskladisnice.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 0
                J = 3
                C1TrueDBGrid1.Focus()
            End If

            ' The message matches J. _findRowJedanPoJedan0 then moves DokStavkeCM to the line with
            ' that Counter before the grid takes focus.
            If FRed > -1 Then

                If J = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If

                If J = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 0
                End If

                _findRowJedanPoJedan0(FRed, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If

            ' TDatum is captured from the date box whatever the check result.
            TDatum = txtDatum.Text

            Kontrola = J

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Try
        End Try

    End Function

    ''' <summary>
    ''' Filters TrgKnjDV to Tip 2, sorted by Red_br, and positions on the row whose Idb equals
    ''' ZDekl.IDB. Totals are stored negated in the Ul fields, e.g. UkNV of 150 gives UlIznNV of
    ''' -150, while the plain value fields are zeroed.
    ''' </summary>
    Private Sub Spremi()
        Try

            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(2)
            TekPozTrgKnj = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            TrgKnjCM.Position = TekPozTrgKnj


            Dim TRowV As DataRowView
            TRowV = TrgKnjCM.Current
            TRowV("Marza") = 0
            ' DateValue throws on an unparseable date. The Catch then shows the message, but
            ' fields already written stay changed.
            TRowV("Datum") = DateValue(txtDatum.Text).ToShortDateString
            TRowV("ImeSkl2") = ImeSkl2
            TRowV("TipSkl2") = TipSkl2
            TRowV("BrSkl2") = Red_brSkl2

            TRowV("Opis") = "Medj.br." & Str(Dekl.RedBrDok)
            TRowV("UlIznNV") = -UkNV
            TRowV("UlIznPV") = -UkPVSaPDV
            TRowV("NV") = 0
            TRowV("RbTK") = Dekl.RbTK
            TRowV("SlobVez") = 0
            TRowV("PVBPDV") = 0
            TRowV("PDV") = 0
            TRowV("PV") = 0
            TRowV("UlPVBPDV") = -UkPVBPDV
            TRowV("UlPDV") = -UkPDV
            TRowV("IDBPRIM") = Dekl.IDBPRIM

            TRowV.EndEdit()

            ' Every line gets the same date, text and RbTK. DugujeP is the negated PV, e.g. PV 40
            ' gives -40.
            For Each DVRow As DataRowView In DokStavkeDV
                Dim DRow As DataRow = DVRow.Row
                DRow("Datum") = DateValue(txtDatum.Text).ToShortDateString
                DRow("Sadrzaj") = "Medj.br." & Dekl.RedBrDok.ToString
                DRow("RbTK") = Dekl.RbTK
                DRow("PotrazujeN") = 0
                DRow("PotrazujeP") = 0

                DRow("DugujeP") = -DRow("PV")
                DRow("PotrazujeN") = 0
                DRow("PotrazujeP") = 0
                DRow.EndEdit()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Walks recorded deletions from 1 to UkBrojObrisanih and recalculates each code's card with
    ''' ObračunajKarticu. If the code still exists in RobaDV, ZDekl.PreslStanje, PreslPSaldo and
    ''' PreslNSaldo are written into the warehouse columns named by GTekKol, GTekSaldP and
    ''' GTekSaldN.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        For i As Object = 1 To Dekl.UkBrojObrisanih
            Dim OldSort = DokStavkeDV.RowFilter
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsMedjuskladisnice.Tables("DokStavkeZpc"), Me)
            Dim Pozic = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If Pozic > -1 Then
                ' Moving RobaCM changes the current item for anything bound to that currency
                ' manager.
                RobaCM.Position = Pozic
                Dim TRowV As DataRowView = RobaCM.Current
                Dim TRow As DataRow = TRowV.Row
                TRow.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                TRow.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                TRow.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                TRow.EndEdit()
            End If
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RowPos = C1TrueDBGrid1.Row
        MsgBox(RowPos)
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when lines exist. The loop runs a count fixed at the start,
    ''' deleting the current line each pass; lines with a non-blank code are recorded (Idb in column
    ''' 1, code in column 2) for SrediObrisaneStavke.
    ''' </summary>
    Private Sub btnBrisiretke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click

        ' Ends grid editing so a pending cell edit is not applied to the lines being deleted.
        C1TrueDBGrid1.EditActive = False

        If DokStavkeDV.Count > 0 Then
            If MessageBox.Show("Želite li obrisati sve retke?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        ' From here, any runtime error skips to the next statement, so the loop continues past a
        ' failing line.
        On Error Resume Next
        For J As Integer = 0 To DokStavkeDV.Count - 1
            Dim TRowV As DataRowView = DokStavkeCM.Current
            Dim TRow As DataRow = TRowV.Row
            If Not IsDBNull(TRowV("Sifra")) AndAlso Trim(TRowV("Sifra")) = "" = False Then
                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = TRowV("Idb")
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = TRowV("Sifra")
            End If
            TRowV.Delete()
        Next J
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' The context-menu items reuse the button handlers, passing their own sender and event
    ''' arguments.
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
