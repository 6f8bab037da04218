Imports DataAccessLayer
Imports System.Net

''' <summary>
''' Lists the return documents of one warehouse and manages them, filtered by TIPPOV to
''' goods-purchase returns (8) or goods-sale returns (6); rows can be opened in an edit dialog,
''' created through a dialog, quickly added, inserted above the current row, or deleted. Load builds
''' three connection strings and fills three DataSets, either from the web service or from the local
''' DataAccess layer. It then wraps the tables in DataViews with CurrencyManagers, which the
''' handlers navigate by temporarily changing RowFilter and Sort and then restoring them. Changes
''' stay in memory until SpremiDataSet writes TrgKnj, DokStavke, UraIraZ and Roba back; the actions
''' then call RefreshTable to reload and IzrUk to re-total the NV column. Deleting and inserting
''' renumber Red_br, Opis and the linked DokStavke Sadrzaj text, so the document numbers run 1..n
''' again.
''' </summary>
Public Class frmListaPovratnica

    ''' <summary>
    ''' Connection strings for the three databases, built in Load: TConnStr2 for ZDekl.IMEMDB
    ''' (TrgKnj, DokStavke), TConnStr3 for ZDekl.IMELISTMDB (Roba) and TConnStr4 for ZDekl.IMEUIMDB
    ''' (UraIraZ).
    ''' </summary>
    Private TConnStr2, TConnStr3, TConnStr4 As Object
    ''' <summary>
    ''' Parallel arrays of SELECT text and target table names; the code fills them from index 1 and
    ''' never uses index 0, and the count passed to the loaders (3 or 1) matches the filled entries.
    ''' </summary>
    Private StrSQLP(3), ImenaTablica(3), StrSQLListe(1), ImenaTablicaListe(1), StrSQLUraIra(1), ImenaTablicaUraIra(1) As String
    Private ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each manager comes from the form's BindingContext for the matching DataView; the handlers
    ''' read Current and set Position on it to reach a row found by search.
    ''' </summary>
    Private TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Private TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, UraIraDV As DataView
    Private UraIraCM As CurrencyManager
    Private TekPath, TPoz, sqlDEMO_K As Object
    ''' <summary>
    ''' Sized in the delete handler to hold one Idb per visible TrgKnj position; entries left at -1
    ''' mark positions that were not selected.
    ''' </summary>
    Dim marked() As Long
    ''' <summary>
    ''' Prefix built up by the grid KeyPress search; Timer2 clears it two seconds after the last
    ''' key, and a column change clears it at once.
    ''' </summary>
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' Current return type and the value used in every "Tip=" filter: 8 when rbtNabRobe is checked,
    ''' 6 when rbtProdRobe is checked, as the nabavka/prodaja comments in btnNova_Click label them.
    ''' </summary>
    Dim TIPPOV
    ''' <summary>
    ''' Pending changes are written back when the form closes, so edits that no handler saved are
    ''' still stored.
    ''' </summary>
    Private Sub frmListaPovratnica_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
    End Sub

    Private Sub frmListaPovratnica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            Timer2.Interval = 2000 'stavljeno 2 sek 

            ' Buffer for items removed during a delete: rows 1..900 are used from index 1, and
            ' columns 1, 2 and 3 hold the item's Idb, Sifra and Ids for SrediObrisaneStavke.
            ReDim Dekl.ObrisaneStavke(900, 3)
            ' Starts on purchase returns, before the query and view filters below are built from
            ' it.
            TIPPOV = 8

            'Knjiga
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ' Str puts a leading space before positive numbers, so warehouse 5 gives "BrSkl= 5",
            ' which the SQL parser still reads as a number.
            ImenaTablica(1) = "TrgKnj"
            'Dokumenti
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            'Dokumenti ZPC
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj) & " And Tip=" & Str(3)
            ' The third query loads only the Tip 3 rows of DokStavke into a separate table named
            ' DokStavkeZpc, which SrediObrisaneStavke later hands on.
            ImenaTablica(3) = "DokStavkeZpc"
            'Za UraIraZ
            StrSQLUraIra(1) = "SELECT * FROM UraIraZ WHERE TIP='I'"
            ImenaTablicaUraIra(1) = "UraIraZ"
            'Za Roba
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' With ZDekl.Authent = 1 the connection uses Windows integrated security; any other
            ' value puts ZDekl.LoginID and ZDekl.Password into the string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
                TConnStr4 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEUIMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr4 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEUIMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            ' The same three queries are run either through the web service, which receives the
            ' connection string and database name, or directly through DataAccess; Merge adds the
            ' returned tables to the form's DataSets.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim crdnt As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crdnt
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsListaPovratnica.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(ws.XMLDataSet(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsListaPovratnica.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(DAcc.XMLDataSetLok(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            'Demo
            If ZDekl.DEMO = True Then
                ' The suffix is appended only to the first TrgKnj filter below; later filter
                ' assignments replace the whole string.
                sqlDEMO_K = " AND Red_br<=10"
                If Dekl.UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je ograničena.")
            Else
                sqlDEMO_K = ""
            End If

            'DataView za tablicu TrgKnj
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsListaPovratnica.Tables("TrgKnj")
                .Sort = "Red_br"
                ' With TIPPOV = 8 and demo mode this yields "Tip= 8 AND Red_br<=10", so only the
                ' first ten documents show.
                .RowFilter = "Tip=" + Str(TIPPOV) + sqlDEMO_K
            End With
            ' The manager is taken from the form's BindingContext, so Position changes made
            ' through TrgKnjCM move the row that the grid shows.
            TrgKnjCM = CType(BindingContext(TrgKnjDV), CurrencyManager)

            'DataView za tablicu DokStavke
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListaPovratnica.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Shows only items of the current return type; the handlers narrow this further by
                ' Idb and restore it afterwards.
                .RowFilter = "Tip=" & Str(TIPPOV)
                .Sort = "Counter"
            End With
            DokStavkeCM = CType(BindingContext(DokStavkeDV), CurrencyManager)
            Dim ukBr As Integer = DokStavkeDV.Count

            'DataView za tablicu DokStavkeZpc
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsListaPovratnica.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(BindingContext(DokStavkeZpcDV), CurrencyManager)

            'DataView za tablicu UraIra
            UraIraDV = New DataView
            With UraIraDV
                .Table = dsUraIra.Tables("UraIraZ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' UraIraZ rows are found by IdOtp through _findRowJedanPoJedan0 in the delete
                ' handler.
                .Sort = "Rbr"
            End With
            UraIraCM = CType(BindingContext(UraIraDV), CurrencyManager)

            'DataView za tablicu Roba
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting by Sifra is what lets RobaDV.Find in SrediObrisaneStavke locate an item
                ' by its code, because DataView.Find searches the sort key.
                .Sort = "Sifra"
            End With
            RobaCM = CType(BindingContext(RobaDV), CurrencyManager)

            ' The NV total is computed before the grid is bound, so the label is filled when the
            ' form appears.
            Call IzrUk()
            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)

            ' Setting Checked raises rbtNabRobe_CheckedChanged when the state changes, so this
            ' must run after TrgKnjDV exists, because that handler rewrites its RowFilter.
            rbtNabRobe.Checked = True
            ' PONISTI starts as cancelled and both linked document Idbs as -1 (none), so
            ' DodajRedTrgKnj sets VezniIdb only when a dialog assigns one.
            ZDekl.PONISTI = True
            Dekl.IDBPrimke = -1
            Dekl.IDBOtpremnice = -1
            Call PodesiVerzijuUProzoru()

            Call SrediDugmadImages(Me)

            ' Status 3 blocks creating documents here and sets TZabrIzmjene, which Label3_Click
            ' checks; the delete handler checks the same status value.
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False
                ZDekl.TZabrIzmjene = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnOtvori_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ' The grid position is kept so the cursor can return to the same row after the refresh
            ' at the end.
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            Dim ZDr As DataRowView
            Dim MaxIdb, TMax

            ' The view is sorted by Red_br, so the last row holds the highest document number of
            ' this type; its Idb decides ZADNJIDOK below.
            MaxIdb = TrgKnjDV(TrgKnjDV.Count - 1)
            TMax = MaxIdb.Item("Idb")

            Cursor.Current = Cursors.WaitCursor

            ' The chosen row's keys are written to the shared ZDekl/Dekl state before the edit
            ' dialog opens.
            ZDr = CType(TrgKnjCM.Current, DataRowView)
            ZDekl.IDB = ZDr("Idb")
            Dekl.RedBrDok = ZDr("Red_br")
            Dekl.RbTK = ZDr("RbTK")

            If ZDekl.DEMO = True Then
                ' In demo mode, rows with Red_br 10 or higher are refused, so only Red_br 1 to 9
                ' can be opened.
                If Dekl.RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            ' ZADNJIDOK is True only when the opened document is the one with the highest Red_br
            ' in the current type filter.
            If ZDekl.IDB = TMax Then
                ZDekl.ZADNJIDOK = True
            Else
                ZDekl.ZADNJIDOK = False
            End If
            Dekl.NOVIDOK = False

            ' Type 6 opens the sales-return form and any other type opens the purchase-return
            ' form.
            If TIPPOV = 6 Then
                Dim oFrmPP As New frmPovratnicaProd
                oFrmPP.ShowDialog()
                oFrmPP.Dispose()
            Else
                Dim oFrmPP As New frmPovratnicaNab
                oFrmPP.ShowDialog()
                oFrmPP.Dispose()
            End If

            ' The dialog may have changed the database, so TrgKnj, DokStavke and Roba are reloaded
            ' and the total is recomputed before the old position is restored.
            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            Call RefreshTable(dsListaPovratnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            Call RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            Call IzrUk()

            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz

            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a document: the header is chosen in frmNovaPovr, a TrgKnj row is added and saved,
    ''' and the edit dialog opens with NOVIDOK set. If that dialog is cancelled, the new row is
    ''' deleted again.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Try
            If ZDekl.DEMO = True Then
                ' The demo limit counts the documents visible in the current view, so an eleventh
                ' document is refused.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            Dekl.TipPovratnice = TIPPOV
            Cursor.Current = Cursors.WaitCursor

            ' Both links are reset before frmNovaPovr opens, so DodajRedTrgKnj uses only a value
            ' above -1 present after that dialog.
            Dekl.IDBPrimke = -1
            Dekl.IDBOtpremnice = -1

            Dim oFrmNP As New frmNovaPovr
            oFrmNP.ShowDialog()
            oFrmNP.Dispose()

            ' frmNovaPovr reports a cancel through ZDekl.PONISTI; on cancel nothing has been added
            ' yet, so the handler only returns focus.
            If ZDekl.PONISTI = True Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ' Reloading first makes the Idb maximum below reflect rows added by other sessions.
            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            Dim TRBF, TMAXIDB As Object
            Dim MaxIDBReca As DataRowView

            TRBF = TrgKnjDV.RowFilter
            TMAXIDB = TrgKnjDV.Sort
            ' The filter is cleared so the new Idb is unique across all types: with a highest Idb
            ' of 41 the new document gets 42, and an empty table gives 1.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"

            If TrgKnjDV.Count > 0 Then
                MaxIDBReca = TrgKnjDV(TrgKnjDV.Count - 1)
                ZDekl.IDB = MaxIDBReca("Idb")
                ZDekl.IDB = ZDekl.IDB + 1
            Else
                ZDekl.IDB = 1
            End If

            TrgKnjDV.RowFilter = TRBF
            TrgKnjDV.Sort = TMAXIDB

            ' Unlike Idb, Red_br counts per return type, so the highest Red_br is read under the
            ' Tip filter and incremented (for example 7 becomes 8, and no rows gives 1).
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(TIPPOV)

            If TrgKnjDV.Count > 0 Then
                MaxIDBReca = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RedBrDok = MaxIDBReca("Red_br")
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
            End If
            DodajRedTrgKnj()
            ' The new header row is written to the database before the edit dialog opens.
            SpremiDataSet()

            Dekl.NOVIDOK = True
            If TIPPOV = 6 Then 'prodaja robe
                Dim oFrmPP As New frmPovratnicaProd
                oFrmPP.ShowDialog()
                oFrmPP.Dispose()
            Else 'nabavka robe
                Dim oFrmPP As New frmPovratnicaNab
                oFrmPP.ShowDialog()
                oFrmPP.Dispose()
            End If

            ' PONISTI False means the edit dialog saved, so the tables are reloaded and the grid
            ' moves to the last row.
            If ZDekl.PONISTI = False Then 'nije odabrano prekid - znaci da se snima
                Call RefreshTable(dsListaPovratnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
                Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                Call RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                Call _findRowJedanPoJedan0(Dekl.RedBrDok.ToString, "Red_br", Me.TrgKnjCM, Me.TrgKnjDV)
                ' A Position equal to Count is beyond the end and the CurrencyManager clamps it to
                ' the last row.
                TrgKnjCM.Position = TrgKnjDV.Count
            Else 'brisi ovaj zadnji upisani redak
                Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                ' On cancel the row just saved is found again by its Idb after the reload, then
                ' deleted, and the deletion is saved.
                Dim tekPos = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", Me.TrgKnjCM, Me.TrgKnjDV)
                TrgKnjCM.Position = tekPos

                Dim ot As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                Dim m As DataRow = ot.Row
                m.Delete()

                Call SpremiDataSet()
            End If
            Call IzrUk()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        ' The editing panel is only revealed when changes are allowed; setting pnlUredi.Left to 10
        ' moves it into view.
        If ZDekl.TZabrIzmjene = True Then Exit Sub
        Label3.Visible = False
        pnlUredi.Left = 10

    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Adds a TrgKnj row for the current type directly, without a dialog, and saves it at once.
    ''' RbTK and Idb are computed over all types, and Red_br is computed within the type.
    ''' </summary>
    Private Sub lblDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try
            If ZDekl.DEMO = True Then
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            Dim TMAXIDB, RowF, novIdb, MaxD, ima
            Dim MaxIDBReca, MaxRbr As DataRowView
            Dim newRowTrgKnj As DataRow
            RowF = TrgKnjDV.RowFilter
            TMAXIDB = TrgKnjDV.Sort
            ' RbTK is taken from the unfiltered view before the reload, as the highest RbTK plus
            ' 1, or 1 when the table is empty.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                MaxIDBReca = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RbTK = MaxIDBReca("RbTK")
                Dekl.RbTK = Dekl.RbTK + 1
            Else
                Dekl.RbTK = 1
            End If

            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' Idb is taken after the reload, over all rows, as the highest Idb plus 1, so it stays
            ' unique among all types.
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                MaxIDBReca = TrgKnjDV(TrgKnjDV.Count - 1)
                novIdb = MaxIDBReca("Idb")
                novIdb = novIdb + 1
            Else
                novIdb = 1
            End If

            TrgKnjDV.RowFilter = RowF
            TrgKnjDV.Sort = TMAXIDB
            ' Red_br continues the current type's numbering, and the new row takes the date of the
            ' document with the highest Red_br.
            TrgKnjDV.Sort = "Red_br"
            ima = False
            If TrgKnjDV.Count > 0 Then
                MaxRbr = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RedBrDok = MaxRbr("Red_br")
                MaxD = MaxRbr("Datum")
                ima = True
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
                ima = False
            End If

            newRowTrgKnj = dsListaPovratnica.Tables("TrgKnj").NewRow

            newRowTrgKnj("Tip") = TIPPOV
            newRowTrgKnj("Opis") = "Povratn"
            newRowTrgKnj("Idb") = novIdb
            newRowTrgKnj("VezniIdb") = 0
            newRowTrgKnj("BrSkl") = Dekl.SklBroj
            newRowTrgKnj("Red_br") = Dekl.RedBrDok
            newRowTrgKnj("RbSort") = Dekl.RedBrDok
            newRowTrgKnj("RbTK") = Dekl.RbTK
            newRowTrgKnj("IdbZPC") = -1
            ' With no earlier document, the date falls back to January 1 of ZDekl.GODINA.
            If ima = True Then
                newRowTrgKnj("Datum") = DateValue(MaxD).ToShortDateString
            Else
                newRowTrgKnj("Datum") = New Date(ZDekl.GODINA, 1, 1).ToShortDateString
            End If
            ' IdbZPC -1 marks a row with no Tip 3 document; the delete handler calls ObrisiZPC
            ' only when this value is above -1.
            newRowTrgKnj("RucnaNiv") = 1
            newRowTrgKnj("NV") = 0

            dsListaPovratnica.Tables("TrgKnj").Rows.Add(newRowTrgKnj)
            newRowTrgKnj.EndEdit()
            Call SpremiDataSet()

            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            ' After saving and reloading, the grid moves to the last row, which is the new one
            ' because the view is sorted by Red_br.
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()

            ' Focus goes to the Red_br column so the user can edit the new number right away.
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Red_br"))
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
    ''' Deletes either the current document, when no grid rows are selected, or every selected
    ''' document. Each deleted document's items are deleted, its UraIraZ link is cleared, its Tip 3
    ''' document is removed, and the item balances are recalculated. Afterwards the remaining
    ''' documents and the Tip 3 documents are renumbered, and everything is saved and reloaded.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim frm As New frmStatus
        ' The status window is created before this check and is closed on both the success and the
        ' exception paths.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try
            Dim ZDr As DataRowView
            Dim TekIDB As Object
            Dim d, drt As DataRow
            Dim ZDrPP As DataRowView
            Dim TrgKnjRowFilter, TrgKnjSort, DokStavkeRowFilter, DokStavkeSort, Sif, Idb, TekCountZPC As Object
            Dim i As Long
            Dim j, TrgKnjIdb As Object
            Dim TekdgFrmdgUI As Object
            Dim ima As Boolean

            'kraj deklaracije
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ZDr = CType(TrgKnjCM.Current, DataRowView)
            TPoz = TrgKnjCM.Position

            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" & Chr(13) & "Jeste li sigurni?", _
                    "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frm.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")
                Cursor.Current = Cursors.WaitCursor

                d = ZDr.Row
                ' -1 means no linked Tip 3 document; any other value is the Idb that ObrisiZPC
                ' removes.
                TekCountZPC = -1
                If Not (d.IsNull("IdbZPC")) Then
                    TekCountZPC = ZDr("IdbZPC")
                End If

                If Not (d.IsNull("Red_br")) Then Dekl.RedBrDok = ZDr("Red_br")
                If Not (d.IsNull("Idb")) Then ZDekl.IDB = ZDr("Idb")
                ZDr.Delete()
                ' The counter is reset per document, so ObrisaneStavke holds only this document's
                ' items when SrediObrisaneStavke runs.
                Dekl.UkBrojObrisanih = 0

                DokStavkeRowFilter = DokStavkeDV.RowFilter
                DokStavkeDV.RowFilter = "Idb = " & Str(ZDekl.IDB) & " And Tip=" & Str(TIPPOV)

                ' The count is read once at loop start; each pass deletes the item the manager
                ' currently points to, and the deleted row leaves the filtered view, so the next
                ' item becomes current.
                For frmdgStavke As Long = 0 To DokStavkeDV.Count - 1
                    ZDrPP = CType(DokStavkeCM.Current, DataRowView)
                    Sif = ZDrPP("Sifra")

                    ' Items with a blank Sifra are deleted without being recorded, so they are not
                    ' recalculated.
                    If Not (Trim(ZDrPP("Sifra")) = "") Then
                        Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = ZDrPP("Idb")
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = ZDrPP("Sifra")
                        If Not (IsDBNull(ZDrPP("Ids"))) Then Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = ZDrPP("Ids")
                    End If

                    ZDrPP.Delete()

                Next frmdgStavke

                'red iz Uraznog dijela
                TekIDB = Funkcije._findRowJedanPoJedan0(ZDekl.IDB, "IdOtp", UraIraCM, UraIraDV)
                If TekIDB > -1 Then
                    UraIraCM.Position = TekIDB
                    Dim ZDrUI As DataRowView = CType(UraIraCM.Current, DataRowView)
                    Dim d1 As DataRow = ZDrUI.Row
                    d1("IdOtp") = -1
                    d1.EndEdit()
                End If
                DokStavkeDV.RowFilter = DokStavkeRowFilter

                ' ObrisiZPC overwrites the TrgKnj and DokStavke filters, so both views' filter and
                ' sort are saved here and restored right after it.
                TrgKnjRowFilter = TrgKnjDV.RowFilter
                TrgKnjSort = TrgKnjDV.Sort

                DokStavkeRowFilter = DokStavkeDV.RowFilter
                DokStavkeSort = DokStavkeDV.Sort

                If TekCountZPC > -1 Then
                    Call ObrisiZPC(TekCountZPC)
                End If
                TrgKnjDV.RowFilter = TrgKnjRowFilter
                TrgKnjDV.Sort = TrgKnjSort

                DokStavkeDV.RowFilter = DokStavkeRowFilter
                DokStavkeDV.Sort = DokStavkeSort

                Call SrediObrisaneStavke()
                ' The remaining documents of this type are numbered 1..n in Red_br order. For
                ' example, deleting number 2 of 1,2,3 turns 3 into 2, and its items' Sadrzaj
                ' becomes "Povr.prim.br.2 " plus the partner name, cut to 100 characters.
                Dim novaRB As Long = 1

                For Each rwvDok As DataRowView In TrgKnjDV
                    Dim rwDok As DataRow = rwvDok.Row
                    rwDok("Red_br") = novaRB
                    If TIPPOV = 8 Then
                        rwDok("Opis") = "Povrat.nab.robe br." & Str(novaRB)
                    Else
                        rwDok("Opis") = "Povrat.prod.robe br." & Str(novaRB)
                    End If
                    TrgKnjIdb = rwDok("Idb")
                    rwDok.EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " & Str(TrgKnjIdb) & " And Tip=" & Str(TIPPOV)
                    For Each rwvStavke As DataRowView In DokStavkeDV
                        Dim rwStavke As DataRow = rwvStavke.Row
                        rwStavke("Red_br") = novaRB
                        If TIPPOV = 8 Then
                            rwStavke("Sadrzaj") = Strings.Left("Povr.prim.br." + novaRB.ToString + " " + rwStavke("NazivPartnera"), 100)
                        Else
                            rwStavke("Sadrzaj") = Strings.Left("Povr.izd.br." + novaRB.ToString + " " + rwStavke("NazivPartnera"), 100)
                        End If
                        rwStavke.EndEdit()
                    Next rwvStavke
                    novaRB = novaRB + 1
                Next rwvDok


            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" & Chr(13) & "Jeste li sigurni?", _
                    "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frm.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")

                ' One slot per visible position, all set to -1, then filled with the Idb of each
                ' selected grid row at that row's index.
                ReDim marked(TrgKnjDV.Count + 1)
                For i = 0 To TrgKnjDV.Count

                    marked(i) = -1

                Next

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    For Each bm As Long In C1TrueDBGrid1.SelectedRows
                        Dim dr As DataRowView
                        dr = TrgKnjDV(bm)
                        marked(bm) = dr("Idb")

                    Next
                End If

                ' The upper bound is read once when the loop starts, and rows are found again by
                ' Idb rather than by position, so deleting earlier rows does not shift later
                ' lookups.
                For i = 0 To TrgKnjDV.Count - 1
                    If Funkcije._findRowJedanPoJedan0(marked(i).ToString, "Idb", TrgKnjCM, TrgKnjDV) > -1 Then
                        ' Each selected document goes through the same steps as the single delete:
                        ' record and delete its items, remove its Tip 3 document, clear the
                        ' UraIraZ link, and recalculate.
                        Dekl.UkBrojObrisanih = 0
                        ZDrPP = CType(TrgKnjCM.Current, DataRowView)
                        TekIDB = ZDrPP("Idb")
                        TekCountZPC = -1

                        d = ZDrPP.Row
                        If Not (d.IsNull("IdbZPC")) Then
                            TekCountZPC = ZDrPP("IdbZPC")
                        End If
                        ZDrPP.Delete()

                        DokStavkeRowFilter = DokStavkeDV.RowFilter
                        DokStavkeDV.RowFilter = "Idb = " & Str(TekIDB) & " And Tip=" & Str(TIPPOV)

                        For j = 0 To DokStavkeDV.Count - 1
                            Dim ZDrPP1 As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                            Dim Redbr = ZDrPP1("Sifra")

                            If Not (Trim(ZDrPP1("Sifra")) = "") Then
                                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = ZDrPP1("Idb")
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = ZDrPP1("Sifra")
                                If Not (IsDBNull(ZDrPP1("Ids"))) Then Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = ZDrPP1("Ids")
                            End If

                            ZDrPP1.Delete()

                        Next j
                        DokStavkeDV.RowFilter = DokStavkeRowFilter

                        TrgKnjRowFilter = TrgKnjDV.RowFilter
                        TrgKnjSort = TrgKnjDV.Sort

                        DokStavkeRowFilter = DokStavkeDV.RowFilter
                        DokStavkeSort = DokStavkeDV.Sort


                        If TekCountZPC > -1 Then
                            Call ObrisiZPC(TekCountZPC)
                        End If
                        TrgKnjDV.RowFilter = TrgKnjRowFilter
                        TrgKnjDV.Sort = TrgKnjSort

                        DokStavkeDV.RowFilter = DokStavkeRowFilter
                        DokStavkeDV.Sort = DokStavkeSort

                        'Brisanje iz uraIra

                        TekdgFrmdgUI = Funkcije._findRowJedanPoJedan0(TekIDB, "IdOtp", UraIraCM, UraIraDV)
                        If TekdgFrmdgUI > -1 Then
                            UraIraCM.Position = TekdgFrmdgUI
                            Dim ZDrUI As DataRowView = CType(UraIraCM.Current, DataRowView)
                            Dim d1 As DataRow = ZDrUI.Row
                            d1("IdOtp") = -1
                            d1.EndEdit()
                        End If
                        Call SrediObrisaneStavke()
                    End If
                Next

                ' After all selected documents are gone, the survivors are renumbered 1..n in the
                ' same way as in the single delete branch.
                Dim novaRB As Long = 1
                For Each rwvDok As DataRowView In TrgKnjDV
                    Dim rwDok As DataRow = rwvDok.Row
                    TrgKnjIdb = rwDok("Idb")
                    rwDok("Red_br") = novaRB
                    If TIPPOV = 8 Then
                        rwDok("Opis") = "Povrat.nab.robe br." & Str(novaRB)
                    Else
                        rwDok("Opis") = "Povrat.prod.robe br." & Str(novaRB)
                    End If

                    rwDok.EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " & Str(TrgKnjIdb) & " And Tip=" & Str(TIPPOV)
                    For Each rwvStavke As DataRowView In DokStavkeDV
                        Dim rwStavke As DataRow = rwvStavke.Row
                        rwStavke("Red_br") = novaRB
                        If TIPPOV = 8 Then
                            rwStavke("Sadrzaj") = Strings.Left("Povr.prim.br." + novaRB.ToString + " " + rwStavke("NazivPartnera"), 100)
                        Else
                            rwStavke("Sadrzaj") = Strings.Left("Povr.izd.br." + novaRB.ToString + " " + rwStavke("NazivPartnera"), 100)
                        End If
                        rwStavke.EndEdit()
                    Next rwvStavke
                    novaRB = novaRB + 1
                Next rwvDok
            End If

            TrgKnjRowFilter = TrgKnjDV.RowFilter
            TrgKnjSort = TrgKnjDV.Sort

            ' The Tip 3 documents are renumbered in RbTK order after every delete. For example,
            ' the first becomes Red_br 1 with Opis "Nivelacija br. 1" (Str adds the space) and
            ' item Sadrzaj "Niv br.1".
            TrgKnjDV.Sort = "RbTK"
            TrgKnjDV.RowFilter = "Tip=" & Str(3)

            DokStavkeRowFilter = DokStavkeDV.RowFilter

            For Each dr1 As DataRowView In TrgKnjDV
                drt = dr1.Row

                Idb = drt("Idb")
                DokStavkeDV.RowFilter = "Idb = " & Str(Idb) & " And Tip=" & Str(3)
                If DokStavkeDV.Count = 0 Then
                    ima = False
                    If ima = True Then dr1.Delete()
                End If
            Next dr1
            DokStavkeDV.RowFilter = DokStavkeRowFilter
            Dim redb As Long = 1

            For Each dr1 As DataRowView In TrgKnjDV
                drt = dr1.Row
                Idb = drt("Idb")
                drt("Red_br") = redb
                drt("Opis") = "Nivelacija br." & Str(redb)
                drt.EndEdit()
                DokStavkeDV.RowFilter = "Idb = " & Str(Idb) & " And Tip=" & Str(3)
                For Each dr2 As DataRowView In DokStavkeDV
                    Dim d3 As DataRow = dr2.Row
                    d3("Red_br") = redb
                    d3("Sadrzaj") = "Niv br." & redb.ToString
                    d3.EndEdit()
                Next dr2
                redb = redb + 1
            Next dr1
            DokStavkeDV.RowFilter = DokStavkeRowFilter

            ' The type filter is reset without the demo suffix, and the saved sort is restored
            ' before saving.
            TrgKnjDV.RowFilter = "Tip=" & Str(TIPPOV)
            TrgKnjDV.Sort = TrgKnjSort
            C1TrueDBGrid1.SelectedRows.Clear()

            C1TrueDBGrid1.Focus()

            Call SpremiDataSet()

            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            Call RefreshTable(dsListaPovratnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            Call RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            ' The grid moves to the row above the deleted one; from the first row, -1 is clamped
            ' to 0.
            TrgKnjCM.Position = TPoz - 1

            frm.Close()

        Catch ex As Exception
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
    ''' Inserts a new document of the current type just above the current one by giving it an RbSort
    ''' between its neighbours. It then renumbers every document of the type in RbSort order and
    ''' saves.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim ZDrPP As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            Dim IdbTK, MaxIdb, RBSort, RBSort1, CurentPos, TMAXIDB, RowF, DDat, Red_br, N_RBSort, TRbr, MojIdb, _id As Object

            _id = ZDrPP("Idb")
            Red_br = ZDrPP("Red_br")
            DDat = ZDrPP("Datum")
            N_RBSort = ZDrPP("RbSort")
            CurentPos = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            Dekl.SlijedeciRbTK = ZDrPP("RbTK")

            RowF = TrgKnjDV.RowFilter
            TMAXIDB = TrgKnjCM.Position

            ' Under RbSort order with no filter, the current row's neighbour above across all
            ' types supplies the lower RbSort bound.
            TrgKnjDV.Sort = "RbSort"
            TrgKnjDV.RowFilter = ""
            TrgKnjCM.Position = _findRowJedanPoJedan0(_id.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            If TrgKnjCM.Position > 0 Then
                TrgKnjCM.Position = TrgKnjCM.Position - 1
                ZDrPP = CType(TrgKnjCM.Current, DataRowView)
                RBSort1 = ZDrPP("RBSort")
                ' The midpoint keeps the new row between its neighbours: with RbSort 4 above and 5
                ' current the new row gets 4.5. At the top, 1 gives 0.999.
                RBSort = RBSort1 + ((N_RBSort - RBSort1) / 2)
            Else
                RBSort = N_RBSort - 0.001
            End If

            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' The new row's RbTK is read from Dekl.RbTK after this call, using the current row's
            ' date and Idb.
            Call SkladisneFunkcije.OdrediRbTKN(DDat, Me.TrgKnjDV, Me.TrgKnjCM, _id, 3)

            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            ' The new Idb is the highest Idb over all types plus 1, or 1 for an empty table.
            If TrgKnjDV.Count > 0 Then
                MaxIdb = TrgKnjDV(TrgKnjDV.Count - 1)
                IdbTK = MaxIdb.Item("Idb")
                IdbTK = IdbTK + 1
            Else
                IdbTK = 1
            End If

            Dim newRowTrgKnj As DataRow

            newRowTrgKnj = dsListaPovratnica.Tables("TrgKnj").NewRow
            newRowTrgKnj("Red_br") = Red_br
            newRowTrgKnj("RBSort") = RBSort
            newRowTrgKnj("RbTK") = Dekl.RbTK
            newRowTrgKnj("Idb") = IdbTK
            newRowTrgKnj("VezniIdb") = 0
            newRowTrgKnj("Tip") = TIPPOV
            newRowTrgKnj("Opis") = "Povrat"
            newRowTrgKnj("BrSkl") = Dekl.SklBroj
            newRowTrgKnj("Datum") = DateValue(DDat).ToShortDateString
            newRowTrgKnj("IdbZPC") = -1
            newRowTrgKnj("RucnaNiv") = 1
            newRowTrgKnj("NV") = 0
            dsListaPovratnica.Tables("TrgKnj").Rows.Add(newRowTrgKnj)
            newRowTrgKnj.EndEdit()

            TrgKnjDV.RowFilter = RowF
            TrgKnjDV.Sort = "RBSort"
            Dim tmp As Long = 1

            ' Walking the type's rows in RbSort order places the inserted row before the current
            ' one. For example, inserting above document 3 makes the new row 3, the old 3 becomes
            ' 4, and the Opis and item Sadrzaj texts follow.
            For Each drw As DataRowView In TrgKnjDV
                Dim d2 As DataRow = drw.Row
                MojIdb = d2("Idb")
                TRbr = d2("Red_br") + 1
                d2("Red_br") = tmp
                If TIPPOV = 8 Then
                    d2("Opis") = "Povrat.nab.robe br." & Str(tmp)
                Else
                    d2("Opis") = "Povrat.prod.robe br." & Str(tmp)
                End If
                TRbr = tmp
                d2.EndEdit()

                DokStavkeDV.RowFilter = "Idb = " & Str(MojIdb) & " AND Tip=" & Str(TIPPOV)

                For Each drw1 As DataRowView In DokStavkeDV
                    Dim d1 As DataRow = drw1.Row
                    d1("Red_br") = TRbr
                    If TIPPOV = 8 Then
                        d1("Sadrzaj") = Strings.Left("Povr.prim.br." + tmp.ToString + " " + d1("NazivPartnera"), 100)
                    Else
                        d1("Sadrzaj") = Strings.Left("Povr.izd.br." + tmp.ToString + " " + d1("NazivPartnera"), 100)
                    End If
                    d1.EndEdit()
                Next drw1

                tmp = tmp + 1

            Next drw


            Call SpremiDataSet()
            Call RefreshTable(dsListaPovratnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' The grid returns to the old position index, which after the insert holds the new
            ' row.
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = CurentPos
            C1TrueDBGrid1.Focus()

            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Red_br"))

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

    'Funkcija



    Public Sub SpremiDataSet()
        Try
            ' EndCurrentEdit commits a row still being edited in a bound control; without it
            ' HasChanges could miss the last edit.
            Me.BindingContext(dsListaPovratnica.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsListaPovratnica.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListaPovratnica.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim WebServis1 As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim crdnt As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    WebServis1.PreAuthenticate = True
                    WebServis1.Credentials = crdnt
                    WebServis1.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    WebServis1.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaPovratnica, TConnStr2)
                    ' On the web path TrgKnj is accepted before DokStavke is sent; the local path
                    ' accepts only after both updates.
                    dsListaPovratnica.Tables("TrgKnj").AcceptChanges()
                    WebServis1.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaPovratnica, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaPovratnica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaPovratnica, TConnStr2)
                End If
                dsListaPovratnica.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If

            ' UraIraZ changes are saved independently of dsListaPovratnica, for example the IdOtp
            ' values the delete handler resets to -1.
            Me.BindingContext(dsUraIra.Tables("UraIraZ")).EndCurrentEdit()

            If dsUraIra.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim crdnt As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = crdnt
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                End If
                dsUraIra.AcceptChanges()
            End If

            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim crdnt As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = crdnt
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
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
    ''' Adds the header row for a document created through btnNova_Click, using ZDekl.IDB and
    ''' Dekl.RedBrDok computed there. It adds nothing when the status value is 3. When both links
    ''' are set, the dispatch-note Idb wins because it is assigned second.
    ''' </summary>
    Private Sub DodajRedTrgKnj()
        Dim newRowTrgKnj As DataRow
        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If
        newRowTrgKnj = dsListaPovratnica.Tables("TrgKnj").NewRow
        newRowTrgKnj("BrSkl") = Dekl.SklBroj
        newRowTrgKnj("Idb") = ZDekl.IDB
        If Dekl.IDBPrimke > -1 Then
            newRowTrgKnj("VezniIdb") = Dekl.IDBPrimke
        End If
        If Dekl.IDBOtpremnice > -1 Then
            newRowTrgKnj("VezniIdb") = Dekl.IDBOtpremnice
        End If
        newRowTrgKnj("Tip") = TIPPOV
        newRowTrgKnj("Opis") = "Povrat"
        newRowTrgKnj("Red_br") = Dekl.RedBrDok
        newRowTrgKnj("RbSort") = Dekl.RedBrDok
        newRowTrgKnj("IdbZPC") = -1
        ' RbTK -1 and IdbZPC -1 mean not yet assigned and no Tip 3 document.
        newRowTrgKnj("RbTK") = -1
        newRowTrgKnj("RucnaNiv") = 1
        dsListaPovratnica.Tables("TrgKnj").Rows.Add(newRowTrgKnj)
        newRowTrgKnj.EndEdit()
    End Sub

    ''' <summary>
    ''' Recalculates each item recorded in ObrisaneStavke (1..UkBrojObrisanih) and copies the
    ''' resulting quantity and balances into its Roba row. With a count of 0 it does nothing.
    ''' </summary>
    Sub SrediObrisaneStavke()
        Dim i, tmpRbrPP
        Dim d As DataRow
        Dim Zdr As DataRowView

        For i = 1 To Dekl.UkBrojObrisanih
            Call ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsListaPovratnica.Tables("DokStavkeZpc"), Me)
            ' Find works because RobaDV is sorted by Sifra; an item code missing from Roba is
            ' skipped.
            tmpRbrPP = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If tmpRbrPP > -1 Then
                RobaCM.Position = tmpRbrPP
                Zdr = CType(RobaCM.Current, DataRowView)
                d = Zdr.Row
                ' The columns to write are named by ZDekl.GTekKol, GTekSaldP and GTekSaldN, and
                ' the values are those held in the Presl fields after ObračunajKarticu.
                d(ZDekl.GTekKol) = ZDekl.PreslStanje
                d(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                d(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                d.EndEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the Tip 3 TrgKnj row with the given Idb and all its Tip 3 items. It leaves both
    ''' views filtered for Tip 3, so callers save and restore their filters around it.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC)
        TrgKnjDV.RowFilter = "Tip=" & Str(3)

        Dim Rpoc
        Dim i As Long
        Dim TrgKnjPP As DataRowView
        Dim DokStavkePP As DataRowView

        Rpoc = _findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)

        If Rpoc > -1 Then

            TrgKnjCM.Position = Rpoc
            TrgKnjPP = CType(TrgKnjCM.Current, DataRowView)
            TrgKnjPP.Delete()

            DokStavkeDV.RowFilter = "Idb = " & Str(TekIDBZPC) & " And Tip=" & Str(3)

            ' Each pass deletes the current item, and the next one moves up into the filtered
            ' view.
            For i = 0 To DokStavkeDV.Count - 1
                DokStavkePP = CType(DokStavkeCM.Current, DataRowView)
                DokStavkePP.Delete()
            Next

        End If

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The key code is stored for KeyPress, which receives only the character and uses it to
        ' ignore Backspace and Delete.
        ZDekl.c1keykod = e.KeyValue
        If e.KeyCode = Keys.Delete Then
            lblBriši_Click(sender, e)
        End If

        ' Up on the first row moves focus to the search box above the grid.
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Only records a cancel in PONISTI; closing the form still saves through FormClosing.
        ZDekl.PONISTI = True


    End Sub

    Private Sub mnuBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        lblBriši_Click(sender, e)
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
    End Sub

    Private Sub mnuDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        lblDodaj_Click(sender, e)
    End Sub

    Private Sub mnuUbaci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUbaci.Click
        lblUbaci_Click(sender, e)
    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        ' Handled stops typed characters from editing the grid cell; they feed the search prefix
        ' instead.
        e.Handled = True
        If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then Exit Sub
        _searchString += e.KeyChar
        ' Assigning the text raises TextBox1_TextChanged, which runs its own search before the
        ' loop below.
        TextBox1.Text = _searchString

        Dim gLen As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
        If gLen = 0 Then Exit Sub
        Dim startRow As Integer = C1TrueDBGrid1.Row
        ' The search starts at the row after the current one and wraps. With 5 rows and current
        ' row 3 it checks 4, 0, 1, 2; if nothing matches it stops back at 3 and the row does not
        ' change.
        Dim currentRow As Integer = (startRow + 1) Mod gLen
        While currentRow <> startRow
            Dim currentString As String = C1TrueDBGrid1(currentRow, C1TrueDBGrid1.Col).ToString
            ' Cells shorter than the prefix cannot match; otherwise the comparison is a
            ' case-insensitive prefix match on the current column.
            If _searchString.Length <= currentString.Length Then
                If currentString.Substring(0, _searchString.Length).ToUpper = _searchString.ToUpper Then Exit While
            End If
            currentRow = (currentRow + 1) Mod gLen
        End While
        C1TrueDBGrid1.Row = currentRow
        ' Disabling and re-enabling restarts the two-second countdown, so the prefix clears only
        ' two seconds after the last key.
        Timer2.Enabled = False
        Timer2.Enabled = True
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim tcol
        tcol = C1TrueDBGrid1.Col
        Call PostaviTextBox1()
        ' Moving to another column starts a new search; moving rows within the same column keeps
        ' the prefix.
        If tcol <> e.LastCol Then
            Me._searchString = ""
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Places TextBox1 over the current column and makes it as wide as that column. For example,
    ''' grid Left 10, record selector 17, visible columns of 80 and 120 before it and no scroll
    ''' gives 10 + 17 + 81 + 121 = 229.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim i, Maxi, nazCol, fullWidth
        Maxi = C1TrueDBGrid1.Col

        fullWidth = 0

        For i = 0 To Maxi - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                nazCol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield
                ' Each visible column adds its width plus one pixel for the gridline; hidden
                ' columns add nothing.
                fullWidth = fullWidth + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next

        ' Subtracting the horizontal offset keeps the box over the column after the grid has
        ' scrolled sideways.
        Dim PozL As Integer = (C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth) + fullWidth - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = PozL
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Maxi).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Any runtime error in this handler is skipped, for example a lookup on a column without a
        ' data field.
        On Error Resume Next

        Dim tColKol = (C1TrueDBGrid1.Col)
        Dim tSearchS = TextBox1.Text

        Dim naziv_SearchC = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(tColKol).DataColumn.DataField
        ' A blank or spaces-only entry leaves the position unchanged.
        If Trim(tSearchS) = "" Then
            Exit Sub
        End If
        Dim FindRow As Object = -1
        ' The search runs on the data field of the current grid column, and the match sets both
        ' the manager position and the grid row.
        FindRow = _findRowLike(tSearchS, naziv_SearchC, Me.TrgKnjCM)
        If FindRow > -1 Then
            TrgKnjCM.Position = FindRow
            C1TrueDBGrid1.Row = FindRow
        End If
    End Sub

    ''' <summary>
    ''' Fired by Timer2 two seconds after the last search key; it clears the prefix and stops the
    ''' timer until the next key.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False

    End Sub

    Private Sub rbtNabRobe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtNabRobe.CheckedChanged
        TIPPOV = 8
        ' Switching the radio button replaces the whole TrgKnj filter, so any demo suffix from
        ' Load is dropped.
        TrgKnjDV.RowFilter = "Tip=" & Str(TIPPOV)

    End Sub

    Private Sub rbtProdRobe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtProdRobe.CheckedChanged
        TIPPOV = 6
        TrgKnjDV.RowFilter = "Tip=" & Str(TIPPOV)

    End Sub

    Sub PodesiVerzijuUProzoru()
        ' When row management is off, the whole editing entry and the add, delete and insert menu
        ' items are hidden; VRZ_UBACIRED hides only insert.
        If ZDekl.VRZ_UPRAVLJANJERECIMA = False Then 'Ako je false crta koja označava upravljanje recima se ne prikazuje
            Label3.Visible = False
            mnuDodaj.Visible = False
            mnuBrisi.Visible = False
            mnuUbaci.Visible = False
        End If
        If ZDekl.VRZ_UBACIRED = False Then
            lblUbaci.Visible = False
            mnuUbaci.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sums NV over the rows visible in TrgKnjDV, so the total follows the current type filter. It
    ''' is formatted with the "Standard" format, with thousands separators and two decimals, for
    ''' example 1234.5 becomes 1,234.50 under an English culture.
    ''' </summary>
    Sub IzrUk()
        Try
            Dim ZdrUK As DataRow
            Dim zaUK As DataRowView
            Dim naUK As Object = 0
            For Each zaUK In TrgKnjDV
                ZdrUK = zaUK.Row
                naUK = naUK + ZdrUK.Item("NV")
            Next

            lblUkNV.Text = Format(naUK, "Standard")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
