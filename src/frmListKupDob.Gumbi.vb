' Handlers for a partner list form, where the grid shows the "ListPart" table of dsPartneri
' through ListPartDV and ListPartCM. Delete, add and show each change or save data, then reload
' the table. Afterwards _findRowJedanPoJedan0 finds the row by Idb so the grid can move back to
' it. Adding either opens a frmKupDob dialog (USKO layout) or adds a row in the grid itself.
' Values such as RBPartnera, IDPartnPartnera, NOVI and ImePartnera are set before the dialog
' opens, and PROMJENA is read after it closes. The check box switches the grid between locked and
' editable, and two helpers place TextBox1 over the current grid column.
Imports System.Net

Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the current partner after a Yes/No confirmation. It removes the partner's accounts
    ''' when the row has an Idb, saves, reloads the table and then moves to the row whose Idb equals
    ''' IDPartnPartnera.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Dim m, provjera As Object
        Dim pronadjen As DataRowView
        Dim nemaDec As Boolean

        Try
            ' With an empty view there is nothing to delete, so only focus goes back to the grid.
            If ListPartDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            m = C1TrueDBGrid1.BindingContext(ListPartDV).Position

            Dim i As Integer

            ' Counts the rows through the form's own binding context on dsPartneri; the
            ' confirmation is shown only when that count is above zero.
            i = Me.BindingContext(dsPartneri, "ListPart").Count

            If i > 0 Then
                If MessageBox.Show("Jeste li sigurni da želite obrisati partnera?", "Nordaza", MessageBoxButtons.YesNo) _
                = DialogResult.No Then Exit Sub
                Cursor.Current = Cursors.WaitCursor
                pronadjen = ListPartCM.Current
                ' BrišiKontaKupDob finds the accounts by the partner's Idb and runs only when the
                ' row has one. A DBNull Idb skips it and deletes only the row.
                nemaDec = IsDBNull(pronadjen.Item("Idb"))
                If Not nemaDec Then BrišiKontaKupDob(pronadjen.Item("Idb"))
                pronadjen.Delete()

                ' In the SIROKO layout the grid's current column is moved to "Broj" after the row
                ' is gone.
                If TipSiR = SIROKO Then
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Broj")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind
                End If

                ' The deletion is saved before the table is reloaded from StrSQLP(1), so the
                ' reload comes after the save.
                SpremiDataSet()

                RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP(1))

                provjera = _findRowJedanPoJedan0(IDPartnPartnera, "Idb", ListPartCM, ListPartDV)

                ' A negative result means no row with that Idb was found, and the position is then
                ' left as the reload set it.
                If provjera >= 0 Then ListPartCM.Position = provjera
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button4.Click
        ' DUGME records which button closed the form: 0 here, 1 in btnPreslikaj_Click.
        DUGME = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works out the next Broj and the next Idb as the highest existing value plus one, then adds
    ''' the partner through the dialog or inline.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            Dim PozNovogReda, filterPom As Object
            Dim filterDV As DataView

            ' When STATDOZV is 3, adding is not allowed and the handler returns at once.
            If STATDOZV = 3 Then Exit Sub

            ' Commits any pending grid edit before the filter and sort of the view are changed.
            Me.BindingContext(ListPartDV).EndCurrentEdit()

            ' The user's filter is kept and cleared so the highest Broj is taken over every row,
            ' not just the visible ones; it is put back at the end of the handler.
            filterPom = ListPartDV.RowFilter
            ListPartDV.RowFilter = ""

            NOVI = True
            ' Sorting by Broj puts the highest number last. For example, with Broj values 1, 4 and
            ' 7 the last row gives 7, so RBPartnera becomes 8. An empty view starts at 1.
            ListPartDV.Sort = "Broj"

            Dim red, rd As DataRowView
            Cursor.Current = Cursors.WaitCursor
            If ListPartDV.Count > 0 Then
                red = ListPartDV.Item(ListPartDV.Count - 1)
                PozNovogReda = ListPartDV.Count
                RBPartnera = red.Item("Broj")
                RBPartnera = RBPartnera + 1
            Else
                RBPartnera = 1
            End If

            ' A separate view sorted by Idb over the whole table finds the highest Idb without
            ' changing ListPartDV's sort. For example, Idb values 3, 9 and 12 give IDPartnPartnera
            ' 13.
            filterDV = New DataView
            With filterDV
                .Table = dsPartneri.Tables("ListPart")
                .RowFilter = ""
                .Sort = "Idb"
            End With
            If filterDV.Count > 0 Then
                rd = filterDV.Item(filterDV.Count - 1)
                ' PozNovogReda holds the row count before the add, which is the index the new row
                ' takes when it sorts last. With 5 rows it moves to position 5, the sixth row.
                PozNovogReda = filterDV.Count
                IDPartnPartnera = rd.Item("Idb")
                IDPartnPartnera = IDPartnPartnera + 1
            Else
                IDPartnPartnera = 1
            End If

            If TipSiR = USKO Then
                ' ImePartnera is cleared before the dialog opens, the same as in btnPrikazi_Click.
                ImePartnera = ""
                Dim frmKupDb As New frmKupDob()
                frmKupDb.ShowDialog()

                frmKupDb.Dispose()

                ' The table is reloaded only when PROMJENA is True after the dialog closes;
                ' otherwise the data is left as it was.
                If PROMJENA = True Then
                    ' The table is emptied before the merge, so rows no longer returned by the
                    ' query don't stay behind. Edits not yet saved are saved first, or the
                    ' emptying would drop them.
                    SpremiDataSet()
                    dsPartneri.Tables(0).Clear()

                    Dim StrKonekcije As Object
                    Dim cre As NetworkCredential

                    ' Authent 1 builds a connection string with Windows integrated security; any
                    ' other value puts LoginID and Password in the string.
                    If Authent = 1 Then
                        StrKonekcije = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
                    Else
                        StrKonekcije = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                    End If

                    ' PREKO_WEB_SERVISA chooses the source of the data. It is either the web
                    ' service at IP_webservisa, called with network credentials and
                    ' preauthentication, or the local DAcc object; both get the same arguments.
                    If PREKO_WEB_SERVISA = True Then
                        cre = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        With ws
                            .PreAuthenticate = True
                            .Credentials = cre
                            .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        End With

                        dsPartneri.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMELISTMDB, StrKonekcije))
                    Else
                        dsPartneri.Merge(Me.DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMELISTMDB, StrKonekcije))
                    End If

                    ' Moves the grid to PozNovogReda, the row count from before the add.
                    Me.C1TrueDBGrid1.BindingContext(ListPartDV).Position = PozNovogReda
                End If
                C1TrueDBGrid1.Focus()
            Else
                ' Setting Checked raises CheckedChanged only if the box was unchecked; that
                ' handler then flips OMOGIZM and unlocks the grid for typing the new row.
                CheckBox1.Checked = True
                DodajRed()
                ' After DodajRed the grid's current column is moved to "Ime_partnera", so typing
                ' starts with the partner's name.
                dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_partnera")
                ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                C1TrueDBGrid1.Col = ind
            End If

            ListPartDV.RowFilter = filterPom
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmKupDob for the current row with NOVI False, after copying its Broj, Idb and Tip
    ''' into the shared variables. Afterwards it reloads the table and moves back to the same Idb.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        Try
            If ListPartDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim red As DataRowView
            Dim varijabla, redIndex As Object
            redIndex = C1TrueDBGrid1.BindingContext(ListPartDV).Position

            Cursor.Current = Cursors.WaitCursor

            red = ListPartCM.Current
            RBPartnera = red.Item("Broj")
            IDPartnPartnera = red.Item("Idb")
            TIPP = red.Item("Tip")
            varijabla = TIPP

            ' Pending edits are saved before the dialog opens.
            SpremiDataSet()

            NOVI = False

            ImePartnera = ""
            Dim dlgKupDb As New frmKupDob()
            dlgKupDb.ShowDialog()

            dlgKupDb.Dispose()

            RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP(1))

            Dim pomind As Object
            pomind = _findRowJedanPoJedan0(IDPartnPartnera, "Idb", ListPartCM, ListPartDV)

            ' Moves the current position to the index that _findRowJedanPoJedan0 returned for the
            ' partner's Idb.
            ListPartCM.Position = pomind
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        ' DUGME is set to 1 and the form closed only when the view has at least one row.
        If ListPartDV.Count = 0 Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        Else
            DUGME = 1
            Me.Close()
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Disposed

    End Sub

    Private Sub CheckBox1_CheckedChanged_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' OMOGIZM is flipped on each change, not read from Checked, so it matches the box only
        ' while every change passes through this handler.
        If OMOGIZM = False Then
            OMOGIZM = True
        Else : OMOGIZM = False
        End If

        ' When editing is on, the data columns turn white, the split and the Tip column are
        ' unlocked, and the marquee becomes a solid cell border. When it is off, the columns turn
        ' Gainsboro and are locked again, and the marquee highlights the cell.
        If OMOGIZM = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            C1TrueDBGrid1.Splits(0).DisplayColumns("Naziv").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Iban").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Swift").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Locked = False
            C1TrueDBGrid1.Splits(0).Style.Locked = False
            C1TrueDBGrid1.Refresh()
        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            C1TrueDBGrid1.Splits(0).DisplayColumns("Naziv").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("StrBroj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sjediste").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Post_broj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Adresa").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ziroracun").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tel").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Fax").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Ime_osobe").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("OIB").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Matbr").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Sifradjel").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Drzava").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Banka").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("NacinPlac").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("OsigurPlac").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Email").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Www").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("RegBroj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Tip").Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("Iban").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).DisplayColumns("Swift").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).Style.Locked = True
            C1TrueDBGrid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current grid column in coordinates that include the form's screen
    ''' X. Each visible column to the left adds its width plus 1. For example, with widths 50 and
    ''' 80, duz is 132; with the form at X 100, grid Left 10 and no scroll this gives 100+10+132-0-5
    ''' = 237.
    ''' </summary>
    Private Sub PostaviTextBox1St()
        Dim i, o, duz, duz2, ra, PozX As Object
        ra = C1TrueDBGrid1.Col
        duz = 0
        ' Hidden columns are skipped, so they add no width; the text box takes the width of the
        ' current column.
        For o = 0 To ra - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).visible = True Then
                i = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).datacolumn.datafield
                duz = duz + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).Width + 1
            End If
        Next o

        Dim P As Point = Me.Location

        duz2 = P.X + C1TrueDBGrid1.Left + duz - C1TrueDBGrid1.Splits(0).HorizontalOffset - 5
        TextBox1.Left = duz2
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ra).Width
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current column relative to the form's client area. It adds the
    ''' record selector width and subtracts the horizontal scroll. For example, grid Left 10,
    ''' selector 15, column widths summing to 132 and an offset of 40 give 10+15+132-40 = 117.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim i, o, duz, duz2, ra, PozX As Object
        ra = C1TrueDBGrid1.Col
        duz = 0
        For o = 0 To ra - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).visible = True Then
                i = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).datacolumn.datafield
                duz = duz + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(o).Width + 1
            End If
        Next o
        duz2 = Me.C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + duz - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = duz2
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ra).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' The Down arrow sends focus back to the grid and clears the text box.
        If e.KeyCode = Keys.Down Then
            Me.C1TrueDBGrid1.Focus()
            TextBox1.Text = ""
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        ' The text is cleared whenever the box loses focus, so typed text never carries over to
        ' the next use.
        TextBox1.Text = ""
    End Sub

End Class
