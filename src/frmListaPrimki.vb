Imports System.Data
Imports Proizvodnja.Funkcije
Imports Proizvodnja.Dekl
Imports Proizvodnja.ZDekl
Imports Proizvodnja.SkladisneFunkcije

''' <summary>
''' Form listing the receipt documents (TrgKnj rows with Tip 1) of warehouse SklBroj. It loads
''' headers and their items from the database into dsListaPrimki, and the Roba list into dsListe. It
''' lets the user open, add, insert and delete receipts, and renumbers headers and items after each
''' change. It writes every change back through SpremiDataSet.
''' </summary>
Public Class frmListaPrimki
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Connection strings built in Load: TConnStr2 points at database IMEMDB (headers and items),
    ''' TConnStr3 at IMELISTMDB (the Roba list).
    ''' </summary>
    Private TConnStr2, TConnStr3
    ''' <summary>
    ''' Only slots 1 to 3 are filled and the data calls ask for 3 tables, so slot 0 stays empty;
    ''' ImenaTablica uses the same slots to name the table each query fills.
    ''' </summary>
    Private StrSQLP(4) As String
    Private ImenaTablica(4) As String
    ''' <summary>
    ''' Slot 1 only holds the Roba query; the list calls ask for a single table.
    ''' </summary>
    Private StrSQLListe(1) As String
    Private ImenaTablicaListe(1) As String

    ''' <summary>
    ''' Web service proxy used when PREKO_WEB_SERVISA is set; its credentials and Url are set in
    ''' Load before the first call.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen

    ''' <summary>
    ''' Local data access used when the web service is not in use, for both loading (XMLDataSetLok)
    ''' and saving (UpdateDstLok).
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    'CurrencyManagers za bound controls
    Dim TrgKnjCM As CurrencyManager
    ''' <summary>
    ''' Each CurrencyManager is taken from Me.BindingContext for its DataView, so moving Position
    ''' here moves the grid bound to the same view.
    ''' </summary>
    Dim DokStavkeCM As CurrencyManager
    Dim RobaCM As CurrencyManager

    ''' <summary>
    ''' Manager over the Tip 3 items table DokStavkeZpc, loaded separately from DokStavke.
    ''' </summary>
    Dim DokStavkeZpcCM As CurrencyManager

    ' DataViews...
    Dim TrgKnjDV As DataView
    ''' <summary>
    ''' Views over the same dataset tables; the code changes RowFilter and Sort on them often and
    ''' restores the saved values afterwards.
    ''' </summary>
    Dim DokStavkeDV As DataView
    Dim RobaDV As DataView

    Dim DokStavkeZpcDV As DataView

    ''' <summary>
    ''' Application base folder, read in Load.
    ''' </summary>
    Dim TekPath
    ''' <summary>
    ''' TPoz keeps the grid position across reloads so the cursor can return to the same row;
    ''' sqlDEMO_T is an extra row filter appended only in DEMO mode.
    ''' </summary>
    Dim TPoz, sqlDEMO_T

#End Region

    Private Sub frmListaPrimki_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any pending edit is committed and written back before the form closes, including after
        ' btnPreslikaj closes it.
        SpremiDataSet()
    End Sub

    Private Sub ListaPrimki_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The Timer2 interval of 2000 ms below is how long typed search text lives before
            ' Timer2_Elapsed clears it.
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            Timer2.Interval = 2000

            ' Room for 900 deleted items, used from index 1; columns 1, 2 and 3 hold Idb, Sifra
            ' and Ids, as filled in lblBriši_Click.
            ReDim ObrisaneStavke(900, 3)

            '...Knjteretnica fields...
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            '...DokStavke fields...
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"

            ' Items with Tip 3 are loaded a second time into their own table so they can be bound
            ' apart from DokStavke.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(3) = "DokStavkeZpc"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' Authent = 1 uses Windows integrated security; any other value logs in with LoginID
            ' and Password.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            'DataSet dsListaPrimki ispunjavanje podacima...
            If PREKO_WEB_SERVISA = True Then
                Dim NC As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = NC
                '19.11.2009. 
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Results are merged into the designer datasets, so the views created below see
                ' the loaded tables by name.
                dsListaPrimki.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsListaPrimki.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            If DEMO Then
                ' In DEMO mode this is appended to the header filter, so only receipts with Red_br
                ' up to 10 are listed.
                sqlDEMO_T = " AND Red_br<=10"
                If UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If
            Else
                sqlDEMO_T = ""
            End If

            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsListaPrimki.Tables("TrgKnj")
                .Sort = "Red_br"
                ' Str(1) yields " 1" with a leading space, which the filter expression accepts;
                ' the filter becomes "Tip= 1" plus the DEMO suffix.
                .RowFilter = "Tip=" + Str(1) + sqlDEMO_T
            End With
            TrgKnjCM = CType(Me.BindingContext(TrgKnjDV), CurrencyManager)

            'DokStavkeDV
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsListaPrimki.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only Tip 1 items; callers narrow this further by Idb when they need the items of
                ' one header.
                .RowFilter = "Tip=" & Str(1)
                ' Sorted by Counter so items keep their entry order.
                .Sort = "Counter"
            End With
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)
            Dim Zl = DokStavkeDV.Count


            'DokStavkeZpcDV
            DokStavkeZpcDV = New DataView
            ' No filter or sort here: the table already holds only Tip 3 rows from its query.
            With DokStavkeZpcDV
                .Table = dsListaPrimki.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(Me.BindingContext(DokStavkeZpcDV), CurrencyManager)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sort on Sifra is required because SrediObrisaneStavke looks rows up with
                ' RobaDV.Find on that key.
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            ' In copy mode the form only picks a source document: btnPreslikaj takes btnOtvori's
            ' place, adding is hidden and the grid context menu is removed.
            If PRESLIKAJ = True Then
                btnOtvori.Enabled = False
                btnPreslikaj.Left = btnOtvori.Left
                btnNova.Visible = False
                Label3.Visible = False
                C1TrueDBGrid1.ContextMenu = Nothing
            Else
                btnPreslikaj.Visible = False
            End If

            Call Prevedi(Me, 0, JEZIK)

            Call PodesiVerzijuUProzoru()

            ' PONISTI starts true and is set false only by btnPreslikaj, so a plain close reads as
            ' cancel.
            PONISTI = True
            'Bind C1TrueDBGrid to TrgKnjDV...
            C1TrueDBGrid1.SetDataBinding(TrgKnjDV, "", True)

            ' The grid is read-only; all edits go through the buttons and menus.
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            SrediDugmadImages(Me)

            ' Access level 3 blocks new documents; TZabrIzmjene also keeps Label3 from opening the
            ' edit panel, and lblBriši_Click and DodajRedTrgKnj check the same level.
            If STATDOZV = 3 Then
                btnNova.Enabled = False
                TZabrIzmjene = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try

            ' With an empty list there is no current row to open.
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            TPoz = Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            ' The last row in the current view; comparing its Idb with the chosen row sets
            ' ZADNJIDOK, which is true only when the user opened the last listed receipt.
            Dim ObjFromDV = TrgKnjDV(TrgKnjDV.Count - 1)
            'Idb zadnjeg recorda u dataView-u...
            Dim ZadnjiIDB = ObjFromDV.Item("Idb")

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim rowV As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            ' IDB and RedBrDok are shared values set here, just before frmPrimka is shown modally.
            IDB = rowV("Idb")
            RedBrDok = rowV("Red_br")

            If IDB = ZadnjiIDB Then
                ZADNJIDOK = True
            Else
                ZADNJIDOK = False
            End If

            If DEMO Then
                ' In DEMO mode, receipts numbered above 9 cannot be opened.
                If RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            NOVIDOK = False

            Dim oX As New frmPrimka
            oX.ShowDialog()
            oX.Dispose()

            ' After the dialog all three tables are reread from the database, then the saved grid
            ' position is restored.
            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsListaPrimki, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))

            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))
            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = TPoz
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click
        Try

            If DEMO Then
                ' The DEMO limit counts rows in the view; with 10 or more, no new receipt is
                ' allowed.
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The header table is reread first, so the next numbers are taken from the current
            ' database state.
            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            Dim rowV As DataRowView

            'Dohvati sljedeći Red_br (može i Idb, ako je dokum bez storna) za računicu...
            If TrgKnjDV.Count > 0 Then
                rowV = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RedBrDok = rowV("Red_br")
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
            End If

            ' Idb must be unique across all header types, so the filter is cleared and the largest
            ' Idb of any row is taken. Example: rows with Idb 5, 42 and 17 give IDB 43.
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"

            If TrgKnjDV.Count > 0 Then
                rowV = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                IDB = rowV("Idb")
                IDB = IDB + 1
            Else
                IDB = 1
            End If

            ' Back to Tip 1 rows sorted by Red_br; the last Red_br plus one becomes the new
            ' receipt number. Example: the last is 7, so the new one is 8. This value overwrites
            ' the one worked out above.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" & Str(1)
            If TrgKnjDV.Count > 0 Then
                rowV = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RedBrDok = rowV("Red_br")
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
            End If

            'DodajNovRed u dataset dsListaPrimki.TrgKnj
            'Svi redovi dsListaPrimki.TrgKnj i dsListaPrimki.DokStavke
            'moraju imati isti Idb
            DodajRedTrgKnj()

            ' The empty header is saved before the dialog opens, so the receipt already exists in
            ' the database while frmPrimka works on it.
            SpremiDataSet()

            NOVIDOK = True
            Dim oX As New frmPrimka

            oX.ShowDialog()
            oX.Dispose()
            ' PONISTI false means the dialog kept the receipt: reload, then move to the new row by
            ' Red_br and on to the end of the list.
            If PONISTI = False Then
                RefreshTable(dsListaPrimki, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
                RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

                RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

                _findRowJedanPoJedan0(RedBrDok.ToString, "Red_br", TrgKnjCM, TrgKnjDV)

                TrgKnjCM.Position = TrgKnjDV.Count
            Else
                RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                ' On cancel, the placeholder header is found by the Idb given to it above,
                ' deleted, and the deletion saved.
                Dim newRowlocation = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
                TrgKnjCM.Position = newRowlocation
                'Obriši taj _prazni_ red iz TrgKnjDV...
                Dim rowVX As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                Dim rowN As DataRow = rowVX.Row
                rowN.Delete()
                SpremiDataSet()
            End If

            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the edit panel by hiding the label and moving pnlUredi to the left edge, unless edits
    ''' are forbidden.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        If TZabrIzmjene = True Then
        Else
            Label3.Visible = False
            pnlUredi.Left = 10
        End If
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        Label3.ForeColor = Drawing.Color.Blue
    End Sub


    Private Sub lblDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try

            If DEMO Then
                If TrgKnjDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If

            ' The user's filter and sort are kept so they can be restored after the lookups below.
            Dim pom = TrgKnjDV.RowFilter
            Dim pomSort = TrgKnjDV.Sort
            'ovo treba ići da bi se utvrdio max RbTK
            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "RbTK"
            If TrgKnjDV.Count > 0 Then
                Dim rowOb As DataRowView = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RbTK = rowOb("RbTK")
                RbTK = RbTK + 1
            Else
                RbTK = 1
            End If
            ' Reread before taking the largest Idb, so the new Idb also covers rows added in the
            ' database meanwhile.
            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            TrgKnjDV.RowFilter = ""
            TrgKnjDV.Sort = "Idb"

            Dim NoviIDB
            If TrgKnjDV.Count > 0 Then
                Dim rowO As DataRowView = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                NoviIDB = rowO("Idb")
                NoviIDB = NoviIDB + 1
            Else
                NoviIDB = 1
            End If

            Dim Dat
            ' Red_br and Datum come from the last row of the user's own filter sorted by Red_br.
            ' NemaZapisa is true when such a row exists, and then the new receipt takes its date.
            TrgKnjDV.RowFilter = pom
            TrgKnjDV.Sort = "Red_br"
            Dim NemaZapisa = False
            If TrgKnjDV.Count > 0 Then
                Dim rowO As DataRowView = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                RedBrDok = rowO("Red_br")
                Dat = rowO("Datum")
                NemaZapisa = True
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
                NemaZapisa = False
            End If
            TrgKnjDV.RowFilter = pom
            TrgKnjDV.Sort = pomSort


            Dim novaKalkZag As DataRow

            novaKalkZag = dsListaPrimki.Tables("TrgKnj").NewRow

            novaKalkZag("Tip") = 1
            novaKalkZag("Opis") = "Primka"
            novaKalkZag("Idb") = NoviIDB
            novaKalkZag("VezniIdb") = 0
            novaKalkZag("BrSkl") = SklBroj
            novaKalkZag("Red_br") = RedBrDok 'Za sada imam samo jedan skl...
            novaKalkZag("RbSort") = RedBrDok
            novaKalkZag("RbTK") = RbTK
            novaKalkZag("IdbZPC") = -1

            If NemaZapisa = True Then
                novaKalkZag("Datum") = DateValue(CStr(Dat)).ToShortDateString
            Else
                ' With no rows, the date is 1 January of year GODINA.
                novaKalkZag("Datum") = New Date(CInt(GODINA), 1, 1).ToShortDateString
            End If
            novaKalkZag("RucnaNiv") = 1
            dsListaPrimki.Tables("TrgKnj").Rows.Add(novaKalkZag)
            novaKalkZag.EndEdit()


            ' Saved at once, then reread so the grid shows the row as stored.
            SpremiDataSet()

            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            ' Position is set to the row count, past the last index, which the currency manager
            ' takes as the last row; the cursor then goes to the Red_br column.
            TrgKnjCM.Position = TrgKnjDV.Count
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Red_br"))

            btnOtvori.Enabled = True
            'Napomena. Mora se ostaviti "Try-blok"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub lblDodaj_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.MouseLeave
        lblDodaj.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub lblDodaj_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDodaj.MouseMove
        lblDodaj.ForeColor = Drawing.Color.Blue
    End Sub

    Private Sub lblBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim WaitSta As New frmStatus 'prikaz statusa...
        ' Access level 3 cannot delete anything.
        If STATDOZV = 3 Then Exit Sub
        Try

            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            TPoz = TrgKnjCM.Position
            Dim objTrgKnjDRV As DataRowView = CType(TrgKnjCM.Current, DataRowView)

            ' With no grid rows selected, only the current row is deleted; otherwise every
            ' selected row is.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                Else
                    WaitSta.Show("Brisanje..." & vbCr & vbCr & "Pričekajte...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    Dim TekRowD As DataRow = objTrgKnjDRV.Row

                    Dim TekIDBZPC = -1
                    Dim TTIDB
                    'Zatravi sve varijable koje nas zanimaju iz te Knjix-e 
                    'koju brišemo...
                    If Not TekRowD.IsNull("IdbZPC") Then
                        TekIDBZPC = objTrgKnjDRV("IdbZPC")
                    End If

                    If Not TekRowD.IsNull("Red_br") Then
                        RedBrDok = objTrgKnjDRV("Red_br")
                    End If

                    If Not TekRowD.IsNull("Idb") Then
                        TTIDB = objTrgKnjDRV("Idb")
                    End If

                    If Not TekRowD.IsNull("Datum") Then
                        Dim ppp = objTrgKnjDRV("Datum")
                    End If

                    'Obrisi tekću Knjix
                    objTrgKnjDRV.Delete()

                    'Sada briši sve DokStavke tekće knjx...
                    UkBrojObrisanih = 0

                    'Obrisi sve artikle tekće Knjix
                    Dim pom1 = DokStavkeDV.RowFilter
                    ' Each pass deletes the current row of DokStavkeCM. The loop runs once per
                    ' matching item, since each deleted row drops out of the filtered view and the
                    ' current position moves onto one that remains.
                    DokStavkeDV.RowFilter = "Idb = " & Str(TTIDB) & " And Tip=" & Str(1)

                    For The_ItemIndex As Long = 0 To DokStavkeDV.Count - 1

                        Dim objDokStavkDRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                        Dim ezero = objDokStavkDRV("Sifra")
                        ' Only items with a non-blank Sifra are recorded, 1-based, in
                        ' ObrisaneStavke, so SrediObrisaneStavke can update their stock values in
                        ' Roba.
                        If Not Trim(objDokStavkDRV("Sifra")) = "" Then
                            UkBrojObrisanih = UkBrojObrisanih + 1
                            ObrisaneStavke(UkBrojObrisanih, 1) = objDokStavkDRV("Idb")
                            ObrisaneStavke(UkBrojObrisanih, 2) = objDokStavkDRV("Sifra")
                            'Možda će nam make_magacin_multi proceduri u SQL-i trebati i Ids, 
                            'učinimo to da nam može biti dostupna u svakom trenut, kao i varijabla ObrisaneStavke...
                            If Not IsDBNull(objDokStavkDRV("Ids")) Then
                                ObrisaneStavke(UkBrojObrisanih, 3) = objDokStavkDRV("Ids")
                            End If
                        End If

                        objDokStavkDRV.Delete()
                    Next The_ItemIndex

                    'Vrati stari RowFilter...
                    DokStavkeDV.RowFilter = pom1

                    Dim pom = TrgKnjDV.RowFilter
                    Dim POmSort = TrgKnjDV.Sort

                    Dim pom3 = DokStavkeDV.RowFilter
                    Dim POmSortx = DokStavkeDV.Sort

                    ' A linked Tip 3 document is deleted along with the receipt. ObrisiZPC changes
                    ' both views' filters, so the values saved just above are put back after it.
                    If TekIDBZPC > -1 Then
                        ObrisiZPC(TekIDBZPC, TTIDB)
                    End If

                    TrgKnjDV.RowFilter = pom
                    TrgKnjDV.Sort = POmSort

                    DokStavkeDV.RowFilter = pom3
                    DokStavkeDV.Sort = POmSortx

                    ' Runs after all items of the receipt are deleted, so the values written back
                    ' to Roba reflect the rows that remain.
                    SrediObrisaneStavke()

                    ' RedBrKalk is renumbered 1, 2, 3 in RbSORT order over the rows left in the
                    ' view.
                    TrgKnjDV.Sort = "RbSORT"
                    Dim RobRacuna As Long = 1

                    For Each objDokStavkDRV As DataRowView In TrgKnjDV
                        Dim TekRow As DataRow = objDokStavkDRV.Row
                        TekRow("RedBrKalk") = RobRacuna
                        TekRow.EndEdit()
                        RobRacuna = RobRacuna + 1
                    Next

                    'Update Red_br u svim zaglavljima primki i njihovim stavkama u dataView-u...
                    Dim pomOld = TrgKnjDV.RowFilter
                    Dim NewIndex As Long = 1
                    ' Tip 1 headers get consecutive Red_br values, and their items take the same
                    ' number. Example: headers numbered 1, 3 and 4 after a delete become 1, 2 and
                    ' 3.
                    TrgKnjDV.RowFilter = "Tip=" & Str(1)
                    For Each TekZagrRow As DataRowView In TrgKnjDV
                        Dim TekrowZagr As DataRow = TekZagrRow.Row
                        TTIDB = TekrowZagr("Idb")
                        TekrowZagr("Red_br") = NewIndex
                        TekrowZagr("Opis") = "Primka br." & Str(NewIndex)
                        TekrowZagr.EndEdit()

                        DokStavkeDV.RowFilter = "Idb = " & Str(TTIDB) & " And Tip=" & Str(1)
                        For Each objDokStavkDRVx As DataRowView In DokStavkeDV
                            Dim TekrowStav As DataRow = objDokStavkDRVx.Row
                            TekrowStav("Red_br") = NewIndex
                            ' Sadrzaj is built from the new number and the partner name and cut to
                            ' 100 characters.
                            TekrowStav("Sadrzaj") = Strings.Left("Pr. br." + NewIndex.ToString + " " + TekrowStav("NazivPartnera"), 100)
                            TekrowStav.EndEdit()
                        Next
                        NewIndex = NewIndex + 1
                    Next TekZagrRow
                    'Vrati stari RowFilter...
                    TrgKnjDV.RowFilter = pomOld

                End If
            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                Else
                    WaitSta.Show("Brisanje..." & vbCr & vbCr & "Pričekajte...")
                    ' One slot per view row plus spare ones, all set to -1; each selected grid row
                    ' index gets that row's Idb. Deleting by Idb afterwards does not depend on row
                    ' indexes, which shift as rows are removed.
                    ReDim marked(TrgKnjDV.Count + 1)
                    For ctr As Long = 0 To TrgKnjDV.Count
                        marked(ctr) = -1
                    Next ctr
                    If Me.C1TrueDBGrid1.SelectedRows.Count > 0 Then
                        For Each indx As Long In Me.C1TrueDBGrid1.SelectedRows
                            Dim objOznaceniDRV As DataRowView = TrgKnjDV.Item(CInt(indx))
                            marked(indx) = objOznaceniDRV.Item("Idb")
                        Next
                    End If
                    For ctr As Long = 0 To TrgKnjDV.Count - 1
                        ' Unselected slots hold -1 and are skipped. For a match, the code then
                        ' uses TrgKnjCM.Current as the row to delete.
                        If _findRowJedanPoJedan0(marked(ctr).ToString, "Idb", TrgKnjCM, TrgKnjDV) > -1 Then

                            Dim TekRowD As DataRow
                            Dim TekIDBZPC

                            ' The counter is reset for each receipt, so SrediObrisaneStavke below
                            ' handles only that receipt's items.
                            UkBrojObrisanih = 0

                            'Zatravi sve varijable koje nas zanimaju iz te Knjix-e 
                            'koju brišemo...
                            Dim objZagrFaktDRV As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                            Dim TTIDB = objZagrFaktDRV("Idb")
                            TekIDBZPC = -1
                            TekRowD = objZagrFaktDRV.Row
                            If Not TekRowD.IsNull("IdbZPC") Then
                                TekIDBZPC = objZagrFaktDRV("IdbZPC")
                            End If


                            If Not TekRowD.IsNull("Datum") Then
                                Dim ppp = objZagrFaktDRV("Datum")
                            End If
                            If Not TekRowD.IsNull("Idb") Then
                                TTIDB = objZagrFaktDRV("Idb")
                            End If

                            'Obrisi tekću Knjix
                            objZagrFaktDRV.Delete()

                            'Sada briši sve DokStavke tekće knjx...
                            Dim pom1 = DokStavkeDV.RowFilter
                            DokStavkeDV.RowFilter = "Idb = " & Str(TTIDB) & " And Tip=" & Str(1)


                            For The_ItemIndex As Object = 0 To DokStavkeDV.Count - 1

                                Dim objDokStavkDRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                                Dim ezero = objDokStavkDRV("Sifra")
                                If Not Trim(objDokStavkDRV("Sifra")) = "" Then
                                    UkBrojObrisanih = UkBrojObrisanih + 1
                                    ObrisaneStavke(UkBrojObrisanih, 1) = objDokStavkDRV("Idb")
                                    ObrisaneStavke(UkBrojObrisanih, 2) = objDokStavkDRV("Sifra")

                                    'Možda će nam make_magacin_multi proceduri u SQL-i trebati i Ids, 
                                    'učinimo to da nam može biti dostupna u svakom trenut, kao i varijabla ObrisaneStavke...
                                    If Not IsDBNull(objDokStavkDRV("Ids")) Then
                                        ObrisaneStavke(UkBrojObrisanih, 3) = objDokStavkDRV("Ids")
                                    End If
                                End If
                                objDokStavkDRV.Delete()

                            Next The_ItemIndex


                            'Vrati stari RowFilter...
                            DokStavkeDV.RowFilter = pom1

                            Dim pom = TrgKnjDV.RowFilter
                            Dim POmSort = TrgKnjDV.Sort

                            Dim pom2 = DokStavkeDV.RowFilter
                            Dim POmSort1 = DokStavkeDV.Sort

                            If TekIDBZPC > -1 Then
                                ObrisiZPC(TekIDBZPC, TTIDB)
                            End If

                            TrgKnjDV.RowFilter = pom
                            TrgKnjDV.Sort = POmSort

                            DokStavkeDV.RowFilter = pom2
                            DokStavkeDV.Sort = POmSort1

                            SrediObrisaneStavke()
                        End If
                    Next ctr
                    Dim RobRacuna As Long = 1

                    For Each objDokStavkDRV As DataRowView In TrgKnjDV
                        Dim TekRow As DataRow = objDokStavkDRV.Row
                        TekRow("RedBrKalk") = RobRacuna
                        TekRow.EndEdit()
                        RobRacuna = RobRacuna + 1
                    Next

                    'Update Red_br u svim zaglavljima primki i njihovim stavkama u dataView-u...
                    Dim pomOld = TrgKnjDV.RowFilter
                    Dim NewIndex As Long = 1
                    TrgKnjDV.RowFilter = "Tip=" & Str(1)
                    For Each TekZagrRow As DataRowView In TrgKnjDV
                        Dim TekrowZagr As DataRow = TekZagrRow.Row
                        Dim TTIdb = TekrowZagr("Idb")
                        TekrowZagr("Red_br") = NewIndex
                        TekrowZagr("Opis") = "Primka br." & Str(NewIndex)
                        TekrowZagr.EndEdit()

                        DokStavkeDV.RowFilter = "Idb = " & Str(TTIdb) & " And Tip=" & Str(1)
                        For Each objDokStavkDRVx As DataRowView In DokStavkeDV
                            Dim TekrowStav As DataRow = objDokStavkDRVx.Row
                            TekrowStav("Red_br") = NewIndex
                            TekrowStav("Sadrzaj") = Strings.Left("Pr. br." + NewIndex.ToString + " " + TekrowStav("NazivPartnera"), 100)
                            TekrowStav.EndEdit()
                        Next
                        NewIndex = NewIndex + 1
                    Next TekZagrRow
                    'Vrati stari RowFilter...
                    TrgKnjDV.RowFilter = pomOld
                    Me.C1TrueDBGrid1.SelectedRows.Clear()
                End If

            End If

            Dim pomTK = TrgKnjDV.RowFilter
            Dim POmSortTK = TrgKnjDV.Sort
            ' Tip 3 headers (nivelacije) are renumbered too, in RbTK order, since deleting
            ' receipts may have removed some of them.
            TrgKnjDV.Sort = "RbTK"

            Dim pom2TK = TrgKnjDV.RowFilter
            TrgKnjDV.RowFilter = "Tip=" & Str(3)
            Dim pomTK2 = DokStavkeDV.RowFilter

            For Each objTrgKnjDRV2 As DataRowView In TrgKnjDV

                Dim tRowO2 As DataRow = objTrgKnjDRV2.Row

                Dim tIDB2 = tRowO2("Idb")

                ' Checks each Tip 3 header for items; pomNemaStavke is always false here, so no
                ' header is deleted in this block.
                DokStavkeDV.RowFilter = "Idb = " & Str(tIDB2) & " And Tip=" & Str(3)
                If DokStavkeDV.Count = 0 Then
                    Dim pomNemaStavke As Boolean = False

                    If pomNemaStavke = True Then    'ovo više nikada vjerojatno nećemo koristiti... 14.4.2008...
                        objTrgKnjDRV2.Delete()
                    End If

                End If
            Next

            'Vrati prijašnji DV za DokStavkeDV...
            DokStavkeDV.RowFilter = pomTK2


            'Renumeriraj nivelacije i njihove stavke...
            Dim RedBrNiv = 1
            For Each objTrgKnjDRV2 As DataRowView In TrgKnjDV
                Dim tRowO2 As DataRow = objTrgKnjDRV2.Row
                Dim tIDB2 = tRowO2("Idb")

                ' Tip 3 headers and their Tip 3 items get consecutive numbers; each header's Opis
                ' and each item's Sadrzaj carry that number.
                tRowO2("Red_br") = RedBrNiv
                tRowO2("Opis") = "Nivelacija br." & Str(RedBrNiv)
                tRowO2.EndEdit()

                'Seteti odgovarajuće podatke i u Dokstavze ovog Niv-a...
                DokStavkeDV.RowFilter = "Idb = " & Str(tIDB2) & " And Tip=" & Str(3)
                For Each objTrgKnjDRV3 As DataRowView In DokStavkeDV
                    Dim tRowO3 As DataRow = objTrgKnjDRV3.Row
                    tRowO3("Red_br") = RedBrNiv
                    tRowO3("Sadrzaj") = "Niv br." & RedBrNiv.ToString

                    tRowO3.EndEdit()
                Next objTrgKnjDRV3
                RedBrNiv = RedBrNiv + 1

            Next
            DokStavkeDV.RowFilter = pomTK2

            TrgKnjDV.RowFilter = pom2TK
            TrgKnjDV.Sort = POmSortTK

            C1TrueDBGrid1.Focus()

            ' All renumbering and deletions are saved in one pass, then all three tables are
            ' reread.
            SpremiDataSet()

            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
            RefreshTable(dsListaPrimki, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            RefreshTable(dsListe, "Roba", TConnStr3, IMELISTMDB, StrSQLListe(1))

            Dim Pro = "ww"
            ' The cursor goes to the row above the deleted one; at position 0 this gives -1.
            TrgKnjCM.Position = TPoz - 1
            WaitSta.Close()
        Catch ex As Exception
            WaitSta.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub lblBriši_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Drawing.Color.Blue
    End Sub

    Private Sub lblUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.Click

        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            ' Inserts a new receipt just before the current one, taking over its Red_br, date and
            ' RbTK.
            Dim rowV As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            Dim TWIDB1 = rowV("Idb")
            Dim Red_br1 = rowV("Red_br")

            Dim DatDok = rowV("Datum")
            Dim TID_rbTK = rowV("RbTK")
            Dim TRbSort = rowV("RbSort")

            ' Grid position kept so the cursor can return after the list is reread.
            Dim CP = Me.C1TrueDBGrid1.BindingContext(TrgKnjDV).Position

            SlijedeciRbTK = TID_rbTK
            Dim pom = TrgKnjDV.RowFilter
            TrgKnjDV.Sort = "RbSort"

            Dim Rb
            If TrgKnjCM.Position > 0 Then
                'Ovo nam treba da bi odredili sljedeći RBSort, a preko toga i Red_br (svih ostalih iza, ali i ovoga tekćeg (Lokalnog!)... 14.11.2006.)
                TrgKnjCM.Position -= 1
                Dim rowV1 As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                Dim TD_RbSorta = rowV1("RBSort")
                Rb = TD_RbSorta + (TRbSort - TD_RbSorta) / 2

            Else
                ' On the first row there is no previous row, so the value sits just below the
                ' current one. Example: 1 gives 0.999.
                Rb = TRbSort - 0.001
            End If

            ' The new row below takes the shared RbTK as it stands after this call; SlijedeciRbTK
            ' was set to the current row's RbTK just before.
            Call OdrediRbTKN(DatDok, TrgKnjDV, TrgKnjCM, TWIDB1, 3)

            ' The new Idb is the largest Idb over all header types plus one, as in btnNova_Click.
            TrgKnjDV.RowFilter = ""

            TrgKnjDV.Sort = "Idb"

            Dim NoviIDB
            If TrgKnjDV.Count > 0 Then
                Dim rowVX = TrgKnjDV.Item(TrgKnjDV.Count - 1)
                NoviIDB = rowVX.Item("Idb")
                NoviIDB = NoviIDB + 1
            Else
                NoviIDB = 1
            End If

            Dim novaKalkZag As DataRow

            novaKalkZag = dsListaPrimki.Tables("TrgKnj").NewRow

            novaKalkZag("Red_br") = Red_br1
            novaKalkZag("RBSort") = Rb

            novaKalkZag("RbTK") = RbTK
            novaKalkZag("Idb") = NoviIDB
            novaKalkZag("VezniIdb") = 0
            novaKalkZag("Tip") = 1 'Tip = 1 - primka...
            novaKalkZag("Opis") = "Primka"
            novaKalkZag("BrSkl") = SklBroj
            novaKalkZag("Datum") = DateValue(CStr(DatDok)).ToShortDateString
            novaKalkZag("IdbZPC") = -1
            novaKalkZag("RucnaNiv") = 1

            dsListaPrimki.Tables("TrgKnj").Rows.Add(novaKalkZag)
            novaKalkZag.EndEdit()

            'Restore original RowFilter of the TrgKnjDV
            TrgKnjDV.Sort = "RBSort"
            TrgKnjDV.RowFilter = pom


            'Update Red_br u svim zaglavljima prim (menjadžment deo) u dataView-u...
            Dim NewIndexPrim As Long = 1

            ' Walking the view in RBSort order turns the fractional sort key back into consecutive
            ' Red_br values. Example: a row at 4.5 gets the number between those of rows 4 and 5,
            ' and each header's Tip 1 items follow the new number.
            TrgKnjDV.Sort = "RBSort"

            For Each TekZagrRow As DataRowView In TrgKnjDV
                Dim TekrowZagr As DataRow = TekZagrRow.Row
                Dim TTPIdb = TekrowZagr("Idb")

                TekrowZagr("Red_br") = NewIndexPrim
                TekrowZagr("Opis") = "Primka br." & Str(NewIndexPrim)
                Dim PomRedBr = NewIndexPrim
                TekrowZagr.EndEdit()

                DokStavkeDV.RowFilter = "Idb = " & Str(TTPIdb) & " AND Tip=" & Str(1)
                For Each objDokStavkDRVx As DataRowView In DokStavkeDV
                    Dim TekrowStav As DataRow = objDokStavkDRVx.Row
                    TekrowStav("Red_br") = PomRedBr
                    TekrowStav("Sadrzaj") = Strings.Left("Pr. br." + PomRedBr.ToString + " " + TekrowStav("NazivPartnera"), 100)
                    TekrowStav.EndEdit()
                Next

                NewIndexPrim = NewIndexPrim + 1
            Next TekZagrRow

            SpremiDataSet()

            RefreshTable(dsListaPrimki, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))

            C1TrueDBGrid1.BindingContext(TrgKnjDV).Position = CP

            C1TrueDBGrid1.Focus()

            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Red_br"))

            'Napomena. Mora se ostaviti "Try-blok"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub lblUbaci_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.MouseLeave
        lblUbaci.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub lblUbaci_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUbaci.MouseMove
        lblUbaci.ForeColor = Drawing.Color.Blue
    End Sub

    ''' <summary>
    ''' Commits pending edits, then writes headers and items back when dsListaPrimki has changes,
    ''' and does the same for dsListe. Other methods call it after every change; FormClosing calls
    ''' it too.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' Ends any open edit on the table bindings, so a row still being edited counts in
            ' HasChanges.
            BindingContext(dsListaPrimki.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsListaPrimki.Tables("DokStavke")).EndCurrentEdit()

            If dsListaPrimki.HasChanges Then
                ' PROMJENA records whether this save found changes to write.
                PROMJENA = True
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen

                If PREKO_WEB_SERVISA = True Then
                    Dim NC As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = NC
                    '19.11.2009. 
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' Through the web service, each table's changes are accepted right after its
                    ' update, so items are written after headers.
                    ws.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsListaPrimki, TConnStr2)
                    dsListaPrimki.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsListaPrimki, TConnStr2)
                    dsListaPrimki.Tables("DokStavke").AcceptChanges()
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsListaPrimki, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsListaPrimki, TConnStr2)
                End If
                ' Accepts all remaining changes, so the next save sends only newer edits.
                dsListaPrimki.AcceptChanges()
            Else
                PROMJENA = False
            End If

            If dsListe.HasChanges Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen

                If PREKO_WEB_SERVISA = True Then
                    Dim NC As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = NC
                    '19.11.2009. 
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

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
    ''' <summary>
    ''' Adds an empty receipt header for btnNova_Click. It takes its Idb and Red_br from the shared
    ''' IDB and RedBrDok, which the caller sets first. RbTK is -1 and there is no linked Tip 3
    ''' document.
    ''' </summary>
    Private Sub DodajRedTrgKnj()
        'napomena: RucnaNiv nema svoj pandan u DokStavkeZPC pa se u istu ne unosi
        If STATDOZV = 3 Then Exit Sub

        Dim newRowKalkZag As DataRow = dsListaPrimki.Tables("TrgKnj").NewRow

        newRowKalkZag("BrSkl") = SklBroj
        newRowKalkZag("Idb") = ZDekl.IDB
        newRowKalkZag("VezniIdb") = 0
        newRowKalkZag("Tip") = 1 'Tip = 1 - Prim...
        newRowKalkZag("Opis") = "Primka"
        newRowKalkZag("Red_br") = RedBrDok
        newRowKalkZag("RbSort") = RedBrDok
        newRowKalkZag("IdbZPC") = -1
        newRowKalkZag("RbTK") = -1
        newRowKalkZag("SlobVez") = 0
        newRowKalkZag("RucnaNiv") = 1
        dsListaPrimki.Tables("TrgKnj").Rows.Add(newRowKalkZag)

        'Ne može bez EndEdit ove kolekcije nakon svakog ADD-a novog dataRow-a!!!
        newRowKalkZag.EndEdit()


    End Sub
    ''' <summary>
    ''' For each item recorded in ObrisaneStavke (1 to UkBrojObrisanih), recalculates the stock card
    ''' for its Sifra. It then copies PreslStanje, PreslPSaldo and PreslNSaldo into the Roba row
    ''' with that Sifra, in the columns named by GTekKol, GTekSaldP and GTekSaldN.
    ''' </summary>
    Public Sub SrediObrisaneStavke()
        For ctr As Object = 1 To UkBrojObrisanih
            Dim TP = DokStavkeDV.RowFilter
            ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(ctr, 2), dsListaPrimki.Tables("DokStavkeZpc"), Me)

            ' Find works because RobaDV is sorted on Sifra; -1 means the article is not in the
            ' list, and Roba is left unchanged.
            Dim ii = RobaDV.Find(ObrisaneStavke(ctr, 2))
            'setaj PreslStanje, PreslPSaldo, PreslNSaldo u Roba
            If ii > -1 Then
                RobaCM.Position = ii
                Dim rowV As DataRowView = CType(RobaCM.Current, DataRowView)
                Dim rowA As DataRow = rowV.Row

                rowA.Item(GTekKol) = PreslStanje

                rowA.Item(GTekSaldP) = PreslPSaldo

                rowA.Item(GTekSaldN) = PreslNSaldo


                rowA.EndEdit()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Deletes the Tip 3 document TekIDBZPC: every Tip 3 header whose NivIdbRacuna is TTIDB, and
    ''' every Tip 3 item with Idb TekIDBZPC. It does nothing when no Tip 3 header has that Idb. It
    ''' leaves the view filters changed, so callers restore them.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC As Object, ByVal TTIDB As Object)
        TrgKnjDV.RowFilter = "Tip=" & Str(3)
        Dim ii = _findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)

        If ii > -1 Then
            'BrisiCijelu ZPC...
            TrgKnjDV.RowFilter = "NivIdbRacuna = " & Str(TTIDB) & " And Tip=" & Str(3)
            'Selektiraj baš svaki folder ove ZPC-e i obriši ga...
            For i As Long = 0 To TrgKnjDV.Count - 1
                ' Repeatedly deletes the current row; each deleted row leaves the filtered view,
                ' so Count passes clear it.
                Dim rowV As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                rowV.Delete()
            Next

            'Ista stvar ovo sljedeće dolje samo sa ZPC-podacima...
            DokStavkeDV.RowFilter = "Idb = " & Str(TekIDBZPC) & " And Tip=" & Str(3)
            'Selektiraj baš svaki folder ove ZPC-e i obriši ga...
            For i As Long = 0 To DokStavkeDV.Count - 1
                Dim rowV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                rowV.Delete()
            Next
        End If
    End Sub
    ''' <summary>
    ''' Text typed into the grid for incremental search, cleared 2 seconds after the last key by
    ''' Timer2 or when the column changes.
    ''' </summary>
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' Idb of each selected grid row by row index, -1 elsewhere; filled and read in lblBriši_Click.
    ''' </summary>
    Private marked() As Long


    'For click in row-a...
    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        ' The key code is kept for KeyPress, which uses it to ignore Backspace and Delete.
        c1keykod = e.KeyValue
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
        PONISTI = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        ' Every key press is swallowed and used for search instead of cell editing.
        e.Handled = True
        If c1keykod = Keys.Back Or c1keykod = Keys.Delete Or e.KeyChar = ChrW(Keys.Enter) Then
            Exit Sub
        End If
        _searchString += e.KeyChar
        TextBox1.Text = _searchString
        Dim counter, Poc, PPoc As Integer
        Dim part As String

        counter = C1TrueDBGrid1.Splits(0).Rows.Count
        If counter = 0 Then Exit Sub
        Poc = C1TrueDBGrid1.Row
        ' The search starts at the row below the current one and wraps around. Example: with 5
        ' rows and the cursor on row 4, it starts at row 0. When it comes back to the start row
        ' with no match, the row stays where it was.
        PPoc = (Poc + 1) Mod counter
        Do While PPoc <> Poc
            ' Get the value from next cell down.
            part = C1TrueDBGrid1(PPoc, C1TrueDBGrid1.Col).ToString()
            ' Match is a case-insensitive prefix test on the current column's cell text.
            If (_searchString.Length <= part.Length) Then
                ' Possible match is at least as long as
                ' string typed so far.
                If (part.Substring(0, _searchString.Length) _
                                        .ToUpper() = _searchString.ToUpper()) Then
                    ' Possible match.
                    Exit Do
                End If
            End If
            PPoc = (PPoc + 1) Mod counter
        Loop
        C1TrueDBGrid1.Row = PPoc
        ' Toggling Enabled restarts the 2-second countdown after which the typed text is cleared.
        Timer2.Enabled = False
        Timer2.Enabled = True

    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim myLastCol As Object = C1TrueDBGrid1.Col

        PostaviTextBox1()

        ' Typed search text applies to one column only, so it is cleared when the user moves to
        ' another column.
        If myLastCol <> e.LastCol Then
            _searchString = ""
            TextBox1.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Lines TextBox1 up over the current grid column. It sums the widths of the visible columns
    ''' before it, plus 1 each, adds the grid's left edge and record selector width, and subtracts
    ''' the horizontal scroll. Example: left 10, selector 20, two visible columns of 50 and no
    ''' scroll give 132.
    ''' </summary>
    Private Sub PostaviTextBox1()
        ' prvo odaberi sve kolone PRIJE trenutne...
        Dim i As Object
        Dim myLastCol As Object = C1TrueDBGrid1.Col
        Dim AddLeft As Object = 0
        For i = 0 To myLastCol - 1
            ' jesu li one vidljive? A ako nisu, što onda?
            If (C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(i).visible = True) Then
                Dim ColPolje = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(i).datacolumn.datafield
                AddLeft = AddLeft + C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(i).Width + 1
            End If
        Next i

        Dim AddTop = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth() + AddLeft - C1TrueDBGrid1.Splits.Item(0).HorizontalOffset
        TextBox1.Left = AddTop

        TextBox1.Width = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(myLastCol).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Provjeri odabranu kolonu omogući rad nad istom
        On Error Resume Next
        Dim ColIdx = C1TrueDBGrid1.Col
        Dim myText = TextBox1.Text
        Dim ColNm As Object = C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item(ColIdx).DataColumn.DataField
        If (Trim(myText) = "") Then
            Exit Sub
        End If
        Dim pi As Object = -1
        ' A non-negative result is taken as the matching row index in the current column and
        ' becomes both the manager and grid position.
        pi = _findRowLike(myText, ColNm, TrgKnjCM)
        If pi > -1 Then
            TrgKnjCM.Position = pi
            C1TrueDBGrid1.Row = pi
        End If
    End Sub

    Private Sub Timer2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        ' Fires once after 2 seconds without typing and stops itself, so a new search starts from
        ' empty text.
        _searchString = String.Empty
        Timer2.Enabled = False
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

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        Try
            If TrgKnjDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim rowV As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            ' The chosen document's Idb and Red_br are handed back through shared values, and
            ' PONISTI false marks the pick as confirmed before closing.
            PreslIDBOtp = rowV("Idb")
            preslRed_br = rowV("Red_br")
            PONISTI = False
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Hides row-management labels and menu items that the VRZ_ flags turn off.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()

        'Uprav_Recima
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
