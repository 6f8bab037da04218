' Lets the user edit the rows of the "RadniNalozi" table in dsRadniNalog through C1TrueDBGrid1,
' which works on RadniNaloziDV and RadniNaloziCM. RowColChange decides per cell whether Sifra is
' locked and which marquee style the grid shows, and ButtonClick reads that style to decide
' whether a cell button opens the frmRobListN picker. The picker's result comes back through
' shared variables (LISTROBUSL, PONISTI, TIPPRESLIKAVANJA and the presl* values). It is either
' written into the current row or expanded into one row per item with Oznaka 1 from RobaDV.
' Deleting rows renumbers Rb from 1 and calls IzrUk, and KontrolaSifre looks up a typed code in
' RobaDV and sets PONISTI to accept or reject it.
Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    Dim Mjera As Object
    ''' <summary>
    ''' Read by RowColChange, which calls btnDodaj_Click when this is True and the grid row equals
    ''' the row count; btnBrisi_Click sets it to False.
    ''' </summary>
    Dim MOZEDODAJ As Object

    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        ' HighlightCell falls through with nothing done and HighlightRow leaves at once; only other styles
        ' open the picker.
        If C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then
        ElseIf C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow Then
            Exit Sub
        Else
            ' Remembered so that TIPPRESLIKAVANJA 1 can write the picked item back into the row
            ' the button was pressed in, even after the picker and the table refresh have moved
            ' the position.
            Dim TZapamtiRedak As Object = RadniNaloziCM.Position
            ' On the grid's add-new row there is no data row yet, so a blank row is appended first
            ' and the position moves to the end, making that new row the target.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                ' In DEMO mode, more than 10 rows sets PONISTI and leaves before any row is added.
                If DEMO = True Then
                    If RadniNaloziDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        PONISTI = True
                        Exit Sub
                    End If
                End If
                ZadSifProiz = ""
                DodajPrazanRed()
                RadniNaloziCM.Position = RadniNaloziDV.Count
                TZapamtiRedak = RadniNaloziCM.Position
            End If
            Dim TCol As Object = C1TrueDBGrid1.Col
            Dim NazivPolja As Object = C1TrueDBGrid1.Columns.Item(TCol).DataField
            ' Only the Sifra column opens the item picker; button clicks in other columns do
            ' nothing more.
            If NazivPolja = "Sifra" Then
                PRESLIKAJ = True
                PRIKAZUJ_USLUGE = True : PRIKAZUJ_NORMATIV = False : LISTROBUSL = 1
                Dim objPrz As New frmRobListN() : objPrz.ShowDialog() : objPrz.Dispose()
                ' LISTROBUSL is set to 1 before the dialog, and the result is used only if it is
                ' still 1 after the dialog closes.
                If LISTROBUSL = 1 Then
                    ' The Roba list is reloaded after the dialog so that RobaDV, which
                    ' KontrolaSifre and the copy loop below read, reflects the current list.
                    RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                    ' PONISTI True after the dialog means the choice is dropped and the row is
                    ' left as it was.
                    If PONISTI = False Then
                        If TIPPRESLIKAVANJA = 1 Then
                            'u postojećem redku presliči šifru, naziv i mjere
                            RadniNaloziCM.Position = TZapamtiRedak
                            Dim drv As DataRowView = RadniNaloziCM.Current
                            drv.Item("Sifra") = preslSifra
                            drv.Item("Naziv") = preslNaziv
                            drv.Item("Jed_mj") = preslJed_mj
                            drv.EndEdit()
                        End If
                        If TIPPRESLIKAVANJA = 2 Then
                            'dodaj novi redak i presliči šifru, naziv i mjere
                            Dim TMAXID, Zadnji As Object
                            TMAXID = RadniNaloziCM.Position
                            RadniNaloziCM.Position = TMAXID
                            ' The last row's Rb is the base for numbering the copied items.
                            Dim mDRV As DataRowView = RadniNaloziDV.Item(RadniNaloziDV.Count - 1)
                            If RadniNaloziDV.Count > 0 Then
                                Zadnji = mDRV.Item("Rb")
                            Else : Zadnji = 0
                            End If

                            ' RedniBroj counts copied items, and Rb = Zadnji + RedniBroj - 1. With
                            ' Zadnji = 5, the first item keeps Rb 5 in the blank last row it
                            ' overwrites, and the next two get 6 and 7.
                            Dim RedniBroj As Object = 1
                            For Each tDRV As DataRowView In RobaDV 'RobaDV je u pozadini usnimljena tabela Roba
                                Dim oznakroba As DataRow = tDRV.Row 'u oznakroba je zapisani trenutni red iz tabele Roba
                                'smiju se kopirati samo stavke Roba, ne Grupe i Podgrupe
                                Dim TOznaka As Object = 0
                                ' A null Oznaka counts as 0, so such a row is skipped like any row
                                ' whose Oznaka is not 1.
                                If IsDBNull(oznakroba.Item("Oznaka")) = False Then TOznaka = oznakroba.Item("Oznaka")
                                If TOznaka = 1 Then
                                    Dim MaxId As Object = RadniNaloziDV.Count + 1
                                    Dim IdsStavke As Object = ""
                                    Dim pomocna As DataRow
                                    ' The first copied item overwrites the blank last row;
                                    ' every later item gets a new row.
                                    If RedniBroj > 1 Then
                                        pomocna = dsRadniNalog.Tables("RadniNalozi").NewRow
                                    Else
                                        RadniNaloziCM.Position = RadniNaloziDV.Count - 1
                                        Dim drv As DataRowView = RadniNaloziCM.Current
                                        pomocna = drv.Row
                                    End If
                                    pomocna.Item("Sifra") = oznakroba.Item("Sifra")
                                    pomocna.Item("Naziv") = oznakroba.Item("Naziv")
                                    pomocna.Item("Tip") = 1
                                    pomocna.Item("Idb") = IDB
                                    pomocna.Item("Ids") = IdsStavke
                                    pomocna.Item("BrSkl") = SklBroj
                                    pomocna.Item("Naziv") = oznakroba.Item("Naziv")
                                    pomocna.Item("Rb") = (Zadnji + RedniBroj) - 1
                                    pomocna.Item("Kolicina") = 0
                                    pomocna.Item("NarKol") = 0
                                    pomocna.Item("IzdKolN") = 0
                                    pomocna.Item("Jed_cj") = 0
                                    pomocna.Item("NormVrijed") = 0
                                    pomocna.Item("IzdNormVr") = 0
                                    pomocna.Item("Vrijednost") = 0
                                    pomocna.Item("Preslikano") = ""
                                    pomocna.Item("Normt") = 0
                                    ' Only rows made with NewRow are added to the table; the first
                                    ' item reuses a row that is already in it.
                                    If RedniBroj > 1 Then
                                        dsRadniNalog.Tables("RadniNalozi").Rows.Add(pomocna)
                                    End If
                                    pomocna.EndEdit()
                                    RedniBroj = RedniBroj + 1
                                End If
                            Next
                        End If

                        ' After a pick the cursor jumps to the NarKol column, and Sifra is locked
                        ' so the chosen code cannot be typed over.
                        dc = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("NarKol")
                        ind = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(dc)
                        C1TrueDBGrid1.Col = ind
                        C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = True
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Filters typed keys: a locked Sifra cell ignores them, an empty view ignores every key, and a
    ''' comma is turned into a period.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim TDataField As Object = C1TrueDBGrid1.Columns.Item(C1TrueDBGrid1.Col).DataField
        ' Sifra is locked once it holds a code (see RowColChange), so typing there is refused.
        If TDataField = "Sifra" Then
            If C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = True Then
                e.Handled = True
            End If

        End If
        If RadniNaloziDV.Count = 0 Then
            e.Handled = True
        End If
        Dim T4 As Object = RobaDV.Count
        Dim TRow As Object = C1TrueDBGrid1.Row
        ' ChrW(44) is a comma and ChrW(46) a period; both become a period. This conversion still
        ' runs when e.Handled was set above.
        If (e.KeyChar = ChrW(44)) Or (e.KeyChar = ChrW(46)) Then
            e.KeyChar = "."c
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Move
    End Sub

    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' The row the grid just appended already counts, so a count of 1 is the first row.
        If RadniNaloziDV.Count < 1 Then Exit Sub
        ' With more than one row, the row just before the appended one supplies the last Rb. A
        ' previous Rb of 4 gives the new row Rb 5, and a first row gets Rb 1 because ZadRedBr
        ' stays 0.
        Dim TSifra As Object = "xxyy"
        ZadRedBr = 0
        If RadniNaloziDV.Count > 1 Then
            Dim drv As DataRowView = RadniNaloziCM.Current
            Dim T1 As Object = drv.Item("Sifra")
            drv = RadniNaloziDV.Item(RadniNaloziDV.Count - 2)
            TSifra = drv.Item("Sifra")
            ZadRedBr = drv.Item("Rb")
        End If

        Dim drvv As DataRowView = RadniNaloziCM.Current
        drvv.Item("Idb") = IDB
        drvv.Item("Rb") = ZadRedBr + 1
        drvv.Item("Sifra") = ""
        drvv.Item("Naziv") = ""
        drvv.Item("Kolicina") = 0
        drvv.EndEdit()
        ' SolidCellBorder is neither HighlightCell nor HighlightRow, so ButtonClick will open the
        ' picker from this new row.
        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            ' Leaving a cell while Table3 is shown hides it and calls UpisiPraznineURed before
            ' anything else.
            If Table3.Visible = True Then Table3.Visible = False : UpisiPraznineURed()

            Dim TCol As Object = C1TrueDBGrid1.Col
            Dim NazivPolja As Object = C1TrueDBGrid1.Columns.Item(TCol).DataField
            Dim T4 As Object = RadniNaloziDV.Count
            Dim TRow As Object = C1TrueDBGrid1.Row
            ' Grid rows are zero based, so Row = Count is the position after the last data row. If
            ' MOZEDODAJ allows it, a row is added through btnDodaj_Click and the rest is skipped.
            If TRow = T4 And MOZEDODAJ = True Then
                btnDodaj_Click(sender, e)
                C1TrueDBGrid1.LeftCol = 0
                Exit Sub
            End If

            ' On the add-new row Sifra stays editable and the cursor goes to column 1 with a cell
            ' border, so a code can be typed or picked.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.LeftCol = 0
                C1TrueDBGrid1.Col = 1
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = False
                Exit Sub
            End If
            ' A Sifra that already has text is locked and shown with HighlightCell, so typing is
            ' refused and ButtonClick does not open the picker; an empty Sifra is left open.
            If NazivPolja = "Sifra" Then
                Dim T1 As Object = C1TrueDBGrid1.Columns.Item("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                ElseIf T1 <> "" Then
                    C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            ElseIf NazivPolja = "Naziv" Then
                C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Naziv").Locked = False
            Else
                Dim TSifra As Object = C1TrueDBGrid1.Columns.Item("Sifra").Text
                If Trim(TSifra) <> "" Then
                    C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = True
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
            End If

            ' The marquee style is set again from the current column's Locked flag, which
            ' overrides the choices above. An empty view also switches off adding new rows and the
            ' marquee.
            If RadniNaloziDV.Count > 0 Then
                If C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item(NazivPolja).Locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
                End If
                C1TrueDBGrid1.AllowAddNew = True
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                C1TrueDBGrid1.AllowAddNew = False
            End If

            ' Checked last so that SifProiz is always locked and highlighted, whatever was set
            ' above.
            If NazivPolja = "SifProiz" Then
                C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("SifProiz").Locked = True
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' Nothing is deleted while on the add-new row or when there are no rows; focus just
            ' returns to the grid.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If RadniNaloziDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim n As Int32
            n = MessageBox.Show("Brišete red?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo)
            If n = DialogResult.No Then Exit Sub

            Dim drvv As DataRowView = RadniNaloziCM.Current
            ' Cleared before the delete so that the RowColChange raised by removing the row cannot
            ' add a new row through btnDodaj_Click.
            MOZEDODAJ = False
            drvv.Delete()


            ' Rb is rewritten in view order so the numbers stay consecutive: deleting the second
            ' of rows 1,2,3,4 leaves 1,2,3.
            Dim RedniBroj As Object = 1
            For Each tDRV As DataRowView In RadniNaloziDV
                Dim dRow As DataRow = tDRV.Row
                dRow.Item("Rb") = RedniBroj
                dRow.EndEdit()
                RedniBroj = RedniBroj + 1
            Next

            MOZEDODAJ = False
            If RadniNaloziDV.Count = 0 Then C1TrueDBGrid1.Col = 0
            ' IzrUk is called only after renumbering, so it runs on the remaining rows.
            IzrUk()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed code against RobaDV. It copies the item's fields into the presl* variables
    ''' and sets PONISTI to True for a rejection or False for acceptance.
    ''' </summary>
    Private Sub KontrolaSifre(ByVal TValue As Object)
        Try
            ' A blank code is accepted without lookup, and PONISTI becomes False.
            If Trim(TValue) <> "" Then
                Try
                    Dim TPronadjen As Object = -1
                    ' Find searches on RobaDV's sort key and returns -1 when no row matches.
                    TPronadjen = RobaDV.Find(TValue)
                    If TPronadjen > -1 Then
                        preslSifra = RobaDV.Item(TPronadjen).Item("Sifra")
                        preslNaziv = RobaDV.Item(TPronadjen).Item("Naziv")
                        preslArtikl = RobaDV.Item(TPronadjen).Item("Artikl")
                        preslSpec = RobaDV.Item(TPronadjen).Item("Spec")
                        preslJed_mj = RobaDV.Item(TPronadjen).Item("Jed_mj")
                        preslBarKod = RobaDV.Item(TPronadjen).Item("BarKod")
                        preslPC = RobaDV.Item(TPronadjen).Item("PC")
                        preslPCVal = RobaDV.Item(TPronadjen).Item("PCval")
                        preslProizvodac = RobaDV.Item(TPronadjen).Item("Proizvodac")
                        preslMjera = RobaDV.Item(TPronadjen).Item("Mjera")
                        ' A Mjera of 0 is stored as 1.
                        If preslMjera = 0 Then preslMjera = 1
                        preslTipPoreza = RobaDV.Item(TPronadjen).Item("TipPoreza")
                        preslPCsaPDV = RobaDV.Item(TPronadjen).Item("PCsaPDV")
                        preslStopaPDV = RobaDV.Item(TPronadjen).Item("StopaPDV")
                        preslMinKol = RobaDV.Item(TPronadjen).Item("MinKol")
                        PreslSifraGrupe = RobaDV.Item(TPronadjen).Item("SifraGrupe")
                        preslRobUsl = RobaDV.Item(TPronadjen).Item("RobUsl")
                        preslNormativ = RobaDV.Item(TPronadjen).Item("Normativ")
                        PONISTI = False
                        ' Items with RobUsl 0 and items with Normativ 1 are found but still
                        ' rejected with a message.
                        If RobaDV.Item(TPronadjen).Item("RobUsl") = 0 Then
                            MsgBox("Šifra " + preslSifra + " je upotrebljena za uslugu " + preslNaziv + ".")
                            PONISTI = True
                        ElseIf RobaDV.Item(TPronadjen).Item("Normativ") = 1 Then
                            MsgBox("Šifra " + preslSifra + " je upotrebljena za složeni artikal " + preslNaziv + ".")
                            PONISTI = True
                        End If
                    Else
                        MsgBox("Šifre " + TValue + " nema u listi artikala")
                        PONISTI = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    ' A failure while reading the found row also counts as a rejection.
                    PONISTI = True
                End Try
            Else
                PONISTI = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns("Sifra").Locked = False
        Dim T3 As Object
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes every row of the current table.
    ''' </summary>
    Private Sub btnBrisiRedove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisiRedove.Click
        ' Ends any cell edit in the grid so that the pending value is not written into a row being
        ' deleted.
        C1TrueDBGrid1.EditActive = False
        If RadniNaloziDV.Count > 0 Then
            Dim n As Int32
            n = MessageBox.Show("Želite li obrisati sve redove u radnom nalogu?", "Nordaza", MessageBoxButtons.YesNo)
            If n = DialogResult.No Then C1TrueDBGrid1.Focus() : Exit Sub
        End If

        ' The table is saved and reloaded before deleting, so the loop works on the stored rows.
        SpremiDataSet()
        RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, IMEMDB, StrSQLP(2))

        ' The upper bound is evaluated once, so with 3 rows the loop runs three times. Each pass
        ' deletes whichever row is current, and the position then moves to a remaining row.
        For tt As Int32 = 0 To RadniNaloziDV.Count - 1
            Dim drvv As DataRowView = RadniNaloziCM.Current
            drvv.Delete()
        Next
        IzrUk()
        C1TrueDBGrid1.Col = 0
        C1TrueDBGrid1.Focus()
    End Sub

    Public Sub Izracunaj(ByVal tDrv As DataRowView)
        On Error Resume Next
        Dim t1 As Double = tDrv.Item("Kolicina")
    End Sub

    ''' <summary>
    ''' Saves the data set and reloads RadniNalozi, so the grid shows the rows as stored.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SpremiDataSet()
        RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, IMEMDB, StrSQLP(2))
        C1TrueDBGrid1.Focus()
    End Sub
End Class
