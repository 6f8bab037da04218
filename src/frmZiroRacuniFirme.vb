Imports C1.Win.C1TrueDBGrid
Imports Proizvodnja.Funkcije
Imports System.Data.SqlClient

Public Class frmZiroRacuniFirme

    ''' <summary>
    ''' View over the ZiroRacuniFirme table that the grid binds to; it is normally sorted by Red_br,
    ''' and both DodajRed and Kontrola rely on that sort.
    ''' </summary>
    Dim ZiroRacuniFirmeDV As DataView
    ''' <summary>
    ''' Tracks the selected row of the view; its Current and Position drive deleting, copying,
    ''' validation focus and committing grid edits before saving.
    ''' </summary>
    Dim ZiroRacuniFirmeCM As CurrencyManager
    ''' <summary>
    ''' Only index 1 of this array and of ImenaTablica is filled, which matches the count of 1
    ''' passed to XMLDataSet and XMLDataSetLok.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow
    ''' <summary>
    ''' Set by Kontrola to the Red_br of the first row with a blank account number, or 0 when there
    ''' is none.
    ''' </summary>
    Dim TRed_br
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Connection string built once in Load and reused by SpremiDataSet, so both the read and the
    ''' write go to the same database.
    ''' </summary>
    Dim TConnStr3
    ''' <summary>
    ''' Set to 1 by Kontrola when it finds a blank account; the warning message is shown only when
    ''' it is 1.
    ''' </summary>
    Dim KONTR

    ''' <summary>
    ''' Validation runs before saving: if any row lacks an account number, closing is cancelled and
    ''' the grid is moved to that row. If validation passes, the changes are saved and the table is
    ''' emptied.
    ''' </summary>
    Private Sub frmZiroRacuniFirme_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Kontrola() = False Then
                e.Cancel = True
                Exit Sub
            End If

            SpremiDataSet()
            dsZiroRacuniFirme.Tables(0).Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' On a save error, the close is cancelled only if unsaved changes remain and
            ' OdustaniOdZatvaranja returns True; AndAlso skips that call when nothing changed.
            e.Cancel = dsZiroRacuniFirme.HasChanges AndAlso OdustaniOdZatvaranja()
        End Try

    End Sub

    Private Sub frmZiroRacuniFirme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The query is limited to the current firm; SpremiDataSet passes the same statement to
            ' the update call, so reading and writing use one definition.
            StrSQLP(1) = "SELECT * FROM ZiroRacuniFirme WHERE RbFirme=" & ZDekl.RbFirme.ToString
            ImenaTablica(1) = "ZiroRacuniFirme"

            ' Authent 1 selects Windows integrated security; any other value puts the SQL login
            ' and password into the string.
            If ZDekl.Authent = 1 Then
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccessLayer.DataAccess

            ' Rows come either through the web service or locally through DAcc. Both return a
            ' dataset that is merged into dsZiroRacuniFirme, and SpremiDataSet branches the same
            ' way.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Akreditiv As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Akreditiv
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsZiroRacuniFirme.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsZiroRacuniFirme.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr3))
            End If

            ZiroRacuniFirmeDV = New DataView
            With ZiroRacuniFirmeDV
                .Table = dsZiroRacuniFirme.Tables("ZiroRacuniFirme")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Red_br"
            End With
            C1TrueDBGrid1.SetDataBinding(ZiroRacuniFirmeDV, "", True)
            ' The currency manager is taken for the same view object the grid was bound to, so its
            ' Position matches the grid's row.
            ZiroRacuniFirmeCM = CType(Me.BindingContext(ZiroRacuniFirmeDV), CurrencyManager)

            'treba dodati prazan zapis tek ako nema slogova
            If ZiroRacuniFirmeDV.Count = 0 Then
                ' The placeholder number is not blank, so Kontrola lets the form close. Because it
                ' is an Added row, HasChanges becomes True and closing inserts it.
                Dim nRow = dsZiroRacuniFirme.Tables(0).NewRow
                nRow("ID") = 1
                nRow("Red_br") = 1
                nRow("RbFirme") = ZDekl.RbFirme
                nRow("ZirRacun") = "000-000-00000"
                dsZiroRacuniFirme.Tables(0).Rows.Add(nRow)
                nRow.EndEdit()
            End If

            lblRB.Text = ZDekl.RbFirme
            lblFirma.Text = ZDekl.ime_firme

            ' Opens as given up (PONISTI True), which the window's X leaves as it is; Preslikaj answers the pick.
            ZDekl.PONISTI = True

            Prevedi(Me, 0, ZDekl.JEZIK)
            SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Any load failure is reported and SQLSPOJEN is cleared.
            ZDekl.SQLSPOJEN = False
        End Try

    End Sub
    ''' <summary>
    ''' Appends a row with the next Red_br (the last one in Red_br order plus one) and the next Id
    ''' (the highest Id plus one). Example: rows with Red_br 1 and 2 and Ids 4 and 7 give Red_br 3
    ''' and Id 8. Nothing is added while the last row's account is blank, or when STATDOZV is 3.
    ''' </summary>
    Sub DodajRed()
        Try
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If
            Dim Zaglavlje
            Dim Red_br
            Dim Id
            Red_br = 1
            Dim tsort
            ' The caller's sort and filter are saved here and restored before the row is added, so
            ' the grid keeps its order.
            tsort = ZiroRacuniFirmeDV.Sort
            Dim tvrijedn
            ' This sentinel stands in for the last account number when the view is empty, so an
            ' empty view does not block adding.
            tvrijedn = "xxyy"
            ZiroRacuniFirmeDV.Sort = "Red_br"
            If ZiroRacuniFirmeDV.Count > 0 Then
                ' Red_br is read while the caller's RowFilter is still active; Id is read below
                ' only after the filter is cleared.
                Dim MyRowView As DataRowView = ZiroRacuniFirmeDV.Item(ZiroRacuniFirmeDV.Count - 1)
                Red_br = MyRowView.Item("Red_br")
                tvrijedn = MyRowView.Item("ZirRacun")
                Red_br = Red_br + 1
            Else
                Red_br = 1
            End If
            Dim tRowFilter
            tRowFilter = ZiroRacuniFirmeDV.RowFilter
            Dim tstrFilter
            tstrFilter = ""
            ' With the filter cleared, the Id is taken from every row in the view, not just the
            ' visible ones.
            ZiroRacuniFirmeDV.RowFilter = ""
            Id = -1
            ZiroRacuniFirmeDV.Sort = "Id"
            If ZiroRacuniFirmeDV.Count > 0 Then
                Dim MyRowView As DataRowView = ZiroRacuniFirmeDV.Item(ZiroRacuniFirmeDV.Count - 1)
                Id = MyRowView.Item("Id")
                Id = Id + 1
            Else
                Id = 1
            End If
            ZiroRacuniFirmeDV.RowFilter = tRowFilter
            ZiroRacuniFirmeDV.Sort = tsort
            'ako nije unesena vrijednost --> nema dodavanja novog zapisa
            If tvrijedn = "" Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If

            Dim nRow = dsZiroRacuniFirme.Tables("ZiroRacuniFirme").NewRow
            nRow("ID") = Id
            nRow("Red_br") = Red_br
            nRow("RbFirme") = ZDekl.RbFirme
            ' An empty account makes Kontrola refuse to close until it is filled or the row is
            ' deleted, and it makes the next DodajRed call add nothing.
            nRow("ZirRacun") = ""

            dsZiroRacuniFirme.Tables("ZiroRacuniFirme").Rows.Add(nRow)
            nRow.EndEdit()
            Dim neka
            neka = ZiroRacuniFirmeCM.Position
            ' A Position past the end is clamped to the last row, which under the Red_br sort is
            ' the new one.
            ZiroRacuniFirmeCM.Position = ZiroRacuniFirmeDV.Count
            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.Focus()
            ' An account added is not one picked: PONISTI False goes back to the caller only from Preslikaj.
            ZDekl.PONISTI = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        ' This repeats the STATDOZV check inside DodajRed, so the button does nothing in that
        ' state.
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If
        DodajRed()
    End Sub
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub


    ''' <summary>
    ''' Delete only marks the row in the dataset, or drops it if it was never saved. The database is
    ''' changed when SpremiDataSet runs on closing.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim TKonto
            If ZiroRacuniFirmeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim MyRowView As DataRowView = ZiroRacuniFirmeCM.Current
            TKonto = MyRowView.Item("Red_br")
            If MessageBox.Show("Brišete redak?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            MyRowView.Delete()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In copy mode, only the marquee is adjusted. Otherwise, moving to the grid row index equal to
    ''' the view count (the add-new position) calls DodajRed. Example: with 3 rows, Row 3 triggers
    ''' it. If no row was added, the account column is locked and delete is disabled, so nothing can
    ''' be typed into the empty position.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim row
            Dim vrow
            Dim col
            Dim itm
            Dim StrLocked
            vrow = ZiroRacuniFirmeDV.Count
            row = C1TrueDBGrid1.Row
            col = C1TrueDBGrid1.Col
            itm = C1TrueDBGrid1.Columns.Item(col).datafield
            ' Locked columns get a highlighted cell, and editable ones get a dotted border.
            If ZDekl.PRESLIKAJ = True Then
                StrLocked = C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item(itm).locked
                If StrLocked = True Then
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
                End If
            Else
                If chkOmogIzmj.Checked = True Then
                    StrLocked = C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item(itm).locked
                    If StrLocked = True Then
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
                    End If
                Else
                    C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                End If
                If row = vrow Then
                    DodajRed()
                    ' An unchanged count means DodajRed refused, because the last account was
                    ' blank or STATDOZV is 3.
                    If ZiroRacuniFirmeDV.Count = vrow Then 'no row added
                        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ZirRacun").Locked = True
                        btnBrisi.Enabled = False
                    Else
                        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ZirRacun").Locked = False
                        If chkOmogIzmj.Checked = True Then
                            btnBrisi.Enabled = True
                        End If
                    End If
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ZirRacun").Locked = False
                    If chkOmogIzmj.Checked = True Then
                        btnBrisi.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and focuses the first row whose trimmed account number is blank; returns True
    ''' otherwise. On an exception it also returns True, so closing is not blocked.
    ''' </summary>
    Public Function Kontrola()
        Try
            ' AcceptChanges on a copy removes rows marked Deleted, so only rows that will remain
            ' are checked. The real table keeps its pending changes for SpremiDataSet.
            Dim cdt As DataTable = dsZiroRacuniFirme.Tables("ZiroRacuniFirme").Copy
            cdt.AcceptChanges()
            TRed_br = 0
            Dim row As DataRow
            Dim tRBOJ
            For Each row In cdt.Rows
                tRBOJ = row("ZirRacun")
                If Trim(tRBOJ) = "" Then
                    TRed_br = row("Red_br")
                    KONTR = 1
                    Exit For
                End If
            Next
            If TRed_br > 0 Then
                Dim ln
                ' Find searches on the view's sort key, Red_br, and returns that row's index in
                ' the view.
                ln = ZiroRacuniFirmeDV.Find(TRed_br)
                If KONTR = 1 Then
                    MsgBox("Niste upisali broj žiro računa." & vbCr & "Obrišite red ili upišite broj žiro računa pridodanog retka.")
                    C1TrueDBGrid1.Col = 1
                End If

                ZiroRacuniFirmeCM.Position = ln
                C1TrueDBGrid1.Select()

                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return True
        End Try
    End Function

    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Leaving counts as giving up, and Close still runs FormClosing's validation and save.
        ZDekl.PONISTI = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Commits the grid's pending edit, then sends the whole dataset, together with the select
    ''' statement and connection string, to the update call. The status window closes in Finally
    ''' even when the update throws, and the exception then reaches FormClosing's handler.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim frmstat As New frmStatus
        frmstat.Show(prc("Snimam ...") + ControlChars.Cr + prc("Pričekajte... "))
        Try

        ' Without EndCurrentEdit, a value still being typed in the grid would not be counted by
        ' HasChanges and would not be saved.
        If ZiroRacuniFirmeCM IsNot Nothing Then ZiroRacuniFirmeCM.EndCurrentEdit()
        If dsZiroRacuniFirme.HasChanges Then

            Cursor.Current = Cursors.WaitCursor

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Akreditiv As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Akreditiv
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQLP(1), ZDekl.IMELISTMDB, "ZiroRacuniFirme", dsZiroRacuniFirme, TConnStr3)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMELISTMDB, "ZiroRacuniFirme", dsZiroRacuniFirme, TConnStr3)
            End If

        End If
        Finally
            frmstat.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Copies four fields of the selected row into ZDekl for the caller.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        If ZiroRacuniFirmeDV.Count = 0 Then
            Exit Sub
        End If
        Dim MyRowView As DataRowView = ZiroRacuniFirmeCM.Current
        ' Each field is blanked first, so a DBNull column yields an empty string instead of a
        ' value left from an earlier pick.
        ZDekl.preslZirRacun = ""
        ZDekl.preslNazivBanke = ""
        ZDekl.preslSwiftCode = ""
        ZDekl.preslIban = ""

        If IsDBNull(MyRowView.Item("ZirRacun")) = False Then
            ZDekl.preslZirRacun = MyRowView.Item("ZirRacun")
        End If

        If IsDBNull(MyRowView.Item("NazivBanke")) = False Then
            ZDekl.preslNazivBanke = MyRowView.Item("NazivBanke")
        End If

        If IsDBNull(MyRowView.Item("SwiftCode")) = False Then
            ZDekl.preslSwiftCode = MyRowView.Item("SwiftCode")
        End If

        If IsDBNull(MyRowView.Item("Iban")) = False Then
            ZDekl.preslIban = MyRowView.Item("Iban")
        End If

        ' The form closes through FormClosing, so a blank account anywhere still blocks this
        ' choice.
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switches between edit mode and read-only mode. Edit mode gives the three editable columns
    ''' white backgrounds, enables add and delete, and unlocks the split. Read-only mode greys them,
    ''' disables both buttons, locks the split and hides the marquee.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim col
        Dim itm
        Dim StrLocked
        col = C1TrueDBGrid1.Col
        itm = C1TrueDBGrid1.Columns.Item(col).datafield
        If chkOmogIzmj.Checked = True Then
            ' In edit mode, the marquee follows the current column's lock, as in RowColChange.
            StrLocked = C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item(itm).locked
            If StrLocked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
            End If
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ZirRacun").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SwiftCode").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Iban").Style.BackColor = Color.White
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            C1TrueDBGrid1.Splits(0, 0).Locked = False
        Else
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("ZirRacun").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SwiftCode").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Iban").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            C1TrueDBGrid1.Splits(0, 0).Locked = True
        End If
    End Sub

End Class
