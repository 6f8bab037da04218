' Lets the user fill a document grid by typing an item code (Sifra) or name (Naziv), pick the item
' from a second lookup grid (Table3) and have its fields copied into the current row. Each edit in
' those columns searches RobaDV3 and shows Table3 on a match. Arrow keys, Enter or a double-click
' then move into Table3 and copy the chosen item. Escape, or leaving the cell while Table3 is
' open, blanks the row instead. RowColChange reruns on every cursor move: it decides which cells
' are locked and which marquee style to show, and appends an empty row at the end. Change records
' the edited row in TPozDS so RowColChange can return to it. A button picks the target warehouse
' through a modal dialog that reports back through shared fields.
Imports C1.Win.C1TrueDBGrid

Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every cell or row move. It first cleans up an unfinished lookup and may append a new
    ''' row, then sets column locks and the marquee style. The last lock and marquee checks decide
    ''' what the user finally sees.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            ' Table3 still being visible means the user left the cell without picking an item. The
            ' code returns to the row saved in TPozDS by Change and blanks its item fields.
            If Table3.Visible = True Then
                Table3.Visible = False
                PredatniceCM.Position = TPozDS
                UpisiPraznineURed()
            End If

            'ovo je bilo kada smo imali samo jedan grid
            Dim Stupac As Object, Stupac_str As Object
            ' Col is a display index, so it is turned into the bound field name that the branches
            ' below compare against.
            Stupac = Me.C1TrueDBGrid1.Col
            Stupac_str = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Stupac).DataColumn.DataField

            Dim RowCount As Object
            Dim Row As Object
            ' The count is taken before any row is added, so Row = RowCount means the cursor is on
            ' the add-new line past the last row. For example, with 3 rows (indexes 0 to 2), Row 3
            ' is the add-new line.
            RowCount = PredatniceDV.Count

            If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then Me.C1TrueDBGrid1.Col = 1

            Dim Row_Str As Object, dor As Object, Row_juzer As Object
            Row = Me.C1TrueDBGrid1.Row

            If Row = RowCount Then
                ' A new row is appended only after the row being left has a code; with a blank
                ' Sifra the handler stops here.
                If Trim(C1TrueDBGrid1.Columns("Sifra").Text) = "" Then Exit Sub
                If DEMO Then
                    ' In DEMO mode, once the view holds more than 10 rows, no row is added and
                    ' PONISTI is set to True.
                    If PredatniceDV.Count > 10 Then MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : PONISTI = True : Exit Sub
                End If

                DodajPrazanRed()
                PredatniceCM.Position = PredatniceDV.Count
                Row_Str = PredatniceCM.Position
            End If

            If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Stupac_str).locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

            If RowCount = 0 Then Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee

            ' On an existing row, a filled code locks Sifra so it cannot be retyped, and a blank
            ' code leaves it open for entry. In add-new mode Sifra is always unlocked.
            If Stupac_str = "Sifra" Then

                Dim Sifra, provjera As Object
                Sifra = C1TrueDBGrid1.Columns("Sifra").Text
                If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                    'point to insert blank row before
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If Sifra <> "" Then
                        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            ElseIf Stupac_str = "RNIdb" Then

                ' RNIdb is locked on every path here; only the marquee style is set.
                Dim RNIdb, provjera As Object
                RNIdb = C1TrueDBGrid1.Columns("RNIdb").Text
                If Me.C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
                    'point to insert blank row before
                    Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RNIdb").Locked = True
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                Else
                    If RNIdb <> "" Then
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RNIdb").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RNIdb").Locked = True
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If

            ElseIf Stupac_str = "Naziv" Then
                'point to insert blank row before
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
            Else 'ako zadnje polje prije toga bilo sifra pa se time locka

                ' For any other column, the lock on Sifra is set from whether the current row's
                ' code is blank.
                Dim PrethStupac, provjera
                PrethStupac = C1TrueDBGrid1.Columns("Sifra").Text
                If Trim(PrethStupac) = "" Then
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If

            ' PV, PC and FiktStanje are shown with a highlighted cell.
            If Stupac_str = "PV" Or Stupac_str = "PC" Or Stupac_str = "FiktStanje" Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If

            ' When the whole split is locked, the grid gets a gray background and a highlighted
            ' cell.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If

            ' The marquee is recomputed from the current column's own lock, replacing the choices
            ' made above. RNIdb keeps the style from its branch.
            If Stupac_str <> "RNIdb" Then
                If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Stupac_str).locked = True Then
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If


            ' With BRPROIZPODOK = 1, RNIdb keeps its branch style. Otherwise every column, RNIdb
            ' included, takes its marquee from its lock.
            If BRPROIZPODOK = 1 Then
                If Stupac_str <> "RNIdb" Then
                    If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Stupac_str).locked = True Then
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                End If
            Else
                If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(Stupac_str).locked = True Then
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If


            ' The split-lock check is repeated last, so the gray locked look always wins.
            If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
                Me.C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Me.C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
            End If
        Catch err As Exception
            ' Any error is shown in a message box and not passed on.
            MessageBox.Show(err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks typing in every column except Sifra and Naziv while the current row has no code, or
    ''' when there are no rows. A comma is always turned into a period.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        'ovo je bilo kad smo imali samo jedan grid pa smo imali samo 2 splita. Mislim da sve možeš zamijeniti sa 0 i 1 tj 0, 0 i 0, 1
        Dim Stupac As Object, Stupac_str As Object
        Stupac = Me.C1TrueDBGrid1.Col
        Stupac_str = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Stupac).DataColumn.DataField

        If Stupac_str <> "Sifra" And Stupac_str <> "Naziv" Then
            'ovo bude samo kad je prazan pa mu želiš da u tom specijalnom slučaju ne dopusti ništa upisat od KOLICINE, CIJENE...
            Dim oRow As DataRowView
            If PredatniceCM.Count = 0 Then e.Handled = True : Exit Sub
            oRow = PredatniceCM.Current
            ' A DBNull code is treated the same as an empty or blank one.
            If IsDBNull(oRow("Sifra")) OrElse Trim(oRow("Sifra")) = "" Then
                e.Handled = True
            End If
        End If


        ' Both separators become '.', so a decimal can be entered with either key.
        If e.KeyChar = ","c Or e.KeyChar = "."c Then
            e.KeyChar = "."c
        End If

    End Sub


    ''' <summary>
    ''' Fires on each keystroke in a cell. It saves the row position in TPozDS, then searches the
    ''' item view by the column being typed. NadjiPozDVLike returns -1 when nothing matches, and
    ''' Table3 is hidden in that case.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As EventArgs) Handles C1TrueDBGrid1.Change
        'ovo je bilo kada smo imali samo jedan grid. Kod mene drugi grid je 0, 1, tj. drugi split manje!!! 
        Dim Stupac As Object, Stupac_str As Object
        Stupac = Me.C1TrueDBGrid1.Col
        Stupac_str = Me.C1TrueDBGrid1.Columns(Stupac).DataField

        TPozDS = PredatniceCM.Position
        If Stupac_str = "Sifra" Then
            'u C1TrueDBGrid1 kod upisa po sifri   
            Dim Sifra, fsifra As Object, poz As Object
            ' The view is sorted by the typed column before the search, and RobaCM3.Position is
            ' set in that sorted order.
            RobaDV3.Sort = "Sifra"
            Sifra = C1TrueDBGrid1.Columns("Sifra").Text
            poz = -1
            poz = NadjiPozDVLike(RobaDV3, Stupac_str, Sifra)
            If poz > -1 Then
                ' In this one-line If, the Else covers both statements. An emptied cell hides
                ' Table3 even when a position was found; otherwise Table3 is shown with the match
                ' selected.
                If Sifra = "" Then Table3.Visible = False Else Table3.Visible = True : RobaCM3.Position = poz
            Else
                Table3.Visible = False
            End If
        End If

        If Stupac_str = "Naziv" Then
            'u C1TrueDBGrid1 kod upisa po nazivu   
            Dim Naziv, fNaziv As Object, poz As Object
            RobaDV3.Sort = "Naziv"
            Naziv = C1TrueDBGrid1.Columns("Naziv").Text
            poz = -1
            poz = NadjiPozDVLike(RobaDV3, Stupac_str, Naziv)
            If poz > -1 Then
                If Naziv = "" Then Table3.Visible = False Else Table3.Visible = True : RobaCM3.Position = poz
            Else
                Table3.Visible = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' In the Sifra and Naziv columns, Up and Down move focus into the open Table3 and step its
    ''' selection. Enter just moves focus there, and Escape closes the lookup.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        'ovo je bilo kod mene kad smo imali samo jedan grid
        Dim Stupac As Object, Stupac_str As Object
        Stupac = Me.C1TrueDBGrid1.Col
        Stupac_str = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Stupac).DataColumn.DataField
        If Stupac_str = "Sifra" Or Stupac_str = "Naziv" Then
            'para kod mene bio grid1 a sadrzaj grid2
            If Table3.Visible = True Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    PONISTI = 5
                    'prosto stavljam da se ne pozove metoda gotfocus
                    RobaCM3.Position += 1
                End If

                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    PONISTI = 5
                    'prosto stavljam da se ne pozove metoda gotfocus
                    RobaCM3.Position -= 1
                End If

                ' While Table3 is visible, every key pressed in these columns is marked handled,
                ' not only the arrows, so the main grid does not move its own row.
                e.Handled = True
            End If

            If e.KeyCode = Keys.Enter Then
                If Table3.Visible = True Then Table3.Focus()
            End If

            If e.KeyCode = Keys.Escape Then
                If Table3.Visible = True Then Table3.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an item copies it into the current document row.
    ''' </summary>
    Private Sub Table3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()

    End Sub

    Private Sub Table3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Table3 takes no typed characters. Enter copies the selected item, and Escape blanks the
        ' document row and hides the lookup.
        e.Handled = True

        If e.KeyChar = ChrW(Keys.Enter) Then
            PreslikajartiklIzTable3()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            UpisiPraznineURed()
        End If
    End Sub

    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        ' A black highlight while focused and dark gray otherwise shows which grid takes the arrow
        ' keys.
        Table3.HighLightRowStyle.BackColor = Color.Black
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' Copies code, name, units, item, spec, prices and VAT rate from the selected Table3 row into
    ''' the current document row. It then hides Table3 and puts the cursor on Kolicina for quantity
    ''' entry.
    ''' </summary>
    Private Sub PreslikajartiklIzTable3()
        Dim DTemp = dsPredatnice.Tables("Predatnice").Copy

        Dim PredatniceRed As DataRowView
        PredatniceRed = PredatniceCM.Current

        Dim t3Red As DataRowView
        t3Red = RobaCM3.Current

        Dim Position As Object = PredatniceCM.Position

        'Sifre su string, a poz numeric. Što nije dobro
        Dim poz As Object = -1

        Dim Sifra = t3Red("Sifra")
        Dim Naziv
        Naziv = t3Red("Naziv")

        Dim FiktStanje

        If Trim(Sifra) <> "" Then
            Dim PredatniceDV2 As New DataView
            PredatniceDV2 = New DataView
            PredatniceDV2.Table = DTemp
            PredatniceDV2.RowFilter = PredatniceDV.RowFilter
            Dim PredatniceCM2 As CurrencyManager
            PredatniceCM2 = CType(BindingContext(PredatniceDV2), CurrencyManager)
        End If

        PredatniceRed("Sifra") = t3Red("Sifra")
        PredatniceRed("Naziv") = t3Red("Naziv")

        PredatniceRed("Jed_mj") = t3Red("Jed_mj")
        PredatniceRed("Mjera") = t3Red("Mjera")

        PredatniceRed("Artikl") = t3Red("Artikl")
        PredatniceRed("Spec") = t3Red("Spec")
        PredatniceRed("PC") = t3Red("PC")
        PredatniceRed("MPC") = t3Red("MPC")
        PredatniceRed("StopaPDV") = t3Red("StopaPDV")

        ' GTekKol names the column in the item row to read the stock value from; a DBNull there is
        ' stored as 0 in FiktStanje.
        If Not IsDBNull(t3Red(GTekKol)) Then
            FiktStanje = t3Red(GTekKol)
        Else
            FiktStanje = 0
        End If
        PredatniceRed("FiktStanje") = FiktStanje

        Table3.Visible = False

        ' The Kolicina index is looked up by name, so the cursor lands there whatever the column
        ' order.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        C1TrueDBGrid1.Col = ind
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Clears the current row's item fields to empty strings, with Mjera set to 1 and the prices
    ''' and VAT rate set to 0. It then hides Table3 and returns the cursor to Sifra. Because of On
    ''' Error Resume Next, a failing assignment is skipped and the remaining steps still run.
    ''' </summary>
    Private Sub UpisiPraznineURed()
        'kada je bilo tu gdje je 1 grid, pa si morao koristiti kod 0
        On Error Resume Next

        ' With no rows there is no current row to clear.
        If PredatniceCM.Count = 0 Then Exit Sub
        Dim RowStr As DataRowView
        Dim dc
        Dim ind

        RowStr = PredatniceCM.Current
        RowStr("Sifra") = ""
        RowStr("Naziv") = ""

        RowStr("Jed_mj") = ""


        RowStr("Mjera") = 1


        RowStr("Artikl") = ""

        RowStr("Spec") = ""

        RowStr("PC") = 0

        RowStr("MPC") = 0

        RowStr("StopaPDV") = 0

        Table3.Visible = False
        C1TrueDBGrid1.Focus()

        dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
        ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
        ' Focus goes to Sifra.
        C1TrueDBGrid1.Col = ind

    End Sub

    Private Sub txtImeSkl1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True

    End Sub

    Private Sub txtImeSkl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtImeSkl2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Every character is swallowed, so the target warehouse name can only be filled by the button
    ''' below.
    ''' </summary>
    Private Sub txtImeSkl2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImeSkl2.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtImeSkl2_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImeSkl2.TextChanged

    End Sub

    ''' <summary>
    ''' Sets DODAVANJE, PRESLIKAJ and PreslIzdvTipSkl before showing frmSkladista modally, and
    ''' resets PreslIzdvTipSkl to 0 afterwards. The chosen warehouse comes back in preslImeSkl,
    ''' preslRedBrSkl and preslTipSkl.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DODAVANJE = False
        PRESLIKAJ = True
        PreslIzdvTipSkl = 13
        Dim SklDijalog As New frmSkladista
        SklDijalog.ShowDialog()
        SklDijalog.Dispose()
        PreslIzdvTipSkl = 0

        ' The choice is used only when PONISTI is False after the dialog closes.
        If PONISTI = False Then

            'ovo je samo kao neka ogradjad jer red brSkl se mjenja kod kreiranja iz nekoga skladista. dakle nema priceta "1-"
            If preslRedBrSkl = SklBroj Then MsgBox("Ne možete prebacivati robu na isto skladište.") : txtImeSkl2.Focus() : Exit Sub

            ImeSkl2 = preslImeSkl
            Red_brSkl2 = preslRedBrSkl
            ' odrediGTekKol2 is given the new warehouse number before TipSkl2 and the text box are
            ' updated.
            odrediGTekKol2(Red_brSkl2)
            TipSkl2 = preslTipSkl
            txtImeSkl2.Text = ImeSkl2
            txtImeSkl2.Focus()
        End If
    End Sub

End Class
