' Handles item entry on the requisition form's line grid (DokStavke). It checks item codes before
' a cell is committed, stops new lines while an earlier line has no code, and opens the item list
' from the grid's cell button. Items chosen there are copied into the current line, or spread over
' several lines when more than one item is marked. New lines get an Ids key made of "23", the IDB
' value and a free running number. IzrUk recomputes the sales totals over the lines visible in
' DokStavkeDV.
Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja.Dekl
Imports Proizvodnja.ZDekl
Imports Proizvodnja.Funkcije
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the first item marked with Oznaka = 1 in RobaDV whose Sifra already exists among the
    ''' document lines. It returns "code-name" for that item, or an empty string when no marked item
    ''' is a duplicate.
    ''' </summary>
    Public Function KontrolaDuplogArtikla() As Object
        Dim OznDuplog As Object = False
        Dim br, sifra, naziv As Object
        Dim dr As DataRow
        Dim drv As DataRowView

        Dim Tip As Object
        For Each drv In RobaDV
            dr = drv.Row
            Tip = 0
            ' A null Oznaka counts as 0, so that row is treated as unmarked.
            If Not IsDBNull(dr.Item("Oznaka")) Then Tip = dr.Item("Oznaka")
            If Tip = 1 Then

                sifra = dr.Item("Sifra")
                naziv = dr.Item("Naziv")
                br = _findRowJedanPoJedan0(sifra, "Sifra", DokStavkeCM, DokStavkeDV)
                ' The search returns -1 when the code is absent; any other value means the code is
                ' already on a line, and the loop stops at that first match.
                If br > -1 Then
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


    ''' <summary>
    ''' Swallows the Up and Down keys so the arrow keys cannot change the date value.
    ''' </summary>
    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the three form totals from scratch by summing PVSaPDV, PV and PDV over the rows
    ''' DokStavkeDV currently shows, so any row filter also limits the totals.
    ''' </summary>
    Public Sub IzrUk()

        Dim dv As DataView
        Dim dr As DataRow
        Dim drv As DataRowView
        Try

            dv = DokStavkeDV
            UkPVSaPDV = 0
            UkPVBPDV = 0
            UkPDV = 0
            ' With no visible lines, the totals stay at zero.
            If DokStavkeDV.Count = 0 Then Exit Sub

            For Each drv In dv
                dr = drv.Row
                UkPVSaPDV = UkPVSaPDV + dr.Item("PVSaPDV")
                UkPVBPDV = UkPVBPDV + dr.Item("PV")
                UkPDV = UkPDV + dr.Item("PDV")
            Next


        Catch ex As Exception
            ' A failed addition, such as a null amount, shows the error and leaves the totals
            ' holding only the rows summed before it.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Checks a typed item code before the grid commits it. The result is stored in
    ''' PRONADJENASIFRA, and the edit is cancelled when the check sets ZDekl.PONISTI.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim Nazad, STr, mes, Sifra As Object
        Dim tablica As DataTable
        Dim pos As Object
        Dim cmKopija As CurrencyManager
        Dim View1 As DataView
        ' No code check runs while Table3 is shown.
        If Table3.Visible = True Then

            Exit Sub
        End If
        Nazad = C1TrueDBGrid1.Col
        ' Uses the bound data field rather than the caption, so the test below does not depend on
        ' how the column is titled.
        STr = C1TrueDBGrid1.Splits(0).DisplayColumns().Item(Nazad).DataColumn.DataField 'naziv kol.

        If STr = "Sifra" Then

            ' Saves the row position so it can be put back after the work on the table copy.
            pos = DokStavkeCM.Position
            Sifra = C1TrueDBGrid1.Columns("Sifra").Text
            tablica = dsTrebovanje.Tables("DokStavke").Copy
            If Trim(Sifra) <> "" Then
                View1 = New DataView
                View1 = New DataView
                View1.Table = tablica
                View1.RowFilter = DokStavkeDV.RowFilter
                cmKopija = BindingContext.Item(View1)
                DokStavkeCM.Position = pos
            End If

            ' KontrolaSifre's outcome is read afterwards from ZDekl.PONISTI, not from a return
            ' value.
            KontrolaSifre(Sifra)

            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code is always let through but marked as not found, which overrides the
            ' result of the check above.
            If Trim(Sifra) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' Refuses to start a new grid line while a line still lacks an item code. It then returns the
    ''' user to the Sifra cell of that line.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim Nazad, STr, mes, pos, Sif As Object
        Dim Strk As Object
        ' Non-empty starting value: with no lines, or a null code on the current line, the
        ' blank-code test below passes and the insert goes ahead.
        mes = "xxyy"

        Nazad = C1TrueDBGrid1.Col
        STr = C1TrueDBGrid1.Splits(0).DisplayColumns().Item(Nazad).DataColumn.DataField 'naziv kol.

        Dim drvNar As DataRowView

        Dim rowGlava As DataRow
        Dim drv As DataRowView
        Dim drNar As DataRow

        pos = DokStavkeCM.Position
        Dim BrStav As Object
        Dim drProiz As DataRow, ima As Boolean = False
        If DokStavkeDV.Count > 0 Then
            drv = DokStavkeCM.Current
            Sif = drv.Item("Sifra")
            If Not IsDBNull(Sif) Then
                ' The current line has a blank code, so the insert is cancelled at once and the
                ' cursor stays on this line.
                If Trim(Sif) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    BrStav = DokStavkeCM.Position
                    mes = ""
                Else
                    ' Otherwise the last visible line is tested, because a new line is appended
                    ' after it.
                    drv = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                    BrStav = DokStavkeDV.Count - 1
                    mes = drv.Item("Sifra")
                    If IsDBNull(mes) Then mes = ""
                End If

            End If

        End If
        If Trim(mes) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            DokStavkeCM.Position = BrStav

            ' dc and ind are not declared here; they are used to find the Sifra column's display
            ' index.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
        Else
            DokStavkeCM.Position = pos
        End If

    End Sub

    ''' <summary>
    ''' Opens the item list from the Sifra cell button and copies the chosen item or items into the
    ''' lines. If the button is pressed on the add-new row, an empty line is created first.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Dim Nazad, STr, mes, posit As Object
        Dim rowNum As Object
        Dim frmRobListN As frmRobListN
        Dim drv As DataRowView
        Dim drP As DataRow, drvP As DataRowView
        Dim Ids As Object
        Dim red_br As Object
        Dim tip As Object
        Dim nar As String
        ' In HighlightCell marquee mode the button does nothing.
        If C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then Exit Sub


        posit = DokStavkeCM.Position


        ' Edits are blocked by TZabrIzmjene only when this is not the last document.
        If ZADNJIDOK = False Then
            If TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If DEMO = True Then
                ' Blocks the button once the view already holds more than 10 lines, for example
                ' 11, and sets PONISTI so callers see the action as cancelled.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            ' The empty line is created before the list opens, and posit is updated so the copied
            ' data lands on this new line.
            DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count
            posit = DokStavkeCM.Position
        End If

        Nazad = C1TrueDBGrid1.Col
        STr = C1TrueDBGrid1.Columns().Item(Nazad).datafield 'naziv kol.

        If STr = "Sifra" Then

            ' These shared flags tell the list form to work in copy mode, to show services, to
            ' hide normatives and which list to use. They must be set before ShowDialog.
            ZDekl.PRESLIKAJ = True
            ZDekl.PRIKAZUJ_USLUGE = True
            ZDekl.PRIKAZUJ_NORMATIV = False
            Dekl.LISTROBUSL = 1
            frmRobListN = New frmRobListN
            frmRobListN.ShowDialog()
            frmRobListN.Dispose()
            ' Reloads the Roba list so that RobaDV, read below for marked items, holds current
            ' data.
            Call RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            If ZDekl.PONISTI = False Then
                ' Mode 1 copies one selected item from the presl values onto the current line and
                ' clears its quantity and booking fields.
                If TIPPRESLIKAVANJA = 1 Then
                    DokStavkeCM.Position = posit
                    drv = DokStavkeCM.Current
                    drv("Sifra") = Dekl.preslSifra
                    drv("Naziv") = Dekl.preslNaziv
                    drv("Jed_mj") = preslJed_mj
                    drv("Mjera") = preslMJera
                    drv("Artikl") = Dekl.preslArtikl
                    drv("Spec") = Dekl.preslSpec
                    drv("PC") = Dekl.preslPC
                    drv("PocPC") = Dekl.preslPC
                    ' The FiktStanje stock value is copied only when the picked entry has
                    ' preslRobUsl = 1.
                    If ZDekl.preslRobUsl = 1 Then
                        drv("FiktStanje") = ZDekl.PreslStanje
                    End If
                    drv("StopaPDV") = Dekl.preslStopaPDV
                    drv("DugujeN") = 0
                    drv("DugujeP") = 0
                    drv("PotrazujeN") = 0
                    drv("PotrazujeP") = 0
                    drv("NarKol") = 0
                    drv("IzdKolN") = 0
                    drv("Norm") = 0
                    drv.EndEdit()
                End If
                ' Mode 2 turns every item marked with Oznaka = 1 into a line. The first one reuses
                ' the current line at poz1, and each later one becomes a new table row.
                If TIPPRESLIKAVANJA = 2 Then

                    Dim poz1, rNum, RowN As Object, rowGlava As DataRow
                    Dim drvNar As DataRowView, drNar As DataRow
                    Dim Owner As Object
                    poz1 = DokStavkeCM.Position
                    DokStavkeCM.Position = poz1
                    RowN = 1
                    For Each drvNar In RobaDV
                        drNar = drvNar.Row
                        Owner = 0
                        If Not IsDBNull(drNar.Item("Oznaka")) Then
                            Owner = drNar.Item("Oznaka")
                        End If
                        If Owner = 1 Then
                            rNum = DokStavkeDV.Count + 1
                            ' The first item starts numbering at poz1 + 1; later ones start at the
                            ' line count + 1.
                            If RowN = 1 Then rNum = poz1 + 1
                            ' The key is text joined together: with IDB = 5 and rNum = 4 it is
                            ' "2354", and if that key is taken the loop tries "2355".
                            red_br = 23.ToString + IDB.ToString + rNum.ToString
                            If RowN > 1 Then
                                rowGlava = dsTrebovanje.Tables("DokStavke").NewRow
                            Else
                                DokStavkeCM.Position = poz1
                                drv = DokStavkeCM.Current
                                rowGlava = drv.Row
                            End If
                            Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), red_br, rowGlava)
                                rNum = rNum + 1
                                red_br = 23.ToString + IDB.ToString + rNum.ToString
                            Loop
                            rowGlava("Sifra") = ""
                            rowGlava("Tip") = 23
                            rowGlava("Idb") = IDB
                            rowGlava("Ids") = red_br
                            rowGlava("BrSkl") = Dekl.SklBroj
                            rowGlava("Naziv") = " "
                            rowGlava("Red_br") = Dekl.RedBrDok
                            rowGlava("Mjera") = 1
                            rowGlava("Kolicina") = 0
                            rowGlava("Jed_cj") = 0
                            rowGlava("NC") = 0
                            rowGlava("RabatPost") = 0
                            rowGlava("Vrednost") = 0
                            rowGlava("NV") = 0
                            rowGlava("PC") = 0
                            rowGlava("PV") = 0
                            rowGlava("PVSaPDV") = 0
                            rowGlava("PDV") = 0
                            rowGlava("PocPC") = 0
                            rowGlava("PocStanje") = 0
                            rowGlava("Jed_cjVal") = 0
                            rowGlava("Vrednost") = 0
                            rowGlava("VrednostVal") = 0
                            rowGlava("ZavTrPost") = 0
                            rowGlava("ZavTrIzn") = 0
                            rowGlava("MarzaPost") = 0
                            rowGlava("MarzaIzn") = 0
                            rowGlava("Sifra") = drNar("Sifra")

                            rowGlava("Naziv") = drNar("Naziv")
                            rowGlava("Jed_mj") = drNar("Jed_mj")
                            rowGlava("Mjera") = drNar("Mjera")
                            rowGlava("Artikl") = drNar("Artikl")

                            rowGlava("Spec") = drNar("Spec")
                            rowGlava("PC") = drNar("PC")
                            rowGlava("PocPC") = drNar("PC")
                            ' GTekKol holds the name of the stock column to read, so the opening
                            ' stock comes from whichever column it names.
                            rowGlava("PocStanje") = drNar.Item(GTekKol)
                            rowGlava("StopaPDV") = drNar("StopaPDV")
                            If drNar("RobUsl") = 1 Then
                                rowGlava("FiktStanje") = drNar.Item(GTekKol)
                            End If
                            rowGlava("DugujeN") = 0
                            rowGlava("DugujeP") = 0
                            rowGlava("PotrazujeN") = 0
                            rowGlava("PotrazujeP") = 0
                            rowGlava("NarKol") = 0
                            rowGlava("IzdKolN") = 0
                            rowGlava("Norm") = 0
                            ' Only rows created here are added to the table; the reused current
                            ' line already belongs to it.
                            If RowN > 1 Then
                                dsTrebovanje.Tables("DokStavke").Rows.Add(rowGlava)
                            End If
                            rowGlava.EndEdit()
                            RowN = RowN + 1
                        End If
                    Next
                End If

                ' After a pick, the cursor moves to Kolicina and the Sifra column is locked
                ' against further typing.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Fills a newly added grid line with its keys and zeroed amounts.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        Dim drv As DataRowView
        Dim rowNum As Object
        Dim mes As Object

        ' Clears the sort so the new row is not moved away from the current position while it is
        ' being filled.
        DokStavkeDV.Sort = ""
        rowNum = DokStavkeDV.Count + 1
        ' Starts at the line count + 1 and moves up until IdsZauzet reports the key as free. With
        ' IDB = 5 and two lines, it tries "2353", then "2354".
        Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), 23.ToString + IDB.ToString + rowNum.ToString)
            rowNum = rowNum + 1
        Loop
        mes = 23.ToString + IDB.ToString + rowNum.ToString
        drv = DokStavkeCM.Current
        drv("Sifra") = ""
        drv("Tip") = 23
        drv("Idb") = IDB
        drv("Ids") = mes
        drv("BrSkl") = Dekl.SklBroj
        drv("Naziv") = " "
        drv("Red_br") = Dekl.RedBrDok
        drv("Mjera") = 1
        drv("Kolicina") = 0
        drv("Jed_cj") = 0
        drv("NC") = 0
        drv("RabatPost") = 0
        drv("Vrednost") = 0
        drv("NV") = 0
        drv("PC") = 0
        drv("PocPC") = 0
        drv("PV") = 0
        drv("PVSaPDV") = 0
        drv("PDV") = 0
        drv("NarKol") = 0
        drv("IzdKolN") = 0
        drv("Norm") = 0


        ' Commits the defaults so the line is stored in the table before the user edits it.
        drv.EndEdit()
    End Sub

End Class
