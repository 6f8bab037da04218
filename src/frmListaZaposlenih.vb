Imports C1.Win.C1TrueDBGrid
''' <summary>
''' Form for editing the Zaposleni table in a grid. Load fills dsZaposleni through either the web
''' service or DataAccess, and SpremiDataSet writes edits back. FormClosing refuses to close while
''' any row lacks Ime or Sifra. Results for the calling code are left in shared variables such as
''' PONISTI and the presl values.
''' </summary>
Public Class frmListaZaposlenih
    ''' <summary>
    ''' View over the Zaposleni table, normally sorted by Red_br. DodajRed briefly re-sorts it by
    ''' IDZap, so view indexes depend on the sort in force at that moment.
    ''' </summary>
    Private ZaposleniDV As DataView
    ''' <summary>
    ''' Taken from the form's BindingContext for ZaposleniDV, so its Position and Current are the
    ''' row the grid shows as selected in every handler.
    ''' </summary>
    Private ZaposleniCM As CurrencyManager
    ''' <summary>
    ''' Both arrays are sized 2 but only index 1 is filled. It holds the query and table name passed
    ''' with a count of 1 to the dataset load and save calls.
    ''' </summary>
    Private StrSQLP(1) As String
    Private ImenaTablica(1) As String
    Private ws As New Proizvodnja.RensaVia.FenmeFen
    ''' <summary>
    ''' TRed_br is set by Kontrola to the Red_br of the first incomplete row. DodajRed declares a
    ''' local with the same name, so it never touches this field.
    ''' </summary>
    Private MaxRow, TRed_br
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' TConnStr2 is built once in Load for IMELISTMDB and reused for saving and refreshing. KONTR
    ''' is 1 for a missing Ime and 2 for a missing Sifra, and is set only when Kontrola finds such a
    ''' row.
    ''' </summary>
    Private TConnStr2, KONTR

    Private Sub frmListaZaposlenih_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Runs on every activation, including each time focus returns from frmDozvole, so
        ' DodajPolje is called repeatedly with the same OIB arguments.
        DodajPolje(IMELISTMDB, "Zaposleni", "OIB", "NVarChar(11)")
    End Sub

    Private Sub frmListaZaposlenih_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            StrSQLP(1) = "SELECT * FROM Zaposleni"
            ImenaTablica(1) = "Zaposleni"

            ' Authent 1 selects integrated security; any other value builds a login-based
            ' connection string from LoginID and Password.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both paths take the same query, table name and connection string. Whichever is used,
            ' the returned dataset is merged into dsZaposleni.
            If PREKO_WEB_SERVISA = True Then
                Dim Credentials As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsZaposleni.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))
            Else
                dsZaposleni.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr2))
            End If

            ' The view allows editing, adding and deleting so the grid can edit through it.
            ' Sorting by Red_br sets the display order and makes ZaposleniDV.Find in Kontrola
            ' search on Red_br.
            ZaposleniDV = New DataView
            With ZaposleniDV
                .Table = dsZaposleni.Tables("Zaposleni")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With

            ' The grid and ZaposleniCM share the same view, so setting ZaposleniCM.Position moves
            ' the grid's selected row.
            C1TrueDBGrid1.SetDataBinding(ZaposleniDV, "", True)
            ZaposleniCM = Me.BindingContext(ZaposleniDV)

            ' An empty table is seeded with one row with Red_br 1 and IDZap 1. That is also the
            ' Red_br btnBrisi refuses to delete. The row exists only locally until SpremiDataSet
            ' runs.
            If ZaposleniDV.Count = 0 Then
                Dim Novi As DataRow
                Novi = dsZaposleni.Tables("Zaposleni").NewRow()
                Novi.Item("Red_br") = 1
                Novi.Item("IDZap") = 1
                Novi.Item("Ime") = "Nadzornik"
                Novi.Item("Sifra") = 121212
                dsZaposleni.Tables("Zaposleni").Rows.Add(Novi)
                Novi.EndEdit()
            End If

            ' PONISTI starts True here. btnPreslikaj and a successful DodajRed set it to False,
            ' and btnIzlaz sets it back to True.
            PONISTI = True
            Prevedi(Me, 0, JEZIK)
            SrediDugmadImages(Me)

            ' At STATDOZV 3 the edit checkbox is disabled; DodajRed and btnDodaj also do nothing
            ' at that level.
            If STATDOZV = 3 Then
                chkOmogIzmj.Enabled = False
                TZabrIzmjene = True
            End If

            If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
                Button1.Enabled = False
            End If

            ' PRESLIKAJ picks the mode. When False, the form is an editor with Sifra shown and
            ' btnPreslikaj hidden. When True, btnPreslikaj is the way out, and Button1 and the
            ' Sifra column are hidden.
            If PRESLIKAJ = False Then
                btnPreslikaj.Visible = False
                C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra").Visible = True
            Else
                Button1.Visible = False
                C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra").Visible = False
            End If

        Catch ex As Exception
            ' Any failure during load shows the message, clears SQLSPOJEN and closes the form.
            MessageBox.Show(ex.Message)
            SQLSPOJEN = False
            Me.Close()
        End Try
    End Sub

    Private Sub frmListaZaposlenih_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A False result means some row lacks Ime or Sifra. Cancelling keeps the form open,
            ' with the grid already moved to that row.
            If Kontrola() = False Then
                e.Cancel = True
                Exit Sub
            End If

            ' Saving must come before the table is cleared, or pending edits would be lost.
            ' Clearing afterwards means the next Load merges into an empty table.
            SpremiDataSet()

            dsZaposleni.Tables("Zaposleni").Clear()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' If the save throws, the form stays open only when changes remain and
            ' OdustaniOdZatvaranja returns True.
            e.Cancel = dsZaposleni.HasChanges AndAlso OdustaniOdZatvaranja()
        End Try
    End Sub

    ''' <summary>
    ''' Appends a blank row with the next Red_br and IDZap, saves at once, reloads the table and
    ''' moves to the end. If the current or last row has an empty Ime, it adds nothing and sets
    ''' PONISTI True, so only one blank row can exist at a time.
    ''' </summary>
    Sub DodajRed()
        Try
            If STATDOZV = 3 Then
                Exit Sub
            End If

            Dim Novi As DataRow
            Dim RB, CTRG, TRed_br, IDZaposleni
            Dim IDZapZadnji As DataRowView
            Dim IDZapNovi As DataRowView
            Dim TIme
            ' A non-empty placeholder, so the empty-name check further down passes when the view
            ' has no rows.
            TIme = "xxyy"
            If ZaposleniDV.Count > 0 Then
                'zapamti ime ak je prazno ne dođava se novi red!
                IDZapZadnji = ZaposleniCM.Current
                CTRG = IDZapZadnji.Item("Ime")
                If CTRG = "" Then
                    C1TrueDBGrid1.Focus()
                    PONISTI = True
                    Exit Sub
                End If


                ' With the view sorted by Red_br, the last item has the highest Red_br. For
                ' example, rows 1 to 4 give the new row Red_br 5.
                IDZapZadnji = ZaposleniDV.Item(ZaposleniDV.Count - 1)
                'zapamti redni broj  i id zadnjeg
                RB = IDZapZadnji.Item("Red_br")
                TIme = IDZapZadnji.Item("Ime")
                RB = RB + 1
                IDZaposleni = 1
                ' Re-sorting by IDZap makes the last item the highest IDZap, so IDs are never
                ' reused even though Red_br is renumbered. For example, IDZap 1, 2 and 5 with
                ' Red_br 1 to 3 gives Red_br 4 and IDZap 6. The Red_br sort is restored afterwards
                ' for the grid order and for Find.
                ZaposleniDV.Sort = "IDZap"
                If ZaposleniDV.Count > 0 Then
                    IDZapNovi = ZaposleniDV.Item(ZaposleniDV.Count - 1)
                    IDZaposleni = IDZapNovi.Item("IDZap")
                    IDZaposleni = IDZaposleni + 1
                Else
                    IDZaposleni = 1
                End If
                ZaposleniDV.Sort = "Red_br"
            Else
                RB = 1
                IDZaposleni = 1
            End If
            If TIme = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                Exit Sub
            End If
            Novi = dsZaposleni.Tables("Zaposleni").NewRow()
            Novi.Item("Red_br") = RB
            Novi.Item("IDZap") = IDZaposleni
            ' Empty Ime and Sifra make this row fail Kontrola until both are typed. StatDozv 1
            ' matches the default the other handlers use when that field is null.
            Novi.Item("Ime") = ""
            Novi.Item("Sifra") = ""
            Novi.Item("StatDozv") = 1
            Novi.Item("ZabrIzmjene") = False
            dsZaposleni.Tables("Zaposleni").Rows.Add(Novi)
            Novi.EndEdit()
            TRed_br = ZaposleniCM.Position
            ' The new row is written immediately, then RefreshTable is given the same connection
            ' string and query for Zaposleni.
            SpremiDataSet()

            RefreshTable(dsZaposleni, "Zaposleni", TConnStr2, IMELISTMDB, StrSQLP(1))

            ' Aims the position at the end of the view, where the new row sorts by its Red_br.
            ZaposleniCM.Position = ZaposleniDV.Count
            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.Focus()
            ' False tells RowColChange that the row was added, so it unlocks Ime and Sifra.
            PONISTI = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        ' This branch is empty on purpose; DodajRed also returns early on the same check.
        If STATDOZV = 3 Then

        Else
            DodajRed()


        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' The last remaining row and the row with Red_br 1 are both protected from deletion.
            If ZaposleniDV.Count = 1 Then
                MsgBox(prc("Ne možete obrisati zadnji redak."))
                Exit Sub
            End If

            Dim CRowView As DataRowView
            CRowView = ZaposleniCM.Current
            Dim Rbroj, IDZ
            Rbroj = CRowView("Red_br")
            IDZ = CRowView("IDZap")

            If Rbroj = 1 Then
                MsgBox(prc("Ne možete obrisati zaposlenog broj 1."), , "Nordaza")
                Exit Sub
            End If

            If ZaposleniDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If



            If MessageBox.Show("Brišete zaposlenog?" & Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If


            ' DozvTemp rows for this IDZap are deleted and saved to IMEMDB right away. The
            ' employee row is only deleted locally and reaches the database on the next
            ' SpremiDataSet.
            Call BrisidDozvole(IDZ)

            CRowView.Delete()

            ' Closes the gap left by the deleted row. For example, deleting Red_br 3 from 1 to 5
            ' leaves 1 to 4.
            Renumeriraj()
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.RightToLeftChanged

    End Sub



    ''' <summary>
    ''' Runs on every cell move and sets the marquee style and column locks from chkOmogIzmj, the
    ''' current Red_br and the column. Landing on the grid's add-new line calls DodajRed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Try



            Dim DVRows, TRow, TRedBr, TCol, ItemDF
            DVRows = ZaposleniDV.Count
            TRow = C1TrueDBGrid1.Row

            Dim CRowView As DataRowView
            CRowView = ZaposleniCM.Current
            'IDZaposleni 
            TRedBr = CRowView.Item("Red_br")
            TCol = C1TrueDBGrid1.Col
            ItemDF = C1TrueDBGrid1.Columns.Item(TCol).datafield
            If chkOmogIzmj.Checked = True Then
                ' Rows whose Red_br equals this constant get their own lock pattern: Ime locked,
                ' Sifra unlocked, and columns 0 and 1 highlighted as cells.
                If TRedBr <> 69588 Then
                    If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ItemDF).locked = True Then
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell

                    Else
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                Else
                    If TCol = 1 Or TCol = 0 Then
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell

                    Else
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                    End If
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Ime").Locked = True
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra").Locked = False
                End If
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
            End If

            ' Data rows have indexes 0 to Count-1, so Row equal to Count is the add-new line. For
            ' example, with 3 rows, Row 3 is that line.
            If TRow = DVRows Then
                DodajRed()

                ' PONISTI True here means DodajRed refused, so editing is locked and delete is
                ' disabled.
                If PONISTI = True Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Ime").Locked = True
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra").Locked = True
                    btnBrisi.Enabled = False
                Else
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Ime").Locked = False
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra").Locked = False
                    If chkOmogIzmj.Checked = True Then
                        btnBrisi.Enabled = True
                    End If
                End If
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            Else
                ' The row with Red_br 1 is skipped, so it keeps whatever lock state the previous
                ' row left.
                If TRedBr <> 1 Then
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Ime").Locked = False
                    C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Sifra").Locked = False
                    If TCol = 0 Then
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    Else
                        C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder

                    End If
                    If chkOmogIzmj.Checked = True Then
                        btnBrisi.Enabled = True
                    End If
                End If
            End If


            ' Final override: with editing off, whole-row highlight and no delete, whatever the
            ' branches above chose.
            If chkOmogIzmj.Checked = False Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow

                btnBrisi.Enabled = False
            End If
            ' The split is locked only when chkOmogIzmj is turned off; it is then painted gray.
            If C1TrueDBGrid1.Splits.Item(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                C1TrueDBGrid1.Splits.Item(0).Style.BackColor = Color.Gainsboro

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Scans a copy of Zaposleni in table order and stops at the first row with a blank Ime (KONTR
    ''' 1) or blank Sifra (KONTR 2). It returns False and moves the grid to that row, or True if all
    ''' rows pass.
    ''' </summary>
    Function Kontrola()
        Try
            Dim CRow, CMaxRow
            Dim dtTable As DataTable
            Dim dRow As DataRow
            dtTable = dsZaposleni.Tables("Zaposleni").Copy()
            ' AcceptChanges on the copy drops rows marked deleted, whose fields cannot be read, so
            ' deleted rows are not checked.
            dtTable.AcceptChanges()
            ' Red_br values start at 1, so 0 can mean that no incomplete row was found.
            TRed_br = 0
            For Each dRow In dtTable.Rows
                CRow = dRow.Item("Ime")
                If Trim(CRow) = "" Then
                    TRed_br = dRow.Item("Red_br")
                    KONTR = 1
                    Exit For
                End If
                CRow = dRow.Item("Sifra")
                If Trim(CRow) = "" Then
                    TRed_br = dRow.Item("Red_br")
                    KONTR = 2
                    Exit For
                End If


            Next

            If TRed_br > 0 Then
                ' Find searches the view's sort key, Red_br, and returns the view index used as
                ' the position.
                CMaxRow = ZaposleniDV.Find(TRed_br)
                If KONTR = 1 Then
                    MsgBox(prc("Niste upisali ime.") + Chr(13) + prc("Obrišite red ili upišite ime pridodanog zaposlenog."))
                    ' Grid column 1 is Ime here and column 2 is Sifra, so the cursor lands on the
                    ' empty field.
                    C1TrueDBGrid1.Col = 1
                End If
                If KONTR = 2 Then
                    MsgBox(prc("Niste upisali šifru.") + Chr(13) + prc("Obrišite red ili upišite šifru."))
                    C1TrueDBGrid1.Col = 2
                End If

                ZaposleniCM.Position = CMaxRow
                C1TrueDBGrid1.Select()
                Kontrola = False
            Else
                Kontrola = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' On an error it returns True, so FormClosing goes on to save.
            Kontrola = True
            GoTo ExitKon
        End Try
