' Handles the item grid of a write-off document. New rows are numbered and filled with defaults,
' codes are checked before a cell is accepted or a row is added, and articles picked in a modal
' list are copied into rows. Column locks and the cell marquee are switched as the cursor moves,
' and the totals over the visible rows are summed. The handlers work through the shared
' DokStavkeDV view and its DokStavkeCM currency manager. They pass results through form-level
' flags such as PONISTI, PRONADJENASIFRA, TIPPRESLIKAVANJA and the presl* values, which the picker
' dialog and KontrolaSifre are read through afterwards.
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
Imports System.Data.OleDb

Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

#Region "Deklaracije"
#End Region

    ''' <summary>
    ''' Resets the four totals to zero, then sums NV, PVSaPDV, PV and PDV over the rows the view
    ''' exposes, so rows hidden by its RowFilter do not count. Only UkNV reaches a label. For
    ''' example, NV values 10.5 and 4.5 give 15, which the "Standard" format shows with two
    ''' decimals. If a value cannot be added, the exception message is shown, the label is not
    ''' updated and the totals keep what was summed before that row.
    ''' </summary>
    Public Sub IzrUk()
        Try
            With DokStavkeDV
                UkPVSaPDV = 0 : UkPVBPDV = 0 : UkPDV = 0 : UkNV = 0
                For Each RedDS As DataRowView In DokStavkeDV
                    With RedDS.Row
                        UkNV = UkNV + .Item("NV")
                        UkPVSaPDV = UkPVSaPDV + .Item("PVSaPDV")
                        UkPVBPDV = UkPVBPDV + .Item("PV")
                        UkPDV = UkPDV + .Item("PDV")
                    End With
                Next
            End With
            lblUkNV.Text = Format(UkNV, "Standard")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    '13.09.2013
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        ' Validation is skipped while Table3 is shown; RowColChange hides it again.
        If Table3.Visible = True Then Exit Sub
        Dim VrijKomp, Kolona As Object
        With C1TrueDBGrid1
            Kolona = .Col
            ' The bound field of the active column decides the check, and only edits to "Sifra"
            ' are examined; every other column leaves through the Else branch.
            VrijKomp = .Splits(0).DisplayColumns(Kolona).DataColumn.DataField
        End With
        If VrijKomp = "Sifra" Then
            Dim X, SifraStavke As Object, DSvDT2 As DataTable
            ' The current position is saved here and written back once a currency manager for a
            ' filtered copy of the items has been obtained from the form's BindingContext.
            X = DokStavkeCM.Position
            SifraStavke = C1TrueDBGrid1.Columns("Sifra").Text
            ' Copy yields a separate table with the same rows, so the view built on it does not
            ' share the grid's table.
            DSvDT2 = dsOtpis.Tables("DokStavke").Copy
            If Trim(SifraStavke) <> "" Then
                Dim DSvDV2 As New DataView
                DSvDV2 = New DataView
                DSvDV2.Table = DSvDT2
                DSvDV2.RowFilter = DokStavkeDV.RowFilter
                Dim CM2 As CurrencyManager
                CM2 = BindingContext.Item(DSvDV2)
                DokStavkeCM.Position = X
            End If
            ' After KontrolaSifre runs, the result is read from the shared PONISTI flag: True
            ' cancels the update so the cell stays in edit, and PRONADJENASIFRA records whether
            ' the code was accepted.
            KontrolaSifre(SifraStavke)
            If PONISTI = True Then
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If
            ' A blank code always lets the update through and marks the code as not found,
            ' overriding the result above.
            If Trim(SifraStavke) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If
        Else
            Exit Sub
        End If
    End Sub

    '13.09.2013
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert
        Dim Kolona As Object
        Dim VrijKomp
        With C1TrueDBGrid1
            Kolona = .Col
            VrijKomp = .Splits(0).DisplayColumns(Kolona).DataColumn.DataField
        End With
        ' ZadnjaSifra starts non-empty so that an empty list or a DBNull code lets the insert
        ' through; only an empty code blocks it.
        Dim Pozicija, TSifra As Object, RedDS As DataRowView, ZadnjaSifra = "xxyy"
        ' With at least one row, a blank code on the current row blocks the insert and keeps that
        ' row's position. Otherwise the code of the last row in the view is checked. Example:
        ' three rows, current code "A1", last row code blank gives ZadnjaSifra "" and Pozicija 2.
        If DokStavkeDV.Count > 0 Then
            RedDS = DokStavkeCM.Current
            TSifra = RedDS.Item("Sifra")
            If Not IsDBNull(TSifra) Then
                If Trim(TSifra) = "" Then
                    C1TrueDBGrid1.Focus()
                    e.Cancel = True
                    Pozicija = DokStavkeCM.Position
                    ZadnjaSifra = ""
                Else
                    RedDS = DokStavkeDV(DokStavkeDV.Count - 1)
                    Pozicija = DokStavkeDV.Count - 1
                    If IsDBNull(RedDS.Item("Sifra")) Then ZadnjaSifra = "" Else ZadnjaSifra = RedDS.Item("Sifra")
                End If
            End If
        End If
        ' Cancels the insert, moves back to the offending row and puts the cursor on the Sifra
        ' column, found by its display index in split 0, so the missing code can be typed.
        If Trim(ZadnjaSifra) = "" Then
            C1TrueDBGrid1.Focus()
            MsgBox("Niste upisali šifru u  prethodnom retku.")
            e.Cancel = True
            DokStavkeCM.Position = Pozicija
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            Exit Sub
        End If
    End Sub

    '13.09.2013
    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        ' RowColChange sets HighlightCell for locked cells, so buttons in such cells do nothing.
        If C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell Then Exit Sub
        Dim frmRobListDijDSN As frmRobListN
        Dim Kolona, PregledPosition, VrijKomp As Object
        Dim RedDS As DataRowView
        PregledPosition = DokStavkeCM.Position
        ' When ZADNJIDOK is False and TZabrIzmjene is True, the click only returns focus to the
        ' grid.
        If ZADNJIDOK = False Then
            If TZabrIzmjene = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If
        ' On the add-new line a DEMO run stops once the view holds more than 10 rows, for example
        ' at 11, and sets PONISTI. Otherwise DodajPrazanRed is called and PregledPosition is taken
        ' from the position at the end of the view, which is the row the picked article is written
        ' to.
        If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
            If DEMO = True Then
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            'Dodaj prazan red
            DodajPrazanRed()
            DokStavkeCM.Position = DokStavkeDV.Count
            PregledPosition = DokStavkeCM.Position
        End If
        With C1TrueDBGrid1
            Kolona = .Col
            VrijKomp = .Columns.Item(Kolona).datafield
        End With
        If VrijKomp = "Sifra" Then
            ' The picker is configured only through these shared variables. Its result comes back
            ' through PONISTI, TIPPRESLIKAVANJA and the presl* fields after the modal dialog
            ' closes. The Roba list in dsListe is reloaded before they are read.
            PRESLIKAJ = True
            PRIKAZUJ_USLUGE = False
            PRIKAZUJ_NORMATIV = False

            LISTROBUSL = 1
            frmRobListDijDSN = New frmRobListN
            frmRobListDijDSN.ShowDialog()
            frmRobListDijDSN.Dispose()
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            If PONISTI = False Then
                ' Mode 1 copies a single article into the row at PregledPosition. PocPC gets the
                ' same price as PC, the four Duguje/Potrazuje amounts start at 0, and EndEdit
                ' commits the row.
                If TIPPRESLIKAVANJA = 1 Then
                    DokStavkeCM.Position = PregledPosition
                    RedDS = DokStavkeCM.Current
                    RedDS.Item("Sifra") = preslSifra
                    RedDS.Item("Naziv") = preslNaziv
                    RedDS.Item("Jed_mj") = preslJed_mj
                    RedDS.Item("Mjera") = preslMjera
                    RedDS.Item("Artikl") = preslArtikl
                    RedDS.Item("Spec") = preslSpec
                    RedDS.Item("PC") = preslPC
                    RedDS.Item("PocPC") = preslPC
                    RedDS.Item("FiktStanje") = PreslStanje
                    RedDS.Item("StopaPDV") = preslStopaPDV
                    RedDS.Item("DugujeN") = 0
                    RedDS.Item("DugujeP") = 0
                    RedDS.Item("PotrazujeN") = 0
                    RedDS.Item("PotrazujeP") = 0
                    RedDS.EndEdit()
                End If
                ' Mode 2 takes every RobaDV row whose Oznaka equals 1, where DBNull counts as 0.
                ' Pmn counts the articles taken so far.
                If TIPPRESLIKAVANJA = 2 Then
                    Dim CurCurr = DokStavkeCM.Position
                    DokStavkeCM.Position = CurCurr
                    Dim Pmn, JedKol
                    Dim PozRow As DataRow
                    Pmn = 1
                    For Each RSredDs As DataRowView In RobaDV
                        With RSredDs
                            PozRow = RSredDs.Row
                            JedKol = 0
                            If Not IsDBNull(PozRow.Item("Oznaka")) Then JedKol = PozRow.Item("Oznaka")
                            If JedKol = 1 Then
                                Dim NoviRedBr
                                Dim IdsSt
                                Dim Pvrstadok As Integer = 14
                                Dim PRedDS As DataRowView, PRedDSp As DataRow
                                ' Ids joins "14", IDB and a row number with no separator. For
                                ' example, IDB 7 and PregledPosition 2 give NoviRedBr 3 and
                                ' "1473". Later articles start from Count+1, and the loop keeps
                                ' raising the number while IdsZauzet reports the candidate as
                                ' taken.
                                If Pmn > 1 Then NoviRedBr = DokStavkeDV.Count + 1 Else NoviRedBr = PregledPosition + 1
                                IdsSt = Pvrstadok.ToString & IDB.ToString & NoviRedBr.ToString
                                ' Only the first marked article goes into an existing row, the one
                                ' at position PregledPosition; every later one gets a new DokStavke row.
                                If Pmn > 1 Then
                                    PRedDSp = dsOtpis.Tables("DokStavke").NewRow
                                Else
                                    DokStavkeCM.Position = PregledPosition
                                    PRedDS = DokStavkeCM.Current
                                    PRedDSp = PRedDS.Row
                                End If
                                Do While IdsZauzet(dsOtpis.Tables("DokStavke"), IdsSt, PRedDSp)
                                    NoviRedBr = NoviRedBr + 1
                                    IdsSt = Pvrstadok.ToString & IDB.ToString & NoviRedBr.ToString
                                Loop
                                ' Defaults are written first and then overwritten by the article's
                                ' values, so Sifra, Naziv, Mjera, PC and PocPC end with the
                                ' article's data. PocStanje is read from the Roba column whose
                                ' name is held in GTekKol.
                                PRedDSp("Sifra") = ""
                                PRedDSp("Tip") = 14
                                PRedDSp("Idb") = IDB
                                PRedDSp("Ids") = IdsSt
                                PRedDSp("BrSkl") = SklBroj
                                PRedDSp("Naziv") = " "
                                PRedDSp("Red_br") = RedBrDok
                                PRedDSp("Mjera") = 1
                                PRedDSp("Kolicina") = 0
                                PRedDSp("Jed_cj") = 0
                                PRedDSp("NC") = 0
                                PRedDSp("RabatPost") = 0
                                PRedDSp("Vrednost") = 0
                                PRedDSp("NV") = 0
                                PRedDSp("PC") = 0
                                PRedDSp("PV") = 0
                                PRedDSp("PVSaPDV") = 0
                                PRedDSp("PDV") = 0
                                PRedDSp("PocPC") = 0
                                PRedDSp("PocStanje") = 0
                                PRedDSp("Jed_cjVal") = 0
                                PRedDSp("Vrednost") = 0
                                PRedDSp("VrednostVal") = 0
                                PRedDSp("ZavTrPost") = 0
                                PRedDSp("ZavTrIzn") = 0
                                PRedDSp("MarzaPost") = 0
                                PRedDSp("MarzaIzn") = 0
                                PRedDSp("Sifra") = PozRow.Item("Sifra")
                                PRedDSp("Naziv") = PozRow.Item("Naziv")
                                PRedDSp("Jed_mj") = PozRow.Item("Jed_mj")
                                PRedDSp("Mjera") = PozRow.Item("Mjera")
                                PRedDSp("Artikl") = PozRow.Item("Artikl")
                                PRedDSp("Spec") = PozRow.Item("Spec")
                                PRedDSp("PC") = PozRow.Item("PC")
                                PRedDSp("PocPC") = PozRow.Item("PC")
                                PRedDSp("PocStanje") = PozRow.Item(GTekKol)
                                PRedDSp("StopaPDV") = PozRow.Item("StopaPDV")
                                PRedDSp("DugujeN") = 0
                                PRedDSp("DugujeP") = 0
                                PRedDSp("PotrazujeN") = 0
                                PRedDSp("PotrazujeP") = 0
                                ' A new row joins the table only after all of its fields are set;
                                ' the first article edits the existing row in place.
                                If Pmn > 1 Then dsOtpis.Tables("DokStavke").Rows.Add(PRedDSp)
                                PRedDSp.EndEdit()
                                Pmn = Pmn + 1
                            End If
                        End With
                    Next
                End If
                ' After a copy the cursor moves to Kolicina and Sifra is locked, so a filled code
                ' cannot be retyped in the grid.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
            End If
        End If
    End Sub

    '13.04.09
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' Sort is cleared before the view's Count is used as the base row number.
        DokStavkeDV.Sort = ""
        Dim NoviRedBr
        Dim IdsSt
        Dim Pvrstadok As Integer = 14
        ' Numbering starts at Count+1 and rises until IdsZauzet reports the string free. For
        ' example, IDB 5 and four rows give "1455", then "1456" if that is taken.
        NoviRedBr = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsOtpis.Tables("DokStavke"), Pvrstadok.ToString & IDB.ToString & NoviRedBr.ToString)
            NoviRedBr = NoviRedBr + 1
        Loop
        IdsSt = Pvrstadok.ToString & IDB.ToString & NoviRedBr.ToString
        ' The current row gets an empty Sifra and zero amounts. Because of that blank code,
        ' BeforeInsert will refuse another row until this one has a code.
        Dim RedDSv As DataRowView = DokStavkeCM.Current
        RedDSv.Item("Sifra") = ""
        RedDSv.Item("Tip") = 14
        RedDSv.Item("Idb") = IDB
        RedDSv.Item("Ids") = IdsSt
        RedDSv.Item("BrSkl") = SklBroj
        RedDSv.Item("Naziv") = " "
        RedDSv.Item("Red_br") = RedBrDok
        RedDSv.Item("Mjera") = 1
        RedDSv.Item("Kolicina") = 0
        RedDSv.Item("Jed_cj") = 0
        RedDSv.Item("NC") = 0
        RedDSv.Item("RabatPost") = 0
        RedDSv.Item("Vrednost") = 0
        RedDSv.Item("NV") = 0
        RedDSv.Item("PC") = 0
        RedDSv.Item("PocPC") = 0
        RedDSv.Item("PV") = 0
        RedDSv.Item("PVSaPDV") = 0
        RedDSv.Item("PDV") = 0
        RedDSv.EndEdit()
    End Sub

    '13.09.2013
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim Sifra, NazivSifre, pozice, X, Kolona, VrijKomp As Object
            ' Any cursor move while Table3 is shown hides it, returns to the row saved in TPozDS
            ' and calls UpisiPraznineURed.
            If Table3.Visible = True Then
                Table3.Visible = False
                DokStavkeCM.Position = TPozDS
                UpisiPraznineURed()
            End If
            With C1TrueDBGrid1
                Kolona = .Col
                VrijKomp = .Splits(0).DisplayColumns(Kolona).DataColumn.DataField
            End With
            X = DokStavkeDV.Count
            If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then C1TrueDBGrid1.Col = 1
            pozice = C1TrueDBGrid1.Row
            ' Grid row equal to the view's Count means the cursor is one past the last row; for
            ' example, with 3 rows Row is 3. That line is extended only when its Sifra text is not
            ' blank, with the same DEMO limit of more than 10 rows as ButtonClick.
            If pozice = X Then
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then Exit Sub
                If DEMO = True Then
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                        PONISTI = True
                        Exit Sub
                    End If
                End If
                'Dodaj prazan red
                DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                Dim Prep = DokStavkeCM.Position
            End If
            ' The style set here for an empty view does not last, because the lock checks at the
            ' end set MarqueeStyle again.
            If X = 0 Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee
            End If
            ' On Sifra, the add-new line and rows with a blank code are unlocked for typing, while
            ' rows that already have a code are locked.
            If VrijKomp = "Sifra" Then
                NazivSifre = C1TrueDBGrid1.Columns("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If NazivSifre <> "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            Else
                If VrijKomp = "Naziv" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
                Else
                    ' On columns other than Sifra and Naziv, a blank Sifra locks the Sifra column
                    ' and a filled one unlocks it.
                    Sifra = C1TrueDBGrid1.Columns("Sifra").Text
                    If Trim(Sifra) = "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            End If
            If VrijKomp = "PV" Or VrijKomp = "FiktStanje" Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If

            ' The lock state of the active column decides the final marquee, overriding the
            ' choices above, including the one for PV and FiktStanje. A locked column gets
            ' HighlightCell, which in turn makes ButtonClick ignore clicks.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(VrijKomp).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
            ' A locked split always ends with HighlightCell and a grey background.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
