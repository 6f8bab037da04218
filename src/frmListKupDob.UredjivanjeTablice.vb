' Edits and checks a partner list shown in a C1TrueDBGrid bound to ListPartDV, with ListPartCM
' tracking the current row over table ListPart of dsPartneri. In SIROKO mode, moving onto the row
' just past the last partner first checks that the row being left has a name, seat and OIB, then
' DodajRed appends a blank row numbered after the last one. Kontrola scans every row of type 1 and
' then type 2 for the first missing field, and selects that row and column, widening a USKO layout
' first. Typing into the grid drives a prefix search through _searchString, which Timer2 clears
' after a pause. CheckBox1 acts as the edit switch that several of these paths read or set.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.Shared

Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns grid editing on or off with the check box. While editing, cells past the first column
    ''' get a solid border and the first column only a highlight, matching the logic in
    ''' RowColChange.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            C1TrueDBGrid1.AllowUpdate = True
            If C1TrueDBGrid1.Col > 0 Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If
        ElseIf CheckBox1.Checked = False Then
            C1TrueDBGrid1.AllowUpdate = False
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub C1TrueDBGrid1_ButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick

    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            ' Only SIROKO mode allows adding rows and validating them; any other mode just
            ' highlights whole rows and gives the search box a fixed position.
            If TipSiR = SIROKO Then
                'ako nema tablice ne dozvoli dodavanje
                If ListPartDV.Count = 0 Then
                    ' Return here skips the checks below, so an empty view never reaches DodajRed.
                    C1TrueDBGrid1.AllowAddNew = False
                    Return
                End If

                C1TrueDBGrid1.AllowAddNew = True

                If CheckBox1.Checked = True Then
                    If C1TrueDBGrid1.Col > 0 Then
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    Else
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    End If
                Else
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                End If

                PostaviTextBox1()

                ' TextBox1 shows the type-ahead text, and in SIROKO mode that text searches the
                ' current column, so the shown text is cleared on a column change.
                If C1TrueDBGrid1.Col <> e.LastCol Then
                    TextBox1.Text = ""
                End If

                'ako je na istom redu, nema potrebe za provjerom
                If C1TrueDBGrid1.Row = e.LastRow Then
                    Return
                End If


                ' Row equal to ListPartDV.Count is the add-new position one past the last partner,
                ' e.g. with 5 rows at indices 0–4, moving to row 5 triggers the checks.
                Select Case C1TrueDBGrid1.Row
                    Case Is = ListPartDV.Count

                        ' The existing comment treats the current item of ListPartCM as the row
                        ' just filled in, and every check below reads it.
                        Dim dvDrv As DataRowView = ListPartCM.Current
                        Dim drDrv As DataRow = dvDrv.Row

                        'ako nema unosa na prethodnom redu
                        'sprječava različite greške pri dodavanju redova
                        If drDrv.IsNull("Ime_partnera") Then
                            MsgBox("Niste upisali naziv.")
                            C1TrueDBGrid1.Row = e.LastRow
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                            Return
                        ElseIf dvDrv("Ime_partnera") = "" Then
                            MsgBox("Niste upisali naziv")
                            C1TrueDBGrid1.Row = e.LastRow
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                            Return
                        ElseIf drDrv.IsNull("Sjediste") Then
                            MsgBox("Niste upisali sjedište")
                            C1TrueDBGrid1.Row = e.LastRow
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                            Return
                        ElseIf dvDrv("Sjediste") = "" Then
                            MsgBox("Niste upisali sjedište")
                            C1TrueDBGrid1.Row = e.LastRow
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                            Return
                        ElseIf drDrv.IsNull("OIB") OrElse dvDrv("OIB") = "" Then
                            MsgBox("Niste upisali OIB.")
                            C1TrueDBGrid1.Row = e.LastRow
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("OIB")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                            Return
                        Else

                            ' Editing is switched on before the row is added. DodajRed leaves the
                            ' cursor on StrBroj, so the following lines then move it to the name
                            ' column.
                            CheckBox1.Checked = True
                            DodajRed()
                            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                            C1TrueDBGrid1.Col = ind
                        End If
                End Select
            Else

                ' In the other layout the search box sits at left 100 with width 280, whatever its
                ' earlier placement.
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
                TextBox1.Left = 100
                TextBox1.Width = 280
            End If

        Catch ex As Exception
            ' Any exception while validating or adding is only shown, and the grid stays where it
            ' moved.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds table rows whose name equals the fixed value in strfilter. It reports the first match,
    ''' selects that partner's grid row and then reports every match.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myColumn As DataColumn

        Dim FoundRows As DataRow()
        Dim strfilter As String
        Dim foundrow As DataRow

        strfilter = "Ime_partnera = 'Dva'"

        FoundRows = dsPartneri.Tables(0).Select(strfilter)

        If FoundRows.Length <= 0 Then
            MsgBox("no rows found")
        Else
            MsgBox("1 To je " + FoundRows(0)("Ime_partnera"))

            Dim dr As Object = FoundRows(0)("Broj")

            ' DataView.Find searches on the view's current Sort key and returns an index, or -1
            ' when not found, so the lookup by Broj needs the view sorted by Broj.
            Dim row As Object = ListPartDV.Find(dr)

            C1TrueDBGrid1.SelectedRows.Clear()
            C1TrueDBGrid1.SelectedRows.Add(row)

            For Each foundrow In FoundRows
                MsgBox("to je " + foundrow("Ime_partnera"))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Appends a blank partner row of type ZDekl.TIPP. It does nothing when ZDekl.STATDOZV is 3.
    ''' When the current or last row has an empty name, it sets ZDekl.PONISTI to True and returns
    ''' without adding.
    ''' </summary>
    Sub DodajRed()
        Dim drPartn As DataRow
        Dim brPartn, selektBrPartn, filtr, sort, brp, Datum, Tip As Object
        Dim dvPartn, slPartn As DataRowView

        Try
            If ZDekl.STATDOZV = 3 Then Return

            ' The placeholder keeps the brp = "" check below from stopping an empty view, which
            ' goes straight to number 1.
            brp = "xxyy"

            If ListPartDV.Count > 0 Then
                dvPartn = ListPartCM.Current()
                selektBrPartn = dvPartn("Ime_partnera")

                If selektBrPartn = "" Then
                    C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Return
                End If

                ' The next number is one above the Broj of the last row as the view is sorted and
                ' filtered, e.g. 41 gives 42.
                slPartn = ListPartDV(ListPartDV.Count - 1)
                brPartn = slPartn("Broj")
                brp = slPartn("Ime_partnera")


                brPartn = brPartn + 1
            Else
                brPartn = 1
            End If

            ' The last row's name must also be filled, so two blank rows are never added in a row.
            If brp = "" Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Return
            End If


            ' Str puts a leading space before positive numbers and Trim removes it. The result is
            ' then padded to three digits: 7 gives "007", 42 gives "042", and 123 stays "123".
            If Len(Trim(Str(brPartn))) = 1 Then
                selektBrPartn = "00" & Trim(Str(brPartn))
            ElseIf Len(Trim(Str(brPartn))) = 2 Then
                selektBrPartn = "0" & Trim(Str(brPartn))
            Else
                selektBrPartn = Trim(Str(brPartn))
            End If


            ' Filter and sort are cleared so that, sorted by Idb, the last row holds the highest
            ' Idb of the whole table, e.g. 17 gives 18. Both settings are then restored so the
            ' user's view is unchanged.
            filtr = ListPartDV.RowFilter
            sort = ListPartDV.Sort
            ListPartDV.RowFilter = ""
            ListPartDV.Sort = "Idb"
            If ListPartDV.Count > 0 Then
                slPartn = ListPartDV(ListPartDV.Count - 1)
                ZDekl.IDPartnPartnera = slPartn("Idb")
                ZDekl.IDPartnPartnera = ZDekl.IDPartnPartnera + 1
            Else
                ZDekl.IDPartnPartnera = 1
            End If
            ListPartDV.RowFilter = filtr
            ListPartDV.Sort = sort

            ' The name starts as "", so the checks in RowColChange and Kontrola will flag this row
            ' until it is filled in.
            drPartn = dsPartneri.Tables("ListPart").NewRow()
            drPartn("Broj") = brPartn
            drPartn("Ime_partnera") = ""
            drPartn("Tip") = ZDekl.TIPP
            drPartn("StrBroj") = selektBrPartn
            drPartn("Idb") = ZDekl.IDPartnPartnera
            dsPartneri.Tables("ListPart").Rows.Add(drPartn)
            drPartn.EndEdit()

            brp = ListPartCM.Position
            ' Moves the binding to the end of the view so the grid lands on the appended row.
            ListPartCM.Position = ListPartDV.Count


            ' The cursor is placed on StrBroj, and callers may move it elsewhere afterwards.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind


            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the display index of the Tel column, shows it and moves the grid cursor there.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim colone As C1DisplayColumn
        Dim IndeksStupca As Object
        colone = C1TrueDBGrid1.Splits(0).DisplayColumns("Tel")
        IndeksStupca = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(colone)
        MsgBox(IndeksStupca.ToString)
        C1TrueDBGrid1.Col = IndeksStupca
    End Sub

    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

    End Sub

    ''' <summary>
    ''' Reports each ListPart row that carries errors, showing its first column value and RowError
    ''' text.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim k As DataRow
        For Each k In dsPartneri.Tables("ListPart").Rows
            If k.HasErrors Then
                MsgBox(k(0) & vbCrLf & k.RowError)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same toggle as above, but it also paints the grid white while editing and Gainsboro while
    ''' locked, as a visual cue.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox1.Checked = True Then
            C1TrueDBGrid1.AllowUpdate = True
            C1TrueDBGrid1.Style.BackColor = Color.White
            If C1TrueDBGrid1.Col > 0 Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            End If
        ElseIf CheckBox1.Checked = False Then
            C1TrueDBGrid1.AllowUpdate = False
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Style.BackColor = Color.Gainsboro
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub C1TrueDBGrid1_BeforeRowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeRowColChange

    End Sub

    Private Sub C1TrueDBGrid1_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew

    End Sub

    ''' <summary>
    ''' Returns True when every row of type 1 or 2 has a name, seat and OIB. Otherwise it shows a
    ''' message, positions the grid on the first failing row and column, and returns False. After an
    ''' exception it shows the message and returns Nothing.
    ''' </summary>
    Function Kontrola()
        Try
            Dim Tip_PArtn, Br_S_p1, Br_S_p2, Dodaj, Preskoci, obrisi, Row_br As Object
            Dim drPartn As DataRow
            Dim dvPartn As DataRowView

            ' TRed_br holds the failing row's Broj and doubles as the found flag, which relies on
            ' Broj values above zero. Br_S_p2 codes the field: 1 for name, 2 for seat, 3 for OIB.
            TRed_br = 0    'sadrži red u tablici u kojem je greška
            Br_S_p2 = 0

            'prolaz kroz tablicu za pronaći prvu grešku
            'ako je nadena greška prekida se tražanje
            For Tip_PArtn = 1 To 2

                For Each dvPartn In ListPartDV
                    drPartn = dvPartn.Row
                    ' A null Tip counts as 0, so such rows fall in neither pass and are never
                    ' checked.
                    If drPartn.IsNull("Tip") Then
                        Br_S_p1 = 0
                    Else
                        Br_S_p1 = drPartn("Tip")
                    End If

                    If Br_S_p1 = Tip_PArtn Then

                        Br_S_p2 = 0

                        If drPartn.IsNull("Ime_partnera") Then

                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 1

                            ' Exit For leaves only the inner loop, and the check after it ends the
                            ' outer one. Tip_PArtn therefore still holds the failing row's type
                            ' when the loops end.
                            Exit For
                        ElseIf Trim(drPartn("Ime_partnera")) = "" Then
                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 1
                            Exit For
                        ElseIf drPartn.IsNull("Sjediste") Then

                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 2
                            Exit For

                        ElseIf Trim(drPartn("Sjediste")) = "" Then
                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 2
                            Exit For
                        ElseIf drPartn.IsNull("OIB") Then

                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 3
                            Exit For
                        ElseIf Trim(drPartn("OIB")) = "" Then

                            TRed_br = drPartn("Broj")
                            Br_S_p2 = 3
                            Exit For
                        End If

                    End If
                Next
                If TRed_br > 0 Then Exit For

            Next


            If TRed_br > 0 Then

                ' Selects the radio button for the failing row's type when it differs from
                ' ZDekl.TIPP.
                If Tip_PArtn <> ZDekl.TIPP Then
                    If Tip_PArtn = 1 Then
                        rdbKup.Checked = True
                    End If
                    If Tip_PArtn = 2 Then
                        rdbDob.Checked = True
                    End If
                End If

                ' Sorting by Broj lets Find turn TRed_br into the row's index in the view, which
                ' then serves as the currency position.
                ListPartDV.Sort = "Broj"
                Row_br = ListPartDV.Find(TRed_br)

                If Br_S_p2 = 1 Then

                    MsgBox("Niste upisali naziv partnera")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                    CheckBox1.Checked = True

                End If
                If Br_S_p2 = 2 Then
                    MsgBox("Niste upisali sjedište partnera")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste")
                    CheckBox1.Checked = True

                End If
                If Br_S_p2 = 3 Then
                    MsgBox("Niste upisali OIB partnera.")
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("OIB")
                    CheckBox1.Checked = True

                End If

                ListPartCM.Position = Row_br

                C1TrueDBGrid1.Focus()
                ' A USKO form is widened to 976 and centred on the primary screen, e.g. on a
                ' 1920-wide screen Left becomes (1920 − 976) / 2 = 472. The mode is then switched
                ' to SIROKO so the row can be edited.
                If TipSiR = USKO Then
                    Me.Width = 976
                    C1TrueDBGrid1.Width = 936

                    Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
                    Me.Top = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
                    ProsiriTablu()
                    Button2.Visible = False
                    button4.Left = 848
                    btnPreslikaj.Left = 848
                    GroupBox1.Width = 936

                    C1TrueDBGrid1.Focus()
                    TipSiR = SIROKO
                    C1TrueDBGrid1.AllowAddNew = True
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                End If

                ' The column is set last, after any layout change, using the column chosen by the
                ' field code.
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' Fires once after a pause in typing, so the next keypress starts a new search. KeyPress turns
    ''' the timer off and on again to restart that pause.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

        'Type search
        '-----------------------------------
        'Type search in kolona za lakše pretraživanje grida - iskopirana


        Dim startRow As Integer
        Dim currentRow As Integer
        Dim rowCount As Integer
        ' In USKO mode every key is swallowed. Enter runs btnPreslikaj when it is enabled and
        ' btnPrikazi otherwise, and other keys extend the search in column 2.
        If TipSiR = USKO Then
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then

                If btnPreslikaj.Enabled Then
                    btnPreslikaj_Click(sender, e)
                Else
                    btnPrikazi_Click(sender, e)
                End If

            End If


            e.Handled = True

            ' Back and Delete, as recorded in ZDekl.c1keykod, and Enter do not add to the search
            ' text.
            If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
                Exit Sub
            End If


            ' Append key to search string
            _searchString = _searchString & e.KeyChar

            TextBox1.Text = _searchString

            'Save total number of rows and current row
            '--------------------------------------------
            rowCount = C1TrueDBGrid1.Splits(0).Rows.Count
            currentRow = C1TrueDBGrid1.Row
            If rowCount = 0 Then
                Exit Sub
            End If
            'Start next from current bookmark
            '--------------------------------------------
            startRow = (currentRow + 1) Mod rowCount

            While startRow <> currentRow

                Dim StrBR As String = C1TrueDBGrid1(startRow, 2).ToString

                'Return true if search string matches
                '-------------------------------------------
                If _searchString.Length <= StrBR.Length Then
                    ' The match is a case-insensitive prefix, e.g. "ab" matches "ABC". The length
                    ' check before it keeps Substring from running past shorter cell text.
                    If StrBR.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper() Then
                        Exit While
                    End If
                End If


                startRow = (startRow + 1) Mod rowCount
            End While

            'Set current row to search start row
            '--------------------------------------------
            C1TrueDBGrid1.Row = startRow

            '"Type search" in c1truedbgrid1 timer
            Timer2.Enabled = False
            Timer2.Enabled = True

        End If

        ' In SIROKO mode type-ahead runs only while editing is off. While it is on, keys reach the
        ' cell editor instead.
        If TipSiR = SIROKO Then

            If CheckBox1.Checked = False Then
                e.Handled = True

                If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then

                    If btnPreslikaj.Enabled Then
                        btnPreslikaj_Click(sender, e)
                    Else
                        btnPrikazi_Click(sender, e)
                    End If

                End If


                If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
                    Exit Sub
                End If


                ' Append key to search string
                _searchString = _searchString & e.KeyChar

                TextBox1.Text = _searchString

                'Save total number of rows and current row
                '--------------------------------------------
                rowCount = C1TrueDBGrid1.Splits(0).Rows.Count
                currentRow = C1TrueDBGrid1.Row
                If rowCount = 0 Then
                    Exit Sub
                End If

                'Start next from current bookmark
                '--------------------------------------------
                startRow = (currentRow + 1) Mod rowCount

                While startRow <> currentRow

                    ' Unlike USKO mode, the search follows whichever column holds the cursor.
                    Dim StrBR As String = C1TrueDBGrid1(startRow, C1TrueDBGrid1.Col).ToString


                    'Return true if search string matches
                    '-------------------------------------------
                    If _searchString.Length <= StrBR.Length Then
                        If StrBR.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper() Then
                            Exit While
                        End If
                    End If


                    startRow = (startRow + 1) Mod rowCount
                End While

                'Set current row to search start row
                '--------------------------------------------
                C1TrueDBGrid1.Row = startRow

                '"Type search" in c1truedbgrid1 timer
                Timer2.Enabled = False
                Timer2.Enabled = True

            End If
        End If


    End Sub

End Class
