''' <summary>
''' Windows form for one stock-count document of warehouse SklBroj, identified by IDB. It loads
''' header rows (TrgKnj), document lines (DokStavke) and count lines (InvListe) plus the article
''' list (Roba), either through the RensaVia web service or through the local DataAccess layer. For
''' a new document Ucitaj copies each listed article into InvListe with the counted quantity preset
''' to the book quantity. For an existing document it finds the header and keeps editing locked
''' until chkOmogIzm is ticked. The grid keeps Razlika equal to InvStanje minus TekKol, and a
''' confirmed close turns those differences into Tip 17 and Tip 18 lines and saves everything before
''' the form may close.
''' </summary>
Public Class frmInventura
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Connection strings for the main database (IMEMDB) and the list database (IMELISTMDB), built
    ''' in Load and passed to every load and update call.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Queries and their table names are 1-based: index 0 is never filled, and the count of 7 (or 1
    ''' for the list arrays) passed to XMLDataSet must match the last filled index.
    ''' </summary>
    Dim StrSQLP(7) As String
    Dim ImenaTablica(7) As String
    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String

    ''' <summary>
    ''' Web service proxy used only for the initial load when PREKO_WEB_SERVISA is set;
    ''' SpremiDataSet creates its own proxy for saving.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, InvListeCM As CurrencyManager
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, InvListeDV As DataView
    ''' <summary>
    ''' View over a second, separate copy of the DokStavke rows, so ZadnjaPC can refilter it freely
    ''' without moving DokStavkeDV or DokStavkeCM.
    ''' </summary>
    Dim DokStavkeZCM As CurrencyManager
    Dim DokStavkeZDV As DataView

    ''' <summary>
    ''' DUGME True means the close should save: OK sets it, and Ucitaj sets it for an existing
    ''' document. PocetniDatum holds the header date at load time and is later compared with
    ''' txtDatum to decide how RbTK is chosen.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, PocetniDatum, TPozDS As Object
    Dim marked() As Long
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' Set when Load fails so that FormClosing skips all saving logic.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False
    ''' <summary>
    ''' Totals filled by IzrUk from the document's lines and written into the header row by Spremi.
    ''' </summary>
    Dim UkPVSaPDV, UkPVBPDVUl, UkPDVUl, UkPVSaPDVUl, UkPVSaPDVIzl, UkPVBPDVizl, UkPDVIzl, UkIzlIznNV As Object
    Private Sub frmInventura_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A failed load closes without saving; for a new document PONISTI is raised.
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then PONISTI = True
                Exit Sub
            End If
            If DUGME = True Then
                ' An existing document is only saved when editing was explicitly enabled through
                ' chkOmogIzm; otherwise the close goes ahead with no changes written.
                If NOVIDOK = False Then
                    If chkOmogIzm.Checked = False Then Exit Sub
                End If

                Dim datum As Object
                datum = txtDatum.Text
                ' RbTK selection: a new document calls OdrediRbTKN with mode 2 when the date was
                ' changed and with mode 1 when it was not. An existing document asks for a new
                ' number only when its date changed, and otherwise keeps the value read in Ucitaj.
                If NOVIDOK = True Then
                    If DateValue(datum) <> DateValue(PocetniDatum) Then
                        RbTK = OdrediRbTKN(datum, TrgKnjDV, TrgKnjCM, IDB, 2)
                    Else
                        RbTK = OdrediRbTKN(datum, TrgKnjDV, TrgKnjCM, IDB, 1)
                    End If
                Else
                    If DateValue(datum) <> DateValue(PocetniDatum) Then
                        RbTK = OdrediRbTKN(datum, TrgKnjDV, TrgKnjCM, IDB, 2)
                    End If
                End If
                ' Falls back to mode 2 when the branches above left RbTK unset.
                If RbTK = Nothing Then RbTK = OdrediRbTKN(datum, TrgKnjDV, TrgKnjCM, IDB, 2)

                ' The first IzrUk/Spremi pass stamps the header with date, document, RbTK and
                ' totals, and gives the existing lines the current date. The lines are then
                ' regenerated and passed through ObračunajPrometDokumenta for types 17 and 18. The
                ' second pass recomputes the totals and posting fields from the regenerated lines
                ' before everything is saved.
                Call IzrUk()
                Call Spremi()
                ObracunajInventuru()
                ObračunajPrometDokumenta(17, Me, dsInventura.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsInventura.Tables("DokStavkeZpc"), IDB)
                ObračunajPrometDokumenta(18, Me, dsInventura.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsInventura.Tables("DokStavkeZpc"), IDB)
                Call IzrUk()
                Call Spremi()
                Call SpremiDataSet()
                ' SpremiDataSet catches its own errors and only shows a message, so changes still
                ' pending here mean the save failed; cancelling keeps the form open with the
                ' unsaved data instead of losing it.
                If dsInventura.HasChanges Or dsListe.HasChanges Then
                    e.Cancel = True
                    Exit Sub
                End If
                IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                ' PONISTI is cleared only on this fully saved path; Load sets it True, so any
                ' other exit leaves it raised.
                PONISTI = False
            End If
            ' Reached for a new document closed by Odustani or by the window's close box, because
            ' DUGME is False there. Answering No keeps the form open, and Yes discards the count
            ' by raising PONISTI.
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od novog popisa?", "Nordaza", MessageBoxButtons.YesNo) = vbNo Then
                    e.Cancel = True
                Else
                    PONISTI = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Any error during the save sequence also keeps the form open.
            e.Cancel = True
        End Try
    End Sub

    Private Sub frmInventura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Reallocates the shared ObrisaneStavke array with 901 x 4 slots each time the form
            ' loads.
            ReDim ObrisaneStavke(900, 3)
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' DokStavkeZpc holds only the Tip 3 lines of the warehouse; this form never writes it
            ' back.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(3) = "DokStavkeZpc"
            StrSQLP(4) = "SELECT * FROM InvListe WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(4) = "InvListe"
            ' Same query as index 2 but loaded under the name DokStavkeZ, so the dataset holds an
            ' independent copy for the price lookup in ZadnjaPC.
            StrSQLP(5) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(5) = "DokStavkeZ"
            StrSQLP(6) = "SELECT * FROM Postava"
            ImenaTablica(6) = "Postava"
            StrSQLP(7) = "SELECT * FROM Dummy"
            ImenaTablica(7) = "Dummy"
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            ' Authent 1 selects Windows integrated security; any other value uses the SQL login
            ' LoginID/Password.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess()

            If PREKO_WEB_SERVISA = True Then
                Dim objNetCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = objNetCredential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Merge pulls the returned tables into the designer datasets; both paths produce
                ' the same table names, so the code below does not depend on which source was
                ' used.
                dsInventura.Merge(ws.XMLDataSet(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                dsInventura.Merge(DAcc.XMLDataSetLok(7, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            TrgKnjDV = New DataView

            With TrgKnjDV
                .Table = dsInventura.Tables("TrgKnj")
                .Sort = "Red_br"
                ' Tip 16 rows are the stock-count headers; the Red_br sort also fixes the
                ' positions that _findRowJedanPoJedan0 returns.
                .RowFilter = "Tip=" + Str(16)
            End With
            TrgKnjCM = Me.BindingContext(TrgKnjDV)

            DokStavkeDV = New DataView

            With DokStavkeDV
                .Table = dsInventura.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Counter"
            End With
            DokStavkeCM = Me.BindingContext(DokStavkeDV)
            Dim V1 As Object = DokStavkeDV.Count

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The Sifra sort is what lets ObracunajInventuru call RobaDV.Find with an article
                ' code. The filter decides which articles PrekopirajSkl copies into a new count.
                .Sort = "Sifra"
                .RowFilter = "Normativ=0 AND RobUsl=1"
            End With
            RobaCM = Me.BindingContext(RobaDV)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsInventura.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = Me.BindingContext(DokStavkeZpcDV)

            InvListeDV = New DataView
            With InvListeDV
                .Table = dsInventura.Tables("InvListe")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only count lines of this document reach the grid, ObracunajInventuru and the
                ' report.
                .RowFilter = "IDB = " + Str(IDB)
            End With
            InvListeCM = Me.BindingContext.Item(InvListeDV)

            ' The grid edits InvListe directly; C1TrueDBGrid1_AfterColUpdate maintains Razlika on
            ' each InvStanje edit.
            C1TrueDBGrid1.SetDataBinding(InvListeDV, "", True)

            DokStavkeZDV = New DataView
            With DokStavkeZDV
                .Table = dsInventura.Tables("DokStavkeZ")
                ' Sorting by RbTK then Rb makes the last row of a filtered view the most recent
                ' one, which ZadnjaPC relies on.
                .Sort = "RbTK, Rb"
            End With
            DokStavkeZCM = Me.BindingContext(DokStavkeZDV)
            ' Ucitaj runs before the text bindings are added, so the header position it sets is
            ' the row those controls show.
            Call Ucitaj()

            txtDatum.DataBindings.Add(New Binding("Text", TrgKnjDV, "Datum"))
            txtDokument.DataBindings.Add(New Binding("Text", TrgKnjDV, "Dokument"))
            lblIDB.DataBindings.Add(New Binding("Text", TrgKnjDV, "Idb"))
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item("InvSaldo").Visible = False

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)
            PONISTI = True
            Call SrediDugmadImages(Me)
            ' With STATDOZV 3 the edit checkbox is shown but cannot be ticked, so an existing
            ' count stays read-only.
            If STATDOZV = 3 Then
                chkOmogIzm.Visible = True
                chkOmogIzm.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            UcitavanjeNeuspjelo = True
            ' Close is posted with BeginInvoke so it runs after Load has returned. FormClosing
            ' then sees UcitavanjeNeuspjelo and skips saving.
            Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.Close))
        End Try
    End Sub

    Public Sub SpremiDataSet()
        Try
            ' Ends edits held by the bound controls and the grid so those values count in
            ' HasChanges and reach the database.
            Me.BindingContext(dsInventura.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(dsInventura.Tables("DokStavke")).EndCurrentEdit()
            If InvListeCM IsNot Nothing Then InvListeCM.EndCurrentEdit()
            If dsInventura.HasChanges = True Then
                ' PROMJENA records whether any stock-count data was written.
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ir As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim objNetCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ir.PreAuthenticate = True
                    ir.Credentials = objNetCredential
                    ir.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' On the web path each table's changes are accepted right after its update, so
                    ' a failure partway leaves only the unsent tables pending. Tables go in a
                    ' fixed order: headers, lines, count lines, Postava, Dummy. DokStavkeZpc and
                    ' DokStavkeZ are never written back.
                    ir.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsInventura, TConnStr2)
                    dsInventura.Tables("TrgKnj").AcceptChanges()
                    ir.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsInventura, TConnStr2)
                    dsInventura.Tables("DokStavke").AcceptChanges()
                    ir.UpdateDst(StrSQLP(4), IMEMDB, "InvListe", dsInventura, TConnStr2)
                    dsInventura.Tables("InvListe").AcceptChanges()
                    ir.UpdateDst(StrSQLP(6), IMEMDB, "Postava", dsInventura, TConnStr2)
                    dsInventura.Tables("Postava").AcceptChanges()
                    ir.UpdateDst(StrSQLP(7), IMEMDB, "Dummy", dsInventura, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "InvListe", dsInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "Postava", dsInventura, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(7), IMEMDB, "Dummy", dsInventura, TConnStr2)
                End If
                ' Marks the whole dataset as saved; FormClosing treats remaining changes as a
                ' failed save.
                dsInventura.AcceptChanges()
            Else
                PROMJENA = False
            End If

            ' Article rows are saved separately to the list database with their own connection
            ' string.
            If dsListe.HasChanges = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim ir As New RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim objNetCredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ir.PreAuthenticate = True
                    ir.Credentials = objNetCredential
                    ir.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ir.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Ucitaj()
        Dim red As DataRow
        ' NOVIDOK False means an existing count is opened for viewing. Its header is located by
        ' IDB, and its RbTK and date are kept for comparison at close. The date, document and grid
        ' stay locked until chkOmogIzm is ticked.
        If NOVIDOK = False Then
            chkOmogIzm.Visible = True
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            DUGME = True
            btnOdustani.Enabled = False

            TrgKnjCM.Position = TekPozTrgKnj
            Dim rw As DataRowView = TrgKnjCM.Current
            red = rw.Row

            RbTK = red.Item("RbTK")
            PocetniDatum = red.Item("datum")
            ' A header without a date falls back to today, so the later DateValue comparison has a
            ' value.
            If IsDBNull(PocetniDatum) Then
                PocetniDatum = DateValue(Now)
            End If

            txtDatum.Enabled = False
            txtDokument.Enabled = False
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.AllowAddNew = False
            btnOdustani.Enabled = False
            C1TrueDBGrid1.TabIndex = 0
        Else
            chkOmogIzm.Visible = False
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)
            Dim rw As DataRowView = TrgKnjCM.Current
            Dim red1 = rw.Row
            PocetniDatum = red1.Item("datum")
            If IsDBNull(PocetniDatum) Then
                PocetniDatum = DateValue(Now)
            End If
            ' The header position is applied before the text bindings are attached in Load, so the
            ' controls show this document's header.
            TrgKnjCM.Position = TekPozTrgKnj
            PrekopirajSkl()
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True
        End If
        ' RedBrDok is also used for the header description and the Red_br of generated lines.
        lblRB.Text = RedBrDok.ToString
    End Sub

    Private Sub frmInventura_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the form's date and document plus the IzrUk totals into this document's header row,
    ''' then resets the posting fields of every line of the document. It requires IzrUk to have run
    ''' first, and errors are only shown, not rethrown.
    ''' </summary>
    Private Sub Spremi()
        Try
            Dim Rw As DataRowView
            ' Reapplies the header view's sort and filter so the position found refers to the Tip
            ' 16 list the currency manager is bound to.
            TrgKnjDV.Sort = "Red_br"
            TrgKnjDV.RowFilter = "Tip=" + Str(16)
            TekPozTrgKnj = _findRowJedanPoJedan0(IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            TrgKnjCM.Position = TekPozTrgKnj

            Rw = TrgKnjCM.Current
            Rw.Item("Marza") = 0
            Rw.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
            Rw.Item("Dokument") = txtDokument.Text
            Rw.Item("Opis") = "Popis br." + Str(RedBrDok)
            Rw.Item("RbTK") = RbTK
            Rw.Item("SlobVez") = 0
            Rw.Item("RbTK") = RbTK
            ' Each header amount is outgoing total minus incoming total, for example PV lines of
            ' 30 on Tip 18 and 50 on Tip 17 give PVBPDV = 30 - 50 = -20.
            Rw.Item("NV") = UkIzlIznNV - UkUlIznNV
            Rw.Item("SlobVez") = 0
            Rw.Item("PVBPDV") = UkPVBPDVizl - UkPVBPDVUl
            Rw.Item("PDV") = UkPDVIzl - UkPDVUl
            Rw.Item("PV") = UkPVSaPDVIzl - UkUlIznPV
            Rw.EndEdit()

            Dim Rw1 As DataRowView
            Dim Row As DataRow

            ' Saves the caller's filter and restores it after the loop, so the rest of the form
            ' sees DokStavkeDV as before.
            Dim FilterString = DokStavkeDV.RowFilter
            DokStavkeDV.RowFilter = "IDB = " + Str(IDB)
            For Each Rw1 In DokStavkeDV
                Row = Rw1.Row
                Row.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString

                ' Tip 17 lines post their NV and PV as negative credits, while every other line
                ' posts them as positive; debit columns are always zeroed.
                If Row.Item("Tip") = 17 Then
                    Row.Item("PotrazujeN") = -Row.Item("NV")
                    Row.Item("PotrazujeP") = -Row.Item("PV")
                Else
                    Row.Item("PotrazujeN") = Row.Item("NV")
                    Row.Item("PotrazujeP") = Row.Item("PV")
                End If

                Row.Item("DugujeN") = 0
                Row.Item("DugujeP") = 0
                Row.EndEdit()
            Next
            DokStavkeDV.RowFilter = FilterString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the count lines for a new document, one InvListe row for each article visible in
    ''' RobaDV. The counted quantity and value start equal to the book values, so Razlika starts at
    ''' 0, and an untouched line produces no stock line in ObracunajInventuru.
    ''' </summary>
    Private Sub PrekopirajSkl()

        Dim V As Object = RobaDV.Count
        Dim Rw1 As DataRowView
        Dim Row1, RowDst As DataRow
        For Each Rw1 In RobaDV
            Row1 = Rw1.Row
            RowDst = dsInventura.Tables("InvListe").NewRow
            RowDst.Item("Idb") = IDB
            RowDst.Item("Sifra") = Row1.Item("Sifra")
            RowDst.Item("Naziv") = Row1.Item("Naziv")
            RowDst.Item("Artikl") = Row1.Item("Artikl")
            RowDst.Item("Spec") = Row1.Item("Spec")
            RowDst.Item("Jed_mj") = Row1.Item("Jed_mj")

            ' The book quantity and balances are read from the Roba columns named by GTekKol,
            ' GTekSaldN and GTekSaldP.
            RowDst.Item("TekKol") = Row1.Item(GTekKol)
            RowDst.Item("TekSaldN") = Row1.Item(GTekSaldN)
            RowDst.Item("TekSaldP") = Row1.Item(GTekSaldP)

            RowDst.Item("InvStanje") = Row1.Item(GTekKol)
            RowDst.Item("InvSaldo") = Row1.Item(GTekSaldN)

            RowDst.Item("Razlika") = 0

            RowDst.Item("BrSkl") = SklBroj

            dsInventura.Tables("InvListe").Rows.Add(RowDst)
            RowDst.EndEdit()

        Next
    End Sub

    ''' <summary>
    ''' Keeps Razlika in step with the counted quantity: InvStanje 8 against TekKol 10 gives Razlika
    ''' -2, which ObracunajInventuru later turns into a Tip 18 line of quantity 2.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            Dim UpdatedColumnName As Object = C1TrueDBGrid1.Col
            ' The grid reports a display column index, so the bound field name is looked up to
            ' tell which column was edited.
            Dim ColumnField As Object = C1TrueDBGrid1.Splits(0).DisplayColumns(UpdatedColumnName).DataColumn.DataField

            Dim Row As DataRowView = InvListeCM.Current
            If ColumnField = "InvStanje" Then
                Row.Item("Razlika") = Row("InvStanje") - Row("TekKol")
                Row.EndEdit()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Shows a dotted cell border on locked columns and a solid one on editable ones. A locked
    ''' split forces the dotted border and a grey background whatever the column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim columnField As Object = C1TrueDBGrid1.Splits(0).DisplayColumns(C1TrueDBGrid1.Col).DataColumn.DataField
        If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(columnField).locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        End If
        If C1TrueDBGrid1.Splits(0, 0).Locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
            C1TrueDBGrid1.Splits(0, 0).Style.BackColor = Color.Gainsboro
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds this document's stock lines from the count: existing Tip 17/18 lines for IDB are
    ''' deleted first, so repeated saves do not duplicate them. Each count line with a positive
    ''' Razlika becomes a Tip 17 line and each negative one a Tip 18 line; zero differences add
    ''' nothing.
    ''' </summary>
    Private Sub ObracunajInventuru()
        Dim Rw1 As DataRowView
        Dim Row1, Row2 As DataRow
        Dim i, PW, vPc, Mjera, SifRepro, PcsaPDV, Repro, StP, Jcj0 As Object
        Dim brStavke As Long
        Dim RwBrisi As DataRowView

        Dim FilterString = DokStavkeDV.RowFilter
        DokStavkeDV.RowFilter = "IDB = " + Str(IDB) + " And Tip in(17,18)"


        ' Each pass deletes the row the currency manager currently points at. A deleted row drops
        ' out of the filtered view, so the next pass reaches another one. The number of passes is
        ' fixed beforehand at the count of matching rows.
        For brStavke = 0 To DokStavkeDV.Count - 1
            RwBrisi = DokStavkeCM.Current
            RwBrisi.Delete()
        Next
        ' The filter is restored before the new lines are added, so DokStavkeDV again shows what
        ' callers expect.
        DokStavkeDV.RowFilter = FilterString
        Dim MaxRB = RobaDV.Count

        For Each Rw1 In InvListeDV
            Row1 = Rw1.Row
            SifRepro = Row1.Item("Sifra")
            vPc = 0
            PcsaPDV = 0
            StP = 0
            Mjera = 1

            ' Find needs the Sifra sort set in Load. An article not in RobaDV keeps price 0, VAT
            ' rate 0 and Mjera 1, so its generated line carries zero values.
            i = RobaDV.Find(SifRepro)
            If i > -1 Then
                RobaCM.Position = i
                Row2 = CType(RobaCM.Current, DataRowView).Row
                ' The selling price comes from the latest matching document line via ZadnjaPC, not
                ' from the article row; PCsaPDV is taken from the article.
                vPc = ZadnjaPC(SifRepro)
                PcsaPDV = Row2.Item("PCsaPDV")
                StP = Row2.Item("StopaPDV")
                Mjera = Row2.Item("Mjera")
                ' A zero Mjera is replaced by 1.
                If Mjera = 0 Then Mjera = 1
            End If

            ' Surplus: Razlika 5 gives Kolicina 5 and Izlaz -5, with PV = price x 5 and PVSaPDV =
            ' PCsaPDV x 5.
            If Row1.Item("Razlika") > 0 Then
                Dim Row As DataRow = dsInventura.Tables("DokStavke").NewRow
                Row.Item("Sadrzaj") = "Popis br." + RedBrDok.ToString
                Row.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
                Row.Item("Sifra") = Row1.Item("Sifra")
                Row.Item("Tip") = 17
                Row.Item("Idb") = IDB
                Row.Item("RbTK") = RbTK
                Row.Item("BrSkl") = SklBroj
                Row.Item("Naziv") = Row1.Item("Naziv")
                Row.Item("Red_br") = RedBrDok
                Row.Item("Mjera") = Mjera
                Row.Item("Kolicina") = Row1.Item("Razlika")
                Row.Item("Jed_cj") = 0
                Row.Item("NC") = 0
                Row.Item("RabatPost") = 0
                Row.Item("Vrednost") = 0
                Row.Item("NV") = 0

                Row.Item("PC") = vPc
                Row.Item("PocPC") = vPc

                Row.Item("PV") = vPc * Row1.Item("Razlika")
                Row.Item("PVSaPDV") = PcsaPDV * Row1.Item("Razlika")

                Jcj0 = vPc * Row1.Item("Razlika")
                ' PW is the VAT part of the line value: Jcj0 50 at StP 25 gives 50 x 1.25 - 50 =
                ' 12.5. Formatting as FIXED rounds it to two decimals before it is stored as PDV.
                PW = Jcj0 * (1 + (StP / 100)) - (Jcj0)
                Repro = CDbl(Format(PW, "FIXED"))
                Row.Item("PDV") = Repro

                Row.Item("Ulaz") = 0
                Row.Item("Izlaz") = -Row1.Item("Razlika")

                Row.Item("StopaPDV") = StP

                Row.Item("Jed_cjVal") = 0
                Row.Item("Vrednost") = 0
                Row.Item("VrednostVal") = 0
                Row.Item("ZavTrPost") = 0
                Row.Item("ZavTrIzn") = 0
                Row.Item("MarzaPost") = 0
                Row.Item("MarzaIzn") = 0

                Row.Item("DugujeN") = 0
                Row.Item("DugujeP") = 0
                Row.Item("PotrazujeN") = 0
                Row.Item("PotrazujeP") = 0

                ' NV stays 0 on both line types; FormClosing then runs ObračunajPrometDokumenta
                ' for types 17 and 18 over DokStavke before totals are summed again.
                dsInventura.Tables("DokStavke").Rows.Add(Row)
                Row.EndEdit()
            End If
            ' Shortage: Razlika -3 gives a positive Kolicina of 3 and Izlaz 3. With price 10, PV
            ' and PVSaPDV are both 30, and PDV is 7.5 at a VAT rate of 25.
            If Row1.Item("Razlika") < 0 Then
                Dim Row As DataRow = dsInventura.Tables("DokStavke").NewRow
                Row.Item("Sadrzaj") = "Popis br." + RedBrDok.ToString
                Row.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
                Row.Item("Sifra") = Row1.Item("Sifra")
                Row.Item("Tip") = 18
                Row.Item("Idb") = IDB
                Row.Item("RbTK") = RbTK
                Row.Item("BrSkl") = SklBroj
                Row.Item("Naziv") = Row1.Item("Naziv")
                Row.Item("Red_br") = RedBrDok
                Row.Item("Mjera") = Mjera
                Row.Item("Kolicina") = -Row1.Item("Razlika")

                Row.Item("Jed_cj") = 0
                Row.Item("NC") = 0
                Row.Item("RabatPost") = 0
                Row.Item("Vrednost") = 0
                Row.Item("NV") = 0

                Row.Item("PC") = vPc
                Row.Item("PocPC") = vPc

                Row.Item("PV") = -1 * vPc * Row1.Item("Razlika")
                Row.Item("PVSaPDV") = -1 * vPc * Row1.Item("Razlika")

                Jcj0 = (-1) * vPc * Row1.Item("Razlika")
                PW = Jcj0 * (1 + (StP / 100)) - (Jcj0)
                Repro = CDbl(Format(PW, "FIXED"))
                Row.Item("PDV") = Repro

                Row.Item("Ulaz") = 0
                Row.Item("Izlaz") = -Row1.Item("Razlika")

                Row.Item("StopaPDV") = StP

                Row.Item("Jed_cjVal") = 0
                Row.Item("Vrednost") = 0
                Row.Item("VrednostVal") = 0
                Row.Item("ZavTrPost") = 0
                Row.Item("ZavTrIzn") = 0
                Row.Item("MarzaPost") = 0
                Row.Item("MarzaIzn") = 0

                Row.Item("DugujeN") = 0
                Row.Item("DugujeP") = 0
                Row.Item("PotrazujeN") = 0
                Row.Item("PotrazujeP") = 0

                dsInventura.Tables("DokStavke").Rows.Add(Row)
                Row.EndEdit()
            End If
        Next
    End Sub

    Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged
    End Sub

    ''' <summary>
    ''' Sums this document's Tip 17 and Tip 18 lines into the incoming and outgoing totals that
    ''' Spremi writes to the header. Every total is reset to 0 first, so an empty document leaves
    ''' all totals at 0.
    ''' </summary>
    Public Sub IzrUk()
        Try
            Dim FilterString = DokStavkeDV.RowFilter
            DokStavkeDV.RowFilter = "Idb" & "=" & Str(IDB)
            Dim dw As DataView = DokStavkeDV
            Dim row As DataRow
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkPVSaPDVUl = 0
            UkPVBPDVUl = 0
            UkPDVUl = 0
            UkPVSaPDVIzl = 0
            UkPVBPDVizl = 0
            UkPDVIzl = 0
            UkIzlIznNV = 0
            ' The early exit still restores the caller's filter.
            If DokStavkeDV.Count = 0 Then
                DokStavkeDV.RowFilter = FilterString
                Exit Sub
            End If
            For Each r As DataRowView In dw
                row = r.Row
                If row.Item("Tip") = 17 Then
                    UkUlIznNV = UkUlIznNV + row.Item("NV")
                    UkUlIznPV = UkUlIznPV + row.Item("PVSaPDV")
                    UkPVSaPDVUl = UkPVSaPDVUl + row.Item("PVSaPDV")
                    UkPVBPDVUl = UkPVBPDVUl + row.Item("PV")
                    UkPDVUl = UkPDVUl + row.Item("PDV")
                End If
                If row.Item("Tip") = 18 Then
                    UkIzlIznNV = UkIzlIznNV + row.Item("NV")
                    ' The outgoing gross total adds VAT to PVSaPDV once more: PVSaPDV 30 at
                    ' StopaPDV 25 adds 37.5.
                    UkPVSaPDVIzl = UkPVSaPDVIzl + row.Item("PVSaPDV") * (1 + (row.Item("StopaPDV") / 100))
                    UkPVBPDVizl = UkPVBPDVizl + row.Item("PV")
                    UkPDVIzl = UkPDVIzl + row.Item("PDV")
                End If
            Next
            DokStavkeDV.RowFilter = FilterString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the selling price of the latest line for the article among types 0, 1, 6, 17 and 21,
    ''' or 0 when none exists. Because DokStavkeZDV is sorted by RbTK then Rb, the last row of the
    ''' filtered view is the most recent one. The filter stays applied after the call.
    ''' </summary>
    Public Function ZadnjaPC(ByVal MSifra As Object) As Object
        Dim Cijena As Object = 0
        DokStavkeZDV.RowFilter = "Sifra " + "='" + MSifra + "'And Tip in(1,0,6,17,21)"
        If DokStavkeZDV.Count > 0 Then
            Dim row As DataRowView = DokStavkeZDV.Item(DokStavkeZDV.Count - 1)
            Cijena = row.Item("PC")
        Else
            Cijena = 0
        End If
        Return Cijena
    End Function

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' DEST 0 shows the report on screen and any other value sends it to the printer. Postava and
    ''' Dummy are saved first so the report reads current header data from them.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim p = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim s = System.IO.Directory.GetParent(p).FullName
        s = System.IO.Directory.GetParent(s).FullName
        Dim FromDir = s + "\Knjig"

        Cursor.Current = Cursors.WaitCursor
        spremiPostavuUBazu(Me, dsInventura)
        Call spremiDummy()

        ImeReporta = "POPIS"
        ' The list's second entry gives OBLIK 2, which selects POPIS2.rpt under MatReporti in the
        ' application folder.
        OBLIK = ListBox1.SelectedIndex + 1

        ImeFajlReport = ImeReporta + Trim(Str(OBLIK)) + ".rpt"
        PunoImeReporta = TekPath + "\MatReporti\" + ImeReporta + Trim(Str(OBLIK)) + ".rpt"

        dsRPT = dsInventura
        RPTSortTableIme = ""
        RPTSortField1 = ""
        RPTSortField2 = ""
        RPTSortField3 = ""

        ' Restricts the report to the count lines of this document.
        ReportFormula = "{InvListe.Idb}=" + Str(IDB)

        If DEST = 0 Then
            stampajReportNaEkran(OBLIK)
        Else
            stampajReportNaPapir(OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Keeps a single Dummy row carrying this document's header for the report. It creates the row
    ''' when the table is empty, and otherwise overwrites whichever row the table's currency manager
    ''' points at. All fields are blanked first, then the header values are filled in.
    ''' </summary>
    Sub spremiDummy()
        '-------------- spremanje u dummy -----------------
        Dim redak As DataRow
        Dim j

        Dim dwDummy As DataView = New DataView
        dwDummy.Table = dsInventura.Tables("Dummy")
        Dim cmDummy As CurrencyManager = Me.BindingContext(dsInventura.Tables("Dummy"))
        Dim rwDummy As DataRowView
        Dim rowDummy As DataRow
        ' j records whether the row is new and must be added to the table after filling.
        If dwDummy.Count = 0 Then
            j = True
            rowDummy = dsInventura.Tables("Dummy").NewRow
        Else
            j = False
            rwDummy = cmDummy.Current
            rowDummy = rwDummy.Row
        End If
        rowDummy.Item("Text1") = ""
        rowDummy.Item("Text2") = ""
        rowDummy.Item("Text3") = ""
        rowDummy.Item("Text4") = ""
        rowDummy.Item("Text5") = ""
        rowDummy.Item("Text6") = ""
        rowDummy.Item("Text7") = ""
        rowDummy.Item("Text8") = ""
        rowDummy.Item("Text9") = ""
        rowDummy.Item("Text10") = ""
        rowDummy.Item("Text11") = ""
        rowDummy.Item("Text12") = ""
        rowDummy.Item("Text13") = ""
        rowDummy.Item("Text14") = ""
        rowDummy.Item("Text15") = ""
        rowDummy.Item("Text16") = ""
        rowDummy.Item("Text17") = ""
        rowDummy.Item("Text18") = ""
        rowDummy.Item("Text19") = ""
        rowDummy.Item("Text20") = ""
        rowDummy.Item("Text21") = ""
        rowDummy.Item("Text22") = ""
        rowDummy.Item("Text23") = ""
        rowDummy.Item("Text24") = ""
        rowDummy.Item("Text25") = ""
        rowDummy.Item("Text26") = ""
        rowDummy.Item("Text27") = ""
        rowDummy.Item("Text28") = ""
        rowDummy.Item("Text29") = ""
        rowDummy.Item("Text30") = ""
        rowDummy.Item("Text31") = ""
        rowDummy.Item("Text32") = ""
        rowDummy.Item("Text33") = ""
        rowDummy.Item("Text34") = ""
        rowDummy.Item("Text35") = ""
        rowDummy.Item("Text36") = ""
        rowDummy.Item("Text37") = ""
        rowDummy.Item("Text38") = ""
        rowDummy.Item("Text39") = ""
        rowDummy.Item("Text40") = ""
        rowDummy.Item("Text41") = ""
        rowDummy.Item("Text42") = ""
        rowDummy.Item("Text43") = ""
        rowDummy.Item("Text44") = ""
        rowDummy.Item("Text45") = ""
        rowDummy.Item("Memo") = ""
        rowDummy.Item("Broj1") = 0
        rowDummy.Item("Broj2") = 0
        rowDummy.Item("Broj3") = 0
        rowDummy.Item("Broj4") = 0
        rowDummy.Item("Broj5") = 0
        rowDummy.Item("Broj6") = 0
        rowDummy.Item("Broj7") = 0
        rowDummy.Item("Broj8") = 0
        rowDummy.Item("Broj9") = 0
        rowDummy.Item("Broj10") = 0
        rowDummy.Item("Broj11") = 0
        rowDummy.Item("Broj12") = 0
        rowDummy.Item("Broj13") = 0
        rowDummy.Item("Broj14") = 0
        rowDummy.Item("Broj15") = 0
        rowDummy.Item("Broj16") = 0
        rowDummy.Item("Broj17") = 0
        rowDummy.Item("Broj18") = 0
        rowDummy.Item("Broj19") = 0
        rowDummy.Item("Broj20") = 0

        rowDummy.Item("Text1") = txtDatum.Text
        rowDummy.Item("Text3") = txtDokument.Text
        rowDummy.Item("Text4") = TekSkladiste
        rowDummy.Item("Text5") = ""
        rowDummy.Item("Text6") = lblRB.Text
        rowDummy.Item("Text7") = lblIDB.Text

        If j = True Then
            dsInventura.Tables("Dummy").Rows.Add(rowDummy)
        End If
        rowDummy.EndEdit()

        '---------------------------------------------------
        If dwDummy.Count = 2 Then
            cmDummy.Position = 1
            rwDummy = cmDummy.Current
            rwDummy.Delete()
            dsInventura.Tables("Dummy").AcceptChanges()
        End If
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged

    End Sub

    ''' <summary>
    ''' Ticking the box unlocks the grid, date and document for an existing count; FormClosing saves
    ''' such a document only while the box is ticked. Unticking restores the locked, grey
    ''' appearance.
    ''' </summary>
    Private Sub chkOmogIzm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzm.Click
        If chkOmogIzm.Checked = True Then
            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0).DisplayColumns("InvStanje").Style.BackColor = Color.White
            txtDatum.Enabled = True
            txtDokument.BackColor = Color.White
            txtDokument.Enabled = True
        Else
            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0).DisplayColumns("InvStanje").Style.BackColor = Color.Gainsboro
            txtDatum.Enabled = False
            txtDokument.BackColor = Color.Gainsboro
            txtDokument.Enabled = False
        End If
    End Sub
End Class
