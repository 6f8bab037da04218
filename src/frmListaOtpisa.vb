Imports DataAccessLayer
''' <summary>
''' Windows form that lists the write-off documents (TrgKnj rows with Tip 14) of the current
''' warehouse and lets the user open, append, insert and delete them. It keeps three datasets
''' loaded: documents with their items, UraIraZ links, and the Roba article list. It edits them
''' through DataViews and CurrencyManagers and writes pending changes back in SpremiDataSet. Shared
''' module variables (IDB, RedBrDok, RbTK, NOVIDOK, ZADNJIDOK, PONISTI) carry the chosen document
''' into frmOtpis and carry its outcome back.
''' </summary>
Public Class frmListaOtpisa

#Region "Dekl."
    ''' <summary>
    ''' Connection strings for the main, list and UraIra databases. They are built once in Load and
    ''' reused by every refresh and save call below.
    ''' </summary>
    Dim TConnStr2
    Dim TConnStr3
    Dim TConnStr4
    ''' <summary>
    ''' The query and table-name arrays are used from index 1, and index 0 stays empty. The counts
    ''' passed to XMLDataSet (3 or 1) match the number of filled slots.
    ''' </summary>
    Dim StrSQLP(3) As String
    Dim ImenaTablica(3) As String
    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String
    Dim StrSQLUraIra(1) As String
    Dim ImenaTablicaUraIra(1) As String
    ''' <summary>
    ''' Proxy used only by Load. SpremiDataSet declares its own local instance with the same name.
    ''' </summary>
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each CurrencyManager is taken from the form's BindingContext for the DataView with the same
    ''' prefix. Setting its Position therefore moves the row shown in controls bound to that view.
    ''' </summary>
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Dim UraIraDV As DataView
    Dim UraIraCM As CurrencyManager
    ''' <summary>
    ''' TPoz holds a grid position to restore after a refresh. sqlDEMO_K is an extra row-filter
    ''' clause appended to the item view in demo mode.
    ''' </summary>
    Dim TekPath, TPoz, sqlDEMO_K
#End Region
    ''' <summary>
    ''' During a multi-row delete, this maps a grid row index to the Idb of the selected document. A
    ''' value of -1 marks an unselected slot.
    ''' </summary>
    Private marked() As Long
    ''' <summary>
    ''' Type-ahead text built by the grid's KeyPress handler. Timer2 or a column change clears it.
    ''' </summary>
    Private _searchString As String = String.Empty

