''' <summary>
''' Lists the Tip 23 issue documents of warehouse SklBroj in a grid and lets the user open, create,
''' append, insert and delete them. Load fills three datasets (document headers with their items,
''' UraIraZ records, and Roba) either through the RensaVia.FenmeFen web service or through the local
''' DataAccess layer. Each table is wrapped in a DataView with its own CurrencyManager, and handlers
''' work by swapping RowFilter and Sort for a moment and then restoring them. Editing happens in
''' child dialogs: this form hands them shared variables such as IDB, RedBrDok and RbTK, and reads
''' back the shared PONISTI flag to learn whether the user cancelled. lblBriši and lblUbaci renumber
''' Red_br and the item Sadrzaj texts. Changes are written by SpremiDataSet, after which tables are
''' reloaded with RefreshTable, and keystrokes on the grid drive an incremental search that Timer2
''' clears.
''' </summary>
Public Class frmListaTrebovanja

    ''' <summary>
    ''' Untyped connection strings: 2 is for IMEMDB (TrgKnj, DokStavke, TrebProizv), 3 is for
    ''' IMELISTMDB (Roba), and 4 is for IMEUIMDB (UraIraZ). Each is passed together with its
    ''' database name to every load and save call.
    ''' </summary>
    Dim TConnStr2, TConnStr3, TConnStr4

    '     SQL upiti
    Dim StrSQLP(4), ImenaTablica(4) As String
    ''' <summary>
    ''' These arrays are filled from index 1, leaving slot 0 unused, and the count passed to
    ''' XMLDataSet/XMLDataSetLok tells the loader how many slots to read. With As String applying to
    ''' every name in the Dim, all of them are String arrays; this holds likewise for the
    ''' StrSQLP/ImenaTablica pair above.
    ''' </summary>
    Dim StrSQLListe(1), ImenaTablicaListe(1) As String
    Dim StrSQLUraIra(1), ImenaTablicaUraIra(1) As String
    ''' <summary>
    ''' SOAP proxy for the remote path. Load and SpremiDataSet set its credentials and Url before
    ''' each use whenever PREKO_WEB_SERVISA is True.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Each manager comes from the form's BindingContext for the matching view. The delete loops
    ''' remove rows through Manager.Current, so the manager always has to belong to the same view
    ''' whose filter was just set.
    ''' </summary>
    Dim TrgKnjCM, DokStavkeCM, RobaCM As CurrencyManager
    Dim DokStavkeZpcCM, TrebProizvCM As CurrencyManager
    Dim TrgKnjDV, DokStavkeDV, RobaDV As DataView
    Dim DokStavkeZpcDV, TrebProizvDV As DataView, UraIraDV As DataView
    Dim UraIraCM As CurrencyManager
    Dim TekPath
    ''' <summary>
    ''' Grid position saved before an open or a delete, so that the user lands near the same row
    ''' after the tables are reloaded.
    ''' </summary>
    Dim TPoz
    ''' <summary>
    ''' Extra clause appended to the TrgKnj row filter: " AND Red_br&lt;=10" in demo mode, and an
    ''' empty string otherwise.
    ''' </summary>
    Dim sqlDEMO_K

    ''' <summary>
    ''' Used in multi-row delete. It is indexed by grid row index and holds that row's Idb when the
    ''' row was selected, or -1 otherwise. Storing Idb rather than the index keeps the lookups valid
    ''' while rows disappear from the view.
    ''' </summary>
    Dim marked() As Long ' niz oznacenih zapisa

    ''' <summary>
    ''' Pending edits are saved on every close, including after a picker selection in
    ''' btnPreslikaj_Click.
    ''' </summary>
    Private Sub frmListaTrebovanja_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
    End Sub

    Private Sub frmListaTrebovanja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Timer2.Interval = 2000
            ' Shared buffer for items removed during a delete. Rows run from 1 to UkBrojObrisanih,
            ' and the columns are 1 = Idb, 2 = Sifra, 3 = Ids; row and column 0 stay unused, so at
            ' most 900 items fit.
            ReDim Dekl.ObrisaneStavke(900, 3)
            'jedinstvena sifra knjizne dokumenta je: BrSkL + "IntIzd" + GG + IDB
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" + Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            ' Str() puts a leading space before positive numbers, so Str(5) yields "BrSkl= 5". SQL
            ' and RowFilter both accept this.
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' The same DokStavke table is loaded a second time, restricted to Tip 3 rows, under
            ' the name DokStavkeZpc. SrediObrisaneStavke passes this table to the stock card
            ' recalculation.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(SklBroj) + " And Tip=" + Str(3)
            ImenaTablica(3) = "DokStavkeZpc"
            ' Loaded for every document; TrebProizvDV narrows it to one Idb.
            StrSQLP(4) = "SELECT * FROM TrebProizv"
            ImenaTablica(4) = "TrebProizv"
            'uira
            StrSQLUraIra(1) = "SELECT * FROM UraIraZ WHERE TIP='I'"
            ImenaTablicaUraIra(1) = "UraIraZ"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            ' Authent = 1 chooses Windows integrated security. Any other value builds SQL logins
            ' from LoginID and Password.
            If ZDekl.Authent = 1 Then
                'integrated
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
                TConnStr4 = "Server=" + ImeServera + "; DataBase=" + IMEUIMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr4 = "Server=" + ImeServera + "; DataBase=" + IMEUIMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches take identical arguments (query array, table name array, count,
            ' database, connection string). Results are merged into the form's existing datasets,
            ' so the table names in the Imena arrays must match those the views use below.
            If PREKO_WEB_SERVISA = True Then
                Dim objCredential As System.Net.NetworkCredential
                objCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = objCredential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsListIntIzd.Merge(ws.XMLDataSet(4, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsUraIra.Merge(ws.XMLDataSet(1, StrSQLUraIra, ImenaTablicaUraIra, IMEUIMDB, TConnStr4))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsListIntIzd.Merge(DAcc.XMLDataSetLok(4, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsUraIra.Merge(DAcc.XMLDataSetLok(1, StrSQLUraIra, ImenaTablicaUraIra, IMEUIMDB, TConnStr4))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            If DEMO = True Then
                sqlDEMO_K = " AND Red_br<=10"
                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else : sqlDEMO_K = ""
            End If
            'izlazne knjizne dokumente selektiramo po Tip=23
            TrgKnjDV = New DataView
            ' Only Tip 23 headers are listed, sorted by Red_br. In demo mode the filter also hides
            ' every row with Red_br above 10.
            With TrgKnjDV
                .Table = dsListIntIzd.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" + Str(23) + sqlDEMO_K
            End With
            ' Elsewhere the code reaches this same manager through
            ' C1TrueDBGrid1.BindingContext(TrgKnjDV), which works because the grid uses the form's
            ' binding context.
            TrgKnjCM = BindingContext(TrgKnjDV)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListIntIzd.Tables("DokStavke")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                ' Only Tip 23 items belong to the issue documents listed here; the handlers narrow
                ' this further by Idb.
                .RowFilter = "Tip=" + Str(23)
                .Sort = "Counter"
            End With
            DokStavkeCM = BindingContext(DokStavkeDV)
            obj = DokStavkeDV.Count

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsListIntIzd.Tables("DokStavkeZpc")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
            End With
            DokStavkeZpcCM = BindingContext(DokStavkeZpcDV)

            TrebProizvDV = New DataView
            With TrebProizvDV
                .Table = dsListIntIzd.Tables("TrebProizv")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                .Sort = "Red_br"
                ' Filtered with the IDB value that is current at load time. The handlers later
                ' swap this filter to reach other documents.
                .RowFilter = "Idb=" + Str(IDB)
            End With
            TrebProizvCM = BindingContext(TrebProizvDV)

            UraIraDV = New DataView
            With UraIraDV
                .Table = dsUraIra.Tables("UraIraZ")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                .Sort = "Rbr"
            End With
            UraIraCM = BindingContext(UraIraDV)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True : .AllowEdit = True : .AllowNew = True
                ' The Sifra sort is required, because SrediObrisaneStavke calls RobaDV.Find with a
                ' Sifra value and Find searches the sort key.
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)

            ' Only the header list is bound to the grid. The item, production and Roba views exist
            ' solely so the handlers can edit them.
            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)

            ' In PRESLIKAJ mode the form becomes a picker. Opening and creating are hidden,
            ' btnPreslikaj takes btnOtvori's place, and the context menu is removed, so the only
            ' exit with a result is a selection.
            If ZDekl.PRESLIKAJ = True Then
                btnOtvori.Enabled = False

                btnPreslikaj.Left = btnOtvori.Left
                btnNova.Visible = False
                Label3.Visible = False
                C1TrueDBGrid1.ContextMenu = Nothing
            Else
                btnPreslikaj.Visible = False
            End If

            ' PONISTI starts as True, so every way of closing counts as cancelled except
            ' btnPreslikaj_Click, which sets it to False.
            ZDekl.PONISTI = True
            Call PodesiVerzijuUProzoru()
            SrediDugmadImages(Me)

            ' STATDOZV 3 blocks creation here. It also sets TZabrIzmjene, which keeps the edit
            ' panel closed in Label3_Click; deletion checks STATDOZV itself.
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False
                ZDekl.TZabrIzmjene = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try
            Dim rwv As DataRowView
            Dim TekBRProizv, TekKArt
            Dim Tmp
            Dim IdbMax

            If TrgKnjDV.Count = 0 Then
                Call C1TrueDBGrid1.Focus() : Exit Sub
            End If
            ' Saved so that the same row can be reselected after the reloads at the end of this
            ' handler.
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            ' This is the Idb of the last document in Red_br order. It is compared below to set
            ' ZADNJIDOK.
            IdbMax = TrgKnjDV.Item(TrgKnjDV.Count - 1).Item("Idb")

            Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
            rwv = TrgKnjCM.Current 'tekuci dataview-aktivnog dataset-a
            ' IDB, RedBrDok and RbTK are shared variables, and they are set before any dialog
            ' opens.
            IDB = rwv.Item("Idb") 'Tekuci IDB iz glavnog dataset-a GLAVNI
            RedBrDok = rwv.Item("Red_br")
            RbTK = rwv.Item("RbTK")

            If ZDekl.DEMO = True Then
                ' In demo mode, documents with Red_br above 9 cannot be opened.
                If RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True : Exit Sub
                End If
            End If

            TekBRProizv = 0 : TekKArt = 0

            ' The filter is swapped just long enough to count this document's TrebProizv rows,
            ' then restored. DokStavke is counted below in the same way for Tip 23 items.
            Tmp = TrebProizvDV.RowFilter
            TrebProizvDV.RowFilter = "Idb = " + Str(IDB)
            TekBRProizv = TrebProizvDV.Count
            TrebProizvDV.RowFilter = Tmp

            Tmp = DokStavkeDV.RowFilter
            DokStavkeDV.RowFilter = "Idb = " + Str(IDB) + " And Tip=" + Str(23)
            TekKArt = DokStavkeDV.Count
            DokStavkeDV.RowFilter = Tmp

            ' A document with neither production rows nor items is empty. Only in that case is the
            ' user asked how to fill it, through frmTipTrebovanja.
            If (TekBRProizv = 0 And TekKArt = 0) Then
                TIPTREBOVANJA = 0

                Dim obj As New frmTipTrebovanja
                Call obj.ShowDialog() : obj.Dispose()
                ' Each child dialog signals cancel through the shared PONISTI flag, so it has to
                ' be checked after every ShowDialog.
                If ZDekl.PONISTI = True Then
                    Exit Sub
                End If
                If TIPTREBOVANJA = 1 Then
                    ZDekl.PRESLIKAJ = True
                    Dim N As New frmListRadNal
                    Call N.ShowDialog() : N.Dispose()
                    If ZDekl.PONISTI = True Then
                        Exit Sub
                    End If
                    ' A piece count is asked for (frmBrojKomada with TipProzora 2) only when
                    ' BRPROIZPODOK is 1 and TIPPRESLIKAVANJA is 1. In every other copy case
                    ' PreslBROJKOMADA and INIKolicina default to 1.
                    If (BRPROIZPODOK = 1) Then
                        If TIPPRESLIKAVANJA = 1 Then
                            TipProzora = 2
                            Dim f As New frmBrojKomada
                            Call f.ShowDialog() : f.Dispose()
                            If ZDekl.PONISTI = True Then
                                Call C1TrueDBGrid1.Focus() : Exit Sub
                            End If
                        Else
                            PreslBROJKOMADA = 1 : INIKolicina = 1
                        End If
                    Else
                        PreslBROJKOMADA = 1 : INIKolicina = 1
                    End If

                End If
            End If

            If (ZDekl.IDB = IdbMax) Then
                ZDekl.ZADNJIDOK = True
            Else
                ZDekl.ZADNJIDOK = False
            End If

            NOVIDOK = False
            ' BRPROIZPODOK selects the editor: 1 opens frmTrebovanje and 2 opens
            ' frmTrebovanjeVise. Any other value opens no editor.
            If BRPROIZPODOK = 1 Then
                Dim n As New frmTrebovanje
                Call n.ShowDialog() : n.Dispose()
            End If
            If BRPROIZPODOK = 2 Then
                Dim n As New frmTrebovanjeVise
                Call n.ShowDialog() : n.Dispose()
            End If

            ' TrgKnj, DokStavke and Roba are reloaded after the editor closes so that the list
            ' shows what it saved. TrebProizv is not reloaded here.
            RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsListIntIzd, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            ' Restores the row that was current before the open.
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz
            Call C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Try
            Dim obj, Tmp
            Dim rwvNew, rwv As DataRowView
            If ZDekl.DEMO = True Then
                ' In demo mode no new document is created once the list already shows 10 rows.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True : Exit Sub
                End If
            End If
            ' Cleared before the dialog so that a value left over from an earlier run cannot
            ' select the copy path.
            TIPTREBOVANJA = 0

            Dim objt As New frmTipTrebovanja
            Call objt.ShowDialog() : objt.Dispose()
            If ZDekl.PONISTI = True Then
                Exit Sub
            End If
            If TIPTREBOVANJA = 1 Then
                ZDekl.PRESLIKAJ = True
                Dim N As New frmListRadNal
                Call N.ShowDialog() : N.Dispose()
                If ZDekl.PONISTI = True Then
                    Exit Sub
                End If
                If (BRPROIZPODOK = 1) Then
                    If TIPPRESLIKAVANJA = 1 Then
                        TipProzora = 2
                        Dim f As New frmBrojKomada
                        Call f.ShowDialog() : f.Dispose()
                        If ZDekl.PONISTI = True Then
                            Call C1TrueDBGrid1.Focus() : Exit Sub
                        End If
                    Else
                        PreslBROJKOMADA = 1 : INIKolicina = 1
                    End If
                Else
                    PreslBROJKOMADA = 1 : INIKolicina = 1
                End If
            End If

            Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
            ' Reloaded first so that the highest Idb includes rows other users may have saved in
            ' the meantime.
            RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            obj = TrgKnjDV.RowFilter : Tmp = TrgKnjDV.Sort
            ' With the filter removed the view covers every type, so the new Idb is the highest
            ' Idb overall plus 1. For example, if the last Idb is 41 the new one is 42, and an
            ' empty table gives 1.
            TrgKnjDV.RowFilter = "" : TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                rwv = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                IDB = rwv.Item("Idb") : IDB = IDB + 1 'Tekuci IDB iz glavnog dataset-a GLAVNI
            Else : IDB = 1
            End If
            TrgKnjDV.RowFilter = obj : TrgKnjDV.Sort = Tmp

            ' Red_br is numbered only among Tip 23 documents: the last Red_br plus 1, or 1 when
            ' there are none. This filter leaves out the demo clause.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" + Str(23)
            If TrgKnjDV.Count > 0 Then
                rwv = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RedBrDok = rwv.Item("Red_br") : RedBrDok = RedBrDok + 1
            Else : RedBrDok = 1
            End If

            ' The header row is saved at once, before the editor opens. NOVIDOK tells the editor
            ' that the document is new.
            Call DodajRedTrgKnj() : Call SpremiDataSet()
            NOVIDOK = True 'dodati novi red trgknj sa tip=23 i RedBrDok

            If BRPROIZPODOK = 1 Then
                Dim N As New frmTrebovanje
                Call N.ShowDialog() : N.Dispose()
            End If
            If BRPROIZPODOK = 2 Then
                Dim N As New frmTrebovanjeVise
                Call N.ShowDialog() : N.Dispose()
            End If

            ' If the editor was not cancelled, the tables are reloaded and the list moves to the
            ' new document.
            If ZDekl.PONISTI = False Then 'dodano
                RefreshTable(dsListIntIzd, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
                RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
                Call _findRowJedanPoJedan0(RedBrDok.ToString, "Red_br", TrgKnjCM, TrgKnjDV)
                ' Count is one past the last index; the currency manager clamps the position to
                ' the last row.
                TrgKnjCM.Position = TrgKnjDV.Count
            Else
                ' The editor was cancelled, so the header row saved above is found by its Idb,
                ' deleted and saved again. This leaves no empty document behind.
                RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                Dim IdRedTek
                IdRedTek = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = IdRedTek
                rwvNew = TrgKnjCM.Current
                Dim r As DataRow : r = rwvNew.Row : r.Delete()
                Call SpremiDataSet()
            End If
            Call C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' The edit panel stays hidden while changes are forbidden (TZabrIzmjene). Otherwise it is
        ' shown by sliding pnlUredi to x = 10.
        If ZDekl.TZabrIzmjene = True Then
            Exit Sub
        End If

        Label3.Visible = False : pnlUredi.Left = 10
    End Sub

    ''' <summary>
    ''' This handler and MouseMove below give the label a link-like hover colour; lblDodaj, lblBriši
    ''' and lblUbaci repeat the same pair.
    ''' </summary>
    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Color.Blue
    End Sub

    Private Sub lblDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try
            Dim NoveStavke As Boolean
            Dim RowNovogDok As DataRow, rwv As DataRowView
            Dim Tmp, Tmp1
            Dim NoviRbs, IDBG
            If DEMO = True Then
                ' In demo mode a new document is refused once the list already shows 10 rows.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : PONISTI = True
                    Exit Sub
                End If
            End If

            ' Reloaded so that the maxima computed below include rows saved elsewhere.
            RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            Tmp = TrgKnjDV.RowFilter
            Tmp1 = TrgKnjDV.Sort
            ' The filter is cleared, so RbTK and Idb are both numbered across all document types.
            ' For example, a highest RbTK of 17 gives 18. Both fall back to 1 on an empty table,
            ' and the original filter and sort are restored afterwards.
            TrgKnjDV.RowFilter = "" : TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                rwv = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RbTK = rwv.Item("RbTK")
                RbTK = RbTK + 1
            Else : RbTK = 1
            End If
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                rwv = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                IDBG = rwv.Item("Idb")
                IDBG = IDBG + 1
            Else : IDBG = 1
            End If
            TrgKnjDV.RowFilter = Tmp : TrgKnjDV.Sort = Tmp1
            ' The list stays sorted by Red_br, so the last visible row holds the highest Red_br.
            ' The new document takes that value plus 1 and copies that row's date.
            TrgKnjDV.Sort = "Red_br"
            NoveStavke = False

            If TrgKnjDV.Count > 0 Then
                rwv = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RedBrDok = rwv.Item("Red_br")
                NoviRbs = rwv.Item("Datum") : NoveStavke = True
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1 : NoveStavke = False
            End If
            RowNovogDok = dsListIntIzd.Tables("TrgKnj").NewRow
            RowNovogDok("Tip") = 23
            RowNovogDok("Opis") = "Int.izd"
            RowNovogDok("Idb") = IDBG
            RowNovogDok("VezniIdb") = 0
            RowNovogDok("BrSkl") = SklBroj
            RowNovogDok("Red_br") = RedBrDok
            RowNovogDok("RbSort") = RedBrDok
            RowNovogDok("RbTK") = RbTK
            ' IdbZPC -1 marks a document without a linked Tip 3 price document, which is what
            ' lblBriši checks before calling ObrisiZPC.
            RowNovogDok("IdbZPC") = -1
            If NoveStavke = True Then
                ' The date is stored as a culture-formatted short date string. An empty list falls
                ' back to 1 January of GODINA.
                RowNovogDok("Datum") = DateValue(NoviRbs).ToShortDateString()
            Else
                RowNovogDok("Datum") = New Date(GODINA, 1, 1).ToShortDateString()
            End If
            RowNovogDok("RucnaNiv") = 1
            ' The row is saved right away and the table reloaded. The list then moves to the last
            ' row and the Red_br column, ready to edit.
            dsListIntIzd.Tables("TrgKnj").Rows.Add(RowNovogDok) : RowNovogDok.EndEdit()

            Call SpremiDataSet()
            RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))
            ' Opening is enabled again because the list now has at least one row (in picker mode
            ' Load had disabled it).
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

    Private Sub lblBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim win As frmStatus : win = New frmStatus
        ' Users with STATDOZV 3 cannot delete.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try
            Dim rwv, rwv1 As DataRowView
            Dim Pok1, Tmp, Tmps, Tmpd3, Tmpd, Tmpd1
            Dim rwv3, rvTC, rvNC As DataRowView
            Dim N, i, k As Long
            Dim m As Integer
            Dim tmpSS, tmps2, tmpSifra, tmpIdb
            Dim IDBZPC
            Dim TekSlogUraIra, sifra

            If TrgKnjDV.Count = 0 Then
                Call C1TrueDBGrid1.Focus() : Exit Sub
            End If
            ' TPoz is saved so that the selection can move to the row above the deleted one when
            ' the handler ends.
            rwv = TrgKnjCM.Current : TPoz = TrgKnjCM.Position 'obrisati tekući dataview-aktivnog dataset-a

            'ovo da li se u gridu iz nekog razloga oznacio neki zapis
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Call C1TrueDBGrid1.Focus() : Exit Sub
                End If
                win.Show("Brisanje..." + Chr(13) + Chr(13) + "Pričekajte...")

                Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
                With rwv.Row
                    ' The default of -1 means there is no linked price document to remove.
                    IDBZPC = -1
                    If Not .IsNull("IdbZPC") Then
                        IDBZPC = rwv.Item("IdbZPC")
                    End If
                    If Not .IsNull("Red_br") Then
                        RedBrDok = rwv.Item("Red_br")
                    End If
                    If Not .IsNull("Idb") Then
                        IDB = rwv.Item("Idb")
                    End If
                End With
                ' Delete only marks the row in the dataset. The database is changed later, by
                ' SpremiDataSet.
                rwv.Delete()

                UkBrojObrisanih = 0
                Tmpd = DokStavkeDV.RowFilter
                DokStavkeDV.RowFilter = "Idb = " + Str(IDB) + " And Tip=" + Str(23)
                'pohraniti stavke koje treba obrisati
                For N = 0 To DokStavkeDV.Count - 1 'za sve stavke
                    rwv = DokStavkeCM.Current
                    tmpSifra = rwv.Item("Sifra")
                    If Trim(rwv.Item("Sifra")) <> "" Then
                        UkBrojObrisanih = UkBrojObrisanih + 1 'treba obrisati i štampati iznos zaliha
                        ObrisaneStavke(UkBrojObrisanih, 1) = rwv.Item("Idb")
                        ObrisaneStavke(UkBrojObrisanih, 2) = rwv.Item("Sifra")
                        'Ids - jedinstvena sifra stavke
                        If Not IsDBNull(rwv.Item("Ids")) Then
                            ObrisaneStavke(UkBrojObrisanih, 3) = rwv.Item("Ids")
                        End If

                    End If

                    rwv.Delete()
                Next N


                Tmpd3 = TrebProizvDV.RowFilter

                ' TrebProizv is reloaded before deleting here, so that production rows saved
                ' elsewhere are deleted as well.
                Call RefreshTable(dsListIntIzd, "TrebProizv", TConnStr2, IMEMDB, StrSQLP(4))
                TrebProizvDV.RowFilter = "Idb = " + Str(IDB)
                For k = 0 To TrebProizvDV.Count - 1
                    rvTC = TrebProizvCM.Current
                    rvTC.Delete()
                Next k
                TrebProizvDV.RowFilter = Tmpd3

                ' An UraIraZ record linked to this document through IdOtp is unlinked by setting
                ' IdOtp to -1 rather than deleted. Only the first match found is changed.
                TekSlogUraIra = _findRowJedanPoJedan0(CStr(IDB), "IdOtp", UraIraCM, UraIraDV)
                If TekSlogUraIra > -1 Then
                    UraIraCM.Position = TekSlogUraIra
                    rvNC = UraIraCM.Current
                    With rvNC.Row
                        .Item("IdOtp") = -1 : .EndEdit()
                    End With
                End If

                DokStavkeDV.RowFilter = Tmpd

                ' ObrisiZPC replaces the TrgKnj and DokStavke filters, so they are saved first and
                ' restored afterwards.
                Tmps = TrgKnjDV.RowFilter : Tmp = TrgKnjDV.Sort
                Tmpd = DokStavkeDV.RowFilter : Tmpd1 = DokStavkeDV.Sort
                If IDBZPC > -1 Then
                    ObrisiZPC(IDBZPC)
                End If
                TrgKnjDV.RowFilter = Tmps : TrgKnjDV.Sort = Tmp
                DokStavkeDV.RowFilter = Tmpd : DokStavkeDV.Sort = Tmpd1
                ' Stock cards and Roba balances are recalculated only after the document and its
                ' items are marked deleted.
                Call SrediObrisaneStavke()
                i = 1
                ' The remaining Tip 23 documents are renumbered 1, 2, 3 in list order. Opis
                ' becomes "Izd. br." plus Str(i), which carries a leading space, and each item
                ' gets the same Red_br and Sadrzaj "Izd. br." & i & " " & partner name, cut to 100
                ' characters. For example, the third document with partner X gets Opis "Izd. br.
                ' 3" and Sadrzaj "Izd. br.3 X".
                For Each rwv In TrgKnjDV 'nakon brisanja renumerirati
                    With rwv.Row
                        .Item("Red_br") = i
                        .Item("Opis") = "Izd. br." + Str(i)
                        'inicijalno potraziti red uls podatak iz zavisnog u glavni
                        tmpSS = .Item("Idb")
                        .EndEdit()
                        DokStavkeDV.RowFilter = "Idb = " + Str(tmpSS) + " And Tip=" + Str(23)
                        For Each rwv1 In DokStavkeDV
                            With rwv1.Row
                                .Item("Red_br") = i
                                .Item("Sadrzaj") = Microsoft.VisualBasic.Left("Izd. br." + i.ToString + " " + .Item("NazivPartnera"), 100)
                                .EndEdit()
                            End With
                        Next rwv1
                        i = i + 1
                    End With
                Next

            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    Call C1TrueDBGrid1.Focus() : Exit Sub
                End If
                win.Show("Brisanje..." + Chr(13) + Chr(13) + "Pričekajte...")

                ' marked is sized Count + 1, giving indices 0 to Count + 1, and every entry from 0
                ' to Count starts at -1.
                ReDim marked(TrgKnjDV.Count + 1)

                'marked niz oznacenih slogova
                For k = 0 To TrgKnjDV.Count
                    marked(k) = -1
                Next k

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    ' SelectedRows yields row indices into TrgKnjDV, and each selected index
                    ' records that row's Idb.
                    For Each N In C1TrueDBGrid1.SelectedRows
                        rwv = TrgKnjDV.Item(N)
                        marked(N) = rwv.Item("Idb")
                        Pok1 = N
                    Next
                End If
                For k = 0 To TrgKnjDV.Count - 1
                    'ukoliko je dokument obrisan
                    If _findRowJedanPoJedan0(marked(k).ToString, "Idb", TrgKnjCM, TrgKnjDV) > -1 Then
                        ' The buffer count is reset for each document, and SrediObrisaneStavke
                        ' runs once per deleted document at the end of this block.
                        UkBrojObrisanih = 0
                        ' From here on, TekSlogUraIra holds the Idb of the document being deleted.
                        rvNC = TrgKnjCM.Current : TekSlogUraIra = rvNC.Item("Idb")
                        IDBZPC = -1
                        With rvNC.Row
                            If Not .IsNull("IdbZPC") Then
                                IDBZPC = rvNC.Item("IdbZPC")
                            End If
                        End With
                        rvNC.Delete()

                        Tmpd = DokStavkeDV.RowFilter
                        DokStavkeDV.RowFilter = "Idb = " + Str(TekSlogUraIra) + " And Tip=" + Str(23)
                        'pohraniti stavke koje treba obrisati
                        For i = 0 To DokStavkeDV.Count - 1 'za sve stavke
                            rwv3 = DokStavkeCM.Current
                            tmps2 = rwv3.Item("Sifra")
                            If Trim(rwv3.Item("Sifra")) <> "" Then
                                UkBrojObrisanih = UkBrojObrisanih + 1 'treba obrisati i štampati iznos zaliha
                                ObrisaneStavke(UkBrojObrisanih, 1) = rwv3.Item("Idb")
                                ObrisaneStavke(UkBrojObrisanih, 2) = rwv3.Item("Sifra")
                                'Ids - jedinstvena sifra stavke
                                If Not IsDBNull(rwv3.Item("Ids")) Then
                                    ObrisaneStavke(UkBrojObrisanih, 3) = rwv3.Item("Ids")
                                End If

                            End If

                            rwv3.Delete()
                        Next i
                        DokStavkeDV.RowFilter = Tmpd

                        Tmpd3 = TrebProizvDV.RowFilter
                        TrebProizvDV.RowFilter = "Idb = " + Str(TekSlogUraIra)
                        For m = 0 To TrebProizvDV.Count - 1
                            rvTC = TrebProizvCM.Current
                            rvTC.Delete()
                        Next m
                        TrebProizvDV.RowFilter = Tmpd3


                        Tmps = TrgKnjDV.RowFilter : Tmp = TrgKnjDV.Sort
                        Tmpd = DokStavkeDV.RowFilter : Tmpd1 = DokStavkeDV.Sort
                        If IDBZPC > -1 Then
                            ObrisiZPC(IDBZPC)
                        End If

                        TrgKnjDV.RowFilter = Tmps : TrgKnjDV.Sort = Tmp
                        DokStavkeDV.RowFilter = Tmpd : DokStavkeDV.Sort = Tmpd1

                        ' In the same way as the single-row branch, an UraIraZ record linked
                        ' through IdOtp is unlinked instead of deleted.
                        sifra = _findRowJedanPoJedan0(CStr(TekSlogUraIra), "IdOtp", UraIraCM, UraIraDV)
                        If sifra > -1 Then
                            UraIraCM.Position = sifra
                            rvNC = UraIraCM.Current
                            With rvNC.Row
                                .Item("IdOtp") = -1
                                .EndEdit()
                            End With
                        End If

                        Call SrediObrisaneStavke()
                    End If
                Next k

                ' Renumbering happens once, after all selected documents are gone, with the same
                ' Opis and Sadrzaj rules as the single-row branch.
                i = 1
                For Each rwv In TrgKnjDV 'nakon brisanja renumerirati
                    With rwv.Row
                        tmpIdb = .Item("Idb")
                        .Item("Red_br") = i : .Item("Opis") = "Izd. br." + Str(i)
                        .EndEdit()
                        DokStavkeDV.RowFilter = "Idb = " + Str(tmpIdb) + " And Tip=" + Str(23)
                        For Each rwv1 In DokStavkeDV
                            With rwv1.Row
                                .Item("Red_br") = i
                                .Item("Sadrzaj") = Microsoft.VisualBasic.Left("Izd. br." + i.ToString + " " + .Item("NazivPartnera"), 100)
                                .EndEdit()
                            End With
                        Next rwv1
                        i = i + 1
                    End With

                Next
            End If
            'izdatnice 
            Tmpd = TrgKnjDV.RowFilter : Tmpd1 = TrgKnjDV.Sort
            ' The Tip 3 price documents are shown with this view's filter for a moment and
            ' renumbered by RbTK order, because deletions may have removed some of them through
            ' ObrisiZPC.
            TrgKnjDV.Sort = "RbTK"
            Tmps = TrgKnjDV.RowFilter
            TrgKnjDV.RowFilter = "Tip=" + Str(3)
            Tmp = DokStavkeDV.RowFilter
            For Each rwv In TrgKnjDV
                With rwv.Row
                    tmpIdb = .Item("Idb")
                    DokStavkeDV.RowFilter = "Idb = " + Str(tmpIdb) + " And Tip=" + Str(3)
                End With
            Next

            'mora biti drugi
            DokStavkeDV.RowFilter = Tmp

            ' Tmpd is reused as the counter. Headers get Red_br n and Opis "Nivelacija br." plus
            ' Str(n), and their Tip 3 items get Sadrzaj "Niv br." & n.
            Tmpd = 1
            For Each rwv In TrgKnjDV
                With rwv.Row
                    tmpIdb = .Item("Idb")
                    .Item("Red_br") = Tmpd
                    .Item("Opis") = "Nivelacija br." + Str(Tmpd)
                    .EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " + Str(tmpIdb) + " And Tip=" + Str(3)
                    For Each rwv1 In DokStavkeDV
                        With rwv1.Row
                            .Item("Red_br") = Tmpd
                            .Item("Sadrzaj") = "Niv br." + Tmpd.ToString
                            .EndEdit()
                        End With
                    Next rwv1
                    Tmpd = Tmpd + 1
                End With
            Next
            DokStavkeDV.RowFilter = Tmp
            ' Restores the list's original filter and sort, both saved before the Tip 3 filter was
            ' applied.
            TrgKnjDV.RowFilter = Tmps : TrgKnjDV.Sort = Tmpd1
            C1TrueDBGrid1.Focus()

            ' The deletions and renumbering are written first, and then every touched table is
            ' reloaded from the database.
            Call SpremiDataSet()
            Call RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            Call RefreshTable(dsListIntIzd, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            Call RefreshTable(dsListIntIzd, "TrebProizv", TConnStr2, IMEMDB, StrSQLP(4))
            Call RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

            Dim z = "ww"
            ' Moves to the row above the deleted one. At the top, -1 is clamped to 0 by the
            ' currency manager.
            TrgKnjCM.Position = TPoz - 1
            win.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            win.Dispose()
        End Try
    End Sub

    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Color.Black
    End Sub

    Private Sub lblBriši_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Color.Blue
    End Sub

    Private Sub lblUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            Dim rwv, rvTC As DataRowView
            Dim RowNovogDok As DataRow, rwv1 As DataRowView
            Dim Tmp
            Dim Tmp1, IDBG, RbsTek, RbsG, RbTKPrethodni
            Dim N As Long
            Dim TekIdB, TekRbr, tmps, RBred
            Dim Datumt, TekSlogTrgKnj

            If TrgKnjDV.Count = 0 Then
                Call C1TrueDBGrid1.Focus() : Exit Sub
            End If
            rwv = TrgKnjCM.Current 'obrisati tekući dataview-aktivnog dataset-a

            ' The current document's Idb, Red_br, date and RbSort are read before the view is
            ' re-sorted; the new document is inserted just before it.
            TekIdB = rwv.Item("Idb")
            TekRbr = rwv.Item("Red_br")
            Datumt = rwv.Item("Datum")
            RbsTek = rwv.Item("RbSort")
            TekSlogTrgKnj = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            SlijedeciRbTK = rwv.Item("RbTK")

            Tmp = TrgKnjDV.RowFilter
            Tmp1 = TrgKnjCM.Position
            'staviti prethodni ispod trenutnog reda
            TrgKnjDV.Sort = "RbSort"
            TrgKnjDV.RowFilter = ""
            TrgKnjCM.Position = _findRowJedanPoJedan0(TekIdB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            If TrgKnjCM.Position > 0 Then
                TrgKnjCM.Position = TrgKnjCM.Position - 1
                rvTC = TrgKnjCM.Current
                RbTKPrethodni = rvTC.Item("RBSort")
                ' The new RbSort falls halfway between the previous row and the current one. For
                ' example, 4 and 5 give 4.5, and a later insert before that row gives 4.25. When
                ' the current row is the first, 0.001 is subtracted instead, so 1 gives 0.999.
                RbsG = RbTKPrethodni + ((RbsTek - RbTKPrethodni) / 2)
            Else
                RbsG = RbsTek - 0.001
            End If

            ' The RbTK written into the new row below comes from the shared RbTK variable as it
            ' stands after OdrediRbTKN.
            Call RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            Call OdrediRbTKN(Datumt, TrgKnjDV, TrgKnjCM, TekIdB, 3)
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            ' The new Idb is the highest Idb over all types plus 1, or 1 if the table is empty.
            If TrgKnjDV.Count > 0 Then
                rwv1 = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                IDBG = rwv1.Item("Idb")
                IDBG = IDBG + 1
            Else
                IDBG = 1
            End If
            RowNovogDok = dsListIntIzd.Tables("TrgKnj").NewRow
            ' The new document borrows the current Red_br for now. The renumbering loop below
            ' replaces it.
            RowNovogDok("Red_br") = TekRbr
            RowNovogDok("RBSort") = RbsG
            RowNovogDok("RbTK") = RbTK
            RowNovogDok("Idb") = IDBG
            RowNovogDok("VezniIdb") = 0

            RowNovogDok("Tip") = 23
            RowNovogDok("Opis") = "Int.izd"
            RowNovogDok("BrSkl") = SklBroj
            ' The inserted document takes the date of the document it is placed before.
            RowNovogDok("Datum") = DateValue(Datumt).ToShortDateString()
            RowNovogDok("IdbZPC") = -1
            RowNovogDok("RucnaNiv") = 1

            dsListIntIzd.Tables("TrgKnj").Rows.Add(RowNovogDok) : RowNovogDok.EndEdit()
            TrgKnjDV.RowFilter = Tmp 'vratiti filter u originalno stanje

            ' Walking the Tip 23 list in RBSort order renumbers Red_br to 1..N, so the new row
            ' gets the number just before the old current one. Opis and the items' Sadrzaj follow
            ' the same rules as after a delete, while RbSort keeps its fractional values.
            N = 1
            TrgKnjDV.Sort = "RBSort"
            For Each rwv In TrgKnjDV 'nakon dodavanja loop kroz rowe, sortirano po RbS
                With rwv.Row
                    tmps = .Item("Idb") : RBred = .Item("Red_br") + 1
                    .Item("Red_br") = N
                    .Item("Opis") = "Izd. br." + Str(N)
                    RBred = N 'nijerededbr
                    .EndEdit()
                    'ucitati sadrzaje u stavki koristeci za uslov isti IDB

                    DokStavkeDV.RowFilter = "Idb = " + Str(tmps) + " AND Tip=" + Str(23)
                    For Each rwv1 In DokStavkeDV
                        With rwv1.Row
                            .Item("Red_br") = RBred
                            .Item("Sadrzaj") = Microsoft.VisualBasic.Left("Izd. br." + RBred.ToString + " " + .Item("NazivPartnera"), 100)
                            .EndEdit()
                        End With
                    Next rwv1

                    'end of ucitati sadrzaje
                    N = N + 1
                End With
            Next
            Call SpremiDataSet()
            Call RefreshTable(dsListIntIzd, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            ' Restores the saved index in the view, which after this handler is ordered by RBSort.
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TekSlogTrgKnj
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

    Sub SpremiDataSet()
        Try

            ' Committing pending grid edits first lets HasChanges see them.
            Me.BindingContext(dsListIntIzd.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsListIntIzd.Tables("DokStavke")).EndCurrentEdit()
            ' PROMJENA reports whether the document tables had changes. The UraIraZ block below
            ' can set it back to True, while Roba changes leave it unchanged.
            If dsListIntIzd.HasChanges() Then
                PROMJENA = True
                Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
                Dim objws As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim objCredential As System.Net.NetworkCredential
                    objCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    objws.PreAuthenticate = True
                    objws.Credentials = objCredential
                    objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' On the web path each table's changes are accepted right after it is sent,
                    ' before the next call sends the same dataset again.
                    objws.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsListIntIzd, TConnStr2)
                    dsListIntIzd.Tables("TrgKnj").AcceptChanges()
                    objws.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsListIntIzd, TConnStr2)
                    dsListIntIzd.Tables("DokStavke").AcceptChanges()
                    objws.UpdateDst(StrSQLP(4), IMEMDB, "TrebProizv", dsListIntIzd, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsListIntIzd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsListIntIzd, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "TrebProizv", dsListIntIzd, TConnStr2)
                End If

                ' If any update throws, the Catch skips this line, so the changes stay pending and
                ' a later save will send them again.
                dsListIntIzd.AcceptChanges()
            Else : PROMJENA = False
            End If

            Me.BindingContext(dsUraIra.Tables("UraIraZ")).EndCurrentEdit()

            If dsUraIra.HasChanges() Then
                PROMJENA = True
                Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
                If PREKO_WEB_SERVISA = True Then
                    Dim objCredential As System.Net.NetworkCredential
                    objCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = objCredential
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' UraIraZ is saved with its own query and connection string 4, after the
                    ' document tables.
                    ws.UpdateDst(StrSQLUraIra(1), IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLUraIra(1), IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                End If
                dsUraIra.AcceptChanges()
            End If

            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListe.HasChanges() Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor 'postavi cekaj kursor
                If PREKO_WEB_SERVISA = True Then

                    Dim objCredential1 As System.Net.NetworkCredential
                    objCredential1 = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = objCredential1
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' Roba balances written by SrediObrisaneStavke reach the lists database here.
                    ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub DodajRedTrgKnj()
        Dim RowNovogDok As DataRow
        ' With STATDOZV 3 no row is added.
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If

        ' A missing copied quantity, whether DBNull or Nothing, is stored as 0.
        If IsDBNull(preslRNKolicina) = True Then preslRNKolicina = 0
        If preslRNKolicina Is Nothing Then preslRNKolicina = 0

        RowNovogDok = dsListIntIzd.Tables("TrgKnj").NewRow
        ' IDB and RedBrDok have to be set by the caller first; btnNova_Click computes both just
        ' before calling. RbTK -1 and IdbZPC -1 mark values that are not assigned yet.
        RowNovogDok("BrSkl") = SklBroj : RowNovogDok("Idb") = IDB
        RowNovogDok("VezniIdb") = 0
        RowNovogDok("Tip") = 23 : RowNovogDok("Opis") = "Int.izd"
        RowNovogDok("Red_br") = RedBrDok : RowNovogDok("RbSort") = RedBrDok
        RowNovogDok("IdbZPC") = -1 : RowNovogDok("RbTK") = -1

        RowNovogDok("NarBrKom") = preslRNKolicina
        RowNovogDok("IzdBrKom") = PreslBROJKOMADA 'za ovaj slj tipa 9 se ne moze uraditi poslije
        RowNovogDok("RucnaNiv") = 1
        dsListIntIzd.Tables("TrgKnj").Rows.Add(RowNovogDok)
        RowNovogDok.EndEdit()
    End Sub

    Sub SrediObrisaneStavke()
        Dim i
        Dim rwv As DataRowView, rr As DataRow, tmps
        ' For each item recorded during a delete, the stock card for its Sifra is recalculated
        ' (ObračunajKarticu). The resulting PreslStanje, PreslPSaldo and PreslNSaldo are then
        ' written into the Roba row, in the columns named by GTekKol, GTekSaldP and GTekSaldN. A
        ' Sifra missing from Roba is skipped.
        For i = 1 To UkBrojObrisanih
            Call ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(i, 2), dsListIntIzd.Tables("DokStavkeZpc"), Me)
            tmps = RobaDV.Find(ObrisaneStavke(i, 2))
            If tmps > -1 Then
                RobaCM.Position = tmps
                rwv = RobaCM.Current : rr = rwv.Row
                With rr
                    rr.Item(ZDekl.GTekKol) = ZDekl.PreslStanje
                    rr.Item(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                    rr.Item(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                    rr.EndEdit()
                End With
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Callers save the TrgKnj and DokStavke filters before calling this routine and restore them
    ''' afterwards, because it changes both.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC)
        Dim rwv As DataRowView
        Dim idvGrZ
        Dim i As Long
        'potrebno obrisati ako sadrzaj 1 i 2

        TrgKnjDV.RowFilter = "Tip=" + Str(3)
        ' Looks up the Tip 3 price document by Idb. If it is not found, nothing is deleted.
        idvGrZ = _findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)
        If idvGrZ > -1 Then
            TrgKnjCM.Position = idvGrZ

            rwv = TrgKnjCM.Current 'staviti na index te stavke
            rwv.Delete() : DokStavkeDV.RowFilter = "Idb = " + Str(TekIDBZPC) + " And Tip=" + Str(3)

            ' This uses the same delete-current loop as the issue items: Count is read once and
            ' each pass removes the next Tip 3 item of that document.
            For i = 0 To DokStavkeDV.Count - 1

                rwv = DokStavkeCM.Current : rwv.Delete()

            Next i
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The key value is kept for KeyPress, whose arguments carry only the character and not the
        ' key code.
        ZDekl.c1keykod = e.KeyValue

        If e.KeyCode = Keys.Delete Then
            Call lblBriši_Click(sender, e)
        End If

        ' Pressing Up on the first row moves focus into the search box above the grid.
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Leaves PONISTI set to True, so the caller treats the form as cancelled.
        PONISTI = True
    End Sub

    Private Sub mnuBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        Call lblBriši_Click(sender, e)
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

    End Sub

    Private Sub mnuDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        Call lblDodaj_Click(sender, e)
    End Sub

    Private Sub mnuUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUbaci.Click
        Call lblUbaci_Click(sender, e)
    End Sub

    Private _searchString As String = String.Empty
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        ' Marked as handled so that the grid never edits a cell from a typed character; keys only
        ' search.
        e.Handled = True
        ' Don't process BACKSPACE or DELETE Keys
        If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then
            Return
        End If

        ' Typed characters build up a search string. Setting TextBox1.Text also fires TextChanged,
        ' which runs its own lookup before the scan below.
        _searchString += e.KeyChar
        TextBox1.Text = _searchString

        Dim MaxBrojRedova As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
        If MaxBrojRedova = 0 Then Timer2.Enabled = True : Return
        Dim CurrentRow As Integer = C1TrueDBGrid1.Row
        ' The scan starts at the row after the current one and wraps around, looking for a
        ' case-insensitive prefix match in the current column. For example, with 5 rows and the
        ' current row at 3, rows 4, 0, 1 and 2 are checked, and if none match the loop stops back
        ' at 3.
        Dim lookForHere As Integer = (CurrentRow + 1) Mod MaxBrojRedova
        Dim tekString As String

        While lookForHere <> CurrentRow
            tekString = C1TrueDBGrid1.Item(lookForHere, C1TrueDBGrid1.Col).ToString
            If (_searchString.Length <= tekString.Length) Then
                If tekString.Substring(0, _searchString.Length).ToUpper = _searchString.ToUpper Then
                    Exit While
                End If
            End If
            lookForHere = (lookForHere + 1) Mod MaxBrojRedova
        End While

        C1TrueDBGrid1.Row = lookForHere
        Timer2.Enabled = False
        ' Timer2 is restarted so that the search string is cleared 2 seconds after the last key.
        Timer2.Enabled = True
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim Tmp As Object
        Tmp = C1TrueDBGrid1.Col
        Call PostaviTextBox1()

        ' Moving to another column starts a new search.
        If Tmp <> (e.LastCol) Then
            _searchString = "" : TextBox1.Text = ""
        End If
    End Sub

    Private Sub PostaviTextBox1()
        Dim Pomx, Indeksx, PomxSir, SirinaK
        Indeksx = C1TrueDBGrid1.Col

        SirinaK = 0

        ' The box's left edge is the sum of the widths of the visible columns before the current
        ' one, plus 1 for each border. For example, columns 80 and 60 wide give 142, which is then
        ' shifted by the grid's Left and record selector width and by the horizontal scroll
        ' offset.
        For PomxSir = 0 To Indeksx - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(PomxSir).visible = True Then
                Pomx = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(PomxSir).datacolumn.datafield
                SirinaK = SirinaK + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(PomxSir).Width + 1
            End If
        Next
        Pomx = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + SirinaK - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = Pomx
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Indeksx).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Any error in the lookup is ignored, and the position stays where it was.
        On Error Resume Next
        Dim Kol, val, vrati
        Kol = C1TrueDBGrid1.Col
        val = TextBox1.Text

        ' The column index is replaced by its data field name, because _findRowLike searches by
        ' field.
        Kol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Kol).DataColumn.DataField
        If Trim(val) = "" Then Exit Sub
        'treba naci prvi || sifra , bc || naziv , OznSJ || Oznaka srpsko hrv

        vrati = -1
        vrati = _findRowLike(val, Kol, TrgKnjCM)
        If vrati > -1 Then
            TrgKnjCM.Position = vrati
            C1TrueDBGrid1.Row = vrati
        End If
    End Sub

    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        ' Fires 2 seconds after the last key, so the next keystroke starts a fresh search.
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    Sub PodesiVerzijuUProzoru()
        ' Feature flags hide the row editing commands: VRZ_UPRAVLJANJERECIMA hides the panel
        ' opener and the menu entries, and VRZ_UBACIRED hides only insert.
        If VRZ_UPRAVLJANJERECIMA = False Then
            Label3.Visible = False : mnuDodaj.Visible = False
            mnuBrisi.Visible = False : mnuUbaci.Visible = False

        End If
        If VRZ_UBACIRED = False Then
            lblUbaci.Visible = False : mnuUbaci.Visible = False
        End If
    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        Try
            Dim rwv As DataRowView
            If TrgKnjDV.Count = 0 Then
                Call C1TrueDBGrid1.Focus() : Exit Sub
            End If
            rwv = TrgKnjCM.Current 'tekuci dataview-aktivnog dataset-a
            ' The chosen document's Idb and Red_br are returned through shared variables.
            PreslIDBOtp = rwv.Item("Idb") 'Tekuci IDB iz glavnog dataset-a GLAVNI
            preslRed_br = rwv.Item("Red_br")

            ' Clearing PONISTI is the only way this form reports a selection. FormClosing then
            ' saves before the form closes.
            ZDekl.PONISTI = False 'postavi se na true kod girida samo
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
