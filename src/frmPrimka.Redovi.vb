' Manages the item rows of the form's document grid: adding blank rows, deleting rows, routing
' keys between the item grid and the Table3 lookup, and locking cells as the cursor moves. Rows
' live in the DokStavke table of dsPrimka, shown through DokStavkeDV and navigated with
' DokStavkeCM. Each new row gets an Ids made of "1", IDB and a counter, and the counter moves
' forward while IdsZauzet reports that Ids as taken. Form-level state (STATDOZV, PONISTI, DEMO,
' TPozDS, Table3 visibility) steers all the handlers. The main rule they keep is that a row's
' other cells can't be filled until its Sifra holds a code.
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------------------------
    'DODAVANJE NOVOG REDA
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        ' Adds a row only when the current and last rows already hold an article code, and then
        ' puts the cursor in the new row's Sifra cell, unlocked.
        Try
            If STATDOZV = 3 Then 'AKO JE STORNO...
                Exit Sub
            End If
            Dim ZadnjaSifra, TSifra, IDS As Object
            Dim drv As DataRowView
            ' A non-blank starting value lets the check below pass when there are no rows, so the
            ' first row can always be added.
            ZadnjaSifra = "xxyy"
            If DokStavkeDV.Count > 0 Then
                drv = DokStavkeCM.Current
                TSifra = drv.Item("Sifra")
                ' A DBNull code in the current row skips this block and keeps the starting value,
                ' so the add goes ahead.
                If Not IsDBNull(TSifra) Then
                    ' Only a single space counts as unfilled here; an empty string goes on to the
                    ' check of the last row.
                    If TSifra = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                        PONISTI = True
                        Exit Sub
                    Else
                        ' The last row in the view is read, not the current one, so a blank row
                        ' left at the end blocks a new add even when another row is selected.
                        drv = DokStavkeDV.Item(DokStavkeDV.Count - 1)
                        ZadnjaSifra = drv.Item("Sifra")
                    End If
                End If
            End If

            If Trim(ZadnjaSifra) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.")
                PONISTI = True
                Exit Sub
            End If

            If DEMO = True Then
                ' The limit applies to the count before adding: with 10 rows an 11th is still
                ' added, and with 11 rows the add is refused.
                If DokStavkeDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            Call DodajPrazanRed()
            Dim TPoz
            TPoz = DokStavkeCM.Position
            DokStavkeCM.Position = DokStavkeDV.Count
            ' The Sifra column's display index is looked up so the grid cursor lands on the code
            ' cell.
            dc = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Focus()

            PONISTI = False
            ' Unlocked so the code can be typed; RowColChange locks it again once the cell holds
            ' text.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub


    '-----------------------------------------------------------------------------------------------------------------------------
    'BRISANJE REDA
    '-----------------------------------------------------------------------------------------------------------------------------
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' Delete is ignored while the grid is in add-new mode or has no rows; focus just
            ' returns to the grid.
            If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then 'AKO STE U PROSIRIVANJU
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim Poruka1, Poruka2 As Object
            Poruka1 = "Brišete redak?"
            Poruka2 = "Jeste li sigurni?"
            ' Both prompt lines pass through PrevediCode with their codes and JEZIK, then are
            ' joined with a carriage return.
            Poruka1 = PrevediCode(Poruka1, "BR", JEZIK)
            Poruka2 = PrevediCode(Poruka2, "JS", JEZIK)
            If MessageBox.Show(Poruka1 + Chr(13) + Poruka2, "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If

            Dim drv As DataRowView

            drv = Me.DokStavkeCM.Current
            ' Only rows that have a code are recorded. The counter is raised first, so entries
            ' start at index 1, with Idb in column 1 and Sifra in column 2.
            If Trim(drv("Sifra")) <> "" Then
                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = drv("Idb")
                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = drv("Sifra")
            End If
            ' Deleting through the DataRowView removes the row from DokStavkeDV at once.
            drv.Delete()

            If DokStavkeDV.Count = 0 Then
            End If

            C1TrueDBGrid1.Focus()

        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Handles keys only in the Sifra and Naziv columns, where the Table3 lookup can be open.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim TT As Object
        TT = C1TrueDBGrid1.Col
        Dim NazivPolje As Object = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(TT).DataColumn.DataField
        If NazivPolje = "Sifra" Or NazivPolje = "Naziv" Then
            ' While the lookup is visible, every key is marked handled so the grid doesn't act on
            ' it. Up and Down move RobaCM3 one row and set PONISTI to 5.
            If Table3.Visible Then
                If e.KeyCode = System.Windows.Forms.Keys.Down Then
                    Me.Table3.Focus()
                    PONISTI = 5
                    Me.RobaCM3.Position = Me.RobaCM3.Position + 1
                End If
                If e.KeyCode = System.Windows.Forms.Keys.Up Then
                    Me.Table3.Focus()
                    PONISTI = 5
                    Me.RobaCM3.Position = Me.RobaCM3.Position - 1
                End If
                e.Handled = True
            End If

            ' Enter passes focus to the open lookup, and Escape hides it without picking a row.
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If Table3.Visible Then
                    Table3.Focus()
                End If
            End If

            If e.KeyCode = System.Windows.Forms.Keys.Escape Then
                If Table3.Visible Then
                    Table3.Visible = False
                End If
            End If
        End If
    End Sub


    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim a As Object
        a = Me.C1TrueDBGrid1.Col
        Dim NazivPolje As Object = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(a).DataColumn.DataField
        ' In any column other than Sifra and Naziv, typing is swallowed when there are no rows or
        ' the current row's code is null or blank. Quantities and prices can therefore only follow
        ' a code.
        If NazivPolje <> "Sifra" And NazivPolje <> "Naziv" Then
            Dim drv As DataRowView
            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            drv = Me.DokStavkeCM.Current
            If IsDBNull(drv("Sifra")) OrElse Trim(drv("Sifra")) = "" Then
                e.Handled = True
            End If
        End If

        '                                                ZAREZI...
        If e.KeyChar = "," Or e.KeyChar = "." Then
            e.KeyChar = "."
        End If
    End Sub


    Private Sub C1TrueDBGrid1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Move
    End Sub


    '----------------------------------------------------------------------------------------------------------------
    'OVAJ EVENT SE DOGAĐA PRI PROSIRIVANJU GRIDA...STAVLJAMO SVA TA POLJA NA NULU.
    '----------------------------------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' The sort is cleared before the grid's new row is filled, so the view keeps table order.
        DokStavkeDV.Sort = ""
        Dim TMP, IDS As Object
        Dim MasterRec As DataRowView

        ' The counter starts at the row count here, one lower than in DodajPrazanRed. Example: IDB
        ' 40 and 3 rows try "1403"; if that is taken, "1404".
        TMP = DokStavkeDV.Count
        Do While IdsZauzet(dsPrimka.Tables("DokStavke"), 1.ToString + IDB.ToString + TMP.ToString)
            TMP = TMP + 1
        Loop
        IDS = 1.ToString + IDB.ToString + TMP.ToString
        ' Fills the grid's own pending row with the same defaults as DodajPrazanRed, without the
        ' currency, cost, margin and ledger fields, then commits it with EndEdit.
        MasterRec = Me.DokStavkeCM.Current
        With MasterRec
            .Item("Sifra") = ""
            .Item("Tip") = 1
            .Item("Idb") = IDB
            .Item("Ids") = IDS
            .Item("BrSkl") = Dekl.SklBroj
            .Item("Naziv") = " "
            .Item("Red_br") = Dekl.RedBrDok
            .Item("Mjera") = 1
            .Item("Kolicina") = 0
            .Item("Jed_cj") = 0
            .Item("NabJcj") = 0
            .Item("NC") = 0
            .Item("RabatPost") = 0
            .Item("Vrednost") = 0
            .Item("NV") = 0

            .Item("PC") = 0
            .Item("PocPC") = 0
            .Item("PV") = 0
            .Item("PVSaPDV") = 0
            .Item("PDV") = 0

            .EndEdit()
        End With
    End Sub


    '----------------------------------------------------------------------------------------------------------------
    'FOCUS SE MIJENJA...                      
    '----------------------------------------------------------------------------------------------------------------
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        ' Closes an open lookup, adds a blank row when the cursor reaches the row after the last
        ' one, and sets Sifra locking and the cell marquee for the new cell.
        Try
            If Table3.Visible Then
                Table3.Visible = False 'PROMJENE KOLONE ZATVARAJU TABELU
                ' The row position saved in TPozDS is restored before UpisiPraznineURed runs, so
                ' that call works on the row the lookup was opened from.
                DokStavkeCM.Position = TPozDS
                Call UpisiPraznineURed()
            End If
            Dim a, b, c, d, g, CC As Object
            b = C1TrueDBGrid1.Col
            CC = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(b).DataColumn.DataField
            c = DokStavkeDV.Count
            If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Col = 0
            End If
            a = C1TrueDBGrid1.Row

            ' A row index equal to the count is the grid's add-new row after the last data row.
            ' Example: with 4 rows (0 to 3), Row 4 qualifies. A blank code there leaves the
            ' handler before any locking is applied.
            If a = c Then
                If Trim(Me.C1TrueDBGrid1.Columns.Item("Sifra").Text) = "" Then Exit Sub
                If DEMO = True Then
                    If DokStavkeDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                        PONISTI = True
                        Exit Sub
                    End If
                End If

                Call DodajPrazanRed()
                DokStavkeCM.Position = DokStavkeDV.Count
                d = DokStavkeCM.Position
            End If

            ' The first choice of marquee follows the current column's lock; the blocks below may
            ' replace it.
            If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(CC).locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If

            If c = 0 Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee
            End If

            ' A code already entered is locked against overwriting, except in add-new mode, where
            ' the code must still be typed.
            If CC = "Sifra" Then
                g = Me.C1TrueDBGrid1.Columns.Item("Sifra").Text
                If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then 'AKO STE U PROSIRIVANJU
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If g <> "" Then
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            Else
                If CC = "Naziv" Then
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Naziv").Locked = False
                Else
                    ' In other columns the Sifra lock follows the current row's code: a blank code
                    ' locks it and a filled code unlocks it, and the marquee style changes with
                    ' it.
                    Dim tp
                    tp = Me.C1TrueDBGrid1.Columns.Item("Sifra").Text
                    If Trim(tp) = "" Then
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("Sifra").Locked = False
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            End If

            ' A locked split replaces all the earlier marquee choices and turns the background
            ' grey.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub

    ''' <summary>
    ''' DUGME is cleared before the form closes.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub



    ''' <summary>
    ''' Appends a blank, zeroed DokStavke row for IDB. btnDodaj_Click and RowColChange call it; it
    ''' does nothing under the same STATDOZV status check.
    ''' </summary>
    Private Sub DodajPrazanRed()
        If STATDOZV = 3 Then 'AKO JE STORNO...
            Exit Sub
        End If

        Dim TMP, IDS As Object
        ' The counter starts one above the row count. Example: IDB 40 and 2 rows try "1403" first,
        ' and move to "1404" if IdsZauzet reports it taken.
        TMP = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsPrimka.Tables("DokStavke"), 1.ToString + IDB.ToString + TMP.ToString)
            TMP = TMP + 1
        Loop
        IDS = 1.ToString + IDB.ToString + TMP.ToString

        Dim MasterRec As DataRow
        ' Unlike OnAddNew, this row also gets zeros in the currency, freight, margin and
        ' debit/credit fields.
        MasterRec = Me.dsPrimka.Tables("DokStavke").NewRow
        With MasterRec
            .Item("Sifra") = ""
            .Item("Tip") = 1
            .Item("Idb") = IDB
            .Item("Ids") = IDS
            .Item("BrSkl") = Dekl.SklBroj
            .Item("Naziv") = " "
            .Item("Red_br") = Dekl.RedBrDok
            .Item("Mjera") = 1
            .Item("Kolicina") = 0
            .Item("Jed_cj") = 0
            .Item("NabJcj") = 0
            .Item("NC") = 0
            .Item("RabatPost") = 0
            .Item("Vrednost") = 0
            .Item("NV") = 0

            .Item("PC") = 0
            .Item("PocPC") = 0
            .Item("PV") = 0
            .Item("PVSaPDV") = 0
            .Item("PDV") = 0

            .Item("Jed_cjVal") = 0
            .Item("Vrednost") = 0
            .Item("VrednostVal") = 0

            .Item("ZavTrPost") = 0
            .Item("ZavTrIzn") = 0
            .Item("MarzaPost") = 0
            .Item("MarzaIzn") = 0

            .Item("DugujeN") = 0
            .Item("DugujeP") = 0
            .Item("PotrazujeN") = 0
            .Item("PotrazujeP") = 0

            ' The row is added to the table inside the With block, so DokStavkeDV shows it as soon
            ' as this method returns.
            Me.dsPrimka.Tables("DokStavke").Rows.Add(MasterRec)
            .EndEdit()
        End With
    End Sub

End Class