#Region "FORM EVENTS"
    Private Sub frmListaOtpisa_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Pending edits are written back when the form closes. SpremiDataSet sends only the
        ' datasets that report changes.
        Call SpremiDataSet()
    End Sub

    Private Sub frmListaOtpisa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' After two seconds without typing, Timer2 clears the type-ahead text (see
            ' Timer2_Elapsed).
            Timer2.Interval = 2000
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Buffer for deleted items. Rows 1 to 900 are used and row 0 is skipped. Column 1
            ' holds the item Idb, column 2 its Sifra and column 3 its Ids, while UkBrojObrisanih
            ' counts the filled rows.
            ReDim Dekl.ObrisaneStavke(900, 3)

            ' All document queries are limited to the current warehouse number. The third loads
            ' only Tip 3 items into a separate table, DokStavkeZpc, which SrediObrisaneStavke
            ' hands to the stock-card calculation.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(3) = "DokStavkeZpc"

            StrSQLUraIra(1) = "SELECT * FROM UraIraZ WHERE TIP='I'"
            ImenaTablicaUraIra(1) = "UraIraZ"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' Authent = 1 selects Windows integrated security. Any other value puts the SQL login
            ' and password into each of the three connection strings.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & _
                   IMEMDB & ";Integrated Security=SSPI"

                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & _
                   IMELISTMDB & ";Integrated Security=SSPI"

                TConnStr4 = "Server=" & ImeServera & "; DataBase=" & _
                     IMEUIMDB & ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & _
                    IMEMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"

                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & _
                    IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"

                TConnStr4 = "Server=" & ImeServera & "; DataBase=" & _
                    IMEUIMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches fill the same three datasets from the same queries; only the transport
            ' differs. The web service branch authenticates with network credentials, the other
            ' goes through the local DataAccess layer. Merge adds the returned tables to the
            ' form's datasets.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Mrezni_Podatci As Net.NetworkCredential
                Mrezni_Podatci = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Mrezni_Podatci
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsListaOtpisa.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(ws.XMLDataSet(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsListaOtpisa.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(DAcc.XMLDataSetLok(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            If DEMO = True Then
                sqlDEMO_K = " AND Red_br<=10"
                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_K = ""
            End If

            ' Grid view showing only write-off documents, sorted by Red_br. The last row is
            ' therefore always the highest document number, which btnOtvori, btnNova and lblDodaj
            ' rely on.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsListaOtpisa.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" & Str(14)
            End With

            ' The CurrencyManager must come from the same BindingContext the grid uses, so that
            ' setting its Position selects a grid row.
            TrgKnjCM = CType(Me.BindingContext.Item(TrgKnjDV), CurrencyManager)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListaOtpisa.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The item view shows only write-off items, optionally shortened by the demo
                ' clause, and is sorted by Counter.
                .RowFilter = "Tip=" & Str(14) & sqlDEMO_K
                .Sort = "Counter"
            End With
            DokStavkeCM = CType(Me.BindingContext.Item(DokStavkeDV), CurrencyManager)
            Dim Pozicija = DokStavkeDV.Count

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsListaOtpisa.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext.Item(DokStavkeZpcDV), CurrencyManager)

            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)
            UraIraDV = New DataView
            With UraIraDV
                .Table = dsUraIra.Tables("UraIraZ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            UraIraCM = CType(Me.BindingContext.Item(UraIraDV), CurrencyManager)

            ' Roba is sorted by Sifra so that RobaDV.Find in SrediObrisaneStavke can locate an
            ' article by its code.
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext.Item(RobaDV), CurrencyManager)

            ' Totals, visibility by licence flags and button images are set only after the views
            ' exist, because IzrUk reads TrgKnjDV.
            IzrUk()
            PodesiVerzijuUProzoru()
            ' PONISTI starts as True. btnNova treats a value still True after frmOtpis closes as a
            ' cancelled new document.
            PONISTI = True

            SrediDugmadImages(Me)

            ' STATDOZV = 3 blocks new documents here. lblBriši and DodajRedTrgKnj check the same
            ' value, and TZabrIzmjene stops Label3 from opening the edit panel.
            If STATDOZV = 3 Then
                btnNova.Enabled = False
                TZabrIzmjene = True               'Ovo je zabrana izmjene nakon kontole (onemogucuje dodavanje stavki)
            End If

        Catch ex As Exception
            ' A failure anywhere in loading only shows its message. The form stays open with
            ' whatever was loaded up to that point.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "BUTTONS"

    ''' <summary>
    ''' Opens the selected write-off in frmOtpis. The current document's Idb, Red_br and RbTK are
    ''' copied into shared variables that the dialog reads. ZADNJIDOK tells the dialog whether this
    ''' is the last document in Red_br order.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try
            Dim dvr As DataRowView
            Dim ZadnjiIDBDokum
            ' With no write-offs listed there is nothing to open, so focus just returns to the
            ' grid.
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            TPoz = Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            ' Because the view is filtered to write-offs and sorted by Red_br, the last row holds
            ' the highest-numbered document. Its Idb decides ZADNJIDOK below.
            ZadnjiIDBDokum = TrgKnjDV(TrgKnjDV.Count - 1).Item("Idb")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            dvr = TrgKnjCM.Current
            IDB = dvr.Item("Idb")
            RedBrDok = dvr.Item("Red_br")
            RbTK = dvr.Item("RbTK")

            If DEMO = True Then
                ' In demo mode, documents with Red_br above 9 are not opened. PONISTI is set as it
                ' would be for a cancel.
                If RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", vbOKOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            If IDB = ZadnjiIDBDokum Then
                ZADNJIDOK = True
            Else
                ZADNJIDOK = False
            End If

            ' NOVIDOK = False tells frmOtpis that it edits an existing document rather than a
            ' placeholder from btnNova.
            NOVIDOK = False
            Dim frm = New frmOtpis
            frm.ShowDialog()
            frm.Dispose()

            ' The dialog may have saved documents, items and article balances. All three tables
            ' are reloaded before the total is recomputed and the grid position from TPoz is
            ' restored.
            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsListaOtpisa, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

            IzrUk()
            Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz

            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new write-off. It computes the next free Idb over every document of the warehouse
    ''' and the next Red_br among write-offs, then saves a placeholder TrgKnj row and opens
    ''' frmOtpis. If PONISTI is still True afterwards, the placeholder is found by Idb and deleted
    ''' again.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Try
            If DEMO Then
                ' In demo mode no new write-off is created once ten or more are listed.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", vbOKOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The table is reloaded first so that the next Idb is taken from the latest saved
            ' data.
            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            Dim oldRowFilter = TrgKnjDV.RowFilter
            Dim oldSort = TrgKnjDV.Sort
            ' With the filter cleared and the view sorted by Idb, the last row holds the largest
            ' Idb of any type. For example, a largest Idb of 57 gives a new Idb of 58, and an
            ' empty table gives 1.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                Dim dvr As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                IDB = dvr("Idb")
                IDB = IDB + 1
            Else
                IDB = 1
            End If

            ' The saved filter and sort are restored, then the write-off filter and Red_br sort
            ' are applied explicitly so the next step reads the last write-off number.
            TrgKnjDV.RowFilter = oldRowFilter
            TrgKnjDV.Sort = oldSort

            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(14)

            ' The next document number is the highest write-off Red_br plus one, so a last number
            ' of 12 gives 13. With no write-offs the number is 1.
            If TrgKnjDV.Count > 0 Then
                Dim dvr As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                RedBrDok = dvr("Red_br")
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
            End If

            ' The placeholder is saved before the dialog opens, so frmOtpis works on a document
            ' that already exists in the database under IDB.
            DodajRedTrgKnj()
            SpremiDataSet()

            NOVIDOK = True
            Dim frm = New frmOtpis
            frm.ShowDialog()
            frm.Dispose()

            ' PONISTI = False means the dialog kept the document. Items, documents and articles
            ' are reloaded and the new document is located by its number.
            If PONISTI = False Then
                RefreshTable(dsListaOtpisa, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
                RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                _findRowJedanPoJedan0(RedBrDok.ToString, "Red_br", TrgKnjCM, TrgKnjDV)
                ' A Position equal to Count is past the end, and the CurrencyManager clamps it to
                ' the last row.
                TrgKnjCM.Position = TrgKnjDV.Count                                               'Prikazuje se oznaceni dokument zbog osvjezenja stupaca
            Else
                ' Cancel path: after a reload the placeholder is located by Idb, deleted and
                ' saved, so no empty document remains in the database.
                RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                Dim brtmp = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = brtmp
                Dim dvr As DataRowView = TrgKnjCM.Current
                Dim dr As DataRow = dvr.Row
                dr.Delete()
                SpremiDataSet()
            End If
            IzrUk()
            Me.C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Only sets PONISTI; this handler itself does not close the form.
        PONISTI = True
    End Sub

#End Region

#Region "LABELS"

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' Clicking the label hides it and slides pnlUredi to the left edge, revealing the edit
        ' panel. Nothing happens while changes are locked after control (TZabrIzmjene).
        If TZabrIzmjene = True Then
            Exit Sub
        Else
            Label3.Visible = False
            pnlUredi.Left = 10
        End If
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        ' The label turns blue while the pointer is over it and black again on leave. lblDodaj,
        ' lblBriši and lblUbaci follow the same pattern.
        Label3.ForeColor = Color.Blue
    End Sub

    Private Sub lblDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        ' Appends a write-off at the end of the list. It computes the next RbTK, Idb and Red_br,
        ' copies the date of the last write-off, saves at once and selects the new row.
        Try
            Dim IDBT, PostojiDok, DatumZad
            If DEMO Then
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", vbOKOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            ' RbTK is read with the filter cleared, so the maximum covers every document of the
            ' warehouse. For example, a highest RbTK of 40 gives 41. This step uses the data as
            ' loaded, before the reload below.
            Dim oldRowFilter = TrgKnjDV.RowFilter
            Dim oldSort = TrgKnjDV.Sort
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                Dim dvr As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                RbTK = dvr("RbTK")
                RbTK = RbTK + 1
            Else
                RbTK = 1
            End If

            ' After the reload the filter is still empty, so sorting by Idb makes the last row the
            ' largest Idb of all documents.
            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                Dim dvr As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                IDBT = dvr("Idb")
                IDBT = IDBT + 1
            Else
                IDBT = 1
            End If
            ' Restoring the filter and sorting by Red_br makes the last row the highest write-off
            ' number and date.
            TrgKnjDV.RowFilter = oldRowFilter
            TrgKnjDV.Sort = oldSort
            TrgKnjDV.Sort = "Red_br"
            PostojiDok = False

            If TrgKnjDV.Count > 0 Then
                Dim dvr As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                RedBrDok = dvr("Red_br")
                DatumZad = dvr("Datum")
                PostojiDok = True
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
                PostojiDok = False
            End If

            Dim drNewRow As DataRow
            drNewRow = dsListaOtpisa.Tables("TrgKnj").NewRow()
            drNewRow("Tip") = 14
            drNewRow("Opis") = "Otpis"
            drNewRow("Idb") = IDBT
            drNewRow("VezniIdb") = 0
            drNewRow("BrSkl") = SklBroj
            drNewRow("Red_br") = RedBrDok
            ' RbSort starts equal to Red_br. lblUbaci later places new documents between existing
            ' ones by giving them fractional RbSort values.
            drNewRow("RbSort") = RedBrDok
            drNewRow("RbTK") = RbTK
            ' IdbZPC = -1 means no linked Tip 3 document. lblBriši calls ObrisiZPC only for values
            ' above -1.
            drNewRow("IdbZPC") = -1
            ' The date comes from the last write-off. When none exists yet, January 1 of GODINA is
            ' used.
            If PostojiDok = True Then
                drNewRow("Datum") = DateValue(DatumZad).ToShortDateString
            Else
                drNewRow("Datum") = New Date(GODINA, 1, 1).ToShortDateString
            End If
            drNewRow("RucnaNiv") = 1
            drNewRow("NV") = 0
            dsListaOtpisa.Tables("TrgKnj").Rows.Add(drNewRow)
            drNewRow.EndEdit()
            ' The row is saved immediately and then reloaded, so the grid shows the database state
            ' before the cursor moves to the new row.
            SpremiDataSet()

            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()
            ' Places the grid cursor in the Red_br column of the new last row.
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
    ''' Deletes either the current write-off, when no grid rows are selected, or every selected one.
    ''' For each deleted document it removes its items and buffers those with a code for stock
    ''' recalculation. It also clears the UraIraZ link and deletes the linked Tip 3 document.
    ''' Finally it renumbers the remaining write-offs and Tip 3 documents from 1, saves and reloads.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        ' The waiting window is created before the permission check. It is closed both at the end
        ' and in the error handler.
        Dim frm As New frmStatus
        If STATDOZV = 3 Then Exit Sub
        Try
            Dim dvr As DataRowView
            Dim dvrT As DataRowView
            Dim DvrTKR As DataRowView
            Dim RbRP
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            dvr = TrgKnjCM.Current
            TPoz = TrgKnjCM.Position

            Dim i As Long
            Dim br As Long

            If C1TrueDBGrid1.SelectedRows.Count = 0 Then                       'Ako nema oznacenih redaka (jednog ili vise) onda se brise samo jedan

                If MessageBox.Show("Brišete red iz liste?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frm.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Dim drT As DataRow
                ' The values are copied out before the row is deleted. IdbZPC stays -1 when the
                ' document has no linked Tip 3 document.
                Dim IdbZPC = -1
                drT = dvr.Row

                If drT.IsNull("IdbZPC") = False Then
                    IdbZPC = dvr("IdbZPC")
                End If

                If drT.IsNull("Red_br") = False Then
                    RedBrDok = dvr("Red_br")
                End If

                If drT.IsNull("Idb") = False Then
                    IDB = dvr("Idb")
                End If

                ' The delete happens only in memory. The database changes when SpremiDataSet runs
                ' near the end of this handler.
                dvr.Delete()
                UkBrojObrisanih = 0

                Dim oldDokStavkeFilter = DokStavkeDV.RowFilter
                ' The item view is narrowed to the write-off items of the deleted document.
                DokStavkeDV.RowFilter = "Idb = " & Str(IDB) & " And Tip=" & Str(14)

                ' The loop count is fixed at the start. Each pass deletes the row that is current
                ' in the filtered view, and a deleted row leaves the view. Items with a blank
                ' Sifra are deleted without being buffered.
                For i = 0 To DokStavkeDV.Count - 1 Step 1
                    DvrTKR = DokStavkeCM.Current
                    RbRP = DvrTKR("Sifra")

                    If Trim(DvrTKR("Sifra")) <> "" Then
                        UkBrojObrisanih = UkBrojObrisanih + 1
                        ObrisaneStavke(UkBrojObrisanih, 1) = DvrTKR("Idb")
                        ObrisaneStavke(UkBrojObrisanih, 2) = DvrTKR("Sifra")
                        If IsDBNull(DvrTKR("Ids")) = False Then
                            ObrisaneStavke(UkBrojObrisanih, 3) = DvrTKR("Ids")
                        End If
                    End If
                    DvrTKR.Delete()

                Next

                Dim PoljeZaUriru As DataRowView
                ' The UraIraZ row that points to this write-off through IdOtp gets -1, so it no
                ' longer refers to a removed document.
                Dim BrPol = _findRowJedanPoJedan0(IDB, "IdOtp", UraIraCM, UraIraDV)
                If BrPol > -1 Then
                    UraIraCM.Position = BrPol
                    PoljeZaUriru = UraIraCM.Current

                    Dim DrUR As DataRow
                    DrUR = PoljeZaUriru.Row
                    DrUR("IdOtp") = -1
                    DrUR.EndEdit()
                End If

                DokStavkeDV.RowFilter = oldDokStavkeFilter

                'Refreshanje datavewova
                Dim oldTrgKnjFilter = TrgKnjDV.RowFilter
                ' ObrisiZPC changes the filters of both views, so they are saved here and put back
                ' right after the call.
                Dim oldTrgKnjSort = TrgKnjDV.Sort
                oldDokStavkeFilter = DokStavkeDV.RowFilter
                Dim oldDokStavkeSort = DokStavkeDV.Sort
                If IdbZPC > -1 Then
                    Call ObrisiZPC(IdbZPC)
                End If
                TrgKnjDV.RowFilter = oldTrgKnjFilter
                TrgKnjDV.Sort = oldTrgKnjSort
                DokStavkeDV.RowFilter = oldDokStavkeFilter
                DokStavkeDV.Sort = oldDokStavkeSort

                ' Recomputes the stock card of every buffered article code now that the items are
                ' gone.
                Call SrediObrisaneStavke()

                ' Remaining write-offs are renumbered 1 to n in Red_br order. For example,
                ' deleting number 2 of 1, 2, 3 turns 3 into 2. Each document's items take the new
                ' number, and their Sadrzaj is rebuilt and cut to 100 characters.
                br = 1
                For Each dvr In TrgKnjDV
                    Dim dr As DataRow
                    dr = dvr.Row

                    dr("Red_br") = br
                    dr("Opis") = "Otpis br." & Str(br)
                    Dim IDBDok = dr("Idb")
                    dr.EndEdit()

                    DokStavkeDV.RowFilter = "Idb = " & Str(IDBDok) & " And Tip=" & Str(14)
                    For Each DvrTKR In DokStavkeDV
                        Dim DrRS As DataRow
                        DrRS = DvrTKR.Row
                        DrRS("Red_br") = br
                        DrRS("Sadrzaj") = Microsoft.VisualBasic.Left("Otpis br." & br.ToString & " " & DrRS("NazivPartnera"), 100)
                        DrRS.EndEdit()
                    Next

                    br = br + 1
                Next

            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frm.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")
                ' The array is sized beyond the row count. Slots 0 through Count start at -1, and
                ' only selected indexes get an Idb.
                ReDim marked(TrgKnjDV.Count + 1)
                For i = 0 To TrgKnjDV.Count Step 1
                    marked(i) = -1
                Next

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    ' Each selected grid index is turned into its Idb before anything is deleted,
                    ' because deletions shift the remaining rows' positions.
                    For Each idx As Long In C1TrueDBGrid1.SelectedRows
                        dvrT = TrgKnjDV(idx)
                        marked(idx) = dvrT.Item("Idb")
                    Next
                End If

                ' The For bound is evaluated once, before any deletion, so every original index is
                ' visited while the view shrinks.
                For i = 0 To TrgKnjDV.Count - 1 Step 1
                    ' TrgKnjCM.Current is read right after this lookup without setting Position
                    ' from its result.
                    If _findRowJedanPoJedan0(marked(i).ToString, "Idb", TrgKnjCM, TrgKnjDV) > -1 Then
                        ' The buffer counter is reset for each document, and SrediObrisaneStavke
                        ' runs once per document, so the buffer holds only that document's items.
                        UkBrojObrisanih = 0
                        Dim dvrSel As DataRowView = TrgKnjCM.Current
                        Dim IDBD = dvrSel("Idb")
                        Dim IdbZPC = -1
                        Dim dr As DataRow
                        dr = dvrSel.Row

                        If dr.IsNull("IdbZPC") = False Then IdbZPC = dvrSel("IdbZPC")
                        dvrSel.Delete()

                        Dim noviRowFilter = DokStavkeDV.RowFilter
                        DokStavkeDV.RowFilter = "Idb = " & Str(IDBD) & " And Tip=" & Str(14)

                        Dim n
                        For n = 0 To DokStavkeDV.Count - 1 Step 1
                            DvrTKR = DokStavkeCM.Current
                            RbRP = DvrTKR("Sifra")

                            If Trim(DvrTKR("Sifra")) <> "" Then
                                UkBrojObrisanih = UkBrojObrisanih + 1
                                ObrisaneStavke(UkBrojObrisanih, 1) = DvrTKR("Idb")
                                ObrisaneStavke(UkBrojObrisanih, 2) = DvrTKR("Sifra")
                                If IsDBNull(DvrTKR("Ids")) = False Then
                                    ObrisaneStavke(UkBrojObrisanih, 3) = DvrTKR("Ids")
                                End If
                            End If
                            DvrTKR.Delete()
                        Next

                        DokStavkeDV.RowFilter = noviRowFilter
                        Dim oldTrgKnjFilter = TrgKnjDV.RowFilter
                        Dim oldTrgKnjSort = TrgKnjDV.Sort
                        Dim oldDokStavkeFilter = DokStavkeDV.RowFilter
                        Dim oldDokStavkeSort = DokStavkeDV.Sort
                        If IdbZPC > -1 Then
                            Call ObrisiZPC(IdbZPC)
                        End If
                        TrgKnjDV.RowFilter = oldTrgKnjFilter
                        TrgKnjDV.Sort = oldTrgKnjSort
                        DokStavkeDV.RowFilter = oldDokStavkeFilter
                        DokStavkeDV.Sort = oldDokStavkeSort
                        Dim PoljeZaUriru As DataRowView
                        Dim BrPol = _findRowJedanPoJedan0(IDBD, "IdOtp", UraIraCM, UraIraDV)
                        If BrPol > -1 Then
                            UraIraCM.Position = BrPol
                            PoljeZaUriru = UraIraCM.Current

                            Dim DrUR As DataRow
                            DrUR = PoljeZaUriru.Row
                            DrUR("IdOtp") = -1
                            DrUR.EndEdit()
                        End If

                        Call SrediObrisaneStavke()
                    End If
                Next

                ' After all selected documents are gone, the survivors are renumbered exactly as
                ' in the single-delete branch.
                br = 1
                For Each dvr In TrgKnjDV
                    Dim dr As DataRow
                    dr = dvr.Row
                    Dim IDBDok = dr("Idb")

                    dr("Red_br") = br
                    dr("Opis") = "Otpis br." & Str(br)
                    dr.EndEdit()

                    DokStavkeDV.RowFilter = "Idb = " & Str(IDBDok) & " And Tip=" & Str(14)
                    For Each DvrTKR In DokStavkeDV
                        Dim DrRS As DataRow
                        DrRS = DvrTKR.Row
                        DrRS("Red_br") = br
                        DrRS("Sadrzaj") = Microsoft.VisualBasic.Left("Otpis br." & br.ToString & " " & DrRS("NazivPartnera"), 100)
                        DrRS.EndEdit()
                    Next

                    br = br + 1
                Next

            End If

            Dim PreviousRowFilter = TrgKnjDV.RowFilter
            Dim PreviousSort = TrgKnjDV.Sort
            TrgKnjDV.Sort = "RbTK"
            TrgKnjDV.RowFilter = "Tip=" & Str(3)
            Dim dnd = DokStavkeDV.RowFilter

            For Each dvr In TrgKnjDV
                Dim dr As DataRow
                dr = dvr.Row
                Dim IDBNiv = dr("Idb")
                DokStavkeDV.RowFilter = "Idb = " & Str(IDBNiv) & " And Tip=" & Str(3)
            Next
            DokStavkeDV.RowFilter = dnd

            ' Tip 3 documents are renumbered 1 to n in RbTK order, since deleting linked ones
            ' leaves gaps. Their items get the new number and a short "Niv br." content.
            br = 1
            For Each dvr In TrgKnjDV
                Dim dr As DataRow
                dr = dvr.Row
                Dim IDBNiv = dr("Idb")

                dr("Red_br") = br
                dr("Opis") = "Nivelacija br." & Str(br)
                dr.EndEdit()

                DokStavkeDV.RowFilter = "Idb = " & Str(IDBNiv) & " And Tip=" & Str(3)
                For Each DvrZPC As DataRowView In DokStavkeDV
                    Dim DrZC As DataRow
                    DrZC = DvrZPC.Row

                    DrZC("Red_br") = br
                    DrZC("Sadrzaj") = "Niv br." & br.ToString
                    DrZC.EndEdit()
                Next

                br = br + 1
            Next
            DokStavkeDV.RowFilter = dnd
            ' The grid view goes back to the write-off filter and its previous sort, and any grid
            ' selection is cleared.
            TrgKnjDV.RowFilter = "Tip=" & Str(14)
            TrgKnjDV.Sort = PreviousSort
            C1TrueDBGrid1.SelectedRows.Clear()
            C1TrueDBGrid1.Focus()

            ' Everything is saved in one pass, then documents, items and articles are reloaded.
            Call SpremiDataSet()
            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsListaOtpisa, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))

            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            ' Selects the row above the former position. At position 0 the value -1 is clamped by
            ' the CurrencyManager.
            TrgKnjCM.Position = TPoz - 1

            frm.Close()
        Catch ex As Exception
            ' The waiting window is also closed when an error stops the deletion.
            frm.Close()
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
    ''' Inserts a new write-off before the current one. It takes an RbSort halfway between the
    ''' previous document's value and the current one's, and copies the current Red_br and date. All
    ''' write-offs are then renumbered by RbSort, so numbers stay 1 to n.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim dvr As DataRowView
            dvr = TrgKnjCM.Current

            Dim IDBD = dvr("Idb")
            Dim BrRedDok = dvr("Red_br")
            Dim DatumD = dvr("Datum")
            Dim TMPRBRSort = dvr("RbSort")
            Dim TMPPoz = Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            Dim IDBT
            SlijedeciRbTK = dvr("RbTK")
            Dim TRBSlijed

            Dim TSQL = TrgKnjDV.RowFilter
            Dim TPoz = TrgKnjCM.Position

            ' With the filter cleared and the view sorted by RbSort, the row before the current
            ' one is its predecessor among all document types.
            TrgKnjDV.Sort = "RbSort"
            TrgKnjDV.RowFilter = ""
            Dim TPozS = _findRowJedanPoJedan0(IDBD.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            If TPozS > -1 Then TrgKnjCM.Position = TPozS

            If TrgKnjCM.Position > 0 Then
                TrgKnjCM.Position -= 1

                Dim TDVr1 As DataRowView
                TDVr1 = TrgKnjCM.Current

                Dim RBSort1
                RBSort1 = TDVr1("RBSort")
                ' For example, a previous value of 3 and a current value of 4 give 3.5. A further
                ' insert before 3.5 gives 3.25.
                TRBSlijed = RBSort1 + (TMPRBRSort - RBSort1) / 2
            Else
                ' When the current row is first, the new value is placed just below it, so a
                ' current value of 1 gives 0.999.
                TRBSlijed = TMPRBRSort - 0.001
            End If

            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' The RbTK written into the new row below is the shared value as it stands after this
            ' call.
            OdrediRbTKN(DatumD, TrgKnjDV, TrgKnjCM, IDBD, 3)
            TrgKnjDV.RowFilter = ""
            ' The new Idb is the largest Idb of all documents plus one, or 1 for an empty table.
            TrgKnjDV.Sort = "Idb"

            If TrgKnjDV.Count > 0 Then
                Dim dvrt As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                IDBT = dvrt("Idb")
                IDBT = IDBT + 1
            Else
                IDBT = 1
            End If

            Dim drNewRow As DataRow
            drNewRow = dsListaOtpisa.Tables("TrgKnj").NewRow()

            ' The new row briefly shares the current document's Red_br. The renumbering loop below
            ' gives it its own number.
            drNewRow("Red_br") = BrRedDok
            drNewRow("RBSort") = TRBSlijed
            drNewRow("RbTK") = RbTK
            drNewRow("Idb") = IDBT
            drNewRow("VezniIdb") = 0
            drNewRow("Tip") = 14
            drNewRow("Opis") = "Otpis"
            drNewRow("BrSkl") = SklBroj
            drNewRow("Datum") = DateValue(DatumD).ToShortDateString
            drNewRow("IdbZPC") = -1
            drNewRow("RucnaNiv") = 1
            drNewRow("NV") = 0

            dsListaOtpisa.Tables("TrgKnj").Rows.Add(drNewRow)
            drNewRow.EndEdit()
            ' With the write-off filter back and the view sorted by RbSort, numbering follows
            ' insertion order. For example, a row inserted at 3.5 between 3 and 4 becomes number 4
            ' and the old 4 becomes 5.
            TrgKnjDV.RowFilter = TSQL
            Dim brojac As Long = 1

            TrgKnjDV.Sort = "RBSort"
            For Each dvr1 As DataRowView In TrgKnjDV

                Dim dr As DataRow
                dr = dvr1.Row
                Dim IDBDok = dr("Idb")
                ' The value computed here is replaced by brojac before it is used.
                Dim RDBBr = dr("Red_br") + 1
                dr("Red_br") = brojac
                dr("Opis") = "Otpis br." & Str(brojac)
                RDBBr = brojac
                dr.EndEdit()

                DokStavkeDV.RowFilter = "Idb = " & Str(IDBDok) & " AND Tip=" & Str(14)
                For Each DvrTKR As DataRowView In DokStavkeDV
                    Dim DrRS As DataRow
                    DrRS = DvrTKR.Row
                    DrRS("Red_br") = RDBBr
                    DrRS("Sadrzaj") = Microsoft.VisualBasic.Left("Otpis br." & RDBBr.ToString & " " & DrRS("NazivPartnera"), 100)
                    DrRS.EndEdit()
                Next

                brojac = brojac + 1

            Next

            ' Saves the new row and all renumbered documents and items, then reloads the document
            ' table.
            Call SpremiDataSet()

            RefreshTable(dsListaOtpisa, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            ' The new row sorts directly before the former current row, so the old position now
            ' selects the inserted document.
            Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TMPPoz
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub lblUbaci_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.MouseLeave
        lblUbaci.ForeColor = Color.Black
    End Sub

    Private Sub lblUbaci_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUbaci.MouseMove
        lblUbaci.ForeColor = Color.Blue
    End Sub

#End Region

#Region "SPREMI DATA SET"

    ''' <summary>
    ''' Ends pending grid edits, then sends each of the three datasets that has changes back through
    ''' the web service or DataAccess. AcceptChanges follows, so a later call sends only newer
    ''' edits. PROMJENA ends True when the document or UraIra dataset had changes, and False when
    ''' neither did.
    ''' </summary>
    Sub SpremiDataSet()
        Try
            BindingContext(dsListaOtpisa.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsListaOtpisa.Tables("DokStavke")).EndCurrentEdit()

            If Me.dsListaOtpisa.HasChanges Then
                PROMJENA = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Dim ws As New Proizvodnja.RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim Mrezni_Podatci As Net.NetworkCredential
                    Mrezni_Podatci = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = Mrezni_Podatci
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaOtpisa, TConnStr2)
                    ' On the web service path, TrgKnj changes are accepted before DokStavke is
                    ' sent, so the second call finds no pending TrgKnj rows.
                    dsListaOtpisa.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaOtpisa, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaOtpisa, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaOtpisa, TConnStr2)
                End If

                dsListaOtpisa.AcceptChanges()
            Else
                PROMJENA = False
            End If

            BindingContext(dsUraIra.Tables("UraIraZ")).EndCurrentEdit()
            If Me.dsUraIra.HasChanges Then
                PROMJENA = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                If PREKO_WEB_SERVISA = True Then
                    Dim Mrezni_Podatci As Net.NetworkCredential
                    Mrezni_Podatci = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = Mrezni_Podatci
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                End If

                dsUraIra.AcceptChanges()
            End If

            BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If Me.dsListe.HasChanges Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If PREKO_WEB_SERVISA = True Then
                    Dim Mrezni_Podatci As Net.NetworkCredential
                    Mrezni_Podatci = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = Mrezni_Podatci
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If

                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            ' An error skips AcceptChanges for the dataset being saved, so its changes stay
            ' pending. Datasets already sent stay accepted.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

#Region "OSTALE FUNKCIJE"

    ''' <summary>
    ''' Adds the placeholder write-off for btnNova, using the IDB and RedBrDok computed there. RbTK
    ''' is -1 and no date is set at this point. Nothing is added while STATDOZV = 3.
    ''' </summary>
    Private Sub DodajRedTrgKnj()
        If STATDOZV = 3 Then
            Exit Sub
        End If

        Dim drNewRow As DataRow
        drNewRow = dsListaOtpisa.Tables("TrgKnj").NewRow()
        drNewRow("BrSkl") = SklBroj
        drNewRow("Idb") = IDB
        drNewRow("VezniIdb") = 0
        drNewRow("Tip") = 14
        drNewRow("Opis") = "Otpis"
        drNewRow("Red_br") = RedBrDok
        drNewRow("RbSort") = RedBrDok
        drNewRow("IdbZPC") = -1
        drNewRow("RbTK") = -1

        drNewRow("RucnaNiv") = 1
        dsListaOtpisa.Tables("TrgKnj").Rows.Add(drNewRow)
        drNewRow.EndEdit()

    End Sub

    ''' <summary>
    ''' For each buffered article code from 1 to UkBrojObrisanih, recomputes the stock card with
    ''' ObračunajKarticu. It writes the resulting PreslStanje, PreslPSaldo and PreslNSaldo into the
    ''' Roba columns named by GTekKol, GTekSaldP and GTekSaldN. A count of zero does nothing, codes
    ''' not found in Roba are skipped, and a repeated code is recomputed each time.
    ''' </summary>
    Sub SrediObrisaneStavke()
        Dim ii
        Dim Pozicija
        Dim DvrTmp As DataRowView
        Dim DrTmp As DataRow

        For ii = 1 To UkBrojObrisanih Step 1
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(ii, 2), dsListaOtpisa.Tables("DokStavkeZpc"), Me)

            Pozicija = RobaDV.Find(ObrisaneStavke(ii, 2))
            If Pozicija > -1 Then
                RobaCM.Position = Pozicija
                DvrTmp = RobaCM.Current
                DrTmp = DvrTmp.Row
                DrTmp.Item(GTekKol) = PreslStanje
                DrTmp.Item(GTekSaldP) = PreslPSaldo
                DrTmp.Item(GTekSaldN) = PreslNSaldo
                DrTmp.EndEdit()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes the Tip 3 document with the given Idb and all of its Tip 3 items. It leaves both
    ''' views filtered to Tip 3, so callers restore their filters and sorts afterwards.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC)
        TrgKnjDV.RowFilter = "Tip=" & Str(3)
        Dim Pozicija = _findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)
        If Pozicija > -1 Then
            TrgKnjCM.Position = Pozicija
            Dim dvr As DataRowView = TrgKnjCM.Current
            dvr.Delete()

            DokStavkeDV.RowFilter = "Idb = " & Str(TekIDBZPC) & " And Tip=" & Str(3)
            ' As in the deletion loops, each pass deletes the row current in the filtered view,
            ' for a count fixed at the start.
            For br As Long = 0 To DokStavkeDV.Count - 1
                Dim DvrDstv As DataRowView = DokStavkeCM.Current
                DvrDstv.Delete()
            Next

        End If

    End Sub

#End Region

#Region "C1TRUEDBGRID"

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The key value is stored for KeyPress, which receives only the character. Delete runs the
        ' same deletion as the menu and label, and Up on the first row moves focus to TextBox1.
        c1keykod = e.KeyValue
        If e.KeyCode = Keys.Delete Then
            Call lblBriši_Click(sender, e)
        End If
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub mnuBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        Call lblBriši_Click(sender, e)
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

    End Sub

    Private Sub mnuDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        lblDodaj_Click(sender, e)
    End Sub

    Private Sub mnuUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUbaci.Click
        Call lblUbaci_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Type-ahead search: each typed character extends _searchString and moves to the next row
    ''' whose text in the current column starts with it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
        Dim tekst As String
        ' Marking the key handled keeps the grid from processing the typed character itself.
        e.Handled = True

        ' Backspace, Delete and Enter do not extend the search text.
        If c1keykod = Keys.Back Or c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then
            Exit Sub
        Else
            _searchString &= e.KeyChar
            Me.TextBox1.Text = _searchString
        End If

        n = C1TrueDBGrid1.Splits(0).Rows.Count
        If n = 0 Then Exit Sub
        j = C1TrueDBGrid1.Row
        ' The search starts at the row after the current one and wraps around. For example, with 5
        ' rows and current row 4 it starts at 0. Without a match the loop stops back at the
        ' current row, so the selection stays.
        i = (j + 1) Mod n

        While i <> j
            tekst = C1TrueDBGrid1.Item(i, C1TrueDBGrid1.Col).ToString
            If _searchString.Length <= tekst.Length Then
                ' The comparison is a case-insensitive prefix match, and texts shorter than the
                ' search string are skipped.
                If tekst.Substring(0, _searchString.Length).ToUpper = _searchString.ToUpper Then
                    Exit While
                End If
            End If
            i = (i + 1) Mod n
        End While
        C1TrueDBGrid1.Row = i
        ' Restarting the timer gives the user another two seconds before the search text resets.
        Timer2.Enabled = False
        Timer2.Enabled = True
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim PrevColumn As Object = C1TrueDBGrid1.Col
        PostaviTextBox1()
        ' Moving to another column starts a new type-ahead search.
        If PrevColumn <> e.LastCol Then
            _searchString = ""
            Me.TextBox1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Aligns TextBox1 over the current grid column. It adds the widths of the visible columns to
    ''' the left, plus one pixel each, to the grid's left edge and record-selector width, then
    ''' subtracts the horizontal scroll. For example, visible columns of 80 and 100 add 182 pixels.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim i
        Dim pixels = 0
        Dim pos As Object
        Dim col As Object

        col = C1TrueDBGrid1.Col

        For i = 0 To col - 1 Step 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                pixels += C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next

        pos = (Me.C1TrueDBGrid1.Left + Me.C1TrueDBGrid1.RecordSelectorWidth) + pixels - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = pos
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(col).Width

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Any error during the lookup is skipped, leaving the grid position unchanged.
        On Error Resume Next
        Dim field
        Dim col As Object = C1TrueDBGrid1.Col
        Dim tekst As Object = TextBox1.Text
        field = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(col).DataColumn.DataField
        ' Blank text leaves the grid where it is.
        If Trim(tekst) = "" Then Exit Sub
        Dim rowindex As Object = -1
        ' Searches the data field bound to the current column. A result of -1 means no match and
        ' no move.
        rowindex = _findRowLike(tekst, field, TrgKnjCM)

        If rowindex > -1 Then
            TrgKnjCM.Position = rowindex
            C1TrueDBGrid1.Row = rowindex
        End If

    End Sub

    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        ' Fires two seconds after the last typed character and stops the timer until the next
        ' keystroke restarts it.
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Hides the edit label and menu items when the licence flags turn those features off.
    ''' Insertion has its own flag.
    ''' </summary>
    Sub PodesiVerzijuUProzoru()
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

    ''' <summary>
    ''' Sums NV over the write-offs visible in the grid and shows the total in the "Standard"
    ''' format. For example, 100.5 and 20 display as 120.50, with separators from the current
    ''' culture. A null NV raises an error that is shown in a message box.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim dv1 As DataView
            dv1 = TrgKnjDV
            Dim dvr As DataRowView
            Dim dr1 As DataRow
            Dim ukupnv = 0
            For Each dvr In dv1
                dr1 = dvr.Row
                ukupnv = ukupnv + dr1("NV")
            Next

            lblUkNV.Text = Format(ukupnv, "Standard")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