ExitKon:

    End Function

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' The status window is closed in Finally even when the update throws, and the exception then
    ''' reaches the caller. EndCurrentEdit commits a cell still being edited into the table, or
    ''' HasChanges would not see it.
    ''' </summary>
    Sub SpremiDataSet()
        Dim MSG As New frmStatus
        MSG.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
        Try

        Me.BindingContext(ZaposleniDV).EndCurrentEdit()

        'Snima se ds samo ako je doslo do promjene
        If dsZaposleni.HasChanges Then
            Cursor.Current = Cursors.WaitCursor
            ' A local instance that hides the ws field; it gets its own credentials and URL on
            ' each save.
            Dim ws As New Proizvodnja.RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim Credentials As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQLP(1), IMEMDB, "Zaposleni", Me.dsZaposleni, TConnStr2)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "Zaposleni", Me.dsZaposleni, TConnStr2)
            End If
        End If
        Finally
            MSG.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the current row into the shared presl values, using 1 for a null StatDozv or
    ''' ZabrIzmjene. It sets PONISTI False so the caller sees a selection. Close still runs
    ''' FormClosing, so Kontrola can block and changes are saved.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        Dim CRowView As DataRowView
        CRowView = ZaposleniCM.Current

        RBTIP = CRowView.Item("Red_br")
        PreslIme = CRowView.Item("Ime")
        preslRedBrZap = CRowView.Item("Red_br")
        preslIDZap = CRowView.Item("IDZap")

        If IsDBNull(CRowView.Item("StatDozv")) = False Then
            preslSTATDOZV = CRowView.Item("StatDozv")
        Else
            preslSTATDOZV = 1
        End If

        If IsDBNull(CRowView.Item("ZabrIzmjene")) = False Then
            PreslZabrIzmjene = CRowView.Item("ZabrIzmjene")
        Else
            PreslZabrIzmjene = 1
        End If

        PONISTI = False
        Me.Close()
    End Sub

    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim TCol, ItemDF
        TCol = C1TrueDBGrid1.Col
        ' The marquee style depends on whether the current column's display column is locked.
        ItemDF = C1TrueDBGrid1.Columns.Item(TCol).datafield

        ' Turning editing on allows grid add-new, shows Ime, Sifra and OIB in white, enables both
        ' buttons and unlocks the split. Turning it off reverses each of these, using Gainsboro
        ' gray.
        If chkOmogIzmj.Checked = True Then
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ItemDF).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell

            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Ime").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("OIB").Style.BackColor = Color.White
            C1TrueDBGrid1.Refresh()

            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            C1TrueDBGrid1.Splits(0).Locked = False


        Else
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRow
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Ime").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("OIB").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Refresh()

            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            C1TrueDBGrid1.Splits(0).Locked = True

        End If

    End Sub

    ''' <summary>
    ''' Passes the current row to frmDozvole through shared presl values and shows it modally. It
    ''' then writes back whatever preslSTATDOZV and PreslZabrIzmjene hold once the dialog returns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CrOameniZapD As DataRowView
        Dim CrCountD

        CrOameniZapD = ZaposleniCM.Current
        preslRedBrZap = CrOameniZapD("Red_br")
        preslSifra = CrOameniZapD("Sifra")

        preslNaziv = CrOameniZapD("Ime")
        ' Read before its null check below, where a null becomes False.
        PreslZabrIzmjene = CrOameniZapD("ZabrIzmjene")

        preslIDZap = CrOameniZapD("IDZap")

        If IsDBNull(CrOameniZapD("StatDozv")) = False Then
            preslSTATDOZV = CrOameniZapD("StatDozv")
        Else
            preslSTATDOZV = 1
        End If
        If IsDBNull(PreslZabrIzmjene) Then
            PreslZabrIzmjene = False
        End If

        Dim Poz
        ' The position is restored after the dialog so the write-back below targets the row that
        ' was sent to it.
        Poz = ZaposleniCM.Position

        Dim dlg As New frmDozvole
        dlg.ShowDialog()
        dlg.Dispose()

        ZaposleniCM.Position = Poz

        Dim CrOameniZapG As DataRowView
        CrOameniZapG = ZaposleniCM.Current
        CrOameniZapG("StatDozv") = preslSTATDOZV
        CrOameniZapG("ZabrIzmjene") = PreslZabrIzmjene
        ' Changes only dsZaposleni; the database gets it on the next SpremiDataSet.
        CrOameniZapG.EndEdit()
        CrCountD = ZaposleniDV.Count

    End Sub

    ''' <summary>
    ''' Walks the view in Red_br order and assigns 1, 2, 3 and so on. Rows marked deleted are not in
    ''' the view, so 1, 2, 4, 5 becomes 1 to 4.
    ''' </summary>
    Sub Renumeriraj()

        Dim Redni = 1
        Dim CRow As System.Data.DataRowView
        Dim Nrow As DataRow

        For Each CRow In ZaposleniDV
            Nrow = CRow.Row
            Nrow("Red_br") = Redni
            Nrow.EndEdit()

            Redni = Redni + 1
        Next
    End Sub

    ''' <summary>
    ''' Loads DozvTemp from IMEMDB into dsDozvole, filters it to one IDZap, deletes every matching
    ''' row and saves only if something changed. It also replaces the DAcc field with a new
    ''' instance.
    ''' </summary>
    Sub BrisidDozvole(ByVal TBrisiIDZap) ' Traži liniju za brišeme. 
        DAcc = New DataAccessLayer.DataAccess
        Dim i
        Dim CurrMngr As CurrencyManager

        Dim DozRecView As DataRowView
        Dim dv As DataView
        Dim Tempi(), TNaslovi() As String
        Dim TConnStr

        If Authent = 1 Then
            TConnStr = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
        Else
            TConnStr = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If
        ' Sized 3 but, as with StrSQLP, only index 1 is used with a count of 1.
        ReDim Tempi(2)
        ReDim TNaslovi(2)
        Tempi(1) = "SELECT * FROM DozvTemp"
        TNaslovi(1) = "DozvTemp"

        Dim ws As New Proizvodnja.RensaVia.FenmeFen

        'dsDozvole preko web servisa
        If PREKO_WEB_SERVISA = True Then
            Dim Credentials As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsDozvole.Merge(ws.XMLDataSet(1, Tempi, TNaslovi, IMEMDB, TConnStr))
        Else
            dsDozvole.Merge(DAcc.XMLDataSetLok(1, Tempi, TNaslovi, IMEMDB, TConnStr))
        End If


        dv = New DataView
        With dv
            .Table = dsDozvole.Tables("DozvTemp")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            ' Str puts a leading space before positive numbers, so 7 gives the filter "IDZap = 7".
            .RowFilter = "IDZap =" & Str(TBrisiIDZap)
        End With

        CurrMngr = Me.BindingContext(dv)

        ' The loop count is fixed before any delete. Each Delete takes the row out of the filtered
        ' view, so Current becomes the next remaining match; 3 matches take 3 passes.
        For i = 0 To dv.Count - 1
            DozRecView = CurrMngr.Current
            DozRecView.Delete()
        Next

        ' GetChanges is Nothing when no row matched, and then nothing is sent.
        If dsDozvole.GetChanges Is Nothing = False Then
            Dim ws1 As New Proizvodnja.RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim Credentials1 As New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws1.PreAuthenticate = True
                ws1.Credentials = Credentials1
                ws1.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ws1.UpdateDst(Tempi(1), IMEMDB, "DozvTemp", Me.dsDozvole, TConnStr)
            Else
                DAcc.UpdateDstLok(Tempi(1), IMEMDB, "DozvTemp", Me.dsDozvole, TConnStr)
            End If
            ' Commits the deletions in dsDozvole so a later call does not send them again.
            dsDozvole.AcceptChanges()
        End If

    End Sub
End Class
