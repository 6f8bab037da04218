''' <summary>
''' Loads the Tecajevi rows whose Valuta matches ZDekl.VALUTA into dsTec and shows them in a grid
''' sorted by Datum, where the user can add, edit and delete them. Load and closing build the same
''' database name and connection string. Each then goes either through the RensaVia web service or
''' through the local DataAccess layer, and closing reuses the SELECT from Load to write changes
''' back. A date picker, txtDatum, floats over the Datum cell and writes its text into the grid.
''' DUGME records which button closed the form, and closing reports the outcome to the caller
''' through ZDekl.PONISTI and ZDekl.TECAJ.
''' </summary>
Public Class frmTecajevi

    ''' <summary>
    ''' View over the Tecajevi table sorted by Datum; the grid and myCurrencyManager are both bound
    ''' to it, so their positions index the same rows.
    ''' </summary>
    Dim dv As DataView
    Private myCurrencyManager As CurrencyManager
    ''' <summary>
    ''' Only slot 1 is filled, with the SELECT built in Load; closing passes that same text to the
    ''' update so it targets the same rows.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow, TRed_br As Object
    ''' <summary>
    ''' Set while code assigns txtDatum.Value, so txtDatum_TextChanged does not copy that value back
    ''' into the grid cell.
    ''' </summary>
    Dim _bIgnoreChange As Boolean = False
    ''' <summary>
    ''' 0 when closed through btnIzlaz, 1 through btnPreslikaj; closing reads it to decide what to
    ''' report back.
    ''' </summary>
    Dim DUGME As Integer
    Dim WithEvents DAcc As DataAccessLayer.DataAccess

    Private Sub Tecajevi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim retVal As Object
            Dim ConnStrng As Object
            Dim dt1 As DataTable
            Dim credential As System.Net.NetworkCredential
            ' This first value is always overwritten below; the EXT_ database is used only when
            ' TImeKrsnk equals "Jalnedor".
            retVal = ZDekl.PrefiksBaza + "KnjigZ"
            If ZDekl.TImeKrsnk <> "Jalnedor" Then
                retVal = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                retVal = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If
            lblTecajevi.Text = "Tečajevi za jedan " + ZDekl.VALUTA.ToString
            ' Single quotes in the value are doubled, so O'X is sent as 'O''X' and stays one
            ' literal.
            StrSQLP(1) = "SELECT * From Tecajevi WHERE Valuta='" + Replace(CStr(ZDekl.VALUTA), "'", "''") + "'"
            ImenaTablica(1) = "Tecajevi"
            DAcc = New DataAccessLayer.DataAccess
            ' Authent = 1 uses Windows integrated security; any other value uses the SQL login and
            ' password held in ZDekl.
            If ZDekl.Authent = 1 Then
                ConnStrng = "Server=" + ZDekl.ImeServera + "; DataBase=" + retVal + ";Integrated Security=SSPI"
            Else
                ConnStrng = "Server=" + ZDekl.ImeServera + "; DataBase=" + retVal + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            ' Both paths return a dataset for the single query, which is merged into dsTec so the
            ' grid binds to a local copy.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                credential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsTec.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, retVal, ConnStrng))
            Else
                dsTec.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, retVal, ConnStrng))
            End If
            dt1 = dsTec.Tables(0)
            dv = New DataView
            With dv
                ' Sorting by Datum makes the last entry of dv the latest date, which DodajRed
                ' reads through dv(dv.Count - 1).
                .Table = dsTec.Tables("Tecajevi")
                .AllowDelete = True
                .AllowEdit = True
                .Sort = "Datum"
            End With
            If ZDekl.PRESLIKAJ = False Then
                btnPreslikaj.Visible = False
            End If
            C1TrueDBGrid1.Columns("Datum").NumberFormat = "Short Date"
            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.SetDataBinding(dv, "", True)
            C1TrueDBGrid1.Style.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
            txtDatum.Height = 15
            DUGME = 0
            ' The currency manager is taken for the same dv the grid is bound to, so Current is
            ' the row selected in the grid.
            myCurrencyManager = CType(Me.BindingContext.Item(dv), CurrencyManager)
            Prevedi(Me, 0, ZDekl.JEZIK)
            SrediDugmadImages(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try
            Dim dc As C1.Win.C1TrueDBGrid.C1DataColumn
            Dim rct As Rectangle
            ' With no rows there is no cell to mark or overlay, so the handler stops before
            ' touching the picker.
            If dv.Count > 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                Exit Sub
            End If
            ' The grid's Col is a display index; it is mapped to its data column to learn which
            ' field is selected.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
            If dc.DataField = "Datum" Then
                ' Cell bounds are relative to the grid, so they are projected to the screen and
                ' back into the form's client area, where the picker is placed 3 pixels higher.
                rct = C1TrueDBGrid1.Splits(0).GetCellBounds(C1TrueDBGrid1.Row, C1TrueDBGrid1.Col)
                'Project the cell to screen
                rct = C1TrueDBGrid1.RectangleToScreen(rct)
                ' use two points to project to client area of form
                'and set the location and size to DateTimePicker
                txtDatum.Location = New Point(Me.RectangleToClient(rct).Location.X, Me.RectangleToClient(rct).Location.Y - 3)
                txtDatum.Size = rct.Size
                _bIgnoreChange = True
                ' A cell that holds no date, such as an empty value, shows today's date in the
                ' picker.
                If IsDate(dc.CellValue(C1TrueDBGrid1.Row)) Then
                    txtDatum.Value = CDate(dc.CellValue(C1TrueDBGrid1.Row))
                Else
                    txtDatum.Value = Date.Today
                End If
                _bIgnoreChange = False
                txtDatum.Visible = True
                txtDatum.Focus()
            Else
                txtDatum.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub DodajRed()
        Dim newRow As DataRow
        Dim rb As Object
        Dim datum As Date
        Dim opisn As Object
        Dim tecaj As Object
        Dim dr As DataRowView
        Dim pozi As Object
        Try
            ' STATDOZV = 3 blocks adding here as well as in btnDodaj_Click.
            If ZDekl.STATDOZV = 3 Then Exit Sub
            ' Preset to a nonzero value, so with an empty view the zero check below passes and the
            ' first row is added.
            tecaj = "98716489"
            If dv.Count > 0 Then
                dr = CType(myCurrencyManager.Current, DataRowView)
                opisn = dr.Item("Tecaj1")
                ' If the selected row still has all three values at zero, no new row is added and
                ' the caller is told, through PONISTI, that the step was cancelled.
                If dr.Item("Tecaj1") = 0 And dr.Item("Tecaj2") = 0 And dr.Item("Tecaj3") = 0 Then
                    C1TrueDBGrid1.Focus()
                    MsgBox("Niste upisali iznos tečaja.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
                ' The last row in the Datum sort is checked too; if its Tecaj1 is zero, the method
                ' leaves without a message.
                dr = dv(dv.Count - 1)
                tecaj = dr.Item("Tecaj1")
                txtDatum.Focus()
                rb = rb + 1
            Else
                rb = 1
            End If
            If tecaj = 0 Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If
            ' The day and month come from today and the year from ZDekl.GODINA; the text is turned
            ' into a date under the current culture's day and month order.
            datum = "#" + DateAndTime.Day(Now).ToString + "/" + Month(Now).ToString + "/" + ZDekl.GODINA.ToString + "#"
            newRow = dsTec.Tables(0).NewRow
            newRow("Valuta") = ZDekl.VALUTA
            newRow("Datum") = DateValue(datum).ToShortDateString
            ' New rows start at zero in all three columns, which makes the check above refuse
            ' another row until one value is filled in.
            newRow("Tecaj1") = 0
            newRow("Tecaj2") = 0
            newRow("Tecaj3") = 0
            dsTec.Tables(0).Rows.Add(newRow)
            newRow.EndEdit()
            pozi = myCurrencyManager.Position
            ' Moves to the last row of the sorted view.
            myCurrencyManager.Position = dv.Count - 1
            ' Switching the column away and back, with DoEvents between, raises RowColChange
            ' again, so the picker is placed over the selected row's Datum cell.
            C1TrueDBGrid1.Col = 2
            Application.DoEvents()
            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.Focus()
            ZDekl.PONISTI = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub txtDatum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.TextChanged
        ' Skips changes made by code; only user edits of the picker reach the grid.
        If _bIgnoreChange Then Exit Sub
        Dim dc As C1.Win.C1TrueDBGrid.C1DataColumn
        ' The picker is shown only while the Datum column is selected, so the current column here
        ' is Datum.
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
        dc.Text = txtDatum.Text
    End Sub
    Private Sub frmTecajevi_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim dr As DataRowView
        Dim ConnStrng As Object
        Dim credential As System.Net.NetworkCredential
        Try
            Dim retVal As Object
            retVal = ZDekl.PrefiksBaza + "KnjigZ"
            If ZDekl.TImeKrsnk <> "Jalnedor" Then
                retVal = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                retVal = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If
            ' Commits a pending grid edit into its row; without this, HasChanges would miss the
            ' last edit and it would not be saved.
            If myCurrencyManager IsNot Nothing Then myCurrencyManager.EndCurrentEdit()
            If ZDekl.Authent = 1 Then
                ConnStrng = "Server=" + ZDekl.ImeServera + "; DataBase=" + retVal + ";Integrated Security=SSPI"
            Else
                ConnStrng = "Server=" + ZDekl.ImeServera + "; DataBase=" + retVal + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            ' Nothing is sent when no row was added, edited or deleted.
            If dsTec.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    credential = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = credential
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), retVal, "Tecajevi", dsTec, ConnStrng)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), retVal, "Tecajevi", dsTec, ConnStrng)
                End If
            End If
            If DUGME = 0 Then ZDekl.PONISTI = True
            ' For the copy button, the value returned depends on the selected grid column: column
            ' 2 gives Tecaj2, column 3 gives Tecaj3, and any other column gives Tecaj1.
            If DUGME = 1 Then
                ZDekl.PONISTI = False
                ' With no rows there is nothing to return, so the result counts as cancelled and
                ' the table is left uncleared.
                If dv.Count = 0 Then
                    ZDekl.PONISTI = True
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
                dr = CType(myCurrencyManager.Current, DataRowView)
                ZDekl.TECAJ = dr.Item("Tecaj1")
                If C1TrueDBGrid1.Col = 1 Then ZDekl.TECAJ = dr.Item("Tecaj1")
                If C1TrueDBGrid1.Col = 2 Then ZDekl.TECAJ = dr.Item("Tecaj2")
                If C1TrueDBGrid1.Col = 3 Then ZDekl.TECAJ = dr.Item("Tecaj3")
            End If
            ' The rows are cleared after saving, so dsTec holds nothing once the form has closed.
            dsTec.Tables(0).Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' After an error, closing is cancelled only when unsaved changes remain and
            ' OdustaniOdZatvaranja returns True.
            e.Cancel = dsTec.HasChanges AndAlso OdustaniOdZatvaranja()
        End Try
    End Sub
    Private Sub txtDatum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatum.KeyPress
        ' Only digits and Backspace reach the picker; any other key beeps and is dropped.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = Chr(Keys.Back) Then
            Beep()
            e.Handled = True
        End If
        ' Enter is not a digit, so it also beeps above, and then it returns focus to the grid at
        ' column 1.
        If e.KeyChar = Chr(Keys.Enter) Then
            C1TrueDBGrid1.Focus()
            Me.C1TrueDBGrid1.Col = 1
        End If
    End Sub
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim dc As C1.Win.C1TrueDBGrid.C1DataColumn
        Dim x As Object
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
        ' Typing into the Datum cell is suppressed, so dates can be changed only through the
        ' picker.
        If dc.DataField = "Datum" Then
            e.Handled = True
        End If
    End Sub
    Private Sub C1TrueDBGrid1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles C1TrueDBGrid1.Validating
    End Sub
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim dc As C1.Win.C1TrueDBGrid.C1DataColumn
        Dim brStna As Object
        dc = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn
        ' A non-numeric entry in any of the three Tecaj columns puts back the old value and
        ' cancels the update, so only numbers reach the row.
        If dc.DataField = "Tecaj1" Or dc.DataField = "Tecaj2" Or dc.DataField = "Tecaj3" Then
            If dc.DataField = "Tecaj1" Then brStna = C1TrueDBGrid1.Columns("Tecaj1").Value
            If dc.DataField = "Tecaj2" Then brStna = C1TrueDBGrid1.Columns("Tecaj2").Value
            If dc.DataField = "Tecaj3" Then brStna = C1TrueDBGrid1.Columns("Tecaj3").Value
            If IsNumeric(brStna) = False Then
                MsgBox("Mora se upisati broj.")
                C1TrueDBGrid1.Columns(e.ColIndex).Value = e.OldValue
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        ' Up and Down arrows move the grid row from inside the picker; the row change then moves
        ' the picker to that row's Datum cell.
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.MoveNext()
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.MovePrevious()
        End If
    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Call DodajRed()
    End Sub
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Dim dr As DataRowView
        Try
            If dv.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            ' Nothing is deleted unless the user confirms with Yes.
            If MessageBox.Show("Briši redak?" + vbCr + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
            dr = CType(myCurrencyManager.Current, DataRowView)
            ' The deleted row leaves dv at once but stays in the table as a deletion, which the
            ' update on closing sends to the database.
            dr.Delete()
            ' When the last row is gone, the picker and marquee are hidden, because RowColChange
            ' leaves early on an empty view and would not hide them.
            If dv.Count = 0 Then
                txtDatum.Visible = False
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            End If
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        DUGME = 0
        Me.Close()
    End Sub
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        DUGME = 1
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Selects the Tecaj1 column on the last row of the Datum sort, which is the latest date.
        Dim BrojStupcaC1 As Object = Me.C1TrueDBGrid1.Splits(0).DisplayColumns("Tecaj1")
        C1TrueDBGrid1.Col = Me.C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(BrojStupcaC1)
        myCurrencyManager.Position = dv.Count - 1
        C1TrueDBGrid1.Focus()

    End Sub
End Class
