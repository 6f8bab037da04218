' Manages line-item entry for an opening-stock document in a grid. On each cell move, the
' RowColChange handler locks or unlocks the Sifra column, sets the cell marquee, and appends a
' blank row via DodajPrazanRed once the cursor passes the last row with a code entered.
' KontrolaSifre looks up a typed code in RobaDV and copies the article's fields into the shared
' presl* fields. If the code is unknown, it offers to create the article through frmArtikl and
' saves the article list. Kontrola checks every row before saving and returns a status code;
' KontrolaSifre reports rejection to its callers through the PONISTI flag.
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form

    '********************************************************************************

    '****************** Pozicioniranje na početak stupca nakon RowColChange *************
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        ' LastCol is the grid's current column index at the moment of the event, captured before
        ' it may be reset to 1; Col is that column's data field name.
        Dim LastCol, Col, Count, Position As Object
        LastCol = C1TrueDBGrid1.Col
        Col = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(LastCol).DataColumn.DataField 'kome smo zadnjemu upisali vrijednost
        ' Count is taken before any row is appended, so the later Count = 0 test reflects the row
        ' count at the start of the event.
        Count = DokStavkeDV.Count
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then 'Od redovima: biranje šifre ili naziva iz liste artikala
            C1TrueDBGrid1.Col = 1
        End If
        Position = C1TrueDBGrid1.Row
        ' A row index equal to the view count means the cursor is past the last existing row; with
        ' 3 rows (indexes 0 to 2), Row = 3 takes this branch.
        If Position = Count Then
            ' Without a code in Sifra there is nothing to keep, so no further blank row is
            ' appended.
            If Trim(C1TrueDBGrid1.Columns.Item("Sifra").Text) = "" Then
                Exit Sub
            End If

            If DEMO Then
                ' Once the view holds more than 10 rows, appending stops and PONISTI is raised.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            'KONTROLA SADRŽAJA REDA
            DodajPrazanRed()
            ' The currency manager is moved to the end after the append, and Position is reread
            ' from it so the rest of the handler uses the manager's value.
            DokStavkeCM.Position = DokStavkeDV.Count
            Position = DokStavkeCM.Position
        End If

        ' The marquee follows the lock state of the current column: a locked column gets a
        ' highlighted cell, an editable one a solid border.
        If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Col).locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        End If
        ' With no rows at all, no marquee is drawn, overriding the choice above.
        If Count = 0 Then C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee

        ' On the Sifra column, the code stays editable in add-new mode or while it is empty; once
        ' a code exists it is locked, so an entered article cannot be swapped in place.
        If Col = "Sifra" Then
            Dim Sifra
            Sifra = C1TrueDBGrid1.Columns.Item("Sifra").Text
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder

            Else
                If Sifra <> "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If

        Else
            Dim Text As Object

            ' On any other column, Sifra is locked while it is blank and unlocked once it holds a
            ' value.
            Text = C1TrueDBGrid1.Columns.Item("Sifra").Text
            If Trim(Text) = "" Then 'Da zaključa Sifra-u dok se ne upiše sadržaj u Naziv

                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

            Else

                C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder

            End If

        End If

        ' A lock on the whole split overrides the per-column choices and also greys the split's
        ' background.
        If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
        End If

        PostaviTextBox1()

        ' TextBox1 is cleared only when the column index differs from the event's previous column;
        ' staying in the same column keeps its text.
        If LastCol <> e.LastCol Then TextBox1.Text = ""
        ' The Rb column is always shown highlighted; this runs last so it wins over the earlier
        ' settings.
        If Col = "Rb" Then C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
    End Sub
    '*************************************************************
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' DUGME is cleared before closing, and nothing is saved here.
        DUGME = False
        Me.Close()
    End Sub

    '*************************************************************
    Private Sub DodajPrazanRed()
        Dim row As System.Data.DataRow
        Dim rowV As System.Data.DataRowView

        Dim CheckRow, CheckRowPos, Ids, Rb As Object
        ' Sorting by Rb makes the last view item the one that sorts last by Rb; the new row gets
        ' that Rb plus one, or 1 when the view is empty.
        DokStavkeDV.Sort = "Rb"

        If DokStavkeDV.Count > 0 Then 'Dodaje prazan red
            rowV = DokStavkeDV.Item(DokStavkeDV.Count - 1)
            CheckRowPos = DokStavkeDV.Count - 1
            CheckRow = rowV.Item("Rb")
        Else
            CheckRow = 0
        End If

        ' The Ids candidate joins "0", IDB and a counter that starts at count + 1 and grows while
        ' IdsZauzet reports it taken; with IDB 5 and 2 rows, it tries "053", then "054", and so
        ' on.
        Rb = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsPocStanje.Tables("DokStavke"), CStr(0) & IDB.ToString() & Rb.ToString())
            Rb = Rb + 1
        Loop
        Ids = CStr(0) & IDB.ToString() & Rb.ToString()

        ' The new row starts with an empty Sifra, a single-space Naziv, Mjera 1, BrSkl from
        ' Dekl.SklBroj and every amount at zero. Kontrola later sees this row as missing its code.
        row = dsPocStanje.Tables("DokStavke").NewRow
        row.Item("Rb") = CheckRow + 1
        row.Item("Sifra") = ""
        row.Item("Tip") = 0 : row.Item("Idb") = IDB : row.Item("Ids") = Ids
        row.Item("BrSkl") = Dekl.SklBroj : row.Item("Naziv") = " " : row.Item("Mjera") = 1

        row.Item("Kolicina") = 0 : row.Item("Jed_cj") = 0 : row.Item("NC") = 0 : row.Item("RabatPost") = 0 : row.Item("Vrednost") = 0

        'Lokalna valuta
        row.Item("NV") = 0 : row.Item("PC") = 0 : row.Item("PocPC") = 0 : row.Item("PV") = 0 : row.Item("PVSaPDV") = 0 : row.Item("PDV") = 0

        'Druga valuta
        row.Item("Jed_cjVal") = 0 : row.Item("Vrednost") = 0 : row.Item("VrednostVal") = 0

        row.Item("ZavTrPost") = 0 : row.Item("ZavTrIzn") = 0 : row.Item("MarzaPost") = 0 : row.Item("MarzaIzn") = 0

        row.Item("DugujeN") = 0 : row.Item("DugujeP") = 0 : row.Item("PotrazujeN") = 0 : row.Item("PotrazujeP") = 0

        ' The row is added to the DokStavke table first and then closed with EndEdit.
        dsPocStanje.Tables("DokStavke").Rows.Add(row)
        row.EndEdit()
    End Sub

    '*************************************************************
    Private Sub KontrolaSifre(ByVal TValue)
        Dim Pos As Object, row As DataRow, i As Object

        Try
            ' A blank code is accepted, with PONISTI set to False at the end of this branch.
            If Trim(TValue) <> "" Then
                Pos = -1
                ' DataView.Find searches the view's sort key and returns -1 when nothing matches.
                Pos = RobaDV.Find(TValue)

                If Pos > -1 Then
                    ' The found article's values go into the presl* fields, which other code reads
                    ' after this returns; a zero Mjera is replaced with 1.
                    preslSifra = RobaDV.Item(Pos)("Sifra")
                    preslNaziv = RobaDV.Item(Pos)("Naziv")
                    preslArtikl = RobaDV.Item(Pos)("Artikl")
                    preslSpec = RobaDV.Item(Pos)("Spec")
                    preslJed_mj = RobaDV.Item(Pos)("Jed_mj")
                    preslBarKod = RobaDV.Item(Pos)("BarKod")
                    preslPC = RobaDV.Item(Pos)("PC")
                    preslMPC = RobaDV.Item(Pos)("MPC")
                    preslPCVal = RobaDV.Item(Pos)("PCval")
                    preslProizvodac = RobaDV.Item(Pos)("Proizvodac")
                    preslMjera = RobaDV.Item(Pos)("Mjera")
                    If preslMjera = 0 Then preslMjera = 1
                    preslTipPoreza = RobaDV.Item(Pos)("TipPoreza")
                    preslPCsaPDV = RobaDV.Item(Pos)("PCsaPDV")
                    preslStopaPDV = RobaDV.Item(Pos)("StopaPDV")
                    preslMinKol = RobaDV.Item(Pos)("MinKol")
                    PreslSifraGrupe = RobaDV.Item(Pos)("SifraGrupe")
                    PONISTI = False

                    ' Services (RobUsl = 0) and composite articles (GotProizv = 1) are refused
                    ' with a message and PONISTI set; the presl* fields stay filled from the
                    ' lookup.
                    If RobaDV.Item(Pos)("RobUsl") = 0 Then     '"DA" DA LI JE USLUGA
                        MsgBox("Šifra " + preslSifra + " je upotrebljena za uslugu " + preslNaziv + ".", , )
                        PONISTI = True
                        Exit Sub
                    End If
                    If RobaDV.Item(Pos)("GotProizv") = 1 Then     '"DA" DA LI JE GOTOVI_PROIZVOD
                        MsgBox("Šifra " + preslSifra + " je upotrebljena za složeni artikal " + preslNaziv + ".", , )
                        PONISTI = True
                        Exit Sub
                    End If
                Else
                    Dim Odgovor
                    ' For an unknown code the user chooses whether to add it; answering No rejects
                    ' the code.
                    Odgovor = MessageBox.Show("Šifre " + TValue + " nema u listi artikala. Želite li ga pridodati?", "Nordaza", MessageBoxButtons.YesNo)
                    If Odgovor = System.Windows.Forms.DialogResult.No Then
                        PONISTI = True : Exit Sub
                    End If
                    ' The flags and preslSifra are set before the dialog opens, and DozvoliRobUsl
                    ' is cleared. PONISTI after the dialog decides whether the new article is
                    ' stored.
                    NOVI = True : DODAJ = True 'NOVI PROMETNI DOKUMENT
                    preslSifra = TValue
                    DozvoliRobUsl = False 'Da se onemogući dodavanje usluge
                    Dim frm As New frmArtikl()
                    frm.ShowDialog()
                    frm.Dispose()
                    If PONISTI = False Then 'Ako nije kliknuto odustani
                        row = dsListe.Tables("Roba").NewRow
                        row("Sifra") = preslSifra
                        row("Naziv") = preslNaziv
                        row("Artikl") = preslArtikl
                        row("Spec") = preslSpec
                        row("Jed_mj") = preslJed_mj
                        row("BarKod") = preslBarKod
                        row("PC") = preslPC
                        row("MPC") = preslMPC
                        row("PCVal") = preslPCVal
                        row("Proizvodac") = preslProizvodac
                        row("Mjera") = preslMjera
                        row("PCsaPDV") = preslPCsaPDV
                        row("StopaPDV") = preslStopaPDV
                        row("MinKol") = preslMinKol
                        row("Tbr") = PreslTbr
                        ' The checks run in order, so a later match overwrites an earlier one; a
                        ' rate equal to neither StopaPDV, StopaPDVP nor 0 leaves TipPoreza unset.
                        If preslStopaPDV = StopaPDV Then row("TipPoreza") = "0"
                        If preslStopaPDV = StopaPDVP Then row("TipPoreza") = "1"
                        If preslStopaPDV = 0 Then row("TipPoreza") = "3"

                        row("Rabat1") = 0 : row("Rabat2") = 0 : row("Rabat3") = 0 : row("Rabat4") = 0 : row("Rabat5") = 0
                        ' Columns TekKol1 to TekKol50 are zeroed, along with the matching TekSaldN
                        ' and TekSaldP columns.
                        For i = 1 To 50 'Upisana kol.
                            row("TekKol" & i.ToString) = 0 : row("TekSaldN" & i.ToString) = 0 : row("TekSaldP" & i.ToString) = 0
                        Next
                        ' The new article is marked RobUsl = 1 and GotProizv = 0, so the same code
                        ' passes the checks above next time.
                        row("RobUsl") = 1 '"DA" DA LI JE USLUGA
                        row("Normativ") = 0 '"DA" DA LI JE NORMATIV
                        row("GotProizv") = 0 '"DA" DA LI JE GOTOVI_PROIZVOD
                        row("Rb") = RobaDV.Count + 1
                        dsListe.Tables("Roba").Rows.Add(row)
                        row.EndEdit()

                        If dsListe.HasChanges Then  'Provjerava prije update jel išta u dataSetu promijenjeno
                            Cursor.Current = Cursors.WaitCursor

                            Dim RensaVia As New RensaVia.FenmeFen()
                            ' The save goes through the web service, with credentials and a URL
                            ' built from IP_webservisa, or through DAcc locally; both use the same
                            ' SQL, file name and table.
                            If PREKO_WEB_SERVISA = True Then
                                Dim NetCrdnt As New System.Net.NetworkCredential(CrdntKorisnIme, _
                                                              CrdntLozinka)
                                RensaVia.PreAuthenticate = True
                                RensaVia.Credentials = NetCrdnt
                                RensaVia.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                                RensaVia.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                            Else
                                DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                            End If

                            ' AcceptChanges after the update clears HasChanges; RefreshTable then
                            ' reloads Roba, even when nothing was saved.
                            dsListe.AcceptChanges()
                        End If
                        RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

                    End If
                End If
            Else
                PONISTI = False
            End If


        Catch ex As Exception
            ' Any error is shown, and PONISTI refuses the code.
            PONISTI = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '*************************************************************
    Public Function Kontrola()
        'provjeriti stavke da nema praznih redova.
        Dim STIP, Counter, CounterS As Object

        Try
            ' Return codes: 0 means every row passed, 1 means a missing Naziv, 2 a missing Sifra,
            ' and 3 a failing row without a Counter value.
            KONTR = 0
            STIP = 0
            CounterS = 1
            Dim DRV As DataRowView
            Dim Row As DataRow

            Counter = -1
            ' The loop stops at the first row with a blank Sifra, which is checked before Naziv.
            ' Rows that pass get RnNivSort numbered 1, 2, 3 in view order; rows after a failing
            ' one are not renumbered.
            For Each DRV In DokStavkeDV
                Row = DRV.Row
                Dim TxtV As Object
                TxtV = DRV("Sifra") 'Šifra
                If IsDBNull(TxtV) Then TxtV = ""
                If Trim(TxtV) = "" Then
                    Counter = DRV("Counter")
                    STIP = 2
                    Exit For
                End If


                TxtV = DRV("Naziv")
                If IsDBNull(TxtV) Then TxtV = ""
                If Trim(TxtV) = "" Then
                    Counter = DRV("Counter")
                    STIP = 1
                    Exit For
                End If

                Row("RnNivSort") = CounterS 'Za sort po tome redu
                CounterS = CounterS + 1
            Next
            ' A failing row with a DBNull Counter gets the empty-row message. Counter becomes -2,
            ' so the next block is skipped, and the cursor moves to the last row in column 1.
            If IsDBNull(Counter) Then
                MsgBox("Dodali ste prazan red." & Chr(13) & "Upišite podatke ili obrišite  red.")
                Counter = -2
                DokStavkeCM.Position = dsPocStanje.Tables("DokStavke").DefaultView.Count - 1
                C1TrueDBGrid1.Col = 1
                STIP = 3 'Prazan red (ne radi se ništa)
                C1TrueDBGrid1.Focus()
            End If
            ' For a failing row with a Counter, the matching message is shown and the grid is
            ' moved to that row by its Counter value before taking focus.
            If Counter > -1 Then
                If STIP = 1 Then
                    MsgBox("Niste upisali naziv artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 1
                End If
                If STIP = 2 Then
                    MsgBox("Niste upisali šifru artikla." & Chr(13) & "Obrišite red ili upišite opis.")
                    C1TrueDBGrid1.Col = 1
                End If
                _findRowJedanPoJedan0(Counter, "Counter", DokStavkeCM, DokStavkeDV)
                C1TrueDBGrid1.Select()
            End If
            ' TDatum is copied from txtDatum whatever the result; on an exception the message is
            ' shown and the function returns Nothing.
            TDatum = txtDatum.Text
            Kontrola = STIP
            Exit Function
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

End Class
