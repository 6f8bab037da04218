' Manages the item rows of the work-order form in a C1TrueDBGrid bound through RadniNaloziCM and
' RadniNaloziDV. It adds blank rows, looks up item codes and recomputes values as cells change.
' New rows come from btnDodaj_Click, the grid's own add-new row or the code button, and usually
' take an Rb one above the previous row's Rb through the shared ZadRedBr field. Checking a code is
' split across grid events: BeforeColEdit records the old quantity and moves Table3 under the
' cell, BeforeColUpdate checks the code and sets PRONADJENASIFRA, and AfterColUpdate copies the
' name and unit or recalculates values and calls IzrUk. Setting MarqueeStyle to SolidCellBorder
' lets ButtonClick open the item list, and locking Sifra after a list pick makes KeyPress discard
' typing in that column.
Partial Public Class frmRadniNalog
    Inherits System.Windows.Forms.Form
#Region "Deklaracije"

#End Region
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try

            ' A permission status of 3 blocks adding rows here, and DodajPrazanRed makes the same
            ' check.
            If ZDekl.STATDOZV = 3 Then Exit Sub
            Dim ZadnjaSifra = "xxyy"
            ' These placeholder values stand in when the view is empty or the current name is
            ' null, so the blank-name check further down passes and ZadRedBr stays 0.
            Dim ZadnjiNaziv = "xdyxs"

            ZadRedBr = 0
            If RadniNaloziDV.Count > 0 Then
                Dim drv As DataRowView
                drv = Me.RadniNaloziCM.Current
                Dim TSifra = drv("Sifra")
                Dim TNaziv = drv("Naziv")

                If Not IsDBNull(TNaziv) Then

                    ' Only a name that is exactly one space is caught here, and the current row is
                    ' the one tested; a fully blank last row is caught by the Trim check below.
                    If TNaziv = " " Then
                        Me.C1TrueDBGrid1.Focus()
                        ZDekl.PONISTI = True
                        MsgBox("Niste upisali naziv robe/usluge u prethodnom retku.")
                        ZDekl.PONISTI = True
                        Exit Sub
                    Else
                        ' The last row in the view, not the current one, supplies ZadRedBr, so the
                        ' new row follows the highest position in the view.
                        drv = RadniNaloziDV(RadniNaloziDV.Count - 1)
                        ZadnjaSifra = drv("Sifra")
                        ZadRedBr = drv("Rb")
                        ZadnjiNaziv = drv("Naziv")
                    End If
                End If
            End If

            If Trim(ZadnjiNaziv) = "" Then
                Me.C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                MsgBox("Niste upisali naziv robe/usluge u prethodnom retku.")
                ZDekl.PONISTI = True
                Exit Sub
            End If

            If ZDekl.DEMO = True Then
                ' The check runs before the add, so the demo limit lets the count reach 11 rows.
                If RadniNaloziDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            ' DodajPrazanRed reads ZadRedBr, so it must run after ZadRedBr is set above; for
            ' example, a last Rb of 4 gives the new row Rb 5.
            DodajPrazanRed()

            Dim tRed = RadniNaloziCM.Position
            ' The position is moved onto the newly appended row, which becomes the one being
            ' edited.
            RadniNaloziCM.Position = RadniNaloziDV.Count
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            Me.C1TrueDBGrid1.Col = ind
            Me.C1TrueDBGrid1.Focus()
            ZDekl.PONISTI = False
            ' Sifra is unlocked because a previous list pick in ButtonClick may have locked it,
            ' and KeyPress would otherwise drop the typed code.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            ' SolidCellBorder is the marquee style under which ButtonClick does not exit early, so
            ' the lookup button works on the new row.
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row to the RadniNalozi table with zeroed amounts and empty text, numbering it from
    ''' the shared ZadRedBr, which the caller must set first.
    ''' </summary>
    Private Sub DodajPrazanRed()
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Dim drv As DataRowView
        Dim tRB = RadniNaloziDV.Count + 1
        Dim dr As DataRow

        dr = Me.dsRadniNalog.Tables("RadniNalozi").NewRow
        dr.Item("Idb") = ZDekl.IDB
        dr.Item("Rb") = ZadRedBr + 1
        dr.Item("Sifra") = ""
        dr.Item("Naziv") = ""
        dr.Item("Kolicina") = 0
        dr.Item("NarKol") = 0
        dr.Item("IzdKolN") = 0
        dr.Item("Jed_cj") = 0
        dr.Item("NormVrijed") = 0
        dr.Item("IzdNormVr") = 0
        dr.Item("Vrijednost") = 0
        dr.Item("Preslikano") = ""
        dr.Item("Normt") = 0

        Me.dsRadniNalog.Tables("RadniNalozi").Rows.Add(dr)
        ' The row is already attached to the table, so EndEdit here only closes the edit on the
        ' added row.
        dr.EndEdit()
    End Sub

    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            ' While Table3 is shown the update is ignored, and BeforeColUpdate skips its code
            ' check in the same case.
            If Me.Table3.Visible = True Then Exit Sub
            Dim X
            Dim c
            Dim Kolicina
            Dim IzdKolN
            X = C1TrueDBGrid1.Col
            ' The grid's current column, not e, decides which field was edited.
            c = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(X).DataColumn.DataField
            Dim drv As DataRowView = RadniNaloziCM.Current

            If c = "Sifra" Then
                ' PRONADJENASIFRA comes from BeforeColUpdate on the same edit, so the name and
                ' unit are copied only after a successful code check.
                If PRONADJENASIFRA = True Then
                    drv("Naziv") = Dekl.preslNaziv
                    drv("Jed_mj") = Dekl.preslJed_mj
                    drv.EndEdit()
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("NarKol")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    ' Focus is moved to the column just before NarKol, the next field after the
                    ' code.
                    Me.C1TrueDBGrid1.Col = ind - 1
                End If
            End If

            If c = "Kolicina" Then
                If IsDBNull(drv("Kolicina")) Then drv("Kolicina") = 0
                Kolicina = drv("Kolicina")
                ' Writing the value back stores 0 in place of a null before the arithmetic below.
                drv("Kolicina") = Kolicina

                ' PrevKol was captured in BeforeColEdit, so this is the change made by the edit;
                ' for example, 5 changed to 8 gives 3.
                PromjenaStanja = drv("Kolicina") - PrevKol
                Izracunaj(drv)
                ' For example, 3 × a Jed_cj of 12.5 gives Vrijednost 37.5.
                drv("Vrijednost") = Kolicina * drv("Jed_cj")
                drv.EndEdit()
            End If

            If c = "IzdKolN" Then
                If IsDBNull(drv("IzdKolN")) Then drv("IzdKolN") = 0
                IzdKolN = drv("IzdKolN")
                drv("IzdKolN") = IzdKolN
                ' IzdNormVr follows IzdKolN in the same way, for example 2 × 10 gives 20.
                drv("IzdNormVr") = IzdKolN * drv("Jed_cj")
                drv.EndEdit()
            End If
            drv.EndEdit()
            ' IzrUk runs after every column update, whichever field changed.
            IzrUk()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim drv As DataRowView = RadniNaloziCM.Current
        ' The old quantity is recorded whatever column is edited, so AfterColUpdate can compute
        ' PromjenaStanja.
        PrevKol = drv("Kolicina")
        Dim M
        Dim NazivPolja
        Dim xPoz

        M = Me.C1TrueDBGrid1.Col
        NazivPolja = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(M).DataColumn.DataField

        If NazivPolja = "Sifra" Then
            ' The Sifra popup is placed just right of the record selector and the Rb column.
            xPoz = Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth + 2 + Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Rb").Width
        End If
        If NazivPolja = "Naziv" Then
            xPoz = Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth + Me.C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 5 + Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Rb").Width + 30
        End If

        ' The popup is placed one row height below the top of the edited row, plus 4 pixels, so it
        ' sits under the cell.
        Dim yPoz = Me.C1TrueDBGrid1.Top + Me.C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + 1 * Me.C1TrueDBGrid1.RowHeight + 4

        Me.Table3.Location = New Point(xPoz, yPoz)
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        If Me.Table3.Visible = True Then Exit Sub
        Dim N
        Dim NazivPolja
        N = C1TrueDBGrid1.Col
        NazivPolja = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(N).DataColumn.DataField

        If NazivPolja = "Sifra" Then
            Dim Pozicija = RadniNaloziCM.Position
            Dim tSifra = Me.C1TrueDBGrid1.Columns("Sifra").Text
            ' The result of KontrolaSifre is read from ZDekl.PONISTI right after the call.
            KontrolaSifre(tSifra)
            If ZDekl.PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If

            ' An empty code overrides the result above: the edit is accepted, but nothing is
            ' copied in AfterColUpdate.
            If Trim(tSifra) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        End If 'sifra
    End Sub

    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        ' Only when the marquee has been set to another style, such as SolidCellBorder by
        ' btnDodaj_Click or OnAddNew, does the button open the list.
        If Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then Exit Sub
        If Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow Then Exit Sub

        Dim X
        Dim c
        Dim Pozicija
        Dim frmListN As frmRobListN
        Dim drv As DataRowView
        Dim drB As DataRow
        Dim RBTABELE

        Pozicija = RadniNaloziCM.Position

        ' When the grid is on its add-new row, a real blank row is first added and made current so
        ' the lookup has a row to fill.
        If Me.C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
            If ZDekl.DEMO = True Then
                If RadniNaloziDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            RadniNaloziCM.Position = RadniNaloziDV.Count
            Pozicija = RadniNaloziCM.Position
        End If

        X = Me.C1TrueDBGrid1.Col
        c = Me.C1TrueDBGrid1.Columns.Item(X).datafield

        If c = "Sifra" Then
            ZDekl.PRESLIKAJ = True
            ZDekl.PRIKAZUJ_USLUGE = True
            ZDekl.PRIKAZUJ_NORMATIV = False

            ' LISTROBUSL is set to 1 before the dialog; the code below treats it still being 1
            ' afterwards as a selection made in the list.
            Dekl.LISTROBUSL = 1
            frmListN = New frmRobListN
            frmListN.ShowDialog()
            frmListN.Dispose()

            If Dekl.LISTROBUSL = 1 Then
                ' The item list is reloaded after the dialog.
                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

                If ZDekl.PONISTI = False Then
                    'ovdje treba popuniti ćelije
                    If Dekl.TIPPRESLIKAVANJA = 1 Then
                        'TIPPRESLIKAVANJA = 1 samo ispod šifre
                        RadniNaloziCM.Position = Pozicija
                        ' Type 1 fills only the row at the saved position with the chosen code,
                        ' name and unit.
                        drv = RadniNaloziCM.Current
                        drv("Sifra") = Dekl.preslSifra
                        drv("Naziv") = Dekl.preslNaziv
                        drv("Jed_mj") = Dekl.preslJed_mj
                        drv.EndEdit()
                    End If

                    If Dekl.TIPPRESLIKAVANJA = 2 Then
                        'tipPreslikavanja=2 slijedi zadnja šifra koju dodajemo
                        'poziciju zadnjeg dodanog retka
                        Dim tRed = RadniNaloziCM.Position
                        RadniNaloziCM.Position = tRed

                        drv = RadniNaloziDV(RadniNaloziDV.Count - 1)
                        Dim ZadRedBr
                        If RadniNaloziDV.Count > 0 Then
                            ' This local ZadRedBr hides the form field and holds the Rb of the
                            ' last row, the blank row the first copied item will reuse.
                            ZadRedBr = drv("Rb")
                        Else
                            ZadRedBr = 0
                        End If

                        Dim R1 As DataRow
                        Dim R As DataRowView
                        Dim STIPROB
                        Dim IdsStavke
                        Dim L = 1
                        For Each R In RobaDV
                            R1 = R.Row
                            STIPROB = 0
                            If Not IsDBNull(R1("Oznaka")) Then
                                STIPROB = R1("Oznaka")
                            End If

                            ' Only items whose Oznaka is 1 are copied, and a null Oznaka counts as
                            ' 0.
                            If STIPROB = 1 Then
                                'Iz šifarnika se preslikavaju samo artikli, tuđu uslugu ne preslikavamo
                                'tuđu uslugu možemo ukucati ručno
                                RBTABELE = RadniNaloziDV.Count + 1
                                IdsStavke = ""
                                If L > 1 Then
                                    drB = Me.dsRadniNalog.Tables("RadniNalozi").NewRow
                                Else
                                    ' The first copied item is written into the existing last row
                                    ' rather than a new one.
                                    RadniNaloziCM.Position = RadniNaloziDV.Count - 1
                                    Dim drv1 As DataRowView = RadniNaloziCM.Current
                                    drB = drv1.Row
                                End If

                                drB("Sifra") = R1("Sifra")
                                drB("Naziv") = ""
                                drB("Tip") = 1
                                drB("Idb") = ZDekl.IDB
                                drB("Ids") = IdsStavke
                                drB("BrSkl") = Dekl.SklBroj
                                'ovo je preslikavanje naziva -- promjena
                                drB("Naziv") = R1("Naziv")
                                ' Numbering continues from the reused row; for example, a last Rb
                                ' of 5 gives 5, then 6 and 7 for the next items.
                                drB("Rb") = ZadRedBr + L - 1
                                drB("Kolicina") = 0
                                drB("NarKol") = 0
                                drB("IzdKolN") = 0
                                drB("Jed_cj") = 0
                                drB("NormVrijed") = 0
                                drB("IzdNormVr") = 0
                                drB("Vrijednost") = 0
                                drB("Preslikano") = ""
                                drB("Normt") = 0
                                ' Only rows from the second item onwards are new and need adding
                                ' to the table.
                                If L > 1 Then
                                    Me.dsRadniNalog.Tables("RadniNalozi").Rows.Add(drB)
                                End If
                                drB.EndEdit()
                                L = L + 1
                            End If
                        Next

                    End If
                    'ovdje treba popuniti ćelije
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("NarKol")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    Me.C1TrueDBGrid1.Col = ind
                    ' Sifra is locked after a list pick, so KeyPress discards typing in that
                    ' column until btnDodaj_Click unlocks it.
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                End If 'if ponisti=false then
            End If 'odabir na formi frmrobni
        End If 'mogucnost jedna: sifra
    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim N
        Dim NazivPolja
        Dim TD, TR

        N = Me.C1TrueDBGrid1.Col

        NazivPolja = Me.C1TrueDBGrid1.Columns.Item(N).datafield
        If NazivPolja = "Sifra" Then
            If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True Then
                e.Handled = True
            End If
        End If

        If RadniNaloziDV.Count = 0 Then
            ' With no rows in the view, all keystrokes in the grid are discarded.
            e.Handled = True
        End If

        TD = RobaDV.Count
        TR = Me.C1TrueDBGrid1.Row
        ' Both comma and period are turned into a period, so decimal input always uses a period.
        If e.KeyChar = ","c Or e.KeyChar = "."c Then
            e.KeyChar = "."c
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Move
        ' The handler does nothing.
        Exit Sub
    End Sub

    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' The row the grid just appended already counts, so a count of 1 is the first row.
        If RadniNaloziDV.Count < 1 Then Exit Sub
        Dim ZadnjaSifra = "xxyy"
        Dim NovaSifra
        ZadRedBr = 0
        ' With more than one row, the row before the newly appended one supplies the previous Rb;
        ' for example, a previous Rb of 7 gives the new row 8, while a single row gets 1.
        If RadniNaloziDV.Count > 1 Then
            Dim drv As DataRowView
            drv = Me.RadniNaloziCM.Current
            NovaSifra = drv("Sifra")
            drv = RadniNaloziDV(RadniNaloziDV.Count - 2)
            ZadnjaSifra = drv("Sifra")
            ZadRedBr = drv("Rb")
        End If

        Dim drv1 As DataRowView = Me.RadniNaloziCM.Current
        drv1("Idb") = ZDekl.IDB
        drv1("Rb") = ZadRedBr + 1
        drv1("Sifra") = ""
        drv1("Naziv") = ""
        drv1("Kolicina") = 0
        drv1.EndEdit()
        ' This marquee style lets ButtonClick open the item list for the new row.
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
    End Sub

End Class
