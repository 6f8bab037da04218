Imports DataAccessLayer

''' <summary>
''' Form listing the Tip 2 headers in TrgKnj for warehouse Dekl.SklBroj. It loads TrgKnj and
''' DokStavke, Roba and UraIraZ into three data sets. The user can open, add, insert and delete
''' entries, and Red_br is renumbered after deletes and inserts. Changes are written back through
''' SpremiDataSet, either by RensaVia.FenmeFen or by DataAccess depending on
''' ZDekl.PREKO_WEB_SERVISA.
''' </summary>
Public Class frmListaMedjuskladisnica


    ''' <summary>
    ''' Connection strings built in Load: TConnStr2 for ZDekl.IMEMDB (TrgKnj and DokStavke),
    ''' TConnStr3 for ZDekl.IMELISTMDB (Roba) and TConnStr4 for ZDekl.IMEUIMDB (UraIraZ).
    ''' </summary>
    Dim TConnStr2, TConnStr3, TConnStr4 As Object
    ''' <summary>
    ''' The query and table-name arrays are filled from index 1 and slot 0 stays unused. The count
    ''' passed to XMLDataSet or XMLDataSetLok equals the highest filled index.
    ''' </summary>
    Dim StrSQLP(3), ImenaTablica(3) As String
    Dim StrSQLListe(1), ImenaTablicaListe(1) As String
    Dim StrSQLUraIra(1), ImenaTablicaUraIra(1) As String
    Dim ws As New RensaVia.FenmeFen()
    Dim WithEvents DAcc As DataAccess

    ''' <summary>
    ''' These managers come from the form's BindingContext, so setting Position decides which row
    ''' the next Current read returns. The delete loops and the find-then-position steps rely on
    ''' this.
    ''' </summary>
    Private TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Private TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Private UraIraDV As DataView
    Private UraIraCM As CurrencyManager
    Dim TekPath As Object
    ''' <summary>
    ''' Grid position saved before an action and restored after the tables are reloaded.
    ''' </summary>
    Dim TPoz As Object

    ''' <summary>
    ''' Idb values of the grid-selected rows, stored at each row's index before a multi-row delete
    ''' starts.
    ''' </summary>
    Dim marked() As Int64
    ''' <summary>
    ''' Prefix typed into the grid for incremental search; Timer2 clears it after a pause.
    ''' </summary>
    Dim _searchString As String = String.Empty
    ''' <summary>
    ''' TConnStrPrim and StrSQLPPrim describe the other warehouse's database opened by
    ''' BrisiPrimkuOdr. SpremiDataSetPrim reuses them, so it only works after BrisiPrimkuOdr has set
    ''' them.
    ''' </summary>
    Dim TConnStrPrim As Object
    Dim StrSQLPPrim(3) As String
    Dim TekPozTrgKnjPrim As Object
    Dim TekIDBZPCPrim As Object
    Dim RbTKPrim As Object
    Dim UkBrojObrisanihPrim As Object
    ''' <summary>
    ''' Roba column names for the other warehouse, built by odrediGTekKol2, e.g. "TekKOl7" for
    ''' warehouse 7.
    ''' </summary>
    Dim GTekKOl2 As Object
    Dim GTekSaldN2 As Object
    Dim GTekSaldP2 As Object
    ''' <summary>
    ''' Database name chosen in BrisiPrimkuOdr from the warehouse kind and reused by
    ''' SpremiDataSetPrim.
    ''' </summary>
    Dim IMEMDBODR As Object
    ''' <summary>
    ''' Row-filter suffix: " AND Red_br&lt;=10" in demo mode, otherwise empty. It is appended to the
    ''' header view's Tip filter.
    ''' </summary>
    Dim sqlDEMO_K As Object

    ''' <summary>
    ''' Writes rows changed in this form to the databases before the form goes away.
    ''' </summary>
    Private Sub frmListaMedjuskladisnica_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
    End Sub
    ''' <summary>
    ''' Loads every table once and builds the views. Any exception is shown in a message box, and
    ''' the form stays open with whatever had been set up before the error.
    ''' </summary>
    Private Sub frmListaMedjuskladisnica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Timer2.Interval = 2000
            ' Buffer for items removed by a delete: rows 1 to 900 hold Idb in column 1, Sifra in
            ' column 2 and Ids in column 3. Row 0 and column 0 stay unused.
            ReDim Dekl.ObrisaneStavke(900, 3)
            ' Every query is restricted to the current warehouse. Str writes a non-negative number
            ' with a leading space, e.g. "BrSkl= 4", which SQL and DataView filters both accept.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" + Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' The same item table, restricted to Tip 3 rows, is loaded a second time as
            ' DokStavkeZpc for the ObračunajKarticu calls.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Dekl.SklBroj) + " And Tip=" + Str(3)
            ImenaTablica(3) = "DokStavkeZpc"
            StrSQLUraIra(1) = "SELECT * FROM UraIraZ WHERE TIP='I'"
            ImenaTablicaUraIra(1) = "UraIraZ"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            ' Authent 1 selects integrated security; any other value puts ZDekl.LoginID and
            ' ZDekl.Password into each string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
                TConnStr4 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEUIMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr4 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEUIMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccess

            ' The flag chooses between the web service and DataAccess. Both receive the table
            ' count, the query and name arrays, the database name and the connection string, and
            ' their results are merged into the three data sets.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredentials
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsListaMedjuskladisnica.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(ws.XMLDataSet(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsListaMedjuskladisnica.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(DAcc.XMLDataSetLok(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            ' Demo mode limits the list to Red_br values up to 10. The warning appears only when
            ' Dekl.UPOZDEMO is set.
            If ZDekl.DEMO = True Then
                sqlDEMO_K = " AND Red_br<=10"
                If Dekl.UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_K = ""
            End If

            ' Header view showing only Tip 2 rows, ordered by Red_br. Other handlers refilter it
            ' temporarily and restore it afterwards.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsListaMedjuskladisnica.Tables("TrgKnj")
                .Sort = "Red_br"
                .RowFilter = "Tip=" + Str(2) + sqlDEMO_K
            End With
            TrgKnjCM = CType(Me.BindingContext.Item(TrgKnjDV), CurrencyManager)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListaMedjuskladisnica.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The item view keeps every Tip 2 item of the warehouse. Handlers narrow it to one
                ' document with an "Idb = n And Tip= 2" filter and then restore the previous
                ' filter.
                .RowFilter = "Tip=" + Str(2)
                .Sort = "Counter"
            End With
            DokStavkeCM = CType(Me.BindingContext.Item(DokStavkeDV), CurrencyManager)
            Dim DSVBr = DokStavkeDV.Count

            UraIraDV = New DataView
            With UraIraDV
                .Table = dsUraIra.Tables("UraIraZ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            ' This binding is replaced by the SetDataBinding further down, so the grid ends up
            ' showing TrgKnjDV. UraIraDV is then used only through UraIraCM to clear IdOtp links
            ' on delete.
            C1TrueDBGrid1.SetDataBinding(UraIraDV, "", True)
            UraIraCM = CType(Me.BindingContext.Item(UraIraDV), CurrencyManager)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' RobaDV must stay sorted by Sifra, because SrediObrisaneStavke and BrisiPrimkuOdr
                ' locate goods with RobaDV.Find on the item code.
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext.Item(RobaDV), CurrencyManager)

            ' No filter or sort is needed: the query already restricts this table to Tip 3 items.
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsListaMedjuskladisnica.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext.Item(DokStavkeZpcDV), CurrencyManager)

            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)

            PodesiVerzijuUProzoru()
            ' PONISTI starts True. btnNova_Click reads it after its dialog closes to decide
            ' between keeping and removing the new header.
            ZDekl.PONISTI = True
            SrediDugmadImages(Me)

            ' STATDOZV 3 blocks new documents and sets TZabrIzmjene, which Label3_Click checks.
            ' lblBriši_Click and DodajRedTrgKnj also do nothing at this level.
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False : ZDekl.TZabrIzmjene = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current transfer in frmMedjuskladisnica, passing its keys through Dekl and ZDekl
    ''' fields. It then reloads headers, items and goods and returns the grid to the same index.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Dim PomocniRed, PomociID As Object
        Dim TrgKnjDVR As DataRowView

        Try
            If TrgKnjDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            ' Last row in Red_br order. Comparing its Idb with the current row's Idb sets
            ' ZADNJIDOK when the last document is the one being opened.
            PomocniRed = TrgKnjDV(TrgKnjDV.Count - 1)
            PomociID = PomocniRed.Item("Idb")
            Cursor.Current = Cursors.WaitCursor

            TrgKnjDVR = CType(TrgKnjCM.Current, DataRowView)
            ZDekl.IDB = TrgKnjDVR.Item("Idb")
            Dekl.RedBrDok = TrgKnjDVR.Item("Red_br")
            Dekl.RbTK = TrgKnjDVR.Item("RbTK")
            Dekl.IDBPRIM = TrgKnjDVR.Item("IdbPrim")

            ' In demo mode a row with Red_br above 9 is refused before the dialog opens.
            If ZDekl.DEMO = True Then
                If Dekl.RedBrDok > 9 Then MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : ZDekl.PONISTI = True : Exit Sub
            End If

            If ZDekl.IDB = PomociID Then
                ZADNJIDOK = True
            Else
                ZADNJIDOK = False
            End If
            ' NOVIDOK False marks an existing document; btnNova_Click sets it True.
            NOVIDOK = False
            Dim forma As New frmMedjuskladisnica
            forma.ShowDialog()
            forma.Dispose()

            ' Headers, items and goods are reloaded after the modal dialog returns, so the list
            ' reflects what is stored now.
            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaMedjuskladisnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))

            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            ' Restores the index saved before the dialog. It points at the same row only if no
            ' rows were added or removed meanwhile.
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a Tip 2 header, saves it, and opens frmMedjuskladisnica on it. Afterwards the header
    ''' is kept when PONISTI is False, and deleted and saved again otherwise.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Dim barkod, TRowFilter, TSort As Object, TrgKnjDVR As DataRowView
        Dim forma As frmMedjuskladisnica

        Try
            ' Demo limit: once ten headers are listed, no new one can be created.
            If ZDekl.DEMO = True Then
                If TrgKnjDV.Count > 9 Then MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : ZDekl.PONISTI = True : Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Refreshing first makes the next Idb come from the rows stored now rather than from
            ' this form's older copy.
            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            TRowFilter = TrgKnjDV.RowFilter
            TSort = TrgKnjDV.Sort
            ' With the filter cleared, the maximum Idb is taken over every header of the
            ' warehouse, including Tip 3 rows. For Idbs 3, 8 and 5 the last row after sorting is
            ' 8, so the new Idb is 9; an empty table gives 1.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                ZDekl.IDB = TrgKnjDVR.Item("Idb")
                ZDekl.IDB = ZDekl.IDB + 1
            Else
                ZDekl.IDB = 1
            End If
            TrgKnjDV.RowFilter = TRowFilter
            TrgKnjDV.Sort = TSort
            ' Red_br is numbered within Tip 2 only: if the last Tip 2 row has Red_br 4, the new
            ' document gets 5.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" + Str(2)
            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                Dekl.RedBrDok = TrgKnjDVR.Item("Red_br")
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
            End If
            ' The header is added with the ZDekl.IDB and Dekl.RedBrDok computed above and saved at
            ' once, so it is already stored when the dialog opens.
            DodajRedTrgKnj()

            SpremiDataSet()

            NOVIDOK = True
            forma = New frmMedjuskladisnica
            forma.ShowDialog()
            forma.Dispose()
            ' PONISTI False keeps the document: the tables are reloaded and the grid moves to the
            ' last row. A Position past the end is clamped to the last index.
            If ZDekl.PONISTI = False Then

                RefreshTable(dsListaMedjuskladisnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
                RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

                _findRowJedanPoJedan0(Dekl.RedBrDok.ToString, "Red_br", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = TrgKnjDV.Count
            Else
                ' Otherwise the placeholder header is located by Idb in the refreshed table,
                ' deleted, and the deletion saved.
                RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                barkod = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = barkod
                TrgKnjDVR = CType(TrgKnjCM.Current, DataRowView)
                Dim dRowSTari As DataRow = TrgKnjDVR.Row
                dRowSTari.Delete()
                SpremiDataSet()
            End If
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the edit panel by hiding this label and moving pnlUredi to x 10. Does nothing while
    ''' changes are forbidden.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        If ZDekl.TZabrIzmjene = True Then
            Exit Sub
        End If
        Label3.Visible = False : pnlUredi.Left = 10
    End Sub

    ''' <summary>
    ''' Hover feedback: the label turns blue under the mouse and black when it leaves. The other
    ''' action labels repeat this pair of handlers.
    ''' </summary>
    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Appends a Tip 2 header directly to the table without opening the document dialog, then saves
    ''' it, reloads and selects it.
    ''' </summary>
    Private Sub lblDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Dim postoji, datumZad, PomociID As Object
        Dim TrgKnjDVR As DataRowView
        Dim dRow As DataRow

        Try
            If ZDekl.DEMO = True Then
                If TrgKnjDV.Count > 9 Then MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : ZDekl.PONISTI = True : Exit Sub
            End If
            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            Dim TRowFilter = TrgKnjDV.RowFilter
            Dim TSort = TrgKnjDV.Sort
            ' With the filter cleared, RbTK and Idb each become the largest value over all headers
            ' plus one. RbTK values 1 to 6 give 7; an empty table gives 1 for both.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                Dekl.RbTK = TrgKnjDVR.Item("RbTK")
                Dekl.RbTK = Dekl.RbTK + 1
            Else
                Dekl.RbTK = 1
            End If
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                PomociID = TrgKnjDVR.Item("Idb")
                PomociID = PomociID + 1
            Else
                PomociID = 1
            End If
            ' After the filter is restored and the view sorted by Red_br, the last row is the
            ' highest-numbered listed transfer. Its Red_br + 1 and its Datum are reused.
            TrgKnjDV.RowFilter = TRowFilter
            TrgKnjDV.Sort = TSort
            TrgKnjDV.Sort = "Red_br"
            postoji = False
            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                Dekl.RedBrDok = TrgKnjDVR.Item("Red_br")
                datumZad = TrgKnjDVR.Item("Datum")
                postoji = True
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
                postoji = False
            End If

            dRow = dsListaMedjuskladisnica.Tables("TrgKnj").NewRow

            dRow("Tip") = 2
            dRow("Opis") = "Medj"
            dRow("Idb") = PomociID
            dRow("VezniIdb") = 0
            dRow("BrSkl") = Dekl.SklBroj
            dRow("Red_br") = Dekl.RedBrDok
            ' RbSort starts equal to Red_br; lblUbaci_Click gives inserted rows fractional RbSort
            ' values between their neighbours.
            dRow("RbSort") = Dekl.RedBrDok
            dRow("RbTK") = Dekl.RbTK
            ' IdbZPC -1 marks a header without a linked Tip 3 row. The delete handler calls
            ' ObrisiZPC only when this value is above -1.
            dRow("IdbZPC") = -1
            ' The date repeats the last listed document's date. With no documents it is 1 January
            ' of ZDekl.GODINA, stored as a short date string.
            If postoji = True Then dRow("Datum") = DateValue(datumZad).ToShortDateString Else dRow("Datum") = New Date(ZDekl.GODINA, 1, 1).ToShortDateString
            dRow("ImeSkl1") = Dekl.TekSkladiste
            dRow("RucnaNiv") = 1

            dsListaMedjuskladisnica.Tables("TrgKnj").Rows.Add(dRow)
            dRow.EndEdit()

            SpremiDataSet()

            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))

            ' A Position equal to Count is clamped to the last row, which is the new header
            ' because the view is sorted by Red_br.
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()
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
    ''' Deletes the current header when nothing is selected, or every selected header otherwise.
    ''' Each goes with its Tip 2 items, any linked Tip 3 header and items, and its UraIraZ link.
    ''' When it names a second warehouse, the Tip 1 header with Idb IDBPRIM in that warehouse's
    ''' database goes too. Then it renumbers, saves, reloads and recalculates.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim dRow As DataRow
        Dim TrgKnjDVR, TrgKnjNivDVR As DataRowView
        Dim pom1, IDBZPC, pomTMku, IDBPRIMZA_SNDS, TipSkl2ZA_SNDS, BrSkl2ZA_SNDS As Object
        Dim TRowFilter2 As Object, TSort2 As Object, TRowFilter As Object, TSort As Object
        Dim PomociID As Object
        Dim i As Long
        Dim n As Object
        Dim RedBrDok As Long
        Dim RedBrNiv As Object
        Dim frm As frmStatus

        ' Returns at once for STATDOZV 3, before any prompt.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try
            ' The status window is closed in Finally, which also runs on the Exit Sub paths inside
            ' Try.
            frm = New frmStatus()
            If TrgKnjDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
            TrgKnjDVR = CType(TrgKnjCM.Current, DataRowView)

            TPoz = TrgKnjCM.Position

            ' With no grid selection only the current row is deleted; otherwise every selected row
            ' is.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then C1TrueDBGrid1.Focus() : Exit Sub
                frm.Show("Brisanje..." + Chr(13) & Chr(13) + "Pričekajte...")
                Cursor.Current = Cursors.WaitCursor
                dRow = TrgKnjDVR.Row
                ' Each captured value defaults to -1, so later steps can skip a missing linked
                ' header, receipt or second warehouse.
                IDBZPC = -1
                If Not dRow.IsNull("IdbZPC") Then
                    IDBZPC = TrgKnjDVR("IdbZPC")
                End If
                If Not dRow.IsNull("Red_br") Then
                    Dekl.RedBrDok = TrgKnjDVR("Red_br")
                End If
                If Not dRow.IsNull("Idb") Then
                    ZDekl.IDB = TrgKnjDVR("Idb")
                End If
                TipSkl2ZA_SNDS = -1
                If Not dRow.IsNull("TipSkl2") Then
                    TipSkl2ZA_SNDS = TrgKnjDVR("TipSkl2")
                End If
                IDBPRIMZA_SNDS = -1
                If Not dRow.IsNull("IDBPRIM") Then
                    IDBPRIMZA_SNDS = TrgKnjDVR("IDBPRIM")
                End If
                BrSkl2ZA_SNDS = -1
                ' odrediGTekKol2 builds the second warehouse's Roba column names here and again
                ' just before BrisiPrimkuOdr.
                If Not dRow.IsNull("BrSkl2") Then
                    BrSkl2ZA_SNDS = TrgKnjDVR("BrSkl2")
                    odrediGTekKol2(BrSkl2ZA_SNDS)
                End If
                ' The header is deleted before its items. The later steps use the IDB, IDBZPC and
                ' second-warehouse values captured above.
                TrgKnjDVR.Delete()
                Dekl.UkBrojObrisanih = 0
                ' Each pass deletes the row DokStavkeCM points at. Deleted rows leave the filtered
                ' view, and Count is read once at loop start, so every item of the document is
                ' removed. Items with a non-blank Sifra are recorded from index 1 for
                ' SrediObrisaneStavke.
                TRowFilter2 = DokStavkeDV.RowFilter : DokStavkeDV.RowFilter = "Idb = " + Str(ZDekl.IDB) + " And Tip=" + Str(2)
                For i = 0 To DokStavkeDV.Count - 1
                    Dim DokStavkeDVR As DataRowView
                    DokStavkeDVR = CType(DokStavkeCM.Current, DataRowView)
                    Dim IDSTAROBR = DokStavkeDVR("Sifra")
                    If Trim(DokStavkeDVR.Item("Sifra")) <> "" Then
                        Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = DokStavkeDVR("Idb")
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = DokStavkeDVR.Item("Sifra")
                        If Not IsDBNull(DokStavkeDVR("Ids")) Then
                            Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = DokStavkeDVR("Ids")
                        End If
                    End If
                    DokStavkeDVR.Delete()
                Next i
                ' An UraIraZ row whose IdOtp holds this header's Idb is unlinked by setting IdOtp
                ' to -1; the row itself is kept.
                pom1 = _findRowJedanPoJedan0(ZDekl.IDB, "IdOtp", UraIraCM, UraIraDV)
                If pom1 > -1 Then
                    UraIraCM.Position = pom1
                    Dim UraIraDVR As DataRowView = UraIraCM.Current
                    Dim dRow2 As DataRow = UraIraDVR.Row
                    dRow2("IdOtp") = -1
                    dRow2.EndEdit()
                End If
                DokStavkeDV.RowFilter = TRowFilter2

                ' ObrisiZPC changes the filters of both views, so each view's filter and sort are
                ' saved here and put back after it.
                TRowFilter2 = TrgKnjDV.RowFilter
                TSort2 = TrgKnjDV.Sort
                TRowFilter = DokStavkeDV.RowFilter
                TSort = DokStavkeDV.Sort
                If IDBZPC > -1 Then ObrisiZPC(IDBZPC)
                TrgKnjDV.RowFilter = TRowFilter2
                TrgKnjDV.Sort = TSort2
                DokStavkeDV.RowFilter = TRowFilter
                DokStavkeDV.Sort = TSort

                ' Recalculates stock for each recorded code now that its items are gone.
                SrediObrisaneStavke()
                ' Renumbers the remaining Tip 2 headers from 1 in Red_br order and copies each
                ' number into the document's items. If 2 of 1, 2, 3 was deleted, old 3 becomes 2
                ' with Opis "Medj.br. 2". Its items get Sadrzaj "Medj.br.2 " plus the partner
                ' name, cut to 100 characters.
                RedBrDok = 1
                For Each TrgKnjDVR In TrgKnjDV
                    dRow = TrgKnjDVR.Row
                    dRow("Red_br") = RedBrDok
                    dRow("Opis") = "Medj.br." + Str(RedBrDok)
                    PomociID = dRow("Idb")
                    dRow.EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " + Str(PomociID) + " And Tip=" + Str(2)
                    For Each DokStavkeDVR As DataRowView In DokStavkeDV
                        Dim dRow2 As DataRow = DokStavkeDVR.Row
                        dRow2("Red_br") = RedBrDok
                        dRow2("Sadrzaj") = Strings.Left("Medj.br." + RedBrDok.ToString + " " + dRow2("NazivPartnera"), 100)
                        dRow2.EndEdit()
                    Next
                    RedBrDok = RedBrDok + 1
                Next
                ' The receipt in the second warehouse is removed only when the header named one.
                ' The column names are rebuilt first because BrisiPrimkuOdr reads them.
                If BrSkl2ZA_SNDS <> -1 Then
                    odrediGTekKol2(BrSkl2ZA_SNDS)
                    BrisiPrimkuOdr(IDBPRIMZA_SNDS, BrSkl2ZA_SNDS, TipSkl2ZA_SNDS)
                End If
            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then C1TrueDBGrid1.Focus() : Exit Sub
                frm.Show("Brisanje..." + Chr(13) & Chr(13) + "Pričekajte...")
                ' marked gets Count + 2 slots, all set to -1, and then each selected grid index
                ' stores its row's Idb. The Idbs are captured first because every deletion shifts
                ' the positions of later rows.
                ReDim marked(TrgKnjDV.Count + 1)
                For i = 0 To TrgKnjDV.Count
                    marked(i) = -1
                Next i
                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    For Each j As Int64 In C1TrueDBGrid1.SelectedRows
                        TrgKnjDVR = TrgKnjDV.Item(j)
                        marked(j) = TrgKnjDVR.Item("Idb")
                    Next
                End If
                ' Count is read once here. Each marked Idb that is still found is handled like the
                ' single-row path, one header at a time, with Dekl.UkBrojObrisanih reset for each
                ' header.
                For i = 0 To TrgKnjDV.Count - 1
                    If _findRowJedanPoJedan0(marked(i).ToString(), "Idb", TrgKnjCM, TrgKnjDV) > -1 Then

                        Dekl.UkBrojObrisanih = 0
                        Dim TRKDVR As DataRowView = TrgKnjCM.Current
                        Dim IDBTK As Object = TRKDVR.Item("Idb")
                        IDBZPC = -1
                        Dim dRow4 As DataRow = TRKDVR.Row
                        TipSkl2ZA_SNDS = -1
                        If Not dRow4.IsNull("IdbZPC") Then
                            IDBZPC = TRKDVR("IdbZPC")
                        End If
                        If Not dRow4.IsNull("TipSkl2") Then
                            TipSkl2ZA_SNDS = TRKDVR("TipSkl2")
                        End If
                        IDBPRIMZA_SNDS = -1
                        If Not dRow4.IsNull("IDBPRIM") Then
                            IDBPRIMZA_SNDS = TRKDVR("IDBPRIM")
                        End If
                        BrSkl2ZA_SNDS = -1
                        If Not dRow4.IsNull("BrSkl2") Then
                            BrSkl2ZA_SNDS = TRKDVR("BrSkl2")
                            odrediGTekKol2(BrSkl2ZA_SNDS)
                        End If
                        TRKDVR.Delete()
                        Dim TRowFilter22 As Object = DokStavkeDV.RowFilter
                        DokStavkeDV.RowFilter = "Idb = " + Str(IDBTK) + " And Tip=" + Str(2)
                        For n = 0 To DokStavkeDV.Count - 1
                            Dim DokStavkeDVR As DataRowView
                            DokStavkeDVR = CType(DokStavkeCM.Current, DataRowView)
                            Dim IDBSTAROBR As Object = DokStavkeDVR("Sifra")
                            If Trim(DokStavkeDVR.Item("Sifra")) <> "" Then
                                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = DokStavkeDVR("Idb")
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = DokStavkeDVR.Item("Sifra")
                                If Not IsDBNull(DokStavkeDVR("Ids")) Then
                                    Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = DokStavkeDVR("Ids")
                                End If
                            End If
                            DokStavkeDVR.Delete()
                        Next n
                        DokStavkeDV.RowFilter = TRowFilter22
                        TRowFilter2 = TrgKnjDV.RowFilter
                        TSort2 = TrgKnjDV.Sort
                        TRowFilter = DokStavkeDV.RowFilter
                        TSort = DokStavkeDV.Sort
                        If IDBZPC > -1 Then ObrisiZPC(IDBZPC)
                        TrgKnjDV.RowFilter = TRowFilter2
                        TrgKnjDV.Sort = TSort2
                        DokStavkeDV.RowFilter = TRowFilter
                        DokStavkeDV.Sort = TSort
                        pom1 = _findRowJedanPoJedan0(IDBTK, "IdOtp", UraIraCM, UraIraDV)
                        If pom1 > -1 Then
                            UraIraCM.Position = pom1
                            Dim UraIraDVR As DataRowView = UraIraCM.Current
                            Dim dRow2 As DataRow = UraIraDVR.Row
                            dRow2("IdOtp") = -1
                            dRow2.EndEdit()
                        End If
                        ' Here stock is recalculated per header, before the second warehouse's
                        ' receipt is removed. Either way it happens before renumbering.
                        SrediObrisaneStavke()
                        If BrSkl2ZA_SNDS <> -1 Then
                            odrediGTekKol2(BrSkl2ZA_SNDS)
                            BrisiPrimkuOdr(IDBPRIMZA_SNDS, BrSkl2ZA_SNDS, TipSkl2ZA_SNDS)
                        End If
                    End If
                Next i
                ' The same renumbering as the single-row path, run once after all selected headers
                ' are gone.
                RedBrDok = 1
                For Each TrgKnjDVR In TrgKnjDV
                    Dim dRow2 As DataRow = TrgKnjDVR.Row
                    Dim IDBStavkeTK As Object = dRow2("Idb")
                    dRow2("Red_br") = RedBrDok
                    dRow2("Opis") = "Medj.br." + Str(RedBrDok)
                    dRow2.EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " + Str(IDBStavkeTK) + " And Tip=" + Str(2)
                    For Each DokStavkeDVR As DataRowView In DokStavkeDV
                        Dim dRow3 As DataRow = DokStavkeDVR.Row
                        dRow3("Red_br") = RedBrDok
                        dRow3("Sadrzaj") = Strings.Left("Medj.br." + RedBrDok.ToString + " " + dRow3("NazivPartnera"), 100)
                        dRow3.EndEdit()
                    Next
                    RedBrDok = RedBrDok + 1
                Next
            End If

            ' Tip 3 headers are numbered separately, in RbTK order. Their Opis becomes "Nivelacija
            ' br." plus the number, and their items' Sadrzaj becomes "Niv br." plus the number.
            TRowFilter2 = TrgKnjDV.RowFilter
            TSort2 = TrgKnjDV.Sort
            TrgKnjDV.Sort = "RbTK"
            TrgKnjDV.RowFilter = "Tip=" + Str(3)
            TRowFilter = DokStavkeDV.RowFilter
            For Each TrgKnjNivDVR In TrgKnjDV
                dRow = TrgKnjNivDVR.Row
                PomociID = dRow("Idb")
                DokStavkeDV.RowFilter = "Idb = " + Str(PomociID) + " And Tip=" + Str(3)
            Next
            DokStavkeDV.RowFilter = TRowFilter

            RedBrNiv = 1
            For Each TrgKnjNivDVR In TrgKnjDV
                dRow = TrgKnjNivDVR.Row
                PomociID = dRow("Idb")
                dRow("Red_br") = RedBrNiv
                dRow("Opis") = "Nivelacija br." + Str(RedBrNiv)
                dRow.EndEdit()
                DokStavkeDV.RowFilter = "Idb = " + Str(PomociID) + " And Tip=" + Str(3)
                For Each DokStavkeZpcDVR As DataRowView In DokStavkeDV
                    Dim dRow2 As DataRow = DokStavkeZpcDVR.Row
                    dRow2("Red_br") = RedBrNiv
                    dRow2("Sadrzaj") = "Niv br." + RedBrNiv.ToString
                    dRow2.EndEdit()
                Next
                RedBrNiv = RedBrNiv + 1
            Next
            DokStavkeDV.RowFilter = TRowFilter
            ' The header view returns to its Tip 2 filter and saved sort before the save.
            TrgKnjDV.RowFilter = "Tip=" + Str(2)
            TrgKnjDV.Sort = TSort2
            C1TrueDBGrid1.SelectedRows.Clear()
            C1TrueDBGrid1.Focus()
            ' Saves first, then reloads from the databases, then runs IzracunajIUpisiNV on the
            ' refreshed views.
            SpremiDataSet()

            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaMedjuskladisnica, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

            pomTMku = "ww"

            IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
            ' Moves to the row above the deleted one; at the top the position is clamped to 0.
            TrgKnjCM.Position = TPoz - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If frm IsNot Nothing Then frm.Close()
        End Try
    End Sub

    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Color.Black
    End Sub

    Private Sub lblBriši_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Inserts a Tip 2 header just before the current one by giving it an RbSort between the
    ''' current row and the row above. Then all listed headers are renumbered in RbSort order.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Dim RBTEK, REDBRDOK, DATUMTK, RBSORTPomi, TRbr, IDBDok, TPoz, TRowFilter, TSort, pom1, PomociID As Object
        Dim TrgKnjDVR As DataRowView, dRow As DataRow

        Try
            If TrgKnjDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
            TrgKnjDVR = CType(TrgKnjCM.Current, DataRowView)

            ' The current row's values are captured before the view's sort and filter change,
            ' because Current then points elsewhere.
            PomociID = TrgKnjDVR("Idb")
            REDBRDOK = TrgKnjDVR("Red_br")
            DATUMTK = TrgKnjDVR("Datum")
            RBSORTPomi = TrgKnjDVR("RbSort")
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            Dekl.SlijedeciRbTK = TrgKnjDVR.Item("RbTK")

            TRowFilter = TrgKnjDV.RowFilter
            TSort = TrgKnjCM.Position
            ' Unfiltered and sorted by RbSort, the row just before the current one is its
            ' predecessor across all header types.
            TrgKnjDV.Sort = "RbSort"
            TrgKnjDV.RowFilter = ""
            pom1 = _findRowJedanPoJedan0(PomociID.ToString(), "Idb", TrgKnjCM, TrgKnjDV)
            If pom1 > -1 Then TrgKnjCM.Position = pom1
            If TrgKnjCM.Position > 0 Then
                TrgKnjCM.Position = TrgKnjCM.Position - 1
                TrgKnjDVR = CType(TrgKnjCM.Current, DataRowView)
                pom1 = TrgKnjDVR("RBSort")
                ' The new RbSort is the midpoint: with the previous row at 3 and the current at 4
                ' it is 3.5. At the top of the list it is the current value minus 0.001, so 1
                ' gives 0.999.
                RBTEK = pom1 + ((RBSORTPomi - pom1) / 2)
            Else
                RBTEK = RBSORTPomi - 0.001
            End If

            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            ' After OdrediRbTKN returns, Dekl.RbTK is the value the new row receives as its RbTK.
            OdrediRbTKN(DATUMTK, TrgKnjDV, TrgKnjCM, PomociID, 3)
            TrgKnjDV.RowFilter = ""
            ' The next Idb is the highest Idb over all headers plus one, or 1 for an empty table.
            TrgKnjDV.Sort = "Idb"

            If TrgKnjDV.Count > 0 Then
                TrgKnjDVR = CType(TrgKnjDV(TrgKnjDV.Count - 1), DataRowView)
                PomociID = TrgKnjDVR.Item("Idb")
                PomociID = PomociID + 1
            Else
                PomociID = 1
            End If

            dRow = dsListaMedjuskladisnica.Tables("TrgKnj").NewRow

            ' The new row starts with the current row's Red_br and date; the renumbering below
            ' gives it its final Red_br.
            dRow("Red_br") = REDBRDOK
            dRow("RBSort") = RBTEK
            dRow("RbTK") = Dekl.RbTK
            dRow("Idb") = PomociID
            dRow("VezniIdb") = 0
            dRow("Tip") = 2
            dRow("Opis") = "Medj"
            dRow("BrSkl") = Dekl.SklBroj
            dRow("Datum") = DateValue(DATUMTK).ToShortDateString
            dRow("IdbZPC") = -1
            dRow("ImeSkl1") = Dekl.TekSkladiste
            dRow("RucnaNiv") = 1

            dsListaMedjuskladisnica.Tables("TrgKnj").Rows.Add(dRow)
            dRow.EndEdit()

            TrgKnjDV.RowFilter = TRowFilter
            Dim novaRB = 1
            ' Walking the listed headers in RbSort order numbers them 1, 2, 3 and so on. The new
            ' row sorts just before the row it was inserted at, takes that row's number, and every
            ' later row moves up by one. Each document's items get the same Red_br and a Sadrzaj
            ' cut to 100 characters.
            TrgKnjDV.Sort = "RBSort"
            For Each TrgKnjDVR In TrgKnjDV
                dRow = TrgKnjDVR.Row
                IDBDok = dRow("Idb")
                TRbr = dRow("Red_br") + 1
                dRow("Red_br") = novaRB
                dRow("Opis") = "Medj.br." + Str(novaRB)
                TRbr = novaRB
                dRow.EndEdit()
                DokStavkeDV.RowFilter = "Idb = " + Str(IDBDok) + " AND Tip=" + Str(2)
                For Each DokStavkeDVR As DataRowView In DokStavkeDV
                    Dim dRow2 As DataRow = DokStavkeDVR.Row
                    dRow2("Red_br") = TRbr
                    dRow2("Sadrzaj") = Strings.Left("Medj.br." + TRbr.ToString + " " + dRow2("NazivPartnera"), 100)
                    dRow2.EndEdit()
                Next
                novaRB = novaRB + 1
            Next
            ' Saves, reloads, and returns the grid to the index saved at the start.
            SpremiDataSet()
            RefreshTable(dsListaMedjuskladisnica, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz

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
    ''' Commits pending grid edits, then writes each data set that has changes: headers and items to
    ''' ZDekl.IMEMDB, UraIraZ to ZDekl.IMEUIMDB and Roba to ZDekl.IMELISTMDB. ZDekl.PROMJENA ends
    ''' True when headers, items or UraIraZ had changes.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' EndCurrentEdit pushes a row still being edited in a bound control into its table, so
            ' HasChanges sees it.
            Me.BindingContext(dsListaMedjuskladisnica.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsListaMedjuskladisnica.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsListaMedjuskladisnica.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ws1 As New RensaVia.FenmeFen()
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws1.PreAuthenticate = True
                    ws1.Credentials = myCredentials
                    ws1.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Headers are written before items. On the web-service path the header table's
                    ' changes are accepted in between, so only DokStavke still holds pending rows
                    ' when the second call sends the data set.
                    ws1.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaMedjuskladisnica, TConnStr2)
                    dsListaMedjuskladisnica.Tables("TrgKnj").AcceptChanges()
                    ws1.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaMedjuskladisnica, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaMedjuskladisnica, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaMedjuskladisnica, TConnStr2)
                End If
                ' AcceptChanges marks every row as stored, so HasChanges stays false until the
                ' next edit.
                dsListaMedjuskladisnica.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
            ' In this form, UraIraZ is edited by the delete handlers, which reset IdOtp to -1.
            Me.BindingContext(dsUraIra.Tables("UraIraZ")).EndCurrentEdit()
            If dsUraIra.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = myCredentials
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                End If
                dsUraIra.AcceptChanges()
            End If

            ' Roba holds the stock and balance columns that SrediObrisaneStavke and BrisiPrimkuOdr
            ' update.
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = myCredentials
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch ex As Exception
            ' An error in any write is shown and the rest of the method is skipped, so later data
            ' sets keep their pending changes.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a header with the Idb in ZDekl.IDB and the Red_br in Dekl.RedBrDok, both set by the
    ''' caller. Here RbTK is -1, unlike lblDodaj_Click, and no Datum is set. At STATDOZV 3 nothing
    ''' is added.
    ''' </summary>
    Private Sub DodajRedTrgKnj()
        If ZDekl.STATDOZV = 3 Then
        Else
            Dim Rowwx As DataRow
            Rowwx = dsListaMedjuskladisnica.Tables("TrgKnj").NewRow
            Rowwx("BrSkl") = Dekl.SklBroj
            Rowwx("Idb") = ZDekl.IDB
            Rowwx("VezniIdb") = 0
            Rowwx("Tip") = 2
            Rowwx("Opis") = "Medj"
            Rowwx("Red_br") = Dekl.RedBrDok
            Rowwx("RbSort") = Dekl.RedBrDok
            Rowwx("IdbZPC") = -1
            Rowwx("RbTK") = -1
            Rowwx("ImeSkl1") = Dekl.TekSkladiste
            Rowwx("RucnaNiv") = 1
            dsListaMedjuskladisnica.Tables("TrgKnj").Rows.Add(Rowwx)
            Rowwx.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' For each item recorded by the delete handlers (indices 1 to Dekl.UkBrojObrisanih), runs
    ''' ObračunajKarticu for its code. It then copies ZDekl.PreslStanje, PreslPSaldo and PreslNSaldo
    ''' into the Roba columns named by ZDekl.GTekKol, GTekSaldP and GTekSaldN. With zero recorded
    ''' items nothing runs.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        Dim BROJOBR, RobaDVR As Object
        Dim dRow3 As DataRow
        For BROJOBR = 1 To Dekl.UkBrojObrisanih 'na osnovu ovog sređujem datoteke (Roba, RobnaKartica, Trgovackaknjiga)
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(BROJOBR, 2), dsListaMedjuskladisnica.Tables("DokStavkeZpc"), Me)
            ' Find works here because RobaDV is sorted by Sifra. A result of -1 means the code is
            ' not in Roba, and that item is skipped.
            RobaDVR = RobaDV.Find(Dekl.ObrisaneStavke(BROJOBR, 2)) 'find sifru robe
            If RobaDVR > -1 Then
                RobaCM.Position = RobaDVR
                Dim RobaDVR1 As DataRowView = RobaCM.Current
                dRow3 = RobaDVR1.Row
                dRow3(ZDekl.GTekKol) = ZDekl.PreslStanje
                dRow3(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                dRow3(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                dRow3.EndEdit()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes the Tip 3 header with Idb TekIDBZPC and its Tip 3 items. It leaves TrgKnjDV filtered
    ''' to Tip 3 and DokStavkeDV filtered to that document, so callers must restore both views.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC)
        Dim pom1
        Dim i As Long
        TrgKnjDV.RowFilter = "Tip=" + Str(3)
        pom1 = _findRowJedanPoJedan0(TekIDBZPC.ToString(), "Idb", TrgKnjCM, TrgKnjDV)
        If pom1 > -1 Then
            TrgKnjCM.Position = pom1
            Dim TrgKnjDVR As DataRowView = TrgKnjCM.Current
            TrgKnjDVR.Delete()
            DokStavkeDV.RowFilter = "Idb = " + Str(TekIDBZPC) + " And Tip=" + Str(3)
            ' The same delete-current loop as in lblBriši_Click: each pass removes the row
            ' DokStavkeCM points at until the filtered items are gone.
            For i = 0 To DokStavkeDV.Count - 1
                Dim DokStavkeDVR As DataRowView = DokStavkeCM.Current
                DokStavkeDVR.Delete()
            Next i
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub
    ''' <summary>
    ''' The key code is stored in ZDekl.c1keykod for the KeyPress handler, which receives only a
    ''' character. Delete runs the delete handler, and Up on the first row moves focus to the search
    ''' box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ZDekl.c1keykod = e.KeyValue
        If e.KeyCode = Keys.Delete Then
            lblBriši_Click(sender, e)
        End If
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ZDekl.PONISTI = True
    End Sub

    ''' <summary>
    ''' The context-menu items reuse the label handlers, so both entry points share the same checks
    ''' and demo limits.
    ''' </summary>
    Private Sub mnuBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrisi.Click
        lblBriši_Click(sender, e)
    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

    End Sub

    Private Sub mnuDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDodaj.Click
        lblDodaj_Click(sender, e)
    End Sub

    Private Sub mnuUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUbaci.Click
        lblUbaci_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Incremental search: each typed character extends _searchString, and the grid jumps to the
    ''' next row whose value in the current column starts with it, ignoring case. Back, Delete and
    ''' Enter are not added.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        e.Handled = True
        If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then Exit Sub
        _searchString += e.KeyChar
        TextBox1.Text = _searchString
        Dim gridList As Int32 = C1TrueDBGrid1.Splits(0).Rows.Count
        If gridList = 0 Then Exit Sub
        ' The search starts at the row after the current one and wraps. With 5 rows and current
        ' row 3 it checks 4, 0, 1 and 2, then stops at 3. With no match it ends on the current
        ' row, so the grid stays where it was.
        Dim i As Int32 = (C1TrueDBGrid1.Row + 1) Mod gridList
        Dim pom As Int32 = C1TrueDBGrid1.Row
        Dim val As String
        While i <> pom
            val = C1TrueDBGrid1(i, C1TrueDBGrid1.Col).ToString()
            ' Values shorter than the search text are skipped rather than compared.
            If _searchString.Length <= val.Length Then
                If val.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper() Then
                    Exit While
                End If
            End If
            i = (i + 1) Mod gridList
        End While
        C1TrueDBGrid1.Row = i
        ' Disabling and re-enabling restarts Timer2, so the 2000 ms interval set in Load counts
        ' from the last key. Timer2_Elapsed then clears the search text.
        Timer2.Enabled = False
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' When the column changes, the search box moves over the new column and the pending search
    ''' text is cleared; a change of row only keeps it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim max_col = C1TrueDBGrid1.Col
        PostaviTextBox1()
        If max_col <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Places TextBox1 over the current column at grid left + record selector width + the widths of
    ''' the visible columns before it (each plus 1) - the horizontal scroll. Visible widths 80 and
    ''' 60 before it give 81 + 61 = 142.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim br_kolona = C1TrueDBGrid1.Col

        Dim pom2 = 0, pom1
        For i As Object = 0 To br_kolona - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                pom1 = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield
                pom2 = pom2 + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next
        Dim kk As Object = (C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + pom2 - C1TrueDBGrid1.Splits(0).HorizontalOffset)

        TextBox1.Left = kk
        ' The width copies the current column's width; br_kolona is used directly as the
        ' DisplayColumns index.
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(br_kolona).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Text typed in TextBox1 moves the grid to the row _findRowLike returns for the current
    ''' column's data field; blank text does nothing. On Error Resume Next makes any failing line
    ''' continue with the next one.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim index_kol = C1TrueDBGrid1.Col
        Dim vr = TextBox1.Text
        Dim naz_kol = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(index_kol).DataColumn.DataField
        Dim pRow As Object = -1
        If Trim(vr) = "" Then
            Exit Sub
        End If
        pRow = _findRowLike(vr, naz_kol, TrgKnjCM)
        If pRow > -1 Then
            TrgKnjCM.Position = pRow
            C1TrueDBGrid1.Row = pRow
        End If
    End Sub

    ''' <summary>
    ''' Runs when Timer2 fires after a pause in typing. It clears the search prefix and stops the
    ''' timer until the next key.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub
    ''' <summary>
    ''' Removes, from the database of warehouse TRbSkl2, the Tip 1 header with Idb TIDBPRIM, its
    ''' items and the Tip 3 rows tied to it. TTekTipSkl2 (1, 2 or 3) picks the database name. It
    ''' then recalculates stock for the removed codes, renumbers the remaining Tip 1 documents, runs
    ''' IzracunajIUpisiNV and saves through SpremiDataSetPrim.
    ''' </summary>
    Private Sub BrisiPrimkuOdr(ByVal TIDBPRIM, ByVal TRbSkl2, ByVal TTekTipSkl2)
        Dim dRow As DataRow, TrgKnjDVR As DataRowView
        IMEMDBODR = ""
        Dim postojiprimkaodrediste, pom1, IdbPrimke, IDBSTAROBR
        Dim TrgKnjDVP As DataView, DokStavkeDVP As DataView, DokStavkeZpcDVP As DataView, TRowFilter2 As Object, UkBrojObrisanihPrim As Object, ObrisaneStav(,) As String
        Dim i As Long

        ' The database name is a fixed prefix for the kind, then ZDekl.RbFirme, an underscore and
        ' ZDekl.GODINA; RbFirme 5 with kind 2 starts "MATZ5_".
        If TTekTipSkl2 = 1 Then
            IMEMDBODR = "ROBZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
        End If

        If TTekTipSkl2 = 2 Then
            IMEMDBODR = "MATZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
        End If

        If TTekTipSkl2 = 3 Then
            IMEMDBODR = "MALOPRZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
        End If

        ' If that database does not exist, the user is told and nothing is deleted.
        If TTekTipSkl2 = 1 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji veleprodajno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                C1TrueDBGrid1.Focus() : Exit Sub
            End If
        End If

        If TTekTipSkl2 = 2 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji materijalno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                C1TrueDBGrid1.Focus() : Exit Sub
            End If
        End If

        If TTekTipSkl2 = 3 Then
            If BazaPostoji(IMEMDBODR) = False Then
                MsgBox("Ne postoji maloprodajalno knjigovodstvo za firmu " + ZDekl.ime_firme + "." + Chr(13) + "(Baza podataka: " + IMEMDBODR + ")")
                C1TrueDBGrid1.Focus() : Exit Sub
            End If
        End If

        ' Local buffer of removed items, filled from index 1 up to 900, with Idb in column 1 and
        ' Sifra in column 2.
        ReDim ObrisaneStav(900, 3)

        Dim ImenaTab(3) As String

        ' The same three queries as in Load, but for warehouse TRbSkl2. They stay in StrSQLPPrim
        ' for SpremiDataSetPrim.
        StrSQLPPrim(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" + Str(TRbSkl2)
        ImenaTab(1) = "TrgKnj"
        StrSQLPPrim(2) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(TRbSkl2)
        ImenaTab(2) = "DokStavke"
        StrSQLPPrim(3) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(TRbSkl2) + " And Tip=" + Str(3)
        ImenaTab(3) = "DokStavkeZpc"
        If ZDekl.Authent = 1 Then
            TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";Integrated Security=SSPI"
        Else
            TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If

        ' A new DataAccess replaces the form's DAcc, and dsListaPrimki is cleared so no rows from
        ' an earlier call remain.
        DAcc = New DataAccess
        dsListaPrimki.Clear()

        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = myCredentials
            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsListaPrimki.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTab, IMEMDBODR, TConnStrPrim))
        Else
            dsListaPrimki.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTab, IMEMDBODR, TConnStrPrim))
        End If

        TrgKnjDVP = New DataView
        With TrgKnjDVP
            .Table = dsListaPrimki.Tables("TrgKnj")
            .Sort = "Red_br"
            ' Only Tip 1 headers are searched for the receipt. If it is missing, the method stops
            ' with a message before changing anything.
            .RowFilter = "Tip=" + Str(1)
        End With
        Dim TrgKnjCMP As CurrencyManager = CType(Me.BindingContext.Item(TrgKnjDVP), CurrencyManager)

        DokStavkeDVP = New DataView
        With DokStavkeDVP
            .Table = dsListaPrimki.Tables("DokStavke")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With
        Dim DokStavkeCMP As CurrencyManager = CType(Me.BindingContext.Item(DokStavkeDVP), CurrencyManager)
        Dim DSVBr = DokStavkeDVP.Count

        DokStavkeZpcDVP = New DataView
        With DokStavkeZpcDVP
            .Table = dsListaPrimki.Tables("DokStavkeZpc")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
        End With
        Dim DokStavkeZpcCMP As CurrencyManager = CType(Me.BindingContext.Item(DokStavkeZpcDVP), CurrencyManager)

        postojiprimkaodrediste = _findRowJedanPoJedan0(TIDBPRIM, "Idb", TrgKnjCMP, TrgKnjDVP)
        If postojiprimkaodrediste = -1 Then
            MsgBox("Nelogičnost-1454.  Ne mogu naći primku ID = " + TIDBPRIM.ToString)
            Exit Sub
        End If
        TrgKnjCMP.Position = postojiprimkaodrediste
        TrgKnjDVR = CType(TrgKnjCMP.Current, DataRowView)

        dRow = TrgKnjDVR.Row
        Dim IDBZPKAV = -1
        If Not dRow.IsNull("IdbZPC") Then
            IDBZPKAV = dRow("IdbZPC")
        End If
        TrgKnjDVR.Delete()
        UkBrojObrisanihPrim = 0
        ' The receipt's items are removed with the same delete-current loop, and non-blank codes
        ' are recorded.
        TRowFilter2 = DokStavkeDVP.RowFilter : DokStavkeDVP.RowFilter = "Idb = " + Str(TIDBPRIM) + " And Tip=" + Str(1)
        For i = 0 To DokStavkeDVP.Count - 1
            Dim DokStavkeDVR As DataRowView
            DokStavkeDVR = CType(DokStavkeCMP.Current, DataRowView)
            IDBSTAROBR = DokStavkeDVR("Sifra")
            If Trim(DokStavkeDVR.Item("Sifra")) <> "" Then
                UkBrojObrisanihPrim = UkBrojObrisanihPrim + 1
                ObrisaneStav(UkBrojObrisanihPrim, 1) = DokStavkeDVR("Idb")
                ObrisaneStav(UkBrojObrisanihPrim, 2) = DokStavkeDVR("Sifra")
            End If
            DokStavkeDVR.Delete()
        Next i
        DokStavkeDVP.RowFilter = TRowFilter2 : Dim TRowFilter As Object = TrgKnjDVP.RowFilter : Dim TSort = TrgKnjDVP.Sort
        Dim TRowFilter22 As Object = DokStavkeDVP.RowFilter : Dim TSort22 = DokStavkeDVP.Sort

        ' When the receipt had a linked Tip 3 header, every Tip 3 header whose NivIdbRacuna equals
        ' the receipt's Idb is deleted.
        If IDBZPKAV > -1 Then
            TrgKnjDVP.RowFilter = "Tip=" + Str(3)
            pom1 = _findRowJedanPoJedan0(IDBZPKAV.ToString(), "Idb", TrgKnjCMP, TrgKnjDVP)
            If pom1 > -1 Then
                TrgKnjDVP.RowFilter = "NivIdbRacuna = " + Str(TIDBPRIM) + " And Tip=" + Str(3)
                For i = 0 To TrgKnjDVP.Count - 1
                    Dim TrgKnjDVP2R As DataRowView
                    TrgKnjDVP2R = CType(TrgKnjCMP.Current, DataRowView)
                    TrgKnjDVP2R.Delete()
                Next i
            End If
        End If
        TrgKnjDVP.RowFilter = TRowFilter : TrgKnjDVP.Sort = TSort
        DokStavkeDVP.RowFilter = TRowFilter22 : DokStavkeDVP.Sort = TSort22

        Dim REDBRPR
        ' For each removed code the other warehouse becomes current: Dekl.SklBroj and
        ' ZDekl.GTekKol, GTekSaldN and GTekSaldP switch to TRbSkl2 and the odrediGTekKol2 names.
        ' ObračunajKarticu then runs on that warehouse's items, and the previous values are
        ' restored before Roba is updated. The caller must run odrediGTekKol2 for TRbSkl2 first.
        For REDBRPR = 1 To UkBrojObrisanihPrim
            Dim Pre = Dekl.SklBroj
            Dekl.SklBroj = TRbSkl2
            Dim TGTekKOlpom, TGTEksaldNpom, TGTEksaldPpom
            TGTekKOlpom = ZDekl.GTekKol : TGTEksaldNpom = ZDekl.GTekSaldN : TGTEksaldPpom = ZDekl.GTekSaldP
            ZDekl.GTekKol = GTekKOl2 : ZDekl.GTekSaldN = GTekSaldN2 : ZDekl.GTekSaldP = GTekSaldP2
            ObračunajKarticu(DokStavkeDVP, DokStavkeCMP, ObrisaneStav(REDBRPR, 2), dsListaPrimki.Tables("DokStavkeZpc"), Me)
            Dekl.SklBroj = Pre
            ZDekl.GTekKol = TGTekKOlpom : ZDekl.GTekSaldN = TGTEksaldNpom : ZDekl.GTekSaldP = TGTEksaldPpom
            ' Roba is this form's dsListe table. The other warehouse's values go into the columns
            ' named by GTekKOl2, GTekSaldP2 and GTekSaldN2.
            Dim RobaDVRodr = RobaDV.Find(ObrisaneStav(REDBRPR, 2))
            If RobaDVRodr > -1 Then
                RobaCM.Position = RobaDVRodr
                Dim RobaDVR1 As DataRowView = RobaCM.Current, dRowRoba As DataRow
                dRowRoba = RobaDVR1.Row
                dRowRoba(GTekKOl2) = ZDekl.PreslStanje
                dRowRoba(GTekSaldP2) = ZDekl.PreslPSaldo
                dRowRoba(GTekSaldN2) = ZDekl.PreslNSaldo
                dRowRoba.EndEdit()
            End If
        Next REDBRPR

        ' The data is saved and reloaded before renumbering, so the numbering runs over the stored
        ' rows.
        SpremiDataSetPrim()

        RefreshTable(dsListaPrimki, "TrgKnj", TConnStrPrim, IMEMDBODR, StrSQLPPrim(1))

        ' With the Tip 1 filter restored above, RedBrKalk is numbered 1, 2, 3 and so on in RbSORT
        ' order.
        TrgKnjDVP.Sort = "RbSORT"
        Dim REDBRDOK As Long
        REDBRDOK = 1
        For Each TrgKnjDVR In TrgKnjDVP
            dRow = TrgKnjDVR.Row
            dRow("RedBrKalk") = REDBRDOK
            dRow.EndEdit()
            REDBRDOK = REDBRDOK + 1

        Next
        TRowFilter22 = TrgKnjDVP.RowFilter

        ' Red_br and Opis ("Primka br." plus the number) are renumbered over the Tip 1 headers and
        ' copied to their items. Each item's Sadrzaj becomes "Pr. br." plus the number and the
        ' partner name, cut to 100 characters.
        TrgKnjDVP.RowFilter = "Tip=" + Str(1)
        Dim Redserbr = 1
        For Each TrgKnjDVR In TrgKnjDVP
            dRow = TrgKnjDVR.Row
            IdbPrimke = dRow("Idb")
            dRow = TrgKnjDVR.Row()
            dRow("Red_br") = Redserbr
            dRow("Opis") = "Primka br." + Str(Redserbr)
            dRow.EndEdit()
            DokStavkeDVP.RowFilter = "Idb = " + Str(IdbPrimke) + " And Tip=" + Str(1)
            For Each DokStavkeDVR As DataRowView In DokStavkeDVP
                Dim dRow2 As DataRow = DokStavkeDVR.Row
                dRow2("Red_br") = Redserbr
                dRow2("Sadrzaj") = Strings.Left("Pr. br." + Redserbr.ToString + " " + dRow2("NazivPartnera"), 100)
                dRow2.EndEdit()
            Next
            Redserbr = Redserbr + 1
        Next
        TrgKnjDVP.RowFilter = TRowFilter22
        IzracunajIUpisiNV(TrgKnjDVP, DokStavkeDVP)
        ' Saved a second time because the renumbering changed rows after the first save.
        SpremiDataSetPrim()

    End Sub
    ''' <summary>
    ''' Follows the same commit-and-write steps as SpremiDataSet, but for dsListaPrimki against
    ''' IMEMDBODR with TConnStrPrim, plus Roba. ZDekl.PROMJENA is set only when receipt rows
    ''' changed. It relies on the queries and connection string left by BrisiPrimkuOdr.
    ''' </summary>
    Public Sub SpremiDataSetPrim()

        Try
            Me.BindingContext(dsListaPrimki.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsListaPrimki.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()

            If dsListaPrimki.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ws1 As New RensaVia.FenmeFen()
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws1.PreAuthenticate = True
                    ws1.Credentials = myCredentials
                    ws1.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws1.UpdateDst(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", dsListaPrimki, TConnStrPrim)
                    dsListaPrimki.Tables("TrgKnj").AcceptChanges()
                    ws1.UpdateDst(StrSQLPPrim(2), IMEMDBODR, "DokStavke", dsListaPrimki, TConnStrPrim)
                Else
                    DAcc.UpdateDstLok(StrSQLPPrim(1), IMEMDBODR, "TrgKnj", dsListaPrimki, TConnStrPrim)
                    DAcc.UpdateDstLok(StrSQLPPrim(2), IMEMDBODR, "DokStavke", dsListaPrimki, TConnStrPrim)
                End If
                dsListaPrimki.AcceptChanges()
            End If
            If dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws1 As New RensaVia.FenmeFen()
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim myCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws1.PreAuthenticate = True
                    ws1.Credentials = myCredentials
                    ws1.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws1.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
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
    ''' Builds the Roba column names for warehouse TSklBroj: 7 gives "TekKOl7", "TekSaldN7" and
    ''' "TekSaldP7".
    ''' </summary>
    Public Sub odrediGTekKol2(ByVal TSklBroj)
        GTekKOl2 = "TekKOl" + TSklBroj.ToString
        GTekSaldN2 = "TekSaldN" + TSklBroj.ToString
        GTekSaldP2 = "TekSaldP" + TSklBroj.ToString
    End Sub

    ''' <summary>
    ''' Hides the actions that the ZDekl.VRZ_* flags turn off. Without VRZ_UPRAVLJANJERECIMA the
    ''' edit label and all three menu items are hidden; without VRZ_UBACIRED the insert label and
    ''' its menu item are hidden.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If ZDekl.VRZ_UPRAVLJANJERECIMA = False Then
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
End Class
