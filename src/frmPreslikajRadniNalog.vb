Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Proizvodnja.Funkcije
''' <summary>
''' Loads the RadniNalozi rows for the current IDB into a grid. The user selects rows, and those
''' rows get Oznaka = 1 and Preslikano = "x". The changes are saved through either the web service
''' or the local DataAccess layer, and the form then closes.
''' </summary>
Public Class frmPreslikajRadniNalog

    Dim TConnStr2 As Object
    ''' <summary>
    ''' Only index 1 of these arrays is used. StrSQLP(1) holds the query and ImenaTablica(1) the
    ''' table name, and the loaders are called with a count of 1. SpremiDataSet reuses StrSQLP(1)
    ''' when writing the changes back.
    ''' </summary>
    Dim StrSQLP(1), ImenaTablica(1) As String
    Private ws As New RensaVia.FenmeFen()
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' RadniNaloziDV is the filtered, Rb-sorted view bound to the grid, and the grid's selected row
    ''' indexes are resolved through it. RadniNaloziCM is the currency manager whose Position the
    ''' text search moves.
    ''' </summary>
    Dim RadniNaloziDV As DataView
    Dim RadniNaloziCM As CurrencyManager 'earlybinding za dataset

    Dim TekPath, DUGME, TPoz, TekPoz, TDatum, dc, ind, KONTR As Object
    Dim TekPozListRadNal As Object
    Dim ZadRedBr As Object
    Dim Mjera As Object
    Dim ZadRBSort As Object
    Dim PRONADJENASIFRA As Object
    Dim PromjenaStanja As Object
    Dim PrevKol As Object
    Dim RABPOST As Object
    Dim MOZEDODAJ, PocetniDatum As Object

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        ' Without a selected row nothing is changed or saved.
        If C1TrueDBGrid1.SelectedRows.Count = 0 Then
            MsgBox("Niste označili ni jedan red.", , "Nordaza")
            Exit Sub
        End If

        PONISTI = False
        TIPPRESLIKAVANJA = 2
        Dim row As DataRowView
        Dim rowData As DataRow
        ' Oznaka is reset to 0 on every row in the view, so after saving only the rows selected in
        ' this call carry Oznaka = 1.
        For Each row In RadniNaloziDV
            rowData = row.Row
            rowData("Oznaka") = 0
            rowData.EndEdit()
        Next row
        ' Each selected index is looked up in RadniNaloziDV, so it refers to the filtered, sorted
        ' order the grid shows. For a row already marked "x", the dialog's result in PONISTI
        ' decides what happens next. A value of 3 closes the form without saving, 2 stops checking
        ' further rows, and any other value continues.
        For Each dc As Object In C1TrueDBGrid1.SelectedRows
            Dim drv As DataRowView = RadniNaloziDV.Item(dc)
            rowData = drv.Row
            Dim Sifra, Naziv As Object
            Sifra = rowData("Sifra")
            Naziv = rowData("Naziv")

            If rowData("Preslikano") = "x" Then
                preslOpis = "Artikal " + Sifra + " " + Naziv + " je već preslikan"
                Dim frmNPI As frmNastaviPrekiniIgnorisi = New frmNastaviPrekiniIgnorisi
                frmNPI.ShowDialog()
                frmNPI.Dispose()
                If PONISTI = 3 Then
                    Me.Close()
                    Exit Sub
                ElseIf PONISTI = 2 Then
                    Exit For
                End If
            End If
        Next

        ' Every selected row is marked here, including rows reported as already done, unless the
        ' dialog chose to close the form.
        For Each dc As Object In C1TrueDBGrid1.SelectedRows
            Dim drv As DataRowView = RadniNaloziDV.Item(dc)
            rowData = drv.Row
            rowData("Oznaka") = 1
            rowData("Preslikano") = "x"
            rowData.EndEdit()
        Next dc

        ' SpremiDataSet runs before Close, so the marks are written to the database while the form
        ' is still open.
        Call SpremiDataSet()
        Me.Close()
    End Sub

    Private Sub frmPreslikajRadniNalog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            StrSQLP(1) = "SELECT * FROM RadniNalozi"

            ImenaTablica(1) = "RadniNalozi"

            ' When Authent is 1, Windows integrated security is used. Otherwise the SQL login from
            ' LoginID and Password goes into the connection string.
            If Authent = 1 Then

                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"

            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches merge the same single-table result into dsRadniNalog. The web branch
            ' pre-authenticates with the stored credentials and builds the service URL from
            ' IP_webservisa.
            If PREKO_WEB_SERVISA = True Then
                'PREKO WEB SERVISA
                Dim MyCredential As System.Net.NetworkCredential
                MyCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = MyCredential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsRadniNalog.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                'preko lokalne mreze
                dsRadniNalog.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If

            ' PONISTI starts as True and only btnPreslikaj sets it to False, so closing the form
            ' any other way leaves it True.
            PONISTI = True

            RadniNaloziDV = New DataView

            With RadniNaloziDV
                .Table = dsRadniNalog.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                ' Str puts a leading space before positive numbers, so IDB 15 gives the filter
                ' "Idb= 15", which the filter parser accepts.
                .RowFilter = "Idb=" & Str(IDB)
            End With

            ' The currency manager comes from the form's BindingContext for the same view the grid
            ' is bound to, so setting its Position moves the grid's current row.
            RadniNaloziCM = CType(Me.BindingContext(RadniNaloziDV), CurrencyManager)

            C1TrueDBGrid1.SetDataBinding(RadniNaloziDV, "", True)

            UkBrojObrisanih = 0

            lblIDB.Text = PreslIDBRadNal
            lblRBRn.Text = preslRed_br
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

            Call SrediDugmadImages(Me)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        ' Up on the first row moves focus to the search box. TextBox1_KeyDown sends Down back to
        ' the grid.
        If Me.C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                Me.TextBox1.Focus()
            End If

        End If

    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress

        ' Every key press is marked as handled so the grid does not edit the cell. Instead, the
        ' typed characters build an incremental search.
        e.Handled = True


        If c1keykod = Keys.Back Or c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then Exit Sub

        _searchString &= e.KeyChar

        ' Show the search string.

        TextBox1.Text = _searchString


        ' Look for the first entry that matches.

        Dim Rows As Integer = Me.C1TrueDBGrid1.Splits(0).Rows.Count
        If Rows = 0 Then Exit Sub
        Dim row As Integer = C1TrueDBGrid1.Row
        ' The search starts at the next row and wraps around. With 5 rows and current row 3, it
        ' checks rows 4, 0, 1 and 2. If none matches, the loop ends back on row 3 and the position
        ' stays the same.
        Dim first_matching_row As Integer = (row + 1) Mod Rows
        Do While first_matching_row <> row

            Dim txt As String = C1TrueDBGrid1(first_matching_row, C1TrueDBGrid1.Col).ToString
            ' Cells shorter than the search text are skipped, which keeps Substring in range. The
            ' comparison is a case-insensitive prefix match.
            If _searchString.Length <= txt.Length Then


                If txt.Substring(0, _searchString.Length).ToUpper = _
                    _searchString.ToUpper Then
                    Exit Do
                End If
            End If
            first_matching_row = (first_matching_row + 1) Mod Rows
        Loop
        C1TrueDBGrid1.Row = first_matching_row
        ' Switching Timer2 off and on restarts its interval. When it elapses, the accumulated text
        ' is cleared, so a pause in typing starts a new search.
        Timer2.Enabled = False
        Timer2.Enabled = True
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Dim LastCol As Object = CType(C1TrueDBGrid1.Col, Object)

        Call PostaviTextBox1()
        ' Col is read after the change. If it differs from e.LastCol, the user moved to another
        ' column and the search text is reset.
        If LastCol <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Places TextBox1 over the current column. The left edge is grid left + record selector width
    ''' + (width + 1) for each visible column to the left − horizontal scroll offset. For example,
    ''' grid left 10, selector 20, and columns 80 and 120 with no scroll give 10 + 20 + 81 + 121 =
    ''' 232.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim Width As Object
        Dim col As Object = CType(C1TrueDBGrid1.Col, Object)
        Dim i As Object
        Dim wid As Object = 0
        Dim DataField As Object
        For i = 0 To col - 1

            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                DataField = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield

                wid = wid + Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next
        Width = Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth + wid - Me.C1TrueDBGrid1.Splits(0).HorizontalOffset
        Me.TextBox1.Left = CType(Width, Integer)
        Me.TextBox1.Width = CType(Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(col).Width, Integer)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            Me.C1TrueDBGrid1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' With On Error Resume Next, any failing statement, such as reading the column, is skipped
        ' silently and the next one runs.
        On Error Resume Next
        Dim ColNo As Object = CType(C1TrueDBGrid1.Col, Object)
        Dim tb_text As Object = CType(TextBox1.Text, Object)
        Dim DataField As Object = CType(CType(Me.C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ColNo).DataColumn, C1.Win.C1TrueDBGrid.DataColumn).DataField, Object)

        If Trim(tb_text) = "" Then Exit Sub

        ' _findRowLike looks up the typed text in the current column's data field through
        ' RadniNaloziCM and returns a row position. A return of -1 means no match.
        Dim pos As Object = _findRowLike(tb_text, DataField, RadniNaloziCM)

        ' When there is no match, the last character is removed. That change raises TextChanged
        ' again, which retries with the shorter text until a row matches or the text is blank.
        If pos > -1 Then
            '    ' We found a matching item.

            RadniNaloziCM.Position = CType(pos, Integer)
            '    ' Change the selection.

            Me.C1TrueDBGrid1.Row = CType(pos, Integer)
        Else
            '     ' Remove the bad character.

            TextBox1.Text = Microsoft.VisualBasic.Left(Me.TextBox1.Text, Len(Me.TextBox1.Text) - 1)
            TextBox1.SelectionStart = Len(Me.TextBox1.Text)
        End If
    End Sub


    ''' <summary>
    ''' Clears the search text once typing has paused and stops the timer, so it fires only once per
    ''' pause.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    Private _searchString As String = String.Empty

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Cancel leaves PONISTI True and closes without saving anything.
        PONISTI = True
        Me.Close()
    End Sub

    Public Sub SpremiDataSet()
        Try
            ' Ending the current edit first moves pending grid edits into the dataset before
            ' HasChanges is checked.
            Me.BindingContext(dsRadniNalog.Tables("RadniNalozi")).EndCurrentEdit()
            If dsRadniNalog.HasChanges = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws1 As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    'ovo je preko web servisa
                    Dim MyCredential1 As System.Net.NetworkCredential
                    MyCredential1 = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws1.PreAuthenticate = True
                    ws1.Credentials = MyCredential1
                    ws1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' The update uses the same query and connection string as the load, so it
                    ' writes back to the same RadniNalozi table.
                    ws1.UpdateDst(StrSQLP(1), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                End If

                ' AcceptChanges marks the saved rows as unchanged. If either update call throws,
                ' this line is skipped, the message is shown, and the changes stay pending.
                dsRadniNalog.AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
