''' <summary>
''' Loads the ListJedMj table of units of measure into dsListJedMj and binds it to the grid through
''' a DataView and a CurrencyManager on that same view. Load, save and both connection modes pick a
''' web service or the local DataAccess object from ZDekl.PREKO_WEB_SERVISA, using one connection
''' string built at load. Rows get consecutive Broj values capped at 15, and an empty table is
''' seeded with five default units. On closing, Kontrola drops blank rows and cancels the close
''' while a numbered row has no name; otherwise SpremiDataSet writes the changes back. Only the pick
''' button sets ZDekl.PONISTI to False and returns the current row through Dekl.
''' </summary>
Public Class frmListaJedMj
    Private ListJedMjDV As DataView
    Private ListJedMjCM As CurrencyManager
    Public glForm As frmGlavna
    Private StrSQLP(1) As String
    Private ImenaTablica(1) As String
    Private ws As New RensaVia.FenmeFen
    Private MaxRow
    Private TRed_br
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Private TConnStr2
    Private UkBrJedMere
    ''' <summary>
    ''' Holds unit names at indexes 0 to 12, filled in view order by DodajJediniceMere, with the
    ''' filled count kept in UkBrJedMere.
    ''' </summary>
    Private JedMere(12)

    Private Sub ListaJedMj_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Validation runs before saving: if a numbered row lacks a name, the close is
            ' cancelled and nothing is written.
            If Kontrola() = True Then
                e.Cancel = True
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            SpremiDataSet()
            ' Rows are cleared once saved, so the table is empty when Load merges into it again.
            dsListJedMj.Tables(0).Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' If saving throws, the changes are still pending (AcceptChanges was skipped), so the
            ' user is asked whether to stay rather than lose them.
            e.Cancel = dsListJedMj.HasChanges AndAlso OdustaniOdZatvaranja()
        End Try
    End Sub

    Private Sub ListaJedMj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            StrSQLP(1) = "SELECT * FROM ListJedMj"
            ImenaTablica(1) = "ListJedMj"
            ' Authent 1 selects Windows integrated security; any other value sends the stored
            ' login and password.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";User Id=" & ZDekl.LoginID & ";" & _
                    "Password=" & ZDekl.Password & ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim NetCrd As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = NetCrd
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' Credentials and URL are set before every call. Only index 1 of StrSQLP and
                ' ImenaTablica is filled, matching the count argument 1.
                dsListJedMj.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                dsListJedMj.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If
            ListJedMjDV = New DataView
            With ListJedMjDV
                .Table = dsListJedMj.Tables("ListJedMj")
            End With

            ' Taken from the form's BindingContext for the view the grid binds to, so Current and
            ' Position follow the grid's selected row.
            ListJedMjCM = BindingContext.Item(ListJedMjDV)
            C1TrueDBGrid1.SetDataBinding(ListJedMjDV, "", True)
            If ListJedMjDV.Count > 0 Then
                C1TrueDBGrid1.MarqueeStyle = 2
            Else
                C1TrueDBGrid1.MarqueeStyle = 5
            End If
            ' Seeding happens only on an empty table, so defaults never duplicate existing units.
            If ListJedMjDV.Count = 0 Then
                DodajJediniceMere()
            End If
            ZDekl.PONISTI = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row whose Broj is one past the last row's Broj in view order. Example: last Broj 4
    ''' gives a new Broj 5. On an empty view MaxRow is set to 1, so the first added row gets Broj 2.
    ''' Nothing is added when the current row or the last row already has Broj 15.
    ''' </summary>
    Public Sub DodajRed()
        Try
            If ZDekl.STATDOZV = 3 Then Exit Sub
            Dim TendCM
            Dim Trow As DataRow
            Dim MaxRow = 15
            Dim TRvc As DataRowView
            If ListJedMjDV.Count > 0 Then
                TRvc = ListJedMjCM.Current
                Dim TRed_br = TRvc("Broj")
                ' A current row at the cap of 15 blocks adding, even if the last row is lower.
                If TRed_br = 15 Then
                    C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
                TRvc = ListJedMjDV(ListJedMjDV.Count - 1)
                MaxRow = TRvc("Broj")
            Else
                MaxRow = 1
            End If
            If MaxRow = 15 Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If
            Trow = dsListJedMj.Tables(0).NewRow
            ' The name starts empty; Kontrola will keep the form open until it is filled in.
            Trow("Jed_mj") = ""
            Trow("Broj") = MaxRow + 1
            dsListJedMj.Tables(0).Rows.Add(Trow)
            Trow.EndEdit()
            TendCM = ListJedMjCM.Position
            ' Moves the CurrencyManager to the end so the new row becomes current for editing.
            ListJedMjCM.Position = ListJedMjDV.Count
            C1TrueDBGrid1.Col = 0
            C1TrueDBGrid1.Focus()
            ' A unit added is not one picked: PONISTI False goes back to the caller only from Preslikaj.
            ZDekl.PONISTI = True
            C1TrueDBGrid1.Col = 0
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Call DodajRed()
    End Sub

    ''' <summary>
    ''' Switches edit mode: checked unlocks both columns, whitens them and enables add and delete;
    ''' unchecked locks and greys them and disables both buttons. The marquee choice when enabling
    ''' depends on whether the current column was still locked.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim PoljeIliKolona
        PoljeIliKolona = C1TrueDBGrid1.Col
        Dim ImePolja = C1TrueDBGrid1.Columns.Item(PoljeIliKolona).datafield
        If chkOmogIzmj.Checked = True Then
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ImePolja).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = 2
            Else
                C1TrueDBGrid1.MarqueeStyle = 1
            End If
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Broj").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Jed_mj").Style.BackColor = Color.White
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Broj").Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Jed_mj").Locked = False
        Else
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = 3
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Broj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Jed_mj").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Broj").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Jed_mj").Locked = True
        End If
        C1TrueDBGrid1.Focus()
    End Sub

    Public Sub SpremiDataSet()
        ' Commits any edit still open in the grid, otherwise HasChanges would not see the last
        ' typed value.
        BindingContext.Item(ListJedMjDV).EndCurrentEdit()
        If dsListJedMj.HasChanges = True Then
            Cursor.Current = Cursors.WaitCursor
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim NetCrd As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = NetCrd
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQLP(1), IMEMDB, "ListJedMj", dsListJedMj, TConnStr2)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "ListJedMj", dsListJedMj, TConnStr2)
            End If
            ' Runs only after the update call returns, so the same changes are not sent twice; a
            ' failed update leaves them pending.
            dsListJedMj.AcceptChanges()
        End If
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            If ListJedMjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim DRCM As DataRowView = ListJedMjCM.Current
            If MessageBox.Show("Briši redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If
            ' Only marks the row deleted in the table; the database row is removed when
            ' SpremiDataSet runs at close.
            DRCM.Delete()
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a row has a Broj but no name, after moving the grid to that row. Blank
    ''' rows with Broj 0 and an empty name are deleted first.
    ''' </summary>
    Private Function Kontrola()
        Dim i, TRed_br, NazIme2
        Dim Greska = False
        ' Walks backwards because each Delete removes the row from the view and would shift the
        ' later indexes.
        For i = ListJedMjDV.Count - 1 To 0 Step -1
            Dim DRCM As DataRowView = ListJedMjDV(i)
            TRed_br = DRCM("Broj")
            NazIme2 = DRCM("Jed_mj")
            If Trim(TRed_br) = 0 And Trim(NazIme2) = "" Then DRCM.Delete()
        Next
        ' Reading a field of a deleted row throws, so AcceptChanges is run on a copy to drop them
        ' there while the real table keeps its pending deletes for saving.
        Dim TempTbl As DataTable = dsListJedMj.Tables("ListJedMj").Copy
        TempTbl.AcceptChanges()
        For Each Rw As DataRow In TempTbl.Rows
            TRed_br = Rw("Broj")
            NazIme2 = Rw("Jed_mj")
            If Trim(TRed_br) <> "" And Trim(NazIme2) = "" Then
                MsgBox("Niste upisali naziv.")
                _findRowJedanPoJedan0(TRed_br, "Broj", ListJedMjCM, ListJedMjDV)
                Greska = True
                ' Puts the cursor on the name column of the offending row.
                C1TrueDBGrid1.Col = 1
                Exit For
            End If
        Next
        Return Greska
    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        If ListJedMjDV.Count = 0 Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        ' Tells the caller a unit was picked; the close that follows still passes through
        ' validation and saving.
        ZDekl.PONISTI = False
        Dim DRCM As DataRowView = ListJedMjCM.Current
        Dekl.PreslBroj = DRCM("Broj")
        Dekl.PreslJedMj = DRCM("Jed_mj")
        Me.Close()
    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim PoljeIliKolona
        PoljeIliKolona = C1TrueDBGrid1.Col
        Dim ImePolja = C1TrueDBGrid1.Columns.Item(PoljeIliKolona).datafield
        If ImePolja = "Jed_mj" Then
            Dim DRCM As DataRowView = ListJedMjCM.Current
            ' Typing into the name of the row numbered 0 is swallowed, keeping that unit's name
            ' fixed from the grid.
            If Trim(DRCM("Broj")) = 0 Then e.Handled = True
        End If
    End Sub
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs)
        Dim Crec
        Crec = ListJedMjDV.Count
        Dim Rw = C1TrueDBGrid1.Row
        ' Row index equal to Count is the grid's new-row line past the data, so entering it adds a
        ' real numbered row instead.
        If Rw = Crec Then DodajRed()
    End Sub

    ''' <summary>
    ''' Seeds Broj 0 to 4 with five default units only when the view is empty, then always copies
    ''' every view row's name into JedMere and its count into UkBrJedMere.
    ''' </summary>
    Public Sub DodajJediniceMere()
        If ListJedMjDV.Count = 0 Then
            Dim TRow As DataRow = dsListJedMj.Tables("ListJedMj").NewRow
            TRow("Broj") = 0
            TRow("Jed_mj") = "kom"
            dsListJedMj.Tables("ListJedMj").Rows.Add(TRow)
            TRow.EndEdit()
            TRow = dsListJedMj.Tables("ListJedMj").NewRow
            TRow("Broj") = 1
            TRow("Jed_mj") = "kg"
            dsListJedMj.Tables("ListJedMj").Rows.Add(TRow)
            TRow.EndEdit()
            TRow = dsListJedMj.Tables("ListJedMj").NewRow
            TRow("Broj") = 2
            TRow("Jed_mj") = "met"
            dsListJedMj.Tables("ListJedMj").Rows.Add(TRow)
            TRow.EndEdit()
            TRow = dsListJedMj.Tables("ListJedMj").NewRow
            TRow("Broj") = 3
            TRow("Jed_mj") = "lit"
            dsListJedMj.Tables("ListJedMj").Rows.Add(TRow)
            TRow.EndEdit()
            TRow = dsListJedMj.Tables("ListJedMj").NewRow
            TRow("Broj") = 4
            TRow("Jed_mj") = "gram"
            dsListJedMj.Tables("ListJedMj").Rows.Add(TRow)
            TRow.EndEdit()

        End If
        Dim Brojac = 0
        Dim TDRV As DataRowView
        For Each TDRV In ListJedMjDV
            Dim TDR As DataRow = TDRV.Row
            JedMere(Brojac) = TDR("Jed_mj")
            Brojac += 1
        Next
        UkBrJedMere = Brojac
    End Sub

End Class
