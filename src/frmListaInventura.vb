Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Net


''' <summary>
''' Lists the inventory documents (Tip 16 rows of TrgKnj) for the current warehouse in a grid and
''' lets the user open, add, insert, delete and renumber them. Load pulls the tables into three
''' datasets, either through the web service or through DataAccessLayer. Every editing action
''' changes rows through DataViews and their CurrencyManagers; SpremiDataSet then writes the changes
''' back and RefreshTable reloads. State reaches the child forms through Dekl and ZDekl fields (IDB,
''' RedBrDok, RbTK, NOVIDOK, ZADNJIDOK, PONISTI), not through parameters, so those fields must be
''' set before ShowDialog.
''' </summary>
Public Class frmListaInventura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection strings for the main, list and UraIra databases. They are built once in Load and
    ''' reused by every load, save and refresh call, so they keep the authentication mode that
    ''' ZDekl.Authent had at Load time.
    ''' </summary>
    Dim TConnStr2, TConnStr3, TConnStr4 As Object
    ''' <summary>
    ''' Queries and table names are stored from index 1 and index 0 stays unused; the counts passed
    ''' to the loaders (4 and 1) say how many slots to read. StrSQLP(n) is also reused as the update
    ''' and refresh query for its table, so a query and the table name at the same index must stay
    ''' paired.
    ''' </summary>
    Dim StrSQLP(4), ImenaTablica(4) As String
    Dim StrSQLListe(1), ImenaTablicaListe(1) As String
    Dim StrSQLUraIra(1), ImenaTablicaUraIra(1) As String
    ''' <summary>
    ''' Web service proxy. Its URL and credentials are set before each use when
    ''' ZDekl.PREKO_WEB_SERVISA is on.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each CurrencyManager comes from BindingContext for the DataView of the same name, so
    ''' Position and Current always act on that view's current filter and sort, which change often
    ''' below.
    ''' </summary>
    Private TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, InvListeCM As CurrencyManager
    Private TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, InvListeDV As DataView
    Dim UraIraDV As DataView
    Dim UraIraCM As CurrencyManager
    ''' <summary>
    ''' TPoz holds the grid position from before an action, so that position can be restored after
    ''' the dialog or the deletion.
    ''' </summary>
    Dim TekPath, TPoz As Object
    ''' <summary>
    ''' During multi-row deletion this holds, for each grid row index, either the Idb of a selected
    ''' row or -1.
    ''' </summary>
    Dim marked() As Long


    ''' <summary>
    ''' Closing the form writes any pending edits to the databases. SpremiDataSet shows its own
    ''' errors, and an error does not cancel closing.
    ''' </summary>
    Private Sub frmListaInventura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SpremiDataSet()
    End Sub
    Private Sub frmListaInventura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Timer2 empties the incremental search string after two seconds without typing.
            Timer2.Interval = 2000
            ' Rows 1 to 900 of this array hold items collected while deleting. Column 1 holds Idb,
            ' column 2 holds Sifra and column 3 holds Ids. lblBriši_Click fills it and
            ' SrediObrisaneStavke reads it.
            ReDim Dekl.ObrisaneStavke(900, 3)

            ' Str puts a leading space before positive numbers (Str(5) gives " 5"). The SQL and
            ' RowFilter expressions accept that space.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" + Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' Tip 3 rows of DokStavke are loaded a second time into a separate table,
            ' DokStavkeZpc. The same records therefore exist in two DataTables that change
            ' independently.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Dekl.SklBroj) + " And Tip=" + Str(3)
            ImenaTablica(3) = "DokStavkeZpc"
            StrSQLP(4) = "SELECT * FROM InvListe"
            ImenaTablica(4) = "InvListe"
            StrSQLUraIra(1) = "SELECT * FROM UraIraZ WHERE TIP='I'"
            ImenaTablicaUraIra(1) = "UraIraZ"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' When Authent is 1, Windows integrated security is used. Otherwise the SQL login and
            ' password held in ZDekl go into each string.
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
            ' Both branches call a loader with the same arguments and Merge the result into the
            ' designer datasets. The views below find their tables by these names; if a table is
            ' missing, they fail and control jumps to the Catch.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim ncred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = ncred
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsListaInventura.Merge(ws.XMLDataSet(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(ws.XMLDataSet(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsListaInventura.Merge(DAcc.XMLDataSetLok(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
                dsUraIra.Merge(DAcc.XMLDataSetLok(1, StrSQLUraIra, ImenaTablicaUraIra, ZDekl.IMEUIMDB, TConnStr4))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            '------------------
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsListaInventura.Tables("TrgKnj")
                ' The grid shows only Tip 16 rows, ordered by Red_br. Several actions clear this
                ' filter and sort for a while and then restore them, and code that reads "the last
                ' row" depends on this order.
                .Sort = "Red_br"
                .RowFilter = "Tip=" + Str(16)
            End With
            TrgKnjCM = BindingContext(TrgKnjDV)
            ' The grid is bound to TrgKnjDV itself, so the grid row index and the position of
            ' TrgKnjCM refer to the same view row.
            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)

            '---------------
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListaInventura.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' DokStavkeDV is later refiltered by Idb and Tip many times. Its CurrencyManager
                ' is used to delete the filtered rows one by one.
                .RowFilter = "Tip=" + Str(16)
                .Sort = "Counter"
            End With
            DokStavkeCM = BindingContext(DokStavkeDV)
            Dim TCount = DokStavkeDV.Count
            '-----------------------------
            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsListaInventura.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = BindingContext(DokStavkeZpcDV)
            '--------------
            InvListeDV = New DataView
            With InvListeDV
                .Table = dsListaInventura.Tables("InvListe")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            InvListeCM = BindingContext(InvListeDV)
            '-------------
            UraIraDV = New DataView
            With UraIraDV
                .Table = dsUraIra.Tables("UraIraZ")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rbr"
            End With
            UraIraCM = BindingContext(UraIraDV)

            '-------------
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Sifra"
            End With
            RobaCM = BindingContext(RobaDV)

            '----------
            PodesiVerzijuUProzoru()
            ' PONISTI starts as True. btnNova_Click treats a False value after the edit dialog as
            ' acceptance of the new document.
            ZDekl.PONISTI = True
            SrediDugmadImages(Me)
            '----------------------------------------------------------
            ' 1 - Administrativni status
            ' 2 - Prodajni
            ' 3 - Nista ne moze raditi nego prava da pregleda
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False
                ZDekl.TZabrIzmjene = True
            End If

        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected inventory document in frmInventura for editing and passes its Idb, Red_br
    ''' and RbTK through ZDekl and Dekl. Afterwards it reloads the tables the dialog may have
    ''' changed and returns to the same grid index.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Dim Drv, _forma As Object

        Try
            ' An empty list has no current row to open, so the handler only gives focus back to
            ' the grid.
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            ' The view is sorted by Red_br, so its last row has the highest Red_br. Comparing that
            ' row's Idb with the selected Idb tells the dialog whether this is the newest
            ' inventory.
            Dim DrvTest = TrgKnjDV(TrgKnjDV.Count - 1)
            Dim MaxID = DrvTest.Item("Idb")

            Cursor.Current = Cursors.WaitCursor

            Drv = TrgKnjCM.Current
            ZDekl.IDB = Drv("Idb")
            Dekl.RedBrDok = Drv("Red_br")
            Dekl.RbTK = Drv("RbTK")

            If ZDekl.DEMO Then
                ' The demo limit refuses any document whose Red_br is 10 or more: Red_br 9 opens,
                ' Red_br 10 does not.
                If Dekl.RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            If ZDekl.IDB = MaxID Then     ' zadnji dokument
                ZDekl.ZADNJIDOK = True
            Else
                ZDekl.ZADNJIDOK = False
            End If

            Dekl.NOVIDOK = False
            _forma = New frmInventura
            _forma.ShowDialog()
            _forma.Dispose()
            ' The tables are reloaded after the modal dialog so the list shows what frmInventura
            ' saved. The index restored afterwards may point to a different document if the list
            ' changed meanwhile.
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaInventura, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            RefreshTable(dsListaInventura, "InvListe", TConnStr2, ZDekl.IMEMDB, StrSQLP(4))

            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz
            C1TrueDBGrid1.Focus()
        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new inventory header, saves it at once, and opens frmInventura on it with NOVIDOK
    ''' set. If the dialog leaves ZDekl.PONISTI False, the data is reloaded and the list moves to
    ''' the end. Otherwise the placeholder header is found by Idb, deleted, and the deletion saved.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Dim _forma, IDB, Idb1, PPRbr, Novi, Drv, PPRbr1, PPRbr2, PPRbr3 As Object
        Dim Reset1 As DataRow
        Dim Drv1 As DataRowView
        Try
            If ZDekl.DEMO Then
                ' Demo limit: when 10 or more Tip 16 rows exist, no new document is created.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            Cursor.Current = Cursors.WaitCursor
            ' The table is reloaded first so the next Idb comes from the rows now in the database,
            ' not only from the local copy.
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            PPRbr2 = TrgKnjDV.RowFilter
            PPRbr3 = TrgKnjDV.Sort
            ' With no filter and a sort on Idb, the last view row has the largest Idb of every
            ' type. For example, rows with Idb 7, 12 and 41 give the new document Idb 42; an empty
            ' table starts at 1.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                Dim Drv2 As DataRowView
                Drv2 = TrgKnjDV(TrgKnjDV.Count - 1)
                IDB = Drv2("Idb")
                ZDekl.IDB = IDB + 1
            Else
                ZDekl.IDB = 1
            End If
            TrgKnjDV.RowFilter = PPRbr2
            TrgKnjDV.Sort = PPRbr3
            ' The saved filter and sort are put back and then forced to Red_br and Tip 16, so the
            ' next Red_br is the last inventory's Red_br plus one.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" + Str(16)

            If TrgKnjDV.Count > 0 Then
                Drv1 = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RedBrDok = Drv1("Red_br")
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
            End If
            ' The header is written to the database before the dialog opens, so frmInventura works
            ' on a row that already exists there.
            DodajRedTrgKnj()
            SpremiDataSet()
            Dekl.NOVIDOK = True             ' postavljaju se Flagovi za edit_dokument forme
            _forma = New frmInventura       ' otvaranje edit_dokument
            _forma.ShowDialog()
            _forma.Dispose()

            If ZDekl.PONISTI = False Then
                RefreshTable(dsListaInventura, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
                RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                RefreshTable(dsListaInventura, "InvListe", TConnStr2, ZDekl.IMEMDB, StrSQLP(4))
                RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                _findRowJedanPoJedan0(Dekl.RedBrDok.ToString, "Red_br", TrgKnjCM, TrgKnjDV)
                ' Setting Position to Count, one past the last index, is clamped by the
                ' CurrencyManager to the last row.
                TrgKnjCM.Position = TrgKnjDV.Count
            Else
                RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
                ' The row is looked up by Idb rather than Red_br because Idb is unique across all
                ' TrgKnj rows.
                Idb1 = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = Idb1
                Drv = TrgKnjCM.Current
                Reset1 = Drv.Row
                Reset1.Delete()   ' obrise trenutni prazan red tko zna zasto
                SpremiDataSet()

            End If
            C1TrueDBGrid1.Focus()
        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the editing panel by moving pnlUredi into view. Users with TZabrIzmjene set cannot
    ''' open it.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        If ZDekl.TZabrIzmjene = True Then Exit Sub
        Label3.Visible = False
        pnlUredi.Left = 10
    End Sub
    Private Sub Label3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub
    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Appends a Tip 16 header directly, without the edit dialog. RbTK and Idb are each the maximum
    ''' plus one across all TrgKnj rows, while Red_br is the last inventory's Red_br plus one. The
    ''' date copies the last inventory's date, or January 1 of ZDekl.GODINA when no inventory
    ''' exists.
    ''' </summary>
    Private Sub lblDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try
            If ZDekl.DEMO Then
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            Dim PP, PPRbr, PPRbr1, PPRbr2, PPRbr3, Drv, IDB, PPDatum As Object
            PPRbr2 = TrgKnjDV.RowFilter
            PPRbr3 = TrgKnjDV.Sort
            ' With no filter and a sort on RbTK, the last row holds the largest RbTK of every
            ' document type. For example, a largest value of 15 gives Dekl.RbTK 16.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                Dim Drv2 As DataRowView
                Drv2 = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RbTK = Drv2("RbTK")
                Dekl.RbTK = Dekl.RbTK + 1
            Else
                Dekl.RbTK = 1
            End If
            ' The filter is still cleared here, so this Idb is also unique across all types.
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                Dim Drv2 As DataRowView
                Drv2 = TrgKnjDV(TrgKnjDV.Count - 1)
                IDB = Drv2("Idb")
                IDB = IDB + 1
            Else
                IDB = 1
            End If
            TrgKnjDV.RowFilter = PPRbr2
            TrgKnjDV.Sort = PPRbr3
            TrgKnjDV.Sort = "Red_br"
            PP = False
            If TrgKnjDV.Count > 0 Then
                Dim Drv2 As DataRowView
                Drv2 = TrgKnjDV(TrgKnjDV.Count - 1)
                Dekl.RedBrDok = Drv2("Red_br")
                PPDatum = Drv2("Datum")
                PP = True
                Dekl.RedBrDok = Dekl.RedBrDok + 1
            Else
                Dekl.RedBrDok = 1
                PP = False
            End If
            Drv = dsListaInventura.Tables("TrgKnj").NewRow
            Drv("Tip") = 16
            Drv("Opis") = "Invent"
            Drv("Idb") = IDB
            Drv("VezniIdb") = 0
            Drv("BrSkl") = Dekl.SklBroj
            Drv("Red_br") = Dekl.RedBrDok
            ' RbSort starts equal to Red_br. lblUbaci_Click later places fractional values between
            ' two neighbouring rows.
            Drv("RbSort") = Dekl.RedBrDok
            Drv("RbTK") = Dekl.RbTK
            Drv("IdbZPC") = -1
            If PP = True Then
                ' The date is stored as a short date string formatted for the current culture by
                ' DateValue and ToShortDateString.
                Drv("Datum") = DateValue(PPDatum).ToShortDateString()
            Else
                Drv("Datum") = New DateTime(ZDekl.GODINA, 1, 1).ToShortDateString()
            End If
            Drv("RucnaNiv") = 1
            dsListaInventura.Tables("TrgKnj").Rows.Add(Drv)
            Drv.EndEdit()
            ' Saving and then reloading gives the grid the row as it now exists in the database.
            ' Position = Count lands on the last row, which under the Red_br sort is the new one.
            SpremiDataSet()     ' smjesti u bazu podataka
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()
            ' Focus goes to the Red_br column so the user can type the number straight away.
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))
            btnOtvori.Enabled = True

        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub
    Private Sub lblDodaj_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.MouseLeave
        lblDodaj.ForeColor = Color.Black
    End Sub
    Private Sub lblDodaj_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDodaj.MouseMove
        lblDodaj.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Deletes the current inventory, or every selected one, with its dependent rows, then
    ''' renumbers what remains and saves. For each deleted header it removes the DokStavke rows of
    ''' Tip 17 and 18 and the InvListe rows with the same Idb. It records their Sifra values in
    ''' Dekl.ObrisaneStavke so SrediObrisaneStavke can recompute those items. When IdbZPC is set, it
    ''' also removes the linked Tip 3 document through ObrisiZPC.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblBriši.Click
        Dim Drv1 As DataRowView
        Dim TKonacno As Object
        Dim pStatus As New frmStatus
        ' Users with STATDOZV 3 cannot delete. This check runs before the Try, so the status form
        ' created above is never shown for them.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try
            Dim U, NPOS, PRukovodilac, NOMERTE, IDB1, IDB, Drv2 As Object
            Dim PPRbr, PPRbr2, PPRbr3, IdbZPC As Object
            Dim i, Rbr As Long
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim Drv5 As DataRowView
            Drv5 = TrgKnjCM.Current
            TPoz = TrgKnjCM.Position
            ' With no selected grid rows only the current row is deleted; otherwise every selected
            ' row is.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
                pStatus.Show("Brisanje..." + Chr(13) + Chr(13) + "Pričekajte...")
                Cursor.Current = Cursors.WaitCursor
                Dim Reset10 As DataRow
                Reset10 = Drv5.Row
                IdbZPC = -1
                ' Each value is read only when it is not null. IdbZPC defaults to -1, which the
                ' code treats as no linked Tip 3 document.
                If Reset10.IsNull("IdbZPC") = False Then IdbZPC = Drv5("IdbZPC")
                If Reset10.IsNull("Red_br") = False Then Dekl.RedBrDok = Drv5("Red_br")
                If Reset10.IsNull("Idb") = False Then ZDekl.IDB = Drv5("Idb")
                ' This only marks the row deleted in the local table. The database changes at the
                ' SpremiDataSet call further down.
                Drv5.Delete()
                '--------------------------------------------------------------
                Dekl.UkBrojObrisanih = 0
                Idb1 = DokStavkeDV.RowFilter
                DokStavkeDV.RowFilter = "Idb = " + Str(ZDekl.IDB) + " AND Tip in (17, 18)"
                ' The loop bound is evaluated once. Each Delete removes the current row from the
                ' filtered view, so Current moves to the next remaining row, and Count passes
                ' delete them all. Rows with a blank Sifra are deleted but not recorded.
                For i = 0 To DokStavkeDV.Count - 1
                    Dim Drv6 As DataRowView
                    Drv6 = DokStavkeCM.Current
                    PRukovodilac = Drv6("Sifra")
                    If Trim(Drv6("Sifra")) <> "" Then
                        Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                        ' Entries are stored from index 1. Column 3 (Ids) is filled only for
                        ' DokStavke rows whose Ids is not null.
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = Drv6("Idb")
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = Drv6("Sifra")
                        If Not IsDBNull(Drv6("Ids")) Then
                            Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = Drv6("Ids")
                        End If
                    End If
                    Drv6.Delete()
                Next
                '-------------------------------
                U = InvListeDV.RowFilter
                ' The InvListe rows are matched on warehouse as well as Idb.
                InvListeDV.RowFilter = "Idb = " + Str(ZDekl.IDB) + " AND BrSkl=" + Str(Dekl.SklBroj)
                For i = 0 To InvListeDV.Count - 1
                    Dim Drv6 As DataRowView
                    Drv6 = InvListeCM.Current
                    PRukovodilac = Drv6("Sifra")
                    If Trim(Drv6("Sifra")) <> "" Then
                        Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = Drv6("Idb")
                        Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = Drv6("Sifra")
                    End If
                    Drv6.Delete()
                Next
                InvListeDV.RowFilter = U
                ' A UraIraZ row that pointed at this document through IdOtp is unlinked by setting
                ' IdOtp to -1, not deleted.
                NOMERTE = _findRowJedanPoJedan0(ZDekl.IDB, "IdOtp", UraIraCM, UraIraDV)
                If NOMERTE > -1 Then
                    Dim Drv4 As DataRowView, Reset As DataRow
                    UraIraCM.Position = NOMERTE
                    Drv4 = UraIraCM.Current
                    Reset = Drv4.Row
                    Reset("IdOtp") = -1
                    Reset.EndEdit()
                End If
                DokStavkeDV.RowFilter = Idb1
                ' ObrisiZPC changes the filters of TrgKnjDV and DokStavkeDV, so both filters and
                ' both sorts are saved here and restored after it.
                IDB = TrgKnjDV.RowFilter
                U = TrgKnjDV.Sort
                Idb1 = DokStavkeDV.RowFilter
                Drv2 = DokStavkeDV.Sort
                If IdbZPC > -1 Then ObrisiZPC(IdbZPC)   ' ima zapiska cijene
                TrgKnjDV.RowFilter = IDB
                TrgKnjDV.Sort = U
                DokStavkeDV.RowFilter = Idb1
                DokStavkeDV.Sort = Drv2
                '--------------------------------------------------------------------
                SrediObrisaneStavke()
                ' The remaining inventories are renumbered 1, 2, 3 in the view's Red_br order. For
                ' example, Red_br 1, 2, 3 with 2 deleted become 1 and 2. Their Tip 17 and 18 items
                ' get the same Red_br and a new Sadrzaj.
                Rbr = 1
                For Each Drv As DataRowView In TrgKnjDV
                    Dim Reset1 As DataRow, NOMER, RbrText, T, NOMERText As Object
                    Reset1 = Drv.Row
                    Reset1("Red_br") = Rbr
                    Reset1("Opis") = "popis br." + Str(Rbr)
                    NOMER = Reset1("Idb")
                    Reset1.EndEdit()
                    '----------------
                    DokStavkeDV.RowFilter = "Idb = " + Str(NOMER) + " AND Tip in (17, 18)"
                    For Each DrvText As DataRowView In DokStavkeDV
                        Dim DrvReset6 As DataRow
                        DrvReset6 = DrvText.Row
                        DrvReset6("Red_br") = Rbr
                        ' Strings.Left keeps at most 100 characters, so a 120-character text is
                        ' cut to its first 100.
                        DrvReset6("Sadrzaj") = Strings.Left("Popis br." + Rbr.ToString + " " + DrvReset6("NazivPartnera"), 100)
                        DrvReset6.EndEdit()
                    Next
                    Rbr = Rbr + 1
                Next
            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
                pStatus.Show("Brisanje..." + Chr(13) + Chr(13) + "Pričekajte...")
                ' marked gets one slot per view row, plus spare slots, all set to -1. Each
                ' selected grid row index j then receives that row's Idb.
                ReDim marked(TrgKnjDV.Count + 1)
                For i = 0 To TrgKnjDV.Count
                    marked(i) = -1
                Next i
                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    For Each j As Long In C1TrueDBGrid1.SelectedRows
                        Dim Reset As DataRowView
                        Reset = TrgKnjDV(j)
                        marked(j) = Reset("Idb")
                        NPOS = j
                    Next
                End If
                ' Rows are found by Idb rather than by index because each deletion shifts the
                ' indexes of later rows. The row then deleted is TrgKnjCM.Current. Slots left at
                ' -1 pass -1 as the Idb to look up.
                For i = 0 To TrgKnjDV.Count - 1
                    If _findRowJedanPoJedan0(marked(i).ToString, "Idb", TrgKnjCM, TrgKnjDV) > -1 Then
                        ' The counter restarts for each deleted header, and SrediObrisaneStavke
                        ' runs inside this loop, so each document's items are recomputed straight
                        ' after that document is removed.
                        Dekl.UkBrojObrisanih = 0
                        Dim Reset1 As DataRowView
                        Dim Reset10 As DataRow
                        Dim PPIDB As Object
                        Reset1 = TrgKnjCM.Current
                        PPIDB = Reset1("Idb")
                        IdbZPC = -1
                        Reset10 = Reset1.Row
                        If Reset10.IsNull("IdbZPC") = False Then IdbZPC = Reset1("IdbZPC")
                        Reset1.Delete()
                        Dim Q, W, R, T, j As Object
                        Q = DokStavkeDV.RowFilter
                        DokStavkeDV.RowFilter = "Idb = " + Str(PPIDB) + " AND Tip in (17, 18)"
                        For j = 0 To DokStavkeDV.Count - 1
                            Dim Drv6 As DataRowView
                            Drv6 = DokStavkeCM.Current
                            R = Drv6("Sifra")
                            If Trim(Drv6("Sifra")) <> "" Then
                                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = Drv6("Idb")
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = Drv6("Sifra")
                                If Not IsDBNull(Drv6("Ids")) Then
                                    Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 3) = Drv6("Ids")
                                End If
                            End If
                            Drv6.Delete()
                        Next
                        DokStavkeDV.RowFilter = Q
                        '--------------------------
                        Q = InvListeDV.RowFilter
                        InvListeDV.RowFilter = "Idb = " + Str(PPIDB) + " AND BrSkl=" + Str(Dekl.SklBroj)
                        For j = 0 To InvListeDV.Count - 1
                            Dim Drv6 As DataRowView
                            Drv6 = InvListeCM.Current
                            R = Drv6("Sifra")
                            If Trim(Drv6("Sifra")) <> "" Then
                                Dekl.UkBrojObrisanih = Dekl.UkBrojObrisanih + 1
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 1) = Drv6("Idb")
                                Dekl.ObrisaneStavke(Dekl.UkBrojObrisanih, 2) = Drv6("Sifra")
                            End If
                            Drv6.Delete()
                        Next
                        InvListeDV.RowFilter = Q

                        T = TrgKnjDV.RowFilter
                        U = TrgKnjDV.Sort
                        Q = DokStavkeDV.RowFilter
                        W = DokStavkeDV.Sort
                        If IdbZPC > -1 Then ObrisiZPC(IdbZPC)   ' ima zapiska cijene
                        TrgKnjDV.RowFilter = T
                        TrgKnjDV.Sort = U
                        DokStavkeDV.RowFilter = Q
                        DokStavkeDV.Sort = W

                        SrediObrisaneStavke()
                    End If
                Next i
                Rbr = 1
                For Each Drv As DataRowView In TrgKnjDV
                    Dim Reset1 As DataRow, NOMER As Object
                    Reset1 = Drv.Row
                    NOMER = Reset1("Idb")
                    Reset1("Red_br") = Rbr
                    Reset1("Opis") = "Popis br." + Str(Rbr)
                    Reset1.EndEdit()
                    DokStavkeDV.RowFilter = "Idb = " + Str(NOMER) + " AND Tip in (17, 18)"
                    For Each DrvText As DataRowView In DokStavkeDV
                        Dim DrvReset3 As DataRow
                        DrvReset3 = DrvText.Row
                        DrvReset3("Red_br") = Rbr
                        DrvReset3("Sadrzaj") = Strings.Left("Popis br." + Rbr.ToString + " " + DrvReset3("NazivPartnera"), 100)
                        DrvReset3.EndEdit()
                    Next
                    Rbr = Rbr + 1
                Next
            End If
            '------------------------------------------------------------------------
            U = TrgKnjDV.RowFilter
            PPRbr2 = TrgKnjDV.Sort
            TrgKnjDV.Sort = "RbTK"

            TrgKnjDV.RowFilter = "Tip=" + Str(3)
            PPRbr3 = DokStavkeDV.RowFilter
            ' This first pass only changes the filter of DokStavkeDV; the next loop does the
            ' renumbering.
            For Each Drv1 In TrgKnjDV
                Dim Reset2 As DataRow
                Reset2 = Drv1.Row
                Idb1 = Reset2("Idb")
                DokStavkeDV.RowFilter = "Idb = " + Str(Idb1) + " And Tip=" + Str(3)
            Next
            DokStavkeDV.RowFilter = PPRbr3
            ' ------------
            PPRbr = 1
            ' Each Tip 3 header gets Red_br 1, 2, 3 and an Opis carrying that number. Its Tip 3
            ' DokStavke rows get the same Red_br and a short Sadrzaj.
            For Each Drv1 In TrgKnjDV
                Dim Reset2 As DataRow
                Reset2 = Drv1.Row
                Idb1 = Reset2("Idb")
                Reset2("Red_br") = PPRbr
                Reset2("Opis") = "Nivelacija br." + Str(PPRbr)
                Reset2.EndEdit()
                DokStavkeDV.RowFilter = "Idb = " + Str(Idb1) + " And Tip=" + Str(3)
                For Each Drv12 As DataRowView In DokStavkeDV
                    Dim Drv3 As DataRowView, Reset As DataRow
                    Reset = Drv12.Row
                    Reset("Red_br") = PPRbr
                    Reset("Sadrzaj") = "Niv br." + PPRbr.ToString
                    Reset.EndEdit()
                Next
                PPRbr = PPRbr + 1
            Next
            DokStavkeDV.RowFilter = PPRbr3
            ' The grid goes back to Tip 16 rows, with the sort that was in place before this
            ' block.
            TrgKnjDV.RowFilter = "Tip=" + Str(16)
            TrgKnjDV.Sort = PPRbr2
            C1TrueDBGrid1.SelectedRows.Clear()
            C1TrueDBGrid1.Focus()
            ' All deletions and renumbering are written in a single save. The four tables are then
            ' reloaded before IzracunajIUpisiNV runs on the two views.
            SpremiDataSet()
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            RefreshTable(dsListaInventura, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
            RefreshTable(dsListaInventura, "InvListe", TConnStr2, ZDekl.IMEMDB, StrSQLP(4))
            RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
            '-------------------------------------------------
            TKonacno = "ww"
            IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
            ' Moves to the row before the deleted one, so position 4 becomes 3. At position 0 the
            ' value -1 is clamped to the first row.
            TrgKnjCM.Position = TPoz - 1
            pStatus.Close()
        Catch em As Exception
            MessageBox.Show(em.Message)
        Finally
            pStatus.Dispose()
        End Try
    End Sub
    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Color.Black
    End Sub
    Private Sub lblBriši_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Inserts a new Tip 16 header in front of the current one. The new row's RbSort sits halfway
    ''' between the current row and the row before it in RbSort order. All inventory rows are then
    ''' renumbered 1, 2, 3 by RbSort, so the new row takes the current row's number and later rows
    ''' move down by one.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            Dim Drv As DataRow, Drv1 As DataRowView
            Dim NOMER, Uvecaj, LOK, PPRbr11, PPRbr, PPRbr1, PPRbr2, PPRowFilter, PPNewPos, TRbr, IDB As Object
            Dim DrvS, r1 As DataRow
            Dim Drvv As DataRowView
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Drv1 = TrgKnjCM.Current
            PPRbr = Drv1("Idb")
            PPRbr1 = Drv1("Red_br")
            PPRbr2 = Drv1("Datum")
            PPRbr11 = Drv1("RbSort")
            PPNewPos = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            Dekl.SlijedeciRbTK = Drv1("RbTK")
            PPRowFilter = TrgKnjDV.RowFilter
            NOMER = TrgKnjCM.Position
            ' The filter is cleared here, so the row before the current one in RbSort order can
            ' belong to any document type.
            TrgKnjDV.Sort = "RbSort"
            TrgKnjDV.RowFilter = ""
            TrgKnjCM.Position = _findRowJedanPoJedan0(PPRbr.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            If TrgKnjCM.Position > 0 Then
                TrgKnjCM.Position -= 1
                Drvv = TrgKnjCM.Current
                Uvecaj = Drvv("RBSort")
                ' Midpoint example: a previous RbSort of 3 and a current RbSort of 4 give 3.5.
                ' When the current row is first, the value is 0.001 below it, so 1 gives 0.999.
                LOK = Uvecaj + (PPRbr11 - Uvecaj) / 2
            Else
                LOK = PPRbr11 - 0.001
            End If

            ' --------------------------
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            ' OdrediRbTKN receives the current row's date, its Idb and 3. The new row then takes
            ' whatever Dekl.RbTK holds after this call.
            OdrediRbTKN(PPRbr2, TrgKnjDV, TrgKnjCM, PPRbr, 3)

            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"
            If TrgKnjDV.Count > 0 Then
                Dim Drv2 As DataRowView
                Drv2 = TrgKnjDV(TrgKnjDV.Count - 1)
                IDB = Drv2("Idb")
                IDB = IDB + 1
            Else
                IDB = 1
            End If
            Drv = dsListaInventura.Tables("TrgKnj").NewRow

            Drv("Red_br") = PPRbr1
            Drv("RBSort") = LOK
            Drv("RbTK") = Dekl.RbTK

            ' -------------------------------
            Drv("Idb") = IDB
            Drv("VezniIdb") = 0
            Drv("Tip") = 16
            Drv("Opis") = "Invent"
            Drv("BrSkl") = Dekl.SklBroj
            ' The new row copies the current row's date, stored as a culture-formatted short date
            ' string.
            Drv("Datum") = DateValue(PPRbr2).ToShortDateString()
            Drv("IdbZPC") = -1
            Drv("RucnaNiv") = 1
            dsListaInventura.Tables("TrgKnj").Rows.Add(Drv)

            Drv.EndEdit()
            TrgKnjDV.RowFilter = PPRowFilter
            LOK = 1
            TrgKnjDV.Sort = "RBSort"
            ' Rows are numbered in RbSort order. Idb below is the same local variable as IDB,
            ' because VB names are not case-sensitive. The DokStavke rows updated here are the Tip
            ' 16 rows that carry the header's Idb.
            For Each Drv1 In TrgKnjDV
                Dim Reset1, Reset2 As DataRow
                Reset1 = Drv1.Row
                Idb = Reset1("Idb")
                TRbr = Reset1("Red_br") + 1
                Reset1("Red_br") = LOK
                Reset1("Opis") = "Popis br." + Str(LOK)
                TRbr = LOK
                Reset1.EndEdit()
                DokStavkeDV.RowFilter = "Idb = " + Str(Idb) + " AND Tip=" + Str(16)
                For Each DrvText As DataRowView In DokStavkeDV
                    Dim DrvReset3 As DataRow
                    DrvReset3 = DrvText.Row
                    DrvReset3("Red_br") = TRbr
                    DrvReset3("Sadrzaj") = Strings.Left("Popis br." + TRbr.ToString + " " + DrvReset3("NazivPartnera"), 100)
                    DrvReset3.EndEdit()
                Next
                LOK = LOK + 1
            Next
            SpremiDataSet()
            RefreshTable(dsListaInventura, "TrgKnj", TConnStr2, ZDekl.IMEMDB, StrSQLP(1))
            ' The view stays sorted by RBSort, so the remembered index now holds the inserted row,
            ' which took the place of the old current row.
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = PPNewPos
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))
        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub
    Private Sub lblUbaci_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.MouseLeave
        lblUbaci.ForeColor = Color.Black
    End Sub
    Private Sub lblUbaci_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUbaci.MouseMove
        lblUbaci.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Commits pending bound edits, then writes each changed dataset back through the web service
    ''' or DataAccessLayer. TrgKnj, DokStavke and InvListe go to the main database, UraIraZ to the
    ''' UraIra database and Roba to the list database. A dataset is marked unchanged only after its
    ''' updates return. Any exception is shown and skips the remaining saves.
    ''' </summary>
    Sub SpremiDataSet()
        Try
            ' EndCurrentEdit pushes a row still being edited in a bound control into its table;
            ' otherwise HasChanges would miss it.
            Me.BindingContext(dsListaInventura.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsListaInventura.Tables("DokStavke")).EndCurrentEdit()
            Me.BindingContext(dsListaInventura.Tables("InvListe")).EndCurrentEdit()
            If dsListaInventura.HasChanges() Then
                ' PROMJENA becomes True when the main or the UraIra dataset had changes. Changes
                ' to Roba alone do not set it.
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim RensaVia As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim ncred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    RensaVia.PreAuthenticate = True
                    RensaVia.Credentials = ncred
                    RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' In the web branch each table is accepted right after its update, so the next
                    ' UpdateDst call sends the dataset with that table's rows already marked
                    ' unchanged.
                    RensaVia.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaInventura, TConnStr2)
                    dsListaInventura.Tables("TrgKnj").AcceptChanges()
                    RensaVia.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaInventura, TConnStr2)
                    dsListaInventura.Tables("DokStavke").AcceptChanges()
                    RensaVia.UpdateDst(StrSQLP(4), ZDekl.IMEMDB, "InvListe", dsListaInventura, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "TrgKnj", dsListaInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "DokStavke", dsListaInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), ZDekl.IMEMDB, "InvListe", dsListaInventura, TConnStr2)
                End If
                ' AcceptChanges clears the row states, so the next HasChanges check and update see
                ' only newer edits. Rows marked deleted leave the tables at this point.
                dsListaInventura.AcceptChanges()    ' snimi lokalni dataset
            Else
                ZDekl.PROMJENA = False
            End If
            ' UraIraZ is saved separately on TConnStr4. This is where the IdOtp unlinking done
            ' during deletion reaches the database.
            Me.BindingContext(dsUraIra.Tables("UraIraZ")).EndCurrentEdit()
            ' snimanje UraIra tabele
            If dsUraIra.HasChanges() Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim ncred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = ncred
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ws.UpdateDst(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLUraIra(1), ZDekl.IMEUIMDB, "UraIraZ", dsUraIra, TConnStr4)
                End If
                dsUraIra.AcceptChanges()    ' snimi lokalni dataset
            End If
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            ' snimanje liste tabele
            If dsListe.HasChanges() Then
                Cursor.Current = Cursors.WaitCursor
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim ncred = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = ncred
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()    ' snimi lokalni dataset
            End If
        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a Tip 16 header using the Idb and Red_br already placed in ZDekl.IDB and Dekl.RedBrDok,
    ''' with RbTK set to -1 and IdbZPC set to -1. The row is only added to the local table; the
    ''' caller saves it. Users with STATDOZV 3 get no row.
    ''' </summary>
    Private Sub DodajRedTrgKnj()
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Dim Drv = dsListaInventura.Tables("TrgKnj").NewRow
        Drv("BrSkl") = Dekl.SklBroj
        Drv("Idb") = ZDekl.IDB
        Drv("VezniIdb") = 0
        Drv("Tip") = 16
        Drv("Opis") = "Inventura"
        Drv("Red_br") = Dekl.RedBrDok
        Drv("RbSort") = Dekl.RedBrDok
        Drv("IdbZPC") = -1
        Drv("RbTK") = -1
        Drv("RucnaNiv") = 1
        dsListaInventura.Tables("TrgKnj").Rows.Add(Drv)
        Drv.EndEdit()
    End Sub

    ''' <summary>
    ''' Goes through the recorded deleted items from 1 to Dekl.UkBrojObrisanih. For each one it
    ''' recomputes the item's card through ObračunajKarticu, then copies ZDekl.PreslStanje,
    ''' PreslPSaldo and PreslNSaldo into the Roba columns named by ZDekl.GTekKol, GTekSaldP and
    ''' GTekSaldN. With a count of 0 nothing runs; an item recorded twice is processed twice.
    ''' </summary>
    Sub SrediObrisaneStavke()
        Dim i, NOMER As Object
        For i = 1 To Dekl.UkBrojObrisanih
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, Dekl.ObrisaneStavke(i, 2), dsListaInventura.Tables("DokStavkeZpc"), Me)
            ' RobaDV is sorted by Sifra, so Find looks up by Sifra. It returns -1 when the item is
            ' not in Roba, in which case only the card is recomputed.
            NOMER = RobaDV.Find(Dekl.ObrisaneStavke(i, 2))
            If NOMER > -1 Then
                Dim Drv2 As DataRowView, Drv As DataRow
                RobaCM.Position = NOMER
                Drv2 = RobaCM.Current
                Drv = Drv2.Row
                Drv(ZDekl.GTekKol) = ZDekl.PreslStanje
                Drv(ZDekl.GTekSaldP) = ZDekl.PreslPSaldo
                Drv(ZDekl.GTekSaldN) = ZDekl.PreslNSaldo
                Drv.EndEdit()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes the Tip 3 header with the given Idb and its Tip 3 DokStavke rows. It leaves TrgKnjDV
    ''' filtered to Tip 3 and DokStavkeDV filtered to that Idb, so callers must save and restore
    ''' both views around it.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC)
        TrgKnjDV.RowFilter = "Tip=" + Str(3)
        Dim NOMER = _findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)
        If NOMER > -1 Then
            TrgKnjCM.Position = NOMER
            Dim Drv1 As DataRowView = TrgKnjCM.Current
            Drv1.Delete()

            DokStavkeDV.RowFilter = "Idb = " + Str(TekIDBZPC) + " And Tip=" + Str(3)
            ' Same pattern as in deletion: the bound is evaluated once, and each Delete moves
            ' Current to the next remaining row.
            For i As Long = 0 To DokStavkeDV.Count - 1
                Dim Drv2 As DataRowView = DokStavkeCM.Current
                Drv2.Delete()
            Next
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The key code is stored here because KeyPress carries only the character; the KeyPress
        ' handler uses it to recognise Back and Delete.
        ZDekl.c1keykod = e.KeyValue
        ' Pressing Delete in the grid runs the full delete, including its confirmation.
        If e.KeyCode = Keys.Delete Then
            lblBriši_Click(sender, e)
        End If
        ' Pressing Up on the first row moves focus to the search box above the grid.
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Marks the action as cancelled for any code that checks ZDekl.PONISTI.
        ZDekl.PONISTI = True
    End Sub

    ''' <summary>
    ''' The context menu items reuse the label handlers, with the same checks and confirmations.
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
    ''' Holds the characters typed into the grid since the last pause. Timer2 empties it, and so
    ''' does moving to another column.
    ''' </summary>
    Dim _searchString As String = String.Empty
    ''' <summary>
    ''' Incremental search: each typed character is appended to _searchString. The grid then moves
    ''' to the next row after the current one, wrapping around, whose cell in the current column
    ''' starts with that text, ignoring case.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        ' Setting Handled to True stops the grid from treating the keystroke as cell input.
        e.Handled = True
        If ZDekl.c1keykod = Keys.Back Or ZDekl.c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then Exit Sub
        _searchString += e.KeyChar
        TextBox1.Text = _searchString

        ' at this point we have a string to search on
        Dim totalRows As Integer = C1TrueDBGrid1.Splits(0).Rows.Count
        If totalRows = 0 Then
            Timer2.Enabled = True
            Exit Sub
        End If
        Dim initialRow As Integer = C1TrueDBGrid1.Row
        ' The search starts one row below and wraps: with 5 rows and current row 3 it tests rows
        ' 4, 0, 1 and 2. The starting row itself is not tested, so when nothing matches the loop
        ' ends back on it and the row stays the same.
        Dim row As Integer = (initialRow + 1) Mod totalRows

        Dim cellStr As String
        While (row <> initialRow)

            cellStr = C1TrueDBGrid1(row, C1TrueDBGrid1.Col).ToString
            ' This is a prefix test, so a cell shorter than the search text never matches.
            If _searchString.Length <= cellStr.Length AndAlso (cellStr.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper()) Then
                ' found the right row
                Exit While
            End If
            row = (row + 1) Mod totalRows

        End While

        C1TrueDBGrid1.Row = row
        '---------
        Timer2.Enabled = False
        Timer2.Enabled = True
        '----------
    End Sub

    ''' <summary>
    ''' Keeps the search box aligned over the current column, and starts a new search when the user
    ''' moves to a different column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim PPCurColumn As Object
        PPCurColumn = C1TrueDBGrid1.Col
        PostaviTextBox1()
        If PPCurColumn <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Places TextBox1 over the current grid column. Its left edge is the grid's left, plus the
    ''' record selector width, plus each visible column before it (width plus 1), minus the
    ''' horizontal scroll offset. Example: visible widths 80 and 60 before the column, a 20-pixel
    ''' selector and no scroll put it 20 + 142 = 162 pixels right of the grid's left edge.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim i, CurPos, CurWidth, LOK1 As Object
        Dim PPCurColumn As Object
        PPCurColumn = C1TrueDBGrid1.Col
        CurWidth = 0
        For i = 0 To PPCurColumn - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns(i).visible = True Then
                LOK1 = C1TrueDBGrid1.Splits(0).DisplayColumns(i).datacolumn.datafield
                CurWidth = CurWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(i).Width + 1
            End If
        Next
        CurPos = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + CurWidth - C1TrueDBGrid1.Splits(0).HorizontalOffset
        TextBox1.Left = CurPos
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns(PPCurColumn).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the box text in the data field of the current column through _findRowLike and moves
    ''' the grid there; blank text does nothing. On Error Resume Next skips any failing step, so a
    ''' failed lookup leaves the position unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim PPRbr2, NOMER1, PPCurColumn As Object
        PPCurColumn = C1TrueDBGrid1.Col
        PPRbr2 = TextBox1.Text
        NOMER1 = C1TrueDBGrid1.Splits(0).DisplayColumns(PPCurColumn).DataColumn.DataField
        If Trim(PPRbr2) = "" Then Exit Sub
        Dim NOMER As Object = -1
        NOMER = _findRowLike(PPRbr2, NOMER1, TrgKnjCM)
        If NOMER > -1 Then
            TrgKnjCM.Position = NOMER
            C1TrueDBGrid1.Row = NOMER
        End If
    End Sub


    ''' <summary>
    ''' Runs two seconds after the last keystroke and clears the search string, so the next typed
    ''' character starts a fresh search.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Passes the current document's Idb, Red_br and RbTK through ZDekl and Dekl to frmInvRazlike
    ''' and shows that form modally. Unlike btnOtvori_Click, it does not reload any table
    ''' afterwards.
    ''' </summary>
    Private Sub btnRazlike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRazlike.Click
        Dim DrvPP As DataRowView
        Dim frm1 As Form
        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            TPoz = C1TrueDBGrid1.BindingContext(TrgKnjDV).Position
            Cursor.Current = Cursors.WaitCursor
            DrvPP = TrgKnjCM.Current
            ZDekl.IDB = DrvPP("Idb")
            Dekl.RedBrDok = DrvPP("Red_br")
            Dekl.RbTK = DrvPP("RbTK")
            frm1 = New frmInvRazlike
            frm1.ShowDialog()
            frm1.Dispose()
        Catch em As Exception
            MessageBox.Show(em.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Hides row-management labels and menu items for features switched off in ZDekl. mnuUbaci is
    ''' hidden when either flag is False.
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
