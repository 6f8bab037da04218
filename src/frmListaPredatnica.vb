Imports System.Net

''' <summary>
''' Working data lives in dsListaPredatnica (ListaPredatnica and Predatnice), dsListe (Roba) and
''' dsListaPrimki. Handlers reach rows through the DataViews and CurrencyManagers below and pass
''' values to frmPredatnica through module-level globals set before it is shown.
''' </summary>
Public Class frmListaPredatnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TConnStr2 targets ZDekl.IMEMDB and TConnStr3 targets ZDekl.IMELISTMDB. Both are built once
    ''' in Load and reused by every save and refresh in this form.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Slots are filled from index 1 and slot 0 stays empty. The query count passed to
    ''' XMLDataSet/XMLDataSetLok (2) is the number of filled slots, and each query pairs with the
    ''' table name at the same index.
    ''' </summary>
    Dim StrSQLP(2), ImenaTablica(2) As String
    ''' <summary>
    ''' Same 1-based layout as above, with a single query for Roba.
    ''' </summary>
    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String

    ''' <summary>
    ''' Configured with credentials and a URL in Load and BrisiPrimkuOdr before each call. The
    ''' second save block of SpremiDataSet also uses this field.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Created in Load and created again in BrisiPrimkuOdr before the linked database is read.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each manager comes from the form's BindingContext for its view. Handlers set Position and
    ''' then read Current to pick the row they work on.
    ''' </summary>
    Dim ListaPredatnicaCM, PredatniceCM, RobaCM As CurrencyManager
    Dim ListaPredatnicaDV, PredatniceDV, RobaDV As DataView

    ''' <summary>
    ''' TPoz holds the grid position saved before a reload, so the handler can restore it
    ''' afterwards.
    ''' </summary>
    Dim TekPath, TPoz As Object

    ''' <summary>
    ''' Indexed by view row. Each slot holds the Idb of a selected row or -1, and the multi-row
    ''' delete branch fills and reads it.
    ''' </summary>
    Dim marked() As Long
    ''' <summary>
    ''' Built up one character at a time by C1TrueDBGrid1_KeyPress. It is emptied by Timer2_Elapsed
    ''' and when the grid column changes.
    ''' </summary>
    Dim _searchString As String = String.Empty

    ''' <summary>
    ''' Commits and writes any pending edits before the form closes, so changes made since the last
    ''' save reach the database.
    ''' </summary>
    Private Sub frmListaPredatnica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
    End Sub

    Private Sub frmListaPredatnica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Timer2 counts 2000 ms of typing inactivity before Timer2_Elapsed drops the
            ' incremental search text.
            Timer2.Interval = 2000

            ' The delete handlers store the Idb and Sifra of removed item rows from index 1
            ' onward, which allows up to 900 entries.
            ReDim Dekl.ObrisaneStavke(900, 3)

            ' Str() puts a leading space before a non-negative number, so the text reads, for
            ' example, "BrSkl= 5". That is still valid SQL.
            StrSQLP(1) = "SELECT * FROM ListaPredatnica WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(1) = "ListaPredatnica"

            StrSQLP(2) = "SELECT * FROM Predatnice WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "Predatnice"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' An Authent value of 1 selects Windows integrated security. Any other value builds a
            ' SQL login from ZDekl.LoginID and ZDekl.Password.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches return a DataSet whose tables are named after
            ' ImenaTablica/ImenaTablicaListe. Merge adds those tables into the form's datasets
            ' under the same names, which the views below look up.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = userCredentials
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"

                dsListaPredatnica.Merge(ws.XMLDataSet(2, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else

                dsListaPredatnica.Merge(DAcc.XMLDataSetLok(2, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            ' In DEMO mode the clause stored in sqlDEMO_K limits Red_br to 10. The add and open
            ' handlers separately refuse to go past 10 rows.
            If ZDekl.DEMO Then
                sqlDEMO_K = " AND Red_br<=10"
                If Dekl.UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_K = ""
            End If

            ' Red_br is the normal order of the grid. Handlers that need the highest Idb or RbSort
            ' switch Sort for a moment and then set it back to Red_br.
            ListaPredatnicaDV = New DataView
            With ListaPredatnicaDV
                .Table = dsListaPredatnica.Tables("ListaPredatnica")
                .Sort = "Red_br"
            End With

            ' The grid is bound to the same view, so moving ListaPredatnicaCM also moves the grid
            ' row. The handlers read positions through both Me.BindingContext and
            ' C1TrueDBGrid1.BindingContext for this view.
            ListaPredatnicaCM = Me.BindingContext(ListaPredatnicaDV)
            C1TrueDBGrid1.SetDataBinding(ListaPredatnicaDV, "", True)

            PredatniceDV = New DataView
            With PredatniceDV
                .Table = dsListaPredatnica.Tables("Predatnice")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Item rows are ordered by Counter. The delete and renumber loops narrow this view
                ' with RowFilter "Idb = n" to reach one document's rows.
                .Sort = "Counter"
            End With

            PredatniceCM = Me.BindingContext(PredatniceDV)

            Dim s = PredatniceDV.Count

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting by Sifra is required, because RobaDV.Find in BrisiPrimkuOdr searches on
                ' the sort key.
                .Sort = "Sifra"
            End With

            RobaCM = Me.BindingContext(RobaDV)

            C1TrueDBGrid1.SetDataBinding(ListaPredatnicaDV, "", True)

            PodesiVerzijuUProzoru()

            ' Starts as True. btnNova_Click reads it after frmPredatnica closes to decide whether
            ' the new row is kept.
            ZDekl.PONISTI = True

            SrediDugmadImages(Me)

            ' With STATDOZV 3 the New button is disabled and TZabrIzmjene is set, which
            ' Label3_Click checks. The delete handler and DodajRedListaPredatnica test STATDOZV
            ' themselves.
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False
                ZDekl.TZabrIzmjene = True
            End If

        Catch ex As Exception
            ' Any failure during loading only shows the message. The form then stays open with
            ' whatever had been merged and bound up to that point.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected list row modally in frmPredatnica. Before opening, it sets ZDekl.IDB,
    ''' RedBrDok, IDBPRIM, ZDekl.ZADNJIDOK and NOVIDOK = False from that row, and afterwards it
    ''' reloads all three tables.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try
            If ListaPredatnicaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            TPoz = Me.C1TrueDBGrid1.BindingContext(ListaPredatnicaDV).Position

            ' The view is sorted by Red_br, so its last row is the final document. For example,
            ' with Idb values 4, 7 and 9 on Red_br 1, 2 and 3, opening Red_br 3 gives IDB 9 =
            ' ZadIDB and ZADNJIDOK becomes True.
            Dim TIDB = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
            Dim ZadIDB = TIDB.Item("Idb")

            Cursor.Current = Cursors.WaitCursor
            Dim row As DataRowView = ListaPredatnicaCM.Current
            ZDekl.IDB = row.Item("Idb")

            RedBrDok = row.Item("Red_br")
            IDBPRIM = row.Item("IdbPrim")

            ' In DEMO mode a row with Red_br 10 or higher is refused before anything is opened.
            If ZDekl.DEMO Then
                If RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If


            If ZDekl.IDB = ZadIDB Then
                ZDekl.ZADNJIDOK = True
            Else
                ZDekl.ZADNJIDOK = False
            End If

            NOVIDOK = False

            Dim OtvPredatnica As New frmPredatnica
            OtvPredatnica.ShowDialog()
            OtvPredatnica.Dispose()

            ' Reloads every table this form shows, so the grid reflects whatever was written to
            ' the database while the dialog was open.
            RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaPredatnica, "Predatnice", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            ' Restores the row that was selected before the reload.
            Me.C1TrueDBGrid1.BindingContext(ListaPredatnicaDV).Position = TPoz
            Me.C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a placeholder list row with the next Idb and Red_br and saves it. It then opens
    ''' frmPredatnica for it, and the row is either kept or deleted again depending on
    ''' ZDekl.PONISTI.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click

        Try

            If ZDekl.DEMO Then
                ' DEMO mode stops at 10 list rows: a count above 9 blocks a new one.
                If ListaPredatnicaDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If

            End If

            Cursor.Current = Cursors.WaitCursor

            ' Reloads first, so the next Idb is computed from the rows currently in the database.
            RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            Dim TRw As DataRowView

            Dim TRowFilter, TSort As Object
            TRowFilter = ListaPredatnicaDV.RowFilter
            TSort = ListaPredatnicaDV.Sort

            ' With no filter and an Idb sort, the last row carries the largest Idb. For example,
            ' Idb values 3, 8 and 5 give a last row of 8 and a new IDB of 9. An empty table starts
            ' at 1.
            ListaPredatnicaDV.RowFilter = ""
            ListaPredatnicaDV.Sort = "Idb"

            If ListaPredatnicaDV.Count > 0 Then
                TRw = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
                ZDekl.IDB = TRw.Item("Idb")
                ZDekl.IDB = ZDekl.IDB + 1
            Else
                ZDekl.IDB = 1
            End If

            ListaPredatnicaDV.RowFilter = TRowFilter
            ListaPredatnicaDV.Sort = TSort

            ' Red_br order replaces whatever sort was just restored, so the last row gives the
            ' next Red_br (last + 1, or 1 when empty).
            ListaPredatnicaDV.Sort = "Red_br"


            If ListaPredatnicaDV.Count > 0 Then
                TRw = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
                RedBrDok = TRw.Item("Red_br")
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
            End If

            ' The row must exist and be saved before the dialog opens, because the dialog is given
            ' only ZDekl.IDB and RedBrDok.
            DodajRedListaPredatnica()

            SpremiDataSet()


            NOVIDOK = True
            Dim NovaPredatnica As New frmPredatnica
            NovaPredatnica.ShowDialog()
            NovaPredatnica.Dispose()

            ' If PONISTI is still False after the dialog, the document stays, and the grid reloads
            ' and moves to the end. Otherwise the placeholder row is found again by Idb, deleted,
            ' and the deletion is saved.
            If ZDekl.PONISTI = False Then
                RefreshTable(dsListaPredatnica, "Predatnice", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
                RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                _findRowJedanPoJedan0(RedBrDok.ToString, "Red_br", ListaPredatnicaCM, ListaPredatnicaDV)
                ' Setting Position to Count lands on the last row, because CurrencyManager clamps
                ' a position past the end to Count - 1.
                ListaPredatnicaCM.Position = ListaPredatnicaDV.Count
            Else
                RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                Dim BrPoz = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", ListaPredatnicaCM, ListaPredatnicaDV)
                ListaPredatnicaCM.Position = BrPoz
                Dim currentRowView2 As DataRowView
                currentRowView2 = CType(ListaPredatnicaCM.Current, DataRowView)
                Dim currentRow2 As DataRow
                currentRow2 = currentRowView2.Row
                currentRow2.Delete()
                SpremiDataSet()
            End If

            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the edit panel by hiding the label and moving pnlUredi to Left 10. Nothing happens
    ''' while TZabrIzmjene is set.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        If ZDekl.TZabrIzmjene = True Then Exit Sub
        Label3.Visible = False
        pnlUredi.Left = 10
    End Sub

    ''' <summary>
    ''' Label3, lblDodaj, lblBriši and lblUbaci use the same hover colouring: blue while the mouse
    ''' moves over them, black when it leaves.
    ''' </summary>
    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Appends a list row directly, without opening frmPredatnica, then saves and reloads it.
    ''' </summary>
    Private Sub lblDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try

            If ZDekl.DEMO Then
                If ListaPredatnicaDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If

            End If

            Dim row As DataRow
            Dim TRw As DataRowView
            Dim TIDB, PostojiDok, TDat As Object
            Dim TRowFilter, TSort As Object
            TRowFilter = ListaPredatnicaDV.RowFilter
            TSort = ListaPredatnicaDV.Sort

            ' Sorts by Idb so the largest Idb comes last within the current filter. The new Idb is
            ' that value plus one, or 1 when the view is empty.
            ListaPredatnicaDV.Sort = "Idb"

            If ListaPredatnicaDV.Count > 0 Then
                TRw = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
                TIDB = TRw.Item("Idb")
                TIDB = TIDB + 1
            Else
                TIDB = 1
            End If

            ListaPredatnicaDV.RowFilter = TRowFilter
            ListaPredatnicaDV.Sort = TSort

            ListaPredatnicaDV.Sort = "Red_br"

            PostojiDok = False

            ' The last row by Red_br gives both the next number and the date to copy. For example,
            ' if the last row is Red_br 7, the new row is 8 and carries the same Datum.
            If ListaPredatnicaDV.Count > 0 Then
                TRw = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
                RedBrDok = TRw.Item("Red_br")
                TDat = TRw.Item("Datum")
                PostojiDok = True
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
                PostojiDok = False
            End If

            row = dsListaPredatnica.Tables("ListaPredatnica").NewRow


            ' IdbZPC -1 is the value the delete code also uses for an unset link.
            row.Item("Opis") = "Pred"
            row.Item("Idb") = TIDB
            row.Item("BrSkl") = Dekl.SklBroj
            row.Item("Red_br") = RedBrDok
            row.Item("RbSort") = RedBrDok
            row.Item("IdbZPC") = -1
            If PostojiDok = True Then
                ' Datum is read back as text, parsed with DateValue and written as a short date in
                ' the current culture.
                row.Item("Datum") = (Microsoft.VisualBasic.DateValue(CStr(TDat))).ToShortDateString
            Else
                ' With no earlier row to copy from, the date is January 1 of GODINA.
                row.Item("Datum") = (New Date(GODINA, 1, 1)).ToShortDateString
            End If

            row.Item("ImeSkl1") = Dekl.TekSkladiste


            dsListaPredatnica.Tables("ListaPredatnica").Rows.Add(row)

            row.EndEdit()

            ' Saves, then reloads, so the grid shows the row as stored.
            SpremiDataSet()
            RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' Position equal to Count is clamped to the last row, where the new row sits under the
            ' Red_br sort.
            ListaPredatnicaCM.Position = ListaPredatnicaDV.Count

            C1TrueDBGrid1.Focus()

            ' Puts the grid cursor on the Red_br display column of the new row.
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))

            btnOtvori.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub lblDodaj_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.MouseLeave
        lblDodaj.ForeColor = Color.Black
    End Sub

    Private Sub lblDodaj_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDodaj.MouseMove
        lblDodaj.ForeColor = Color.Blue
    End Sub


    ''' <summary>
    ''' Deletes either the current list row or every selected grid row, together with their
    ''' Predatnice rows. It also deletes any linked record through BrisiPrimkuOdr, renumbers what is
    ''' left, saves and reloads.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim TBrisiRow As New frmStatus
        ' Users with STATDOZV 3 cannot delete. The Delete key and mnuBrisi also come through here,
        ' so they are blocked too.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try

            If ListaPredatnicaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim statusRowView As DataRowView = ListaPredatnicaCM.Current
            TPoz = ListaPredatnicaCM.Position
            Dim i As Long
            Dim j As Object
            Dim KOPIJAIDB, IdbZPC, TIPSKL, TNakIdb, BrSkl, TTipSkl2, TBrSkl2, TbrIdntif As Object

            ' With no selection only the current row is deleted, after a Yes/No confirmation.
            ' Otherwise every selected row is deleted.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                ' The status window stays open until the end of the handler or until the Catch
                ' block closes it.
                TBrisiRow.Show("Brisanje..." & vbCr & vbCr & "Pričekajte...")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Dim currentRow As DataRow
                currentRow = statusRowView.Row

                BrSkl = -1
                If Not currentRow.IsNull("IdbZPC") Then
                    BrSkl = statusRowView.Item("IdbZPC")
                End If

                If Not currentRow.IsNull("Red_br") Then
                    RedBrDok = statusRowView.Item("Red_br")
                End If

                If Not currentRow.IsNull("Idb") Then
                    ZDekl.IDB = statusRowView.Item("Idb")
                End If

                ' TipSkl2, IDBPRIM and BrSkl2 default to -1 when null. After the row is deleted
                ' they decide whether, and where, BrisiPrimkuOdr runs.
                TTipSkl2 = -1
                If Not currentRow.IsNull("TipSkl2") Then
                    TTipSkl2 = statusRowView.Item("TipSkl2")
                End If

                TNakIdb = -1
                If Not currentRow.IsNull("IDBPRIM") Then
                    TNakIdb = statusRowView.Item("IDBPRIM")
                End If

                TBrSkl2 = -1
                If Not currentRow.IsNull("BrSkl2") Then
                    TBrSkl2 = statusRowView.Item("BrSkl2")
                    ' Builds the Roba column names for this BrSkl2 so the stock columns of that
                    ' location can be written later.
                    odrediGTekKol2(TBrSkl2)
                End If

                ' Deleting through the row view marks the row Deleted and removes it from
                ' ListaPredatnicaDV before the renumbering below.
                statusRowView.Delete()


                ' UkBrojObrisanih counts only item rows with a non-blank Sifra. Their Idb and
                ' Sifra go into ObrisaneStavke starting at index 1.
                UkBrojObrisanih = 0
                Dim TPredIDB = PredatniceDV.RowFilter
                ' The loop runs once per row present after the filter is set. Each pass deletes
                ' the row at PredatniceCM.Current and relies on that row dropping out of the
                ' filtered view.
                PredatniceDV.RowFilter = "Idb = " & Str(IDB)

                For i = 0 To PredatniceDV.Count - 1
                    Dim row As DataRowView
                    row = PredatniceCM.Current
                    KOPIJAIDB = row.Item("Sifra")

                    If Trim(row.Item("Sifra")) <> "" Then
                        UkBrojObrisanih = UkBrojObrisanih + 1
                        ObrisaneStavke(UkBrojObrisanih, 1) = row.Item("Idb")
                        ObrisaneStavke(UkBrojObrisanih, 2) = row.Item("Sifra")
                    End If

                    row.Delete()
                Next
                ' Puts back the filter that was active on the item view before the delete.
                PredatniceDV.RowFilter = TPredIDB

                Dim k As Long = 1
                Dim jj As DataRowView
                Dim PomRw As DataRow
                Dim IDBDok, PPP, TRbr As Object

                ' Walks the remaining rows in Red_br order and numbers them 1..n, copying each
                ' number to that document's item rows. For example, deleting row 2 of 1-4 turns
                ' old row 3 into 2 and old row 4 into 3.
                For Each jj In ListaPredatnicaDV
                    PomRw = jj.Row
                    IDBDok = PomRw("Idb")
                    PomRw("Red_br") = k
                    PomRw("Opis") = "Predatn.br." & Str(k)
                    PomRw.EndEdit()
                    '---------
                    PredatniceDV.RowFilter = "Idb = " & Str(IDBDok)
                    Dim jj2 As DataRowView
                    Dim PomRw2 As DataRow
                    For Each jj2 In PredatniceDV
                        PomRw2 = jj2.Row
                        PomRw2("Red_br") = k
                        PomRw2.EndEdit()
                    Next
                    '--------
                    k += 1
                Next

                ' The linked record is removed only when the deleted row had a BrSkl2. IDBPRIM and
                ' TipSkl2 tell BrisiPrimkuOdr which record to remove and in which database.
                If TBrSkl2 <> -1 Then
                    odrediGTekKol2(TBrSkl2)
                    BrisiPrimkuOdr(TNakIdb, TBrSkl2, TTipSkl2)
                End If


            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" & vbCr & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                TBrisiRow.Show("Brisanje..." & vbCr & vbCr & "Pričekajte...")

                ' Each slot starts at -1. A selected row's slot is then set to its Idb, at the
                ' same index the row had in the view.
                ReDim marked(ListaPredatnicaDV.Count + 1)
                For i = 0 To ListaPredatnicaDV.Count
                    marked(i) = -1
                Next

                Dim PomRw As DataRowView
                Dim n As Long
                Dim nn As Object

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    ' SelectedRows yields row indexes of the view, so each index can be read
                    ' straight from ListaPredatnicaDV.
                    For Each nn In C1TrueDBGrid1.SelectedRows
                        n = nn
                        PomRw = ListaPredatnicaDV(n)
                        marked(n) = PomRw.Item("Idb")
                    Next
                End If


                ' The upper bound is evaluated once, before any deletion. Rows are found again by
                ' Idb, because each delete shrinks the view and shifts the later indexes. A result
                ' of -1 means no row was found and the slot is skipped.
                For i = 0 To ListaPredatnicaDV.Count - 1
                    Dim TBR = _findRowJedanPoJedan0(marked(i).ToString, "Idb", ListaPredatnicaCM, ListaPredatnicaDV)

                    If TBR > -1 Then

                        UkBrojObrisanih = 0
                        Dim currentRowView As DataRowView
                        currentRowView = ListaPredatnicaCM.Current
                        Dim TTIDB = currentRowView.Item("Idb")
                        Dim currentRow As DataRow
                        currentRow = currentRowView.Row

                        ' Same null-to--1 defaults as in the single-row branch. These values are
                        ' read before currentRowView.Delete removes the row.
                        IdbZPC = -1
                        If Not currentRow.IsNull("IdbZPC") Then
                            IdbZPC = currentRow("IdbZPC")
                        End If

                        TTipSkl2 = -1
                        If Not currentRow.IsNull("TipSkl2") Then
                            TTipSkl2 = currentRow("TipSkl2")
                        End If

                        TNakIdb = -1
                        If Not currentRow.IsNull("IDBPRIM") Then
                            TNakIdb = currentRow("IDBPRIM")
                        End If

                        TBrSkl2 = -1
                        If Not currentRow.IsNull("BrSkl2") Then
                            TBrSkl2 = currentRow("BrSkl2")
                            odrediGTekKol2(TBrSkl2)
                        End If

                        currentRowView.Delete()
                        Dim TPredIDB = PredatniceDV.RowFilter

                        ' Narrows the item view to the deleted document's rows. It is reset to the
                        ' saved filter after the loop.
                        PredatniceDV.RowFilter = "Idb = " & Str(TTIDB)

                        For j = 0 To PredatniceDV.Count - 1
                            Dim row As DataRowView
                            row = PredatniceCM.Current
                            TbrIdntif = row.Item("Sifra")


                            If Trim(row.Item("Sifra")) <> "" Then
                                UkBrojObrisanih = UkBrojObrisanih + 1
                                ObrisaneStavke(UkBrojObrisanih, 1) = row.Item("Idb")
                                ObrisaneStavke(UkBrojObrisanih, 2) = row.Item("Sifra")
                            End If

                            row.Delete()
                        Next

                        PredatniceDV.RowFilter = TPredIDB

                        ' Runs the linked deletion for each deleted row that carried a BrSkl2.
                        If TBrSkl2 <> -1 Then
                            odrediGTekKol2(TBrSkl2)
                            BrisiPrimkuOdr(TNakIdb, TBrSkl2, TTipSkl2)
                        End If

                    End If
                Next

                ' Same renumbering as the single-row branch, plus a rebuilt Sadrzaj capped at 100
                ' characters. For example, k = 3 with partner "ABC" gives "Pred.br.3 ABC".
                Dim k As Long = 1
                Dim jj As DataRowView

                Dim PomRw2 As DataRow
                Dim IDBDok, PPoom, TRbr As Object

                For Each jj In ListaPredatnicaDV
                    PomRw2 = jj.Row
                    '-----------------------
                    IDBDok = PomRw2("Idb")
                    PomRw2("Red_br") = k
                    PomRw2("Opis") = "Predatn.br." & Str(k)
                    PomRw2.EndEdit()
                    '---------
                    PredatniceDV.RowFilter = "Idb = " & Str(IDBDok)

                    Dim jj2 As DataRowView
                    Dim PomRw3 As DataRow
                    For Each jj2 In PredatniceDV
                        PomRw3 = jj2.Row
                        PomRw3("Red_br") = k
                        PomRw3("Sadrzaj") = Microsoft.VisualBasic.Left(("Pred.br." & k.ToString & " ") + PomRw3("NazivPartnera"), 100)
                        PomRw3.EndEdit()
                    Next

                    '----------------------

                    '-----------------------
                    k += 1
                Next
            End If

            ' Clears the grid selection so the next delete goes back to the single-row path, then
            ' saves and reloads all three tables.
            C1TrueDBGrid1.SelectedRows.Clear()

            C1TrueDBGrid1.Focus()

            SpremiDataSet()

            RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaPredatnica, "Predatnice", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            ' Moves to the row above the deleted one. From position 0 the result -1 is clamped to
            ' the first row.
            ListaPredatnicaCM.Position = TPoz - 1

            TBrisiRow.Close()

        Catch ex As Exception
            ' Closes the status window on failure too, so it does not stay open over the form.
            TBrisiRow.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Color.Black
    End Sub

    Private Sub lblBriši_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Inserts a new list row just before the current one. It gives the row an RbSort value between
    ''' the previous and current rows, then renumbers Red_br to match the RbSort order.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            If ListaPredatnicaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim row As DataRow
            Dim TRw As DataRowView
            Dim TIDB, TRedbr, TDatum, TNewSort, TRbSort, NewSortVal As Object
            Dim POzicija, TFilter, BRPoz As Object


            Dim statusRowView As DataRowView
            statusRowView = ListaPredatnicaCM.Current()
            TIDB = statusRowView.Item("Idb")
            TRedbr = statusRowView.Item("Red_br")
            TDatum = statusRowView.Item("Datum")
            ' The current row supplies the Red_br and Datum for the new row and the upper RbSort
            ' bound.
            TRbSort = statusRowView.Item("RbSort")

            POzicija = Me.C1TrueDBGrid1.BindingContext(ListaPredatnicaDV).Position

            TFilter = ListaPredatnicaDV.RowFilter
            BRPoz = ListaPredatnicaCM.Position


            ' RbSort order with no filter decides which row comes just before the current one.
            ListaPredatnicaDV.Sort = "RbSort"
            ListaPredatnicaDV.RowFilter = ""

            If ListaPredatnicaCM.Position > 0 Then
                ListaPredatnicaCM.Position = ListaPredatnicaCM.Position - 1
                Dim statusRow2 As DataRowView
                statusRow2 = ListaPredatnicaCM.Current()
                TNewSort = statusRow2.Item("RBSort")

                ' Takes the midpoint between the two RbSort values, so the order can keep
                ' splitting. For example, 3 and 4 give 3.5, and inserting again before 3.5 gives
                ' 3.25.
                NewSortVal = TNewSort + (TRbSort - TNewSort) / 2

            Else
                ' At the first position there is no row above, so the new value sits just below: 1
                ' becomes 0.999.
                NewSortVal = TRbSort - 0.001
            End If

            ListaPredatnicaDV.RowFilter = ""
            ' The next Idb is the largest Idb plus one, or 1 if the table is empty, as in
            ' lblDodaj_Click.
            ListaPredatnicaDV.Sort = "Idb"

            If ListaPredatnicaDV.Count > 0 Then
                TRw = ListaPredatnicaDV(ListaPredatnicaDV.Count - 1)
                TIDB = TRw.Item("Idb")
                TIDB = TIDB + 1
            Else
                TIDB = 1
            End If

            row = dsListaPredatnica.Tables("ListaPredatnica").NewRow

            ' Red_br is copied from the current row only as a starting value. The renumbering loop
            ' below sets the real number.
            row.Item("Red_br") = TRedbr
            row.Item("RBSort") = NewSortVal
            row.Item("Idb") = TIDB
            row.Item("Opis") = "Predatn"
            row.Item("BrSkl") = Dekl.SklBroj
            row.Item("Datum") = (Microsoft.VisualBasic.DateValue(CStr(TDatum))).ToShortDateString
            row.Item("IdbZPC") = -1
            row.Item("ImeSkl1") = Dekl.TekSkladiste


            dsListaPredatnica.Tables("ListaPredatnica").Rows.Add(row)

            row.EndEdit()

            ListaPredatnicaDV.RowFilter = TFilter

            Dim PomRw As DataRow
            Dim IDBDok, PPoom, TRbr As Object
            Dim jj As DataRowView

            Dim k As Long = 1


            ' Numbers every row 1..n in RbSort order. For example, RbSort values 1, 1.5 (new) and
            ' 2 get Red_br 1, 2 and 3. Each document's item rows get the same number and a Sadrzaj
            ' of "Predatn.br.k " plus partner, cut to 100 characters.
            ListaPredatnicaDV.Sort = "RBSort"
            For Each jj In ListaPredatnicaDV
                PomRw = jj.Row
                '-----------------
                IDBDok = PomRw("Idb")
                TRbr = PomRw("Red_br") + 1
                PomRw("Red_br") = k
                PomRw("Opis") = "Predatn.br." & Str(k)
                ' TRbr is set to k before the item loop uses it, so the value computed two lines
                ' above is replaced.
                TRbr = k
                PomRw.EndEdit()
                '-----------------
                '-----------------
                PredatniceDV.RowFilter = "Idb = " & Str(IDBDok)

                Dim jj2 As DataRowView
                Dim PomRw2 As DataRow
                For Each jj2 In PredatniceDV
                    PomRw2 = jj2.Row
                    PomRw2("Red_br") = TRbr
                    PomRw2("Sadrzaj") = Microsoft.VisualBasic.Left(("Predatn.br." & TRbr.ToString & " ") + PomRw2("NazivPartnera"), 100)
                    PomRw2.EndEdit()
                Next

                '-----------------
                k += 1
            Next

            ' Saves and reloads only ListaPredatnica, then returns to the grid position noted
            ' before the insert.
            SpremiDataSet()


            RefreshTable(dsListaPredatnica, "ListaPredatnica", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            Me.C1TrueDBGrid1.BindingContext(ListaPredatnicaDV).Position = POzicija
            C1TrueDBGrid1.Focus()

            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub lblUbaci_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.MouseLeave
        lblUbaci.ForeColor = Color.Black
    End Sub

    Private Sub lblUbaci_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUbaci.MouseMove
        lblUbaci.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Writes pending changes of ListaPredatnica and Predatnice, then of Roba, to their databases.
    ''' Each dataset is marked accepted only after its writes return, so a failed write leaves the
    ''' changes pending and shows the message.
    ''' </summary>
    Public Sub SpremiDataSet()

        Try

            ' Ends any open edit so values still being typed count toward HasChanges.
            BindingContext(dsListaPredatnica.Tables("ListaPredatnica")).EndCurrentEdit()
            BindingContext(dsListaPredatnica.Tables("Predatnice")).EndCurrentEdit()
            BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListaPredatnica.HasChanges Then
                ' ZDekl.PROMJENA records whether this save found list changes.
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                ' This local ws exists only inside this If block. The Roba block below uses the
                ' form-level ws field instead.
                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = userCredentials
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "ListaPredatnica", dsListaPredatnica, TConnStr2)
                    ' Accepting ListaPredatnica first means the second UpdateDst, which receives
                    ' the whole dataset, sees only the Predatnice changes as pending.
                    dsListaPredatnica.Tables("ListaPredatnica").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "Predatnice", dsListaPredatnica, TConnStr2)
                Else

                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "ListaPredatnica", dsListaPredatnica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "Predatnice", dsListaPredatnica, TConnStr2)
                End If
                ' Sets every row to Unchanged, so the next save does not send the same changes
                ' again.
                dsListaPredatnica.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If

            BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            ' Roba is saved on its own, so Roba edits made during a linked deletion are written
            ' even when the list tables have no changes.
            If dsListe.HasChanges Then

                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = userCredentials
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else

                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the placeholder list row for btnNova_Click from ZDekl.IDB and RedBrDok. It leaves Datum
    ''' unset and adds nothing when STATDOZV is 3.
    ''' </summary>
    Private Sub DodajRedListaPredatnica()
        If ZDekl.STATDOZV = 3 Then Exit Sub

        Dim row As DataRow

        row = dsListaPredatnica.Tables("ListaPredatnica").NewRow

        row.Item("BrSkl") = Dekl.SklBroj
        row.Item("Idb") = ZDekl.IDB
        row.Item("Opis") = "Predatn"
        row.Item("Red_br") = RedBrDok
        row.Item("RbSort") = RedBrDok
        row.Item("IdbZPC") = -1
        row.Item("ImeSkl1") = Dekl.TekSkladiste

        dsListaPredatnica.Tables("ListaPredatnica").Rows.Add(row)

        row.EndEdit()

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' KeyDown fires before KeyPress. The stored key value lets C1TrueDBGrid1_KeyPress ignore
        ' Backspace and Delete.
        c1keykod = e.KeyValue

        ' The Delete key runs the same delete as lblBriši, including its confirmation.
        If e.KeyCode = Keys.Delete Then lblBriši_Click(sender, e)

        ' Up on the first grid row moves focus into the search box above the grid.
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then TextBox1.Focus()
        End If
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' PONISTI True is the cancelled state that btnNova_Click checks after its dialog.
        ZDekl.PONISTI = True
    End Sub

    Private Sub mnuBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        lblBriši_Click(sender, e)
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
    End Sub

    Private Sub mnuDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        lblDodaj_Click(sender, e)
    End Sub

    Private Sub mnuUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUbaci.Click
        lblUbaci_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Turns typing in the grid into an incremental prefix search on the current column instead of
    ''' cell editing.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        e.Handled = True

        If c1keykod = Keys.Back Or c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then Exit Sub

        ' Assigning TextBox1.Text raises TextBox1_TextChanged, which runs its own _findRowLike
        ' search before the loop below.
        _searchString += e.KeyChar

        TextBox1.Text = _searchString

        Dim iRows As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
        If iRows = 0 Then Exit Sub
        Dim iStartRow As Integer = C1TrueDBGrid1.Row

        ' Starts at the row after the current one and wraps around. For example, with 5 rows and
        ' the cursor on row 3, rows 4, 0, 1 and 2 are checked.
        Dim iCurrentRow As Integer = (iStartRow + 1) Mod iRows
        Dim sValue As String
        Dim found As Boolean
        Do While iCurrentRow <> iStartRow
            sValue = C1TrueDBGrid1(iCurrentRow, C1TrueDBGrid1.Col).ToString
            ' Cells shorter than the search text are skipped. The comparison ignores case.
            If _searchString.Length <= sValue.Length Then
                'Compare string at the current cell with the whole search string
                found = sValue.Substring(0, _searchString.Length).ToUpper = _searchString.ToUpper
                If found = True Then
                    Exit Do
                End If
            End If
            iCurrentRow = (iCurrentRow + 1) Mod iRows
        Loop

        ' If nothing matched, the loop ends back at the start row, so the cursor does not move.
        C1TrueDBGrid1.Row = iCurrentRow
        ' Turning the timer off and on restarts the 2000 ms countdown after each key.
        Timer2.Enabled = False
        Timer2.Enabled = True

    End Sub

    ''' <summary>
    ''' Moves TextBox1 over the new cell. The search text is reset only when the column changed, so
    ''' searching across rows of one column keeps adding to it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim lastCol = C1TrueDBGrid1.Col
        PostaviTextBox1()

        If lastCol <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current grid column. Left is the grid's Left plus the
    ''' record-selector width plus the widths of the visible columns to the left (one pixel each for
    ''' the divider), minus the horizontal scroll offset.
    ''' </summary>
    Private Sub PostaviTextBox1()

        Dim ii, Zbroj As Object
        Zbroj = 0

        ' For example, visible columns of 40 and 60 before the current one give Zbroj 102. With
        ' the grid at Left 10, a selector width of 17 and no scroll, TextBox1.Left is 129.
        For ii = 0 To C1TrueDBGrid1.Col - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ii).visible = True Then
                Dim iii = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ii).datacolumn.datafield
                Zbroj = Zbroj + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(ii).Width + 1
            End If
        Next

        Dim TLeft = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + Zbroj - C1TrueDBGrid1.Splits(0).HorizontalOffset

        TextBox1.Left = TLeft
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(C1TrueDBGrid1.Col).Width

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Down arrow moves focus from the search box back to the grid, the reverse of Up on the
        ' grid's first row.
        If e.KeyCode = Keys.Down Then C1TrueDBGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Searches the data field of the current grid column for the typed text with _findRowLike. A
    ''' hit moves both the CurrencyManager and the grid row. Blank text does nothing, and On Error
    ''' Resume Next lets any error pass silently.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim index As Object = C1TrueDBGrid1.Col
        Dim TrazeniTekst As Object = TextBox1.Text
        Dim KolonaIme As Object

        KolonaIme = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(index).DataColumn.DataField

        If Trim(TrazeniTekst) = "" Then Exit Sub
        Dim TB As Object = -1
        TB = _findRowLike(TrazeniTekst, KolonaIme, ListaPredatnicaCM)
        If TB > -1 Then
            ListaPredatnicaCM.Position = TB
            C1TrueDBGrid1.Row = TB
        End If
    End Sub

    ''' <summary>
    ''' Fires after the 2000 ms interval without a key. It clears the search text and stops the
    ''' timer until the next key.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    Dim TConnStrPrim As Object
    Dim StrSQLPPrim(3) As String
    Dim TekPozTrgKnjPrim, TekIDBZPCPrim, RbTKPrim, UkBrojObrisanihPrim As Object
    ''' <summary>
    ''' Hold Roba column names for the BrSkl2 location, not values. For example, odrediGTekKol2(4)
    ''' sets "TekKOl4", "TekSaldN4" and "TekSaldP4".
    ''' </summary>
    Dim GTekKOl2, GTekSaldN2, GTekSaldP2 As Object
    ''' <summary>
    ''' Name of the database that BrisiPrimkuOdr and SpremiDataSetPrim work on. It is chosen from
    ''' TipSkl2.
    ''' </summary>
    Dim IMEMDBODR As Object
    Dim sqlDEMO_K As Object

    ''' <summary>
    ''' Deletes the TrgKnj record TIDBPRIM, of Tip 1, from the database picked by TTekTipSkl2. It
    ''' also deletes its Tip 1 DokStavke rows and any Tip 3 rows tied to it. It then recomputes the
    ''' stock card of each affected Sifra for BrSkl2 TRbSkl2, writes the results into Roba,
    ''' renumbers, and saves.
    ''' </summary>
    Private Sub BrisiPrimkuOdr(ByVal TIDBPRIM As Object, ByVal TRbSkl2 As Object, ByVal TTekTipSkl2 As Object)

        IMEMDBODR = ""

        ' The database name is a prefix for the type plus RbFirme and GODINA. For example, type 1
        ' with RbFirme 2 gives "ROBZ2_" followed by GODINA. For any other type the name stays
        ' empty, and none of the existence checks below run.
        If TTekTipSkl2 = 1 Then IMEMDBODR = "ROBZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString
        If TTekTipSkl2 = 2 Then IMEMDBODR = "MATZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString
        If TTekTipSkl2 = 3 Then IMEMDBODR = "MALOPRZ" & ZDekl.RbFirme.ToString & "_" & ZDekl.GODINA.ToString

        ' A missing database stops the method before anything is loaded or changed.
        If TTekTipSkl2 = 1 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji veleprodajno knjigovodstvo za firmu " & ZDekl.ime_firme & "." & vbCr & "(Baza podataka: " & IMEMDBODR & ")")
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        If TTekTipSkl2 = 2 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji materijalno knjigovodstvo za firmu " & ZDekl.ime_firme & "." & vbCr & "(Baza podataka: " & IMEMDBODR & ")")
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If

        If TTekTipSkl2 = 3 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji maloprodajalno knjigovodstvo za firmu " & ZDekl.ime_firme & "." & vbCr & "(Baza podataka: " & IMEMDBODR & ")")
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
        End If


        ' This local array hides the form-level marked. It collects the Idb and Sifra of deleted
        ' item rows from index 1, up to 900.
        Dim marked(900, 3) As String

        StrSQLPPrim(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(TRbSkl2)
        StrSQLPPrim(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(TRbSkl2)
        ' The third query loads only Tip 3 item rows into a separate DokStavkeZpc table, which
        ' ObračunajKarticu receives.
        StrSQLPPrim(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(TRbSkl2) & " And Tip=" & Str(3)

        Dim ImenaTablicaPrim(3) As String
        ImenaTablicaPrim(1) = "TrgKnj"
        ImenaTablicaPrim(2) = "DokStavke"
        ImenaTablicaPrim(3) = "DokStavkeZpc"


        If ZDekl.Authent = 1 Then
            TConnStrPrim = "Server=" & ZDekl.ImeServera & "; DataBase=" & IMEMDBODR & ";Integrated Security=SSPI"
        Else
            TConnStrPrim = "Server=" & ZDekl.ImeServera & "; DataBase=" & IMEMDBODR & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
        End If


        DAcc = New DataAccessLayer.DataAccess
        ' Clearing first keeps rows from an earlier linked deletion from mixing with this load.
        dsListaPrimki.Clear()

        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = userCredentials
            ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
            dsListaPrimki.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
        Else
            dsListaPrimki.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
        End If

        Dim TrgKnjDV2, DokStavkeDV_Prim, DokStavkeZPCDV As DataView
        Dim TrgKnjCM_Prim, DokStavkeCM_Prim, DokStavkeZPCCM As CurrencyManager

        Dim Kol1IDB, KoliZINAKALK, PozZaTrgKnj As Object
        Dim ii As Long

        TrgKnjDV2 = New DataView
        With TrgKnjDV2
            .Table = dsListaPrimki.Tables("TrgKnj")
            .Sort = "Red_br"
            ' Only Tip 1 TrgKnj rows are searched for TIDBPRIM.
            .RowFilter = "Tip=" & Str(1)
        End With

        TrgKnjCM_Prim = Me.BindingContext(TrgKnjDV2)

        DokStavkeDV_Prim = New DataView
        With DokStavkeDV_Prim
            .Table = dsListaPrimki.Tables("DokStavke")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With

        DokStavkeCM_Prim = Me.BindingContext(DokStavkeDV_Prim)

        Dim s = DokStavkeDV_Prim.Count


        DokStavkeZPCDV = New DataView
        With DokStavkeZPCDV
            .Table = dsListaPrimki.Tables("DokStavkeZpc")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With

        DokStavkeZPCCM = Me.BindingContext(DokStavkeZPCDV)


        PozZaTrgKnj = _findRowJedanPoJedan0(CStr(TIDBPRIM), "Idb", TrgKnjCM_Prim, TrgKnjDV2)

        ' If the record cannot be found, the method stops with the message, and nothing is deleted
        ' or saved in that database.
        If PozZaTrgKnj = -1 Then
            MsgBox("Nelogičnost-1454.  Ne mogu naći prijemnicu ID = " & TIDBPRIM.ToString)
            Exit Sub
        End If

        TrgKnjCM_Prim.Position = PozZaTrgKnj
        Dim kojiRW As DataRowView = TrgKnjCM_Prim.Current
        Dim currentRow As DataRow = kojiRW.Row
        ' IdbZPC is read before the row is deleted. It decides whether the Tip 3 rows are removed
        ' below.
        Dim IdbZPC = -1

        If Not currentRow.IsNull("IdbZPC") Then
            IdbZPC = currentRow("IdbZPC")
        End If

        kojiRW.Delete()

        Kol1IDB = 0

        Dim TSAVEDokInDV = DokStavkeDV_Prim.RowFilter
        ' Deletes the record's Tip 1 item rows one at a time through DokStavkeCM_Prim.Current.
        ' Each row with a non-blank Sifra is recorded for recalculation.
        DokStavkeDV_Prim.RowFilter = "Idb = " & Str(TIDBPRIM) & " And Tip=" & Str(1)

        For ii = 0 To DokStavkeDV_Prim.Count - 1
            Dim row As DataRowView
            row = DokStavkeCM_Prim.Current

            KoliZINAKALK = row.Item("Sifra")
            If Trim(row.Item("Sifra")) <> "" Then
                Kol1IDB = Kol1IDB + 1
                marked(Kol1IDB, 1) = row.Item("Idb")
                marked(Kol1IDB, 2) = row.Item("Sifra")
            End If

            row.Delete()
        Next

        DokStavkeDV_Prim.RowFilter = TSAVEDokInDV


        Dim TSAVERowFilter, TSAVESort, TSAVEDokRowFilter, TSAVEDokSort, TIDBZaBrisatiPrim As Object
        Dim BrReda As Long
        Dim jj As DataRowView

        TSAVERowFilter = TrgKnjDV2.RowFilter
        TSAVESort = TrgKnjDV2.Sort


        TSAVEDokRowFilter = DokStavkeDV_Prim.RowFilter
        TSAVEDokSort = DokStavkeDV_Prim.Sort

        ' Only when the record had an IdbZPC, and a Tip 3 TrgKnj row with that Idb exists, are all
        ' Tip 3 rows whose NivIdbRacuna equals TIDBPRIM deleted.
        If IdbZPC > -1 Then

            TrgKnjDV2.RowFilter = "Tip=" & Str(3)
            TIDBZaBrisatiPrim = _findRowJedanPoJedan0(IdbZPC.ToString, "Idb", TrgKnjCM_Prim, TrgKnjDV2)

            If TIDBZaBrisatiPrim > -1 Then
                TrgKnjDV2.RowFilter = "NivIdbRacuna = " & Str(TIDBPRIM) & " And Tip=" & Str(3)
                '-----
                For BrReda = 0 To TrgKnjDV2.Count - 1
                    Dim row As DataRowView
                    row = TrgKnjCM_Prim.Current
                    row.Delete()
                Next
            End If
        End If

        TrgKnjDV2.RowFilter = TSAVERowFilter
        TrgKnjDV2.Sort = TSAVESort

        DokStavkeDV_Prim.RowFilter = TSAVEDokRowFilter
        DokStavkeDV_Prim.Sort = TSAVEDokSort

        Dim RbSifre As Object

        ' For each recorded Sifra, SklBroj and GTekKol/GTekSaldN/GTekSaldP are swapped to the
        ' BrSkl2 values around ObračunajKarticu and restored right after. The swap must wrap the
        ' call so the rest of the program keeps its own location.
        For RbSifre = 1 To Kol1IDB
            Dim TRbSkl2Tek, GTekKOl2Pom, GTekSaldP2Pom, GTekSaldN2Pom As Object
            TRbSkl2Tek = SklBroj

            SklBroj = TRbSkl2

            GTekKOl2Pom = GTekKol
            GTekSaldN2Pom = GTekSaldN
            GTekSaldP2Pom = GTekSaldP

            GTekKol = GTekKOl2
            GTekSaldN = GTekSaldN2
            GTekSaldP = GTekSaldP2

            ObračunajKarticu(DokStavkeDV_Prim, DokStavkeCM_Prim, marked(RbSifre, 2), dsListaPrimki.Tables("DokStavkeZpc"), Me)

            SklBroj = TRbSkl2Tek

            GTekKol = GTekKOl2Pom
            GTekSaldN = GTekSaldN2Pom
            GTekSaldP = GTekSaldP2Pom

            ' RobaDV is sorted by Sifra, so Find returns the row index or -1. The Presl results
            ' are written into the columns named by GTekKOl2, GTekSaldP2 and GTekSaldN2.
            Dim pozicijaRoba As Object = RobaDV.Find(marked(RbSifre, 2))

            If pozicijaRoba > -1 Then
                RobaCM.Position = pozicijaRoba
                Dim currentRowView As DataRowView
                currentRowView = RobaCM.Current
                Dim robaRow As DataRow
                robaRow = currentRowView.Row
                robaRow.Item(GTekKOl2) = PreslStanje
                robaRow.Item(GTekSaldP2) = PreslPSaldo
                robaRow.Item(GTekSaldN2) = PreslNSaldo
                robaRow.EndEdit()
            End If
        Next

        ' Saves the deletions and the Roba changes before renumbering, then reloads TrgKnj for the
        ' renumbering.
        SpremiDataSetPrim()

        RefreshTable(dsListaPrimki, "TrgKnj", TConnStrPrim, IMEMDBODR, StrSQLPPrim(1))

        ' RedBrKalk gets 1..n in RbSORT order over the rows the view currently shows.
        TrgKnjDV2.Sort = "RbSORT"

        '------------
        Dim k As Long = 1
        Dim jj2 As DataRowView
        Dim dRCK As DataRow
        For Each jj2 In TrgKnjDV2
            dRCK = jj2.Row
            dRCK.Item("RedBrKalk") = k
            dRCK.EndEdit()
            k += 1
        Next
        '----------

        Dim T, T1, T2, T3, t5, T6, T7 As Object

        T = TrgKnjDV2.RowFilter
        ' Under the Tip 1 filter, each record gets Red_br k and Opis "Prijemnica br. k". Its Tip 1
        ' item rows get the same k and a Sadrzaj of "Pr. br.k " plus partner, cut to 100
        ' characters.
        TrgKnjDV2.RowFilter = "Tip=" & Str(1)
        k = 1
        For Each jj2 In TrgKnjDV2
            '------
            dRCK = jj2.Row
            T1 = dRCK.Item("Idb")
            dRCK = jj2.Row
            dRCK.Item("Red_br") = k
            dRCK.Item("Opis") = "Prijemnica br." & Str(k)
            '------------

            dRCK.EndEdit()

            DokStavkeDV_Prim.RowFilter = "Idb = " & Str(T1) & " And Tip=" & Str(1)
            Dim jj3 As DataRowView
            Dim POMRow3 As DataRow

            For Each jj3 In DokStavkeDV_Prim
                '------
                POMRow3 = jj3.Row
                POMRow3("Red_br") = k
                POMRow3("Sadrzaj") = Microsoft.VisualBasic.Left(("Pr. br." & k.ToString & " ") + POMRow3("NazivPartnera"), 100)
                POMRow3.EndEdit()

            Next
            '-------------------

            k += 1
        Next

        TrgKnjDV2.RowFilter = T

        T6 = 12133

        ' GTIP is set to 1 before SrediNivelacije is called.
        GTIP = 1
        SrediNivelacije(DokStavkeDV_Prim, TrgKnjDV2, DokStavkeCM_Prim, TrgKnjCM_Prim, dsListaPrimki, T6, dsListaPrimki.Tables("TrgKnj"))

        ' A second save writes the renumbering and whatever SrediNivelacije changed.
        SpremiDataSetPrim()

    End Sub

    ''' <summary>
    ''' Same save pattern as SpremiDataSet, for TrgKnj and DokStavke in the IMEMDBODR database and
    ''' then for Roba. dsListaPrimki.AcceptChanges also marks any DokStavkeZpc changes as accepted,
    ''' even though that table is not written here.
    ''' </summary>
    Public Sub SpremiDataSetPrim()

        Try
            BindingContext(dsListaPrimki.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsListaPrimki.Tables("DokStavke")).EndCurrentEdit()
            BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListaPrimki.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = userCredentials
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", dsListaPrimki, TConnStrPrim)
                    ' Accepting TrgKnj first means the DokStavke update sees only its own pending
                    ' rows.
                    dsListaPrimki.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLPPrim(2), IMEMDBODR, "DokStavke", dsListaPrimki, TConnStrPrim)
                Else

                    DAcc.UpdateDstLok(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", dsListaPrimki, TConnStrPrim)
                    DAcc.UpdateDstLok(StrSQLPPrim(2), IMEMDBODR, "DokStavke", dsListaPrimki, TConnStrPrim)
                End If
                dsListaPrimki.AcceptChanges()
            End If

            ' Roba rows changed in BrisiPrimkuOdr are written here through TConnStr3.
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim userCredentials As NetworkCredential = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = userCredentials
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else

                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the three Roba column names for a location number. For example, 7 gives "TekKOl7",
    ''' "TekSaldN7" and "TekSaldP7".
    ''' </summary>
    Public Sub odrediGTekKol2(ByVal TSklBroj As Object)
        GTekKOl2 = "TekKOl" & TSklBroj.ToString
        GTekSaldN2 = "TekSaldN" & TSklBroj.ToString
        GTekSaldP2 = "TekSaldP" & TSklBroj.ToString
    End Sub

    ''' <summary>
    ''' Hides features the VRZ flags leave out. mnuUbaci is hidden when either flag is False.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If VRZ_UPRAVLJANJERECIMA = False Then
            Label3.Visible = False
            mnuDodaj.Visible = False
            mnuBrisi.Visible = False
            mnuUbaci.Visible = False
        End If
        If VRZ_UBACIRED = False Then
            lblUbaci.Visible = False
            mnuUbaci.Visible = False
        End If
    End Sub
End Class
