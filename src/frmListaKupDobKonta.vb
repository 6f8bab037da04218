Imports C1.Win.C1TrueDBGrid
Public Class frmListaKupDobKonta
    ''' <summary>
    ''' View over the partner's account rows, sorted by Broj. DodajRed treats its last item as the
    ''' highest number, and Kontrola's Find looks rows up by Broj, so both depend on this sort key.
    ''' </summary>
    Dim ListaKupDobKontaDV As DataView
    ''' <summary>
    ''' Taken from the form's BindingContext for the same view, so its Position and Current follow
    ''' the grid's selected row.
    ''' </summary>
    Dim ListaKupDobKontaCM As CurrencyManager
    ''' <summary>
    ''' Only index 1 of these arrays is filled, and a count of 1 is passed to the loaders. The same
    ''' query is reused by SpremiDataSet as the select for saving.
    ''' </summary>
    Dim StrSQLP(2) As String
    Dim ImenaTablica(2) As String
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow
    ''' <summary>
    ''' Broj of the first incomplete row found by Kontrola; 0 means every row passed.
    ''' </summary>
    Dim TRed_br
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Connection string built once in Load and reused for saving, so load and save reach the same
    ''' database.
    ''' </summary>
    Dim TConnStr3

    ''' <summary>
    ''' Set by Kontrola to 1 when Opis is missing and 2 when Konto is missing. It is only read when
    ''' TRed_br was set in the same pass.
    ''' </summary>
    Dim KONTR

    ''' <summary>
    ''' Closing is cancelled while any row is incomplete. Otherwise changes are saved and the table
    ''' is emptied. If saving throws, the close is cancelled only when changes remain and
    ''' OdustaniOdZatvaranja agrees; AndAlso skips that call when nothing is pending.
    ''' </summary>
    Private Sub frmListaKupDobKonta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Kontrola() = False Then
                e.Cancel = True
            Else
                SpremiDataSet()
                dsListaKupDobKonta.Tables(0).Clear()
            End If
        Catch s As Exception
            MessageBox.Show(s.Message)
            e.Cancel = dsListaKupDobKonta.HasChanges AndAlso OdustaniOdZatvaranja()

        End Try
    End Sub

    Private Sub frmListaKupDobKonta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Filtering by the partner's Idb limits the dataset to that partner's rows, which is
            ' why DodajRed stamps new rows with the same Idb.
            StrSQLP(1) = "SELECT * FROM ListaKupDobKonta WHERE Idb=" & IDPartnPartnera.ToString
            ImenaTablica(1) = "ListaKupDobKonta"

            ' Authent = 1 selects Windows integrated security; any other value logs in with
            ' LoginID and Password.
            If Authent = 1 Then
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If
            DAcc = New DataAccessLayer.DataAccess

            ' Both paths take the same query arrays and merge the result into dsListaKupDobKonta,
            ' so the rest of the form does not care where the data came from.
            If PREKO_WEB_SERVISA = True Then

                Dim wsCrd = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = wsCrd

                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                dsListaKupDobKonta.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr3))
            Else
                dsListaKupDobKonta.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr3))
            End If

            ListaKupDobKontaDV = New DataView
            With ListaKupDobKontaDV
                .Table = dsListaKupDobKonta.Tables("ListaKupDobKonta")
                .Sort = "Broj"
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            C1TrueDBGrid1.SetDataBinding(ListaKupDobKontaDV, "", True)
            ListaKupDobKontaCM = Me.BindingContext(ListaKupDobKontaDV)

            lblNaziv.Text = ImePartnera
            lblRB.Text = RBPartnera
            lblIDPartn.Text = IDPartnPartnera
            lblBroj.Text = StrBrojPartnera

            PONISTI = True
            Prevedi(Me, 0, JEZIK)

            SrediDugmadImages(Me)

            ' STATDOZV = 3 is a read-only mode: the edit switch and Add button are disabled, and
            ' DodajRed and btnDodaj return at once.
            If STATDOZV = 3 Then
                chkOmogIzmj.Enabled = False
                btnDodaj.Enabled = False
                TZabrIzmjene = True
            End If

        Catch s As Exception
            MessageBox.Show(s.Message)
            SQLSPOJEN = False
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Appends a row numbered one past the last Broj in the sorted view, so after rows 1..4 the new
    ''' row gets 5. It refuses, focusing the grid and setting PONISTI True, when the current row or
    ''' the last row still has an empty Opis. This stops a chain of blank rows.
    ''' </summary>
    Public Sub DodajRed()
        Try
            If STATDOZV = 3 Then
                Exit Sub
            End If

            Dim TekOpis, broj, opis
            broj = 0
            ' Non-empty placeholder so an empty table passes the Opis check below and gets Broj 1.
            opis = "xxyy"
            If ListaKupDobKontaDV.Count > 0 Then
                Dim red As DataRowView = ListaKupDobKontaCM.Current
                TekOpis = red("Opis")
                If TekOpis = "" Then
                    C1TrueDBGrid1.Focus()
                    PONISTI = True
                    Exit Sub
                End If
                ' With the view sorted by Broj, its last item holds the highest number.
                red = ListaKupDobKontaDV.Item(ListaKupDobKontaDV.Count - 1)
                broj = red.Item("Broj")
                opis = red.Item("Opis")
                ' Broj is normalised before incrementing: DBNull or Nothing becomes 0, and
                ' non-numeric text goes through Val, so "7a" becomes 7 and the new row gets 8.
                If IsDBNull(broj) Then broj = 0
                If broj = Nothing Then broj = 0
                If Not IsNumeric(broj) Then broj = Val(broj)
                broj += 1
            Else
                broj = 1
            End If

            If opis = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                Exit Sub
            End If

            Dim newRow As DataRow = dsListaKupDobKonta.Tables("ListaKupDobKonta").NewRow()
            newRow("Broj") = broj
            ' Empty Opis and Konto make Kontrola flag this row until the user fills both.
            newRow("Opis") = ""
            newRow("Konto") = ""

            newRow("Idb") = IDPartnPartnera

            dsListaKupDobKonta.Tables("ListaKupDobKonta").Rows.Add(newRow)

            newRow.EndEdit()
            Dim tekuca = ListaKupDobKontaCM.Position
            ' CurrencyManager clamps a position past the end to the last item. Since the new Broj
            ' is the largest, that is the new row.
            ListaKupDobKontaCM.Position = ListaKupDobKontaDV.Count

            C1TrueDBGrid1.Col = 0

            C1TrueDBGrid1.Focus()

            ' PONISTI False tells RowColChange a row was added, so the delete button may be
            ' enabled.
            PONISTI = False

        Catch s As Exception
            MessageBox.Show(s.Message)

        End Try

    End Sub


    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        If STATDOZV = 3 Then
            Exit Sub
        End If
        DodajRed()

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Delete only marks the row in the dataset. The database row goes away when SpremiDataSet runs
    ''' at close.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try

            If ListaKupDobKontaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim red As DataRowView = ListaKupDobKontaCM.Current

            If MessageBox.Show("Briši redakak?" & Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If

            red.Delete()

            C1TrueDBGrid1.Focus()

        Catch s As Exception
            MessageBox.Show(s.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the marquee from edit mode and column lock. When the grid moves to row index equal to
    ''' the view count (the slot past the last data row), a real row is appended through DodajRed
    ''' instead. With rows 0..2, moving to row 3 calls DodajRed. An empty grid is not auto-filled.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim CNT, tekr, tekk, naziv
        Try
            CNT = ListaKupDobKontaDV.Count()
            tekr = C1TrueDBGrid1.Row
            tekk = C1TrueDBGrid1.Col
            naziv = C1TrueDBGrid1.Columns.Item(tekk).datafield

            If chkOmogIzmj.Checked = True Then
                If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(naziv).locked = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                Else
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
            End If

            If tekr = CNT Then

                If tekr > 0 Then
                    DodajRed()
                End If

                ' PONISTI still True means DodajRed declined, so delete is disabled on that empty
                ' slot.
                If PONISTI = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    btnBrisi.Enabled = False
                Else
                    If chkOmogIzmj.Checked = True Then btnBrisi.Enabled = True
                End If

            Else
                If chkOmogIzmj.Checked = True Then btnBrisi.Enabled = True
            End If

        Catch s As Exception
            MessageBox.Show(s.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Scans a copy of the table for the first row with a blank Opis or Konto, moves the grid to
    ''' it, names the missing field and returns False. Returns True when all rows are complete.
    ''' </summary>
    Public Function Kontrola()
        Try
            Dim dv As DataTable = dsListaKupDobKonta.Tables("ListaKupDobKonta").Copy()
            ' AcceptChanges on the copy drops rows marked deleted, so they are neither checked nor
            ' read, which would throw.
            dv.AcceptChanges()
            Dim rw As DataRow
            Dim StrTekst
            TRed_br = 0
            For Each rw In dv.Rows

                StrTekst = rw.Item("Opis")
                If Trim(StrTekst) = "" Then
                    TRed_br = rw.Item("Broj")
                    KONTR = 1
                    Exit For
                End If

                StrTekst = rw.Item("Konto")
                If Trim(StrTekst) = "" Then
                    TRed_br = rw.Item("Broj")
                    KONTR = 2
                    Exit For
                End If

            Next
            If TRed_br > 0 Then
                ' Find searches the sort key Broj and returns the row's index in the view.
                Dim PozReda = ListaKupDobKontaDV.Find(TRed_br)
                If KONTR = 1 Then
                    MsgBox("Niste upisali Opis." + Chr(13) & "Obrišite red ili upišite opis pridodanog tekućeg računa.")
                    C1TrueDBGrid1.Col = 1
                End If
                If KONTR = 2 Then
                    MsgBox("Niste upisali konto." + Chr(13) & "Obrišite red ili upišite konto.")
                    C1TrueDBGrid1.Col = 2
                End If

                ListaKupDobKontaCM.Position = PozReda

                C1TrueDBGrid1.Select()
                Return False

            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Returning True on error lets the form close instead of trapping the user.
            Return True
        End Try
    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True      '* Za ponistavanje F4 i F5 (liste Artikala i Partnera)
        Me.Close()

    End Sub


    ''' <summary>
    ''' Writes pending changes through the same web-service or local path used for loading, keyed by
    ''' the load query. The status window is closed in Finally even when the update throws.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim mess As New frmStatus
        mess.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
        Try


        Dim wsCrd As System.Net.NetworkCredential

        ' Commits the cell being edited into the dataset first, otherwise HasChanges could miss
        ' the last edit.
        BindingContext(ListaKupDobKontaDV).EndCurrentEdit()
        If dsListaKupDobKonta.HasChanges Then

            Cursor.Current = Cursors.WaitCursor

            If PREKO_WEB_SERVISA = True Then

                wsCrd = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = wsCrd

                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLP(1), IMEMDB, "ListaKupDobKonta", dsListaKupDobKonta, TConnStr3)

            Else

                DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "ListaKupDobKonta", dsListaKupDobKonta, TConnStr3)

            End If

        End If
        Finally
            mess.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Toggles edit mode: white columns, enabled buttons and an unlocked split when checked; grey,
    ''' disabled and locked otherwise.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim tekk, naziv
        tekk = C1TrueDBGrid1.Col
        naziv = C1TrueDBGrid1.Columns.Item(tekk).datafield

        If chkOmogIzmj.Checked = True Then
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(naziv).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If

            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Opis").style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Konto").style.BackColor = Color.White
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            C1TrueDBGrid1.Splits(0, 0).Locked = False
        Else
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Opis").style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Konto").style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Refresh()
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            C1TrueDBGrid1.Splits(0, 0).Locked = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the current row's Broj, Opis and Konto into shared variables and closes with PONISTI
    ''' False, unlike btnIzlaz, which sets it True. The close still passes through Kontrola and the
    ''' save in FormClosing.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        Try
            Dim red As DataRowView = ListaKupDobKontaCM.Current
            RBTIP = red("Broj")
            preslOpis = red("Opis")
            PreslKonto = red("Konto")
            PONISTI = False
            Me.Close()
        Catch s As Exception
            MessageBox.Show(s.Message)
        End Try

    End Sub

End Class
