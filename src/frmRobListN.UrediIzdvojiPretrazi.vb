' Switches the goods grid form between three modes: editing, read-only extracting with sorting,
' and searching with the grid's filter bar. Each mode's radio-button handler sets IZGLED, which
' panel is shown, grid locking, the add-new and sort flags, button availability, and the RobaDV
' row filter and sort. RowColChange reads IZGLED and the lock state on every cell move to choose
' the marquee, unlock Sifra only on the add-new row, refresh the current-row labels and reset the
' type-ahead search text. OnAddNew fills a new row with defaults, and PostaviTextBox1St places
' TextBox1 over the current column.
Imports C1.Win.C1TrueDBGrid
Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clearing Sort first puts the view in table order while the row is added, so the committed
    ''' row is not moved to a sorted position away from the cursor.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        RobaDV.Sort = ""
        ' RobaCM.Current is the row the grid has just opened for entry; each named column must
        ' exist in the table or the indexer throws.
        Dim rowview As System.Data.DataRowView = CType(Me.RobaCM.Current, System.Data.DataRowView)
        rowview("Sifra") = ""
        rowview("Naziv") = ""
        rowview("Artikl") = ""
        rowview("Jed_mj") = ""
        rowview("BarKod") = ""
        rowview("PC") = 0
        rowview("MPC") = 0
        rowview("PCVal") = 0
        rowview("Proizvodac") = ""
        rowview("Mjera") = 1
        rowview("TipPoreza") = ""
        rowview("PCsaPDV") = 0
        rowview("StopaPDV") = 0
        rowview("StopaPPotr") = 0
        rowview("MinKol") = 0
        rowview("Rabat1") = 0
        rowview("Rabat2") = 0
        rowview("Rabat3") = 0
        rowview("Rabat4") = 0
        rowview("Rabat5") = 0
        rowview("RobUsl") = 1
        rowview("FPUpd") = 1
        rowview("Normativ") = 0
        rowview("GotProizv") = 0
        rowview("DodanArt") = 2
        ' Writes 150 per-slot columns, e.g. i = 7 gives TekKol7, TekSaldN7 and TekSaldP7, all
        ' starting at zero.
        For i = 1 To 50
            rowview("TekKol" + i.ToString) = 0
            rowview("TekSaldN" + i.ToString) = 0
            rowview("TekSaldP" + i.ToString) = 0
        Next

        rowview("FPUpd") = 1

        ' Counts the rows of the underlying table, whatever the current RowFilter, so Rb follows
        ' the table count, e.g. 10 rows give 11.
        rowview("Rb") = Me.RobaDV.Table.Rows.Count + 1

        ' Commits the defaults so the pending row becomes an ordinary row of the view.
        rowview.EndEdit()
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim NewCol, RowCount, DFN, NewRow
        Dim rv As DataRowView
        Dim Jdmj
        Try
            ' Preskoci = 1 makes the handler skip every step below, labels included.
            If Preskoci = 1 Then Exit Sub

            NewCol = C1TrueDBGrid1.Col 'nov stupac(index)
            ' Data rows have indices 0 to Count-1, so Row equals Count only on the add-new row;
            ' with 10 rows, Row 10 unlocks Sifra and rows 0 to 9 keep it locked, so existing codes
            ' cannot be edited.
            RowCount = RobaDV.Count 'broj redaka
            NewRow = C1TrueDBGrid1.Row 'novi red (index)

            DFN = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).DataColumn.DataField 'naziv polja stupca

            'pure selekt a da se klikne na C1truedbgrid nema
            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                'ako smo na zadnjem redu otlocka sifru
                If NewRow = RowCount Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                End If

                ' A locked column gets a highlighted cell, and an editable one a solid border as
                ' the cue that typing edits it.
                If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If

            'Ako smo na pravoj kolumni u addin modu
            If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddCurrentRow Then
                ' While a new row is being added, the cursor is sent back to the first column so
                ' entry starts there.
                C1TrueDBGrid1.Col = 0
            End If

            ' TipPoreza always shows the highlight marquee, whatever its lock state.
            If DFN = "TipPoreza" Then C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell

            If IZGLED = UREDJIVANJE Then
                ' In edit mode an empty view disables adding and locks the split, then leaves
                ' before the labels and TextBox1 are touched; a later non-empty view re-enables
                ' adding but does not unlock the split here.
                If RobaDV.Count = 0 Then
                    C1TrueDBGrid1.AllowAddNew = False
                    C1TrueDBGrid1.Splits(0).Locked = True
                    Exit Sub
                Else
                    C1TrueDBGrid1.AllowAddNew = True
                End If
            End If

            If RobaDV.Count > 0 Then
                ' Labels show the current row's code, name, stock with its unit (e.g. 12 and "kom"
                ' give "12 kom") and balance; the stock and balance columns are chosen by
                ' ZDekl.GTekKol and ZDekl.GTekSaldP.
                rv = RobaCM.Current
                Jdmj = ""
                lblSifra.Text = rv("Sifra").ToString
                lblNaziv.Text = rv("Naziv")
                If Not IsDBNull(rv("Jed_mj")) Then Jdmj = rv("Jed_mj")

                If Not IsDBNull(rv.Item(ZDekl.GTekKol)) Then
                    lblStanje.Text = rv.Item(ZDekl.GTekKol).ToString + " " + Jdmj
                Else
                    lblStanje.Text = ""
                End If

                If Not IsDBNull(rv.Item(ZDekl.GTekSaldP)) Then
                    ' "Standard" formatting adds group separators and two decimals, e.g. 1234.5
                    ' becomes 1,234.50 in an en-US culture.
                    lblSaldo.Text = Format(rv.Item(ZDekl.GTekSaldP), "Standard")
                Else
                    lblSaldo.Text = ""
                End If
            End If

            PostaviTextBox1()
            ' Moving to another column drops the type-ahead search string and clears TextBox1, so
            ' a search begun in one column does not carry into the next.
            If NewCol <> e.LastCol Then
                _searchString = ""
                Me.TextBox1.Text = ""
            End If
            If C1TrueDBGrid1.Splits(0, 0).Locked Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch ex As Exception
            ' Any exception only shows its message; the grid stays on the new cell.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when this button is unchecked, and the handler does not test
    ''' Checked, so it runs when leaving edit mode too.
    ''' </summary>
    Private Sub rbUredi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUredi.CheckedChanged
        ' Any failing step is skipped silently and the rest still runs.
        On Error Resume Next

        pnlUredi.Top = 8
        pnlIzdvoji.Visible = False
        pnlIzdvoji.Top = 50
        pnlPretrazi.Visible = False

        pnlUredi.Visible = True

        IZGLED = UREDJIVANJE

        ' The grid is unlocked and edit buttons enabled only while chkOmogIzm is hidden; otherwise
        ' the grid keeps its earlier state.
        If chkOmogIzm.Visible = False Then

            C1TrueDBGrid1.AllowUpdate = True
            C1TrueDBGrid1.Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).Locked = False

            Dim NewCol = C1TrueDBGrid1.Col
            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If

            If RobaDV.Count > 0 Then C1TrueDBGrid1.AllowAddNew = True

            C1TrueDBGrid1.FilterBar = False

            TextBox1.Visible = True
            C1TrueDBGrid1.Splits(0).Style.BackColor = Color.White

            btnNovi.Enabled = True
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnOtvori.Enabled = True
            mnuDodaj.Enabled = True
            mnuBrisi.Enabled = True

            rbUredi.ForeColor = Color.Blue
            rbIzdvoji.ForeColor = Color.Black
            rbPretrazi.ForeColor = Color.Black

        End If

        ' Filters are reset to their broadest form; each SQL fragment has a twin in {Roba.Field}
        ' syntax for a report selection formula, and the two must be kept in step.
        sqlRobUsl = "RobUsl>-5"
        sqlRobUslRP = "{Roba.RobUsl}>-5"
        sqlGrupa = ""
        RPFilterStr = ""

        ' With PRIKAZUJ_NORMATIV off, the filter becomes e.g. "RobUsl>-5 AND Normativ=0" followed
        ' by sqlDEMO_R, so rows with a non-zero Normativ are hidden.
        If ZDekl.PRIKAZUJ_NORMATIV = False Then
            sqlNormativ = " AND Normativ=0"
            sqlNormativRP = " AND {Roba.Normativ}=0"
        Else
            sqlNormativ = ""
            sqlNormativRP = ""
            lblNormIzb.Text = "Sve"
        End If

        RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlGrupa + sqlDEMO_R
        lblRobUsl.Text = "Sve"
        chkOmogIzm.Checked = False


        ' Only SPECSORTLA = 0 forces a Sifra sort here; any other value leaves the current sort in
        ' place.
        If Dekl.SPECSORTLA = 0 Then
            RobaDV.Sort = "Sifra"
        End If

        C1TrueDBGrid1.AllowSort = False
        C1TrueDBGrid1.Focus()

        ' STATDOZV = 3 turns adding off again after it was enabled above, so this check must stay
        ' after that block.
        If ZDekl.STATDOZV = 3 Then
            btnDodaj.Enabled = False
            btnNovi.Enabled = False
            BouncingHoverButton4.Enabled = False
            C1TrueDBGrid1.AllowAddNew = False
        End If

    End Sub

    ''' <summary>
    ''' Extract mode locks the grid against edits and adding but allows sorting, and keeps whatever
    ''' row filter was already applied.
    ''' </summary>
    Private Sub rbIzdvoji_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIzdvoji.CheckedChanged

        pnlIzdvoji.Top = 8
        pnlIzdvoji.Visible = True
        pnlPretrazi.Visible = False
        pnlUredi.Visible = False

        IZGLED = IZDVAJANJE

        C1TrueDBGrid1.AllowUpdate = False
        C1TrueDBGrid1.Style.BackColor = Color.Gainsboro

        C1TrueDBGrid1.Splits(0).Locked = True

        Dim NewCol = C1TrueDBGrid1.Col
        If C1TrueDBGrid1.Splits(0).Locked = True Then
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
        Else
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
        End If

        C1TrueDBGrid1.AllowAddNew = False

        C1TrueDBGrid1.FilterBar = False
        TextBox1.Visible = True
        C1TrueDBGrid1.Splits(0).Style.BackColor = Color.Gainsboro

        btnNovi.Enabled = False
        btnDodaj.Enabled = False
        btnBrisi.Enabled = False
        btnOtvori.Enabled = False

        mnuDodaj.Enabled = False
        mnuBrisi.Enabled = False

        rbUredi.ForeColor = Color.Black
        rbIzdvoji.ForeColor = Color.Blue
        rbPretrazi.ForeColor = Color.Black

        ' Only an empty filter resets the filter labels and the report filter string; a filter set
        ' earlier stays shown.
        If RobaDV.RowFilter = "" Then
            lblRobUsl.Text = "Sve"
            lblNormIzb.Text = "Sve"
            RPFilterStr = ""
        End If

        ' SPECSORTLA picks the sort and the field recorded in HeadClickField, e.g. 5 sorts by
        ' "SifraGrupe, Naziv, Artikl"; 0 and any value not listed leave both unchanged.
        If Dekl.SPECSORTLA = 1 Then
            RobaDV.Sort = "Sifra" 'na pocetku se sort po vrsti unosa ali se isto tako da postaviti sort po sifri
            ZDekl.HeadClickField = "Sifra"
        End If
        If Dekl.SPECSORTLA = 3 Then
            RobaDV.Sort = "Artikl, Sifra"
            ZDekl.HeadClickField = "Artikl"
        End If
        If Dekl.SPECSORTLA = 4 Then
            RobaDV.Sort = "Naziv, Artikl"
            ZDekl.HeadClickField = "Naziv"
        End If
        If Dekl.SPECSORTLA = 5 Then
            RobaDV.Sort = "SifraGrupe, Naziv, Artikl"
            ZDekl.HeadClickField = "SifraGrupe"
        End If
        If Dekl.SPECSORTLA = 6 Then
            RobaDV.Sort = "SifraGrupe, Sifra"
            ZDekl.HeadClickField = "SifraGrupe"
        End If
        If Dekl.SPECSORTLA = 2 Then
            RobaDV.Sort = "NumKol"
            ZDekl.HeadClickField = "NumKol"
        End If

        If Dekl.SPECSORTLA = 7 Then
            RobaDV.Sort = "SifraGrupe, Gramaza"
            ZDekl.HeadClickField = "SifraGrupe"
        End If

        C1TrueDBGrid1.AllowSort = True
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Search mode hides TextBox1 and turns on the grid's filter bar, and reapplies the row filter
    ''' from the current fragments without resetting them first.
    ''' </summary>
    Private Sub rbPretrazi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPretrazi.CheckedChanged

        pnlPretrazi.Top = 8
        pnlIzdvoji.Visible = False
        pnlPretrazi.Visible = True
        pnlUredi.Visible = False

        IZGLED = PRETRAZIVANJE


        C1TrueDBGrid1.AllowUpdate = False
        C1TrueDBGrid1.Style.BackColor = Color.LightGray

        C1TrueDBGrid1.Splits(0).Locked = True

        Dim NewCol = C1TrueDBGrid1.Col
        If C1TrueDBGrid1.Splits(0).Locked = True Then
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
        Else
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
        End If

        C1TrueDBGrid1.AllowAddNew = False

        C1TrueDBGrid1.FilterBar = True
        C1TrueDBGrid1.AllowFilter = True
        TextBox1.Visible = False
        chkOmogIzm.Checked = False
        C1TrueDBGrid1.Splits(0).Style.BackColor = Color.Gainsboro

        btnNovi.Enabled = False
        btnDodaj.Enabled = False
        btnBrisi.Enabled = False
        btnOtvori.Enabled = False

        mnuDodaj.Enabled = False
        mnuBrisi.Enabled = False

        RobaDV.RowFilter = sqlRobUsl + sqlNormativ + sqlGrupa + sqlDEMO_R
        rbUredi.ForeColor = Color.Black
        rbIzdvoji.ForeColor = Color.Black
        rbPretrazi.ForeColor = Color.Blue
        C1TrueDBGrid1.AllowSort = True
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Sums the widths of visible columns left of the current one, adding 1 per column for the grid
    ''' line; e.g. visible widths 60 and 80 before column 2 give 142.
    ''' </summary>
    Private Sub PostaviTextBox1St()
        Dim i, Zbrojka
        Dim NewCol = C1TrueDBGrid1.Col
        Zbrojka = 0
        For i = 0 To NewCol - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                Dim datfield = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield 'naziv polja stupca
                Zbrojka = Zbrojka + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next
        Dim PolozajForme As Drawing.Point = Me.Location 'razmak od l. ruba ekrana formi
        ' Left is form X plus grid left plus record-selector width plus that sum, minus the
        ' horizontal scroll offset and 45; because the form's location is included, the result
        ' shifts as the form moves.
        Me.TextBox1.Left = PolozajForme.X + Me.C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + Zbrojka - C1TrueDBGrid1.Splits(0).HorizontalOffset - 45
        ' The box is as wide as the current column, so it covers exactly that cell's width.
        Me.TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NewCol).Width
    End Sub

End Class
