Imports System.IO
Imports System.Net
Imports System.Timers
Imports System.Data.OleDb
Imports DataAccessLayer

Public Class frmListRadNal

    ''' <summary>
    ''' Connection string built in Load and rebuilt by Button1_Click for another year's database.
    ''' Every later load, refresh and save call uses whichever value it holds at that moment.
    ''' </summary>
    Private TConnStr4
    ''' <summary>
    ''' Parallel arrays indexed from 1. StrSQLP(i) selects all rows of the table named in
    ''' ImenaTablica(i), and index 0 is not used. Load passes a count of 5, so all five tables load.
    ''' Button1_Click passes 2, so only ListRadNal and RadniNalozi are reloaded.
    ''' </summary>
    Private StrSQLP(5) As String, ImenaTablica(5) As String
    Private ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each CurrencyManager comes from the form's BindingContext for the DataView of the same
    ''' prefix. Its Position and Current pick a row of that view as currently filtered and sorted,
    ''' and the delete loops rely on Current.
    ''' </summary>
    Private ListRadNalCM, RadniNaloziCM, RadNalProizvCM As CurrencyManager
    Private ListRadNalDV, RadniNaloziDV, RadNalProizvDV As DataView
    Private TekPath, TPoz, sqlDEMO_K As Object
    ''' <summary>
    ''' Filled by the multi-row delete: the index is a grid row position, and the value is that
    ''' row's Idb, or -1 for rows that were not selected.
    ''' </summary>
    Private marked() As Long
    ''' <summary>
    ''' Incremental-search text built by C1TrueDBGrid1_KeyPress. It is cleared by Timer2 two seconds
    ''' later or when the grid column changes.
    ''' </summary>
    Private _searchString As String = String.Empty

    ''' <summary>
    ''' Filter fragments concatenated into ListRadNalDV.RowFilter as status + period + product. The
    ''' period and product parts start with " AND " so they can follow the status part. The sqlRP*
    ''' twins hold the same conditions in report-formula syntax for Stampaj.
    ''' </summary>
    Private sqlZavrsen = "", sqlPeriod = "", sqlProizvod = "", sqlRPZavrsen = "", sqlRPPeriod = "", sqlRPProizvod = ""
    ''' <summary>
    ''' POC stays True while Load runs so that rbtSve_CheckedChanged ignores the initial check. The
    ''' UkUk* fields hold the totals IzrUk shows.
    ''' </summary>
    Private POC As Object, UkUkNormVr = 0, UkUkIzdNormVr = 0, UkUkVr = 0, UkUkOdst = 0


    ''' <summary>
    ''' Any pending grid edit or pending mark is written to the database on every close, including
    ''' the closes from btnIzlaz, btnPreslikaj and copy mode.
    ''' </summary>
    Private Sub frmListRadNal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SpremiDataSet()
    End Sub

    ''' <summary>
    ''' Builds the connection, loads the five tables into dsListRadNal, creates the three views and
    ''' their managers, then adapts the layout to copy mode, read-only mode and single- or
    ''' multi-product work orders. The order matters: POC goes False only after rbtSve has been
    ''' checked.
    ''' </summary>
    Private Sub frmListRadNal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Two-second delay after the last typed character before the search text is discarded.
            Timer2.Interval = 2000
            ' Holds one entry per deleted work-order line: column 1 is Idb, column 2 is Sifra,
            ' column 3 is Ids. lblBriši fills entries from index 1, so index 0 is not used.
            ReDim ObrisaneStavke(900, 3)
            POC = True

            StrSQLP(1) = "SELECT * FROM ListRadNal" : ImenaTablica(1) = "ListRadNal"
            StrSQLP(2) = "SELECT * FROM RadniNalozi" : ImenaTablica(2) = "RadniNalozi"
            StrSQLP(3) = "SELECT * FROM RadNalProizv" : ImenaTablica(3) = "RadNalProizv"
            StrSQLP(4) = "SELECT * FROM Postava" : ImenaTablica(4) = "Postava"
            StrSQLP(5) = "SELECT * FROM Dummy" : ImenaTablica(5) = "Dummy"

            ' Authent 1 selects Windows integrated security. Any other value uses the SQL login
            ' globals.
            If ZDekl.Authent = 1 Then TConnStr4 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI" Else TConnStr4 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches return a DataSet with the requested tables. Merge copies it into the
            ' designer-created dsListRadNal, so the bindings set up below see the same table
            ' objects.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCrdnt As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = objCrdnt
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsListRadNal.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr4))
            Else
                dsListRadNal.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr4))
            End If


            ' In DEMO mode the list shows only rows with Red_br up to 10. Otherwise the filter is
            ' empty.
            If ZDekl.DEMO Then sqlDEMO_K = "Red_br<=10" Else sqlDEMO_K = ""

            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsListRadNal.Tables("ListRadNal")
                .RowFilter = sqlDEMO_K
                .Sort = "Red_br"
            End With
            ListRadNalCM = Me.BindingContext(ListRadNalDV)

            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = dsListRadNal.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' All three fragments still hold their initial empty strings here, so this view
                ' starts unfiltered.
                .RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
                .Sort = "Red_br"
            End With
            RadniNaloziCM = Me.BindingContext(RadniNaloziDV)
            Dim BrRadNal = RadniNaloziDV.Count

            ' The grid shows ListRadNalDV. The other two views are used only for child-row edits
            ' and deletes.
            C1TrueDBGrid1.SetDataBinding(ListRadNalDV, "", True)

            RadNalProizvDV = New DataView
            With RadNalProizvDV
                .Table = dsListRadNal.Tables("RadNalProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            RadNalProizvCM = Me.BindingContext(RadNalProizvDV)

            ' Copy mode (PRESLIKAJ True or 3): the form becomes a picker for copying a work order.
            ' It hides creation and editing controls, shows the year panel and removes the context
            ' menu. Mode 3 also disables opening a document.
            If ZDekl.PRESLIKAJ = True Or ZDekl.PRESLIKAJ = 3 Then
                btnPreslikaj.Left = btnOtvori.Left
                btnNova.Visible = False
                Label3.Visible = False
                pnlGodina.Visible = True
                txtGodina.Text = ZDekl.GODINA.ToString
                C1TrueDBGrid1.ContextMenu = Nothing
                GroupBox1.Visible = False
                TextBox1.Top = 12
                C1TrueDBGrid1.Top = 33
                C1TrueDBGrid1.Height = 377
                GroupBox3.Visible = False
                If ZDekl.PRESLIKAJ = 3 Then btnOtvori.Enabled = False
            Else
                btnPreslikaj.Visible = False
                pnlGodina.Visible = False
                C1TrueDBGrid1.Height = 293
            End If

            IzrUk()
            ' If this raises CheckedChanged, the handler returns at once because POC is still
            ' True.
            rbtSve.Checked = True
            lblPeriod.Text = "Čitava godina"
            lblProizvod.Text = "Svi"
            ' The default status fragment is only stored here. It reaches ListRadNalDV.RowFilter
            ' the next time a radio button, period or product handler rebuilds the filter.
            sqlZavrsen = "Status<>'hz'"
            sqlRPZavrsen = "{ListRadNal.Status}<>'hz'"

            ' The selected index plus one becomes ZDekl.OBLIK, which picks the report file suffix
            ' in Stampaj. For example, "2.oblik" gives suffix 2.
            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.SetSelected(0, True)

            SrediDugmadImages(Me)
            Dim bit As System.Drawing.Bitmap = btnProizvod.Image
            bit.MakeTransparent()
            bit = btnPeriod.Image
            bit.MakeTransparent()

            PodesiVerzijuUProzoru()

            ' PONISTI starts True, meaning cancelled, until an action such as btnPreslikaj sets it
            ' False.
            PONISTI = True

            POC = False

            ' STATDOZV 3 is read-only mode. It disables new documents, and TZabrIzmjene makes
            ' Label3_Click refuse to open the edit panel.
            If ZDekl.STATDOZV = 3 Then
                btnNova.Enabled = False
                TZabrIzmjene = True
            End If

            ' With BRPROIZPODOK 2, a work order carries several products. The grid shows Opis
            ' instead of the single-product columns, and the product filter is hidden.
            If BRPROIZPODOK = 2 Then
                btnProizvod.Visible = False
                lblProizvod.Visible = False
                Label2.Visible = False
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Opis").Visible = True
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SifraProizvoda").Visible = False
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NazivProizvoda").Visible = False
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Visible = False

            Else
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Opis").Visible = False
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("SifraProizvoda").Visible = True
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NazivProizvoda").Visible = True
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Kolicina").Visible = True
            End If

        Catch ex As Exception
            ' An exception skips the remaining setup steps, so later layout and mode settings are
            ' not applied.
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Opens the current row in the matching editor form. First it copies the row's fields into
    ''' shared globals, then it reloads all three tables and returns the grid to the row it was on.
    ''' </summary>
    Private Sub btnOtvori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtvori.Click
        Try
            If ListRadNalDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
            TPoz = C1TrueDBGrid1.BindingContext(ListRadNalDV).Position

            ' Last row in the view's current Red_br order. Its Idb is used below to set ZADNJIDOK,
            ' which flags whether the opened document is that last row.
            Dim RecRedNalog = ListRadNalDV.Item(ListRadNalDV.Count - 1)
            Dim Last_Idb = RecRedNalog.Item("Idb")

            Cursor.Current = Cursors.WaitCursor

            Dim DRV As DataRowView = ListRadNalCM.Current

            IDB = DRV("Idb")

            RedBrDok = DRV("Red_br") : RbTK = DRV("RbTK")

            If ZDekl.DEMO = True Then
                ' In DEMO mode any row with Red_br 10 or higher cannot be opened.
                If RedBrDok > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", 0, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            RBRNL = DRV("Red_br")

            PreslIDBRadNal = DRV("Idb")
            preslRed_br = DRV("Red_br")

            ' Null replacements: counts and values become 0, Kolicina becomes 1 and product code
            ' and name become empty. The editor therefore receives no DBNull.
            If IsDBNull(DRV("BrKomIzd")) = False Then PreslBrKomIzd = DRV("BrKomIzd") Else PreslBrKomIzd = 0
            If IsDBNull(DRV("UkVr")) = False Then PreslUkVr = DRV("UkVr") Else PreslUkVr = 0
            If IsDBNull(DRV("BrKomSkl")) = False Then PreslBrKomSkl = DRV("BrKomSkl") Else PreslBrKomSkl = 0
            If IsDBNull(DRV("Kolicina")) = False Then preslKolicina = DRV("Kolicina") Else preslKolicina = 1
            If IsDBNull(DRV("Kolicina")) = False Then preslKolicina = DRV("Kolicina") Else preslKolicina = 1
            If IsDBNull(DRV("SifraProizvoda")) = False Then ZDekl.preslSifraProizvoda = DRV("SifraProizvoda") Else ZDekl.preslSifraProizvoda = ""
            If IsDBNull(DRV("NazivProizvoda")) = False Then ZDekl.preslNazivProizvoda = DRV("NazivProizvoda") Else ZDekl.preslNazivProizvoda = ""
            If IsDBNull(DRV("BrKomIzd")) = False Then PreslBrKomIzd = DRV("BrKomIzd") Else PreslBrKomIzd = 0
            If IsDBNull(DRV("UkVr")) = False Then PreslUkVr = DRV("UkVr") Else PreslUkVr = 0
            If IsDBNull(DRV("BrKomSkl")) = False Then PreslBrKomSkl = DRV("BrKomSkl") Else PreslBrKomSkl = 0
            ' Unit is fixed to "kom" for every opened document.
            preslJed_mj = "kom"

            If ZDekl.IDB = Last_Idb Then ZADNJIDOK = True Else ZADNJIDOK = False
            NOVIDOK = False


            ' Outside copy mode the editor form depends on BRPROIZPODOK, 1 or 2. In copy mode the
            ' copy form opens and this list then closes.
            If ZDekl.PRESLIKAJ = False Then
                If BRPROIZPODOK = 1 Then
                    Dim frmKnjiga As New frmRadniNalog
                    frmKnjiga.ShowDialog()
                    frmKnjiga.Dispose()

                End If

                If BRPROIZPODOK = 2 Then
                    Dim frmNalog As New frmRadniNalogVise
                    frmNalog.ShowDialog()
                    frmNalog.Dispose()

                End If
            Else
                Dim frmPrKnjiga As New frmPreslikajRadniNalog
                frmPrKnjiga.ShowDialog()
                frmPrKnjiga.Dispose()

                ' Execution continues after Close, so the refresh and repositioning below still
                ' run in copy mode.
                Me.Close()
            End If

            ' Reloads the three tables from the database so the list reflects whatever the editor
            ' saved.
            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))
            RefreshTable(dsListRadNal, "RadniNalozi", TConnStr4, IMEMDB, StrSQLP(2))
            RefreshTable(dsListRadNal, "RadNalProizv", TConnStr4, IMEMDB, StrSQLP(3))

            IzrUk()

            ' Restores the row position saved before the editor opened.
            C1TrueDBGrid1.BindingContext(ListRadNalDV).Position = TPoz
            C1TrueDBGrid1.Focus()
            ' Leaves PRESLIKAJ False so the next open starts in normal mode.
            ZDekl.PRESLIKAJ = False

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub
 
    ''' <summary>
    ''' Creates a new work order. It computes the next Idb and Red_br, inserts and saves a
    ''' placeholder row, then opens the editor. If the editor ends with PONISTI True, the
    ''' placeholder row is found again by Idb, deleted and the deletion saved.
    ''' </summary>
    Private Sub btnNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNova.Click

        Try
            If ZDekl.DEMO = True Then
                If ListRadNalDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", 0, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            ' Refreshes before numbering so rows saved by others since the last load count toward
            ' the next Idb.
            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))

            Dim rowfilterlistradnal = ListRadNalDV.RowFilter
            Dim sortlistradnal = ListRadNalDV.Sort
            ' The filter is cleared and the sort switched to Idb so the last row carries the
            ' largest Idb in the table. For example, Idb values 3, 7, 5 give ZDekl.IDB = 8.
            ListRadNalDV.RowFilter = ""
            ListRadNalDV.Sort = "Idb"
            If ListRadNalDV.Count > 0 Then
                Dim RecNalog = ListRadNalDV(ListRadNalDV.Count - 1)
                ZDekl.IDB = RecNalog("Idb")
                ZDekl.IDB = ZDekl.IDB + 1
            Else
                ZDekl.IDB = 1
            End If

            ' Red_br is taken from the last row of the restored, filtered view in Red_br order.
            ' For example, a last Red_br of 12 gives RedBrDok 13, and an empty view gives 1.
            ListRadNalDV.RowFilter = rowfilterlistradnal
            ListRadNalDV.Sort = sortlistradnal
            ListRadNalDV.Sort = "Red_br"
            If ListRadNalDV.Count > 0 Then
                Dim RecNalog = ListRadNalDV(ListRadNalDV.Count - 1)
                RedBrDok = RecNalog("Red_br")
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
            End If

            ' DodajRedListRadNal reads the IDB and RedBrDok globals set above. Saving immediately
            ' puts the row in the database before the editor opens.
            DodajRedListRadNal()
            SpremiDataSet()

            ' NOVIDOK True tells the editor the document is new. btnOtvori sets it False.
            NOVIDOK = True

            If BRPROIZPODOK = 1 Then
                Dim frmKnjiga As New frmRadniNalog
                frmKnjiga.ShowDialog()
                frmKnjiga.Dispose()
            End If

            If BRPROIZPODOK = 2 Then
                Dim frmNalog As New frmRadniNalogVise
                frmNalog.ShowDialog()
                frmNalog.Dispose()
            End If

            If PONISTI = False Then
                RefreshTable(dsListRadNal, "RadniNalozi", TConnStr4, IMEMDB, StrSQLP(2))
                RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))
                RefreshTable(dsListRadNal, "RadNalProizv", TConnStr4, IMEMDB, StrSQLP(3))
                _findRowJedanPoJedan0(RedBrDok.ToString, "Red_br", ListRadNalCM, ListRadNalDV)
                ' Setting Position to Count places the grid on the last row, because
                ' CurrencyManager clamps an out-of-range position to the last index.
                ListRadNalCM.Position = ListRadNalDV.Count
            Else
                RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))
                ' Cancel path: the placeholder row is located by its Idb after the refresh and
                ' then deleted.
                Dim RowPOS = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListRadNalCM, ListRadNalDV)
                ListRadNalCM.Position = RowPOS
                Dim DRV As DataRowView = ListRadNalCM.Current
                Dim DRow As DataRow = DRV.Row
                DRow.Delete()
                SpremiDataSet()
            End If

            IzrUk()

            C1TrueDBGrid1.Focus()
            ZDekl.PRESLIKAJ = False

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try

    End Sub

    ''' <summary>
    ''' Opens the row-editing panel (add, delete, insert) unless the form is in read-only mode.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        If TZabrIzmjene = True Then Exit Sub

        Label3.Visible = False
        pnlUredi.Left = 10
        pnlUredi.Visible = True

    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Label3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        ' Hover highlight for the clickable label.
        Label3.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Appends a blank row at the end of the list without opening an editor. Idb is the last Idb in
    ''' the view sorted by Idb, plus 1. Red_br is the last Red_br plus 1. Datum is copied from the
    ''' last row, or set to 1 January of GODINA when the view is empty.
    ''' </summary>
    Private Sub lblDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDodaj.Click
        Try
            If ZDekl.DEMO = True Then
                If ListRadNalDV.Count > 9 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", 0, "Nordaza")
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
            End If

            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))

            ListRadNalDV.Sort = "Idb"
            Dim RedNBR
            If ListRadNalDV.Count > 0 Then
                Dim RecNalog = ListRadNalDV(ListRadNalDV.Count - 1)
                RedNBR = RecNalog("Idb")
                RedNBR = RedNBR + 1
            Else
                RedNBR = 1
            End If


            ListRadNalDV.Sort = "Red_br"
            Dim SRNVIOK As Boolean = False
            Dim NDATUM
            If ListRadNalDV.Count > 0 Then
                Dim RecNalog = ListRadNalDV(ListRadNalDV.Count - 1)
                RedBrDok = RecNalog("Red_br")
                NDATUM = RecNalog("Datum")
                SRNVIOK = True
                RedBrDok = RedBrDok + 1
            Else
                RedBrDok = 1
                SRNVIOK = False
            End If


            Dim DRow As DataRow

            DRow = dsListRadNal.Tables("ListRadNal").NewRow
            DRow("Idb") = RedNBR
            DRow("Red_br") = RedBrDok
            ' RbSort starts equal to Red_br. lblUbaci later gives inserted rows fractional RbSort
            ' values between two neighbours.
            DRow("RbSort") = RedBrDok

            If SRNVIOK = True Then
                ' DateValue parses the stored date, and the column receives its short-date text in
                ' the current culture.
                DRow("Datum") = DateValue(NDATUM).ToShortDateString
            Else
                DRow("Datum") = New Date(GODINA, 1, 1).ToShortDateString
            End If

            DRow("Status") = " "
            DRow("UkVr") = 0
            DRow("UkNormVr") = 0
            DRow("UkIzdNormVr") = 0
            DRow("OdstPlus") = 0
            DRow("OdstMinus") = 0


            dsListRadNal.Tables("ListRadNal").Rows.Add(DRow)
            DRow.EndEdit()

            ' Saves the row, then reloads so the view holds the database's copy of it.
            SpremiDataSet()
            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))

            ' Count is past the last index, and the clamp lands on the new last row.
            ListRadNalCM.Position = ListRadNalDV.Count

            C1TrueDBGrid1.Focus()
            ' Puts the grid's current column on Red_br, looked up by display index because the
            ' column can be hidden or moved.
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))
            ' The list now has at least one row, so Open can be used.
            btnOtvori.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    Private Sub lblDodaj_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDodaj.MouseLeave
        lblDodaj.ForeColor = Color.Black
    End Sub

    Private Sub lblDodaj_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDodaj.MouseMove
        lblDodaj.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Deletes either the current row or every selected grid row. Each deleted row's RadniNalozi
    ''' and RadNalProizv rows are deleted with it. Then the remaining visible rows are renumbered
    ''' 1..n in both ListRadNal and RadniNalozi, and the three tables are saved and reloaded.
    ''' </summary>
    Private Sub lblBriši_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBriši.Click
        Dim frmStat As New frmStatus
        ' Read-only mode deletes nothing. The status form is created above but never shown on this
        ' path.
        If ZDekl.STATDOZV = 3 Then Exit Sub
        Try

            Dim RedNo As Long

            If ListRadNalDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub

            Dim DRV As DataRowView = ListRadNalCM.Current

            TPoz = ListRadNalCM.Position


            ' When no grid rows are selected, only the row under the CurrencyManager is deleted.
            If C1TrueDBGrid1.SelectedRows.Count = 0 Then
                If MessageBox.Show("Brišete red iz liste?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frmStat.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")
                Cursor.Current = Cursors.WaitCursor

                Dim DRowkz As DataRow = DRV.Row
                ' A null Red_br or Idb leaves the previous global value in place.
                If DRowkz.IsNull("Red_br") = False Then RedBrDok = DRV("Red_br")
                If DRowkz.IsNull("Idb") = False Then ZDekl.IDB = DRV("Idb")

                DRV.Delete()

                ' The deleted-lines list restarts for each deletion. Entries begin at index 1.
                UkBrojObrisanih = 0
                Dim StariFilter = RadniNaloziDV.RowFilter
                ' Str gives a positive number a leading space, such as "Idb =  5", which RowFilter
                ' accepts. The loop bound is taken once, before any delete. Each pass deletes
                ' whatever row RadniNaloziCM currently points at in the filtered view.
                RadniNaloziDV.RowFilter = "Idb = " & Str(IDB)
                For cuj As Long = 0 To RadniNaloziDV.Count - 1
                    Dim DRVR As DataRowView = RadniNaloziCM.Current

                    Dim Sif As Object = DRVR("Sifra")
                    ' Only lines with a non-blank Sifra are recorded in ObrisaneStavke. All lines
                    ' of the order are deleted regardless.
                    If Trim(DRVR("Sifra")) <> "" Then
                        UkBrojObrisanih = UkBrojObrisanih + 1
                        ObrisaneStavke(UkBrojObrisanih, 1) = DRVR("Idb")
                        ObrisaneStavke(UkBrojObrisanih, 2) = DRVR("Sifra")
                        If IsDBNull(DRVR("Ids")) = False Then ObrisaneStavke(UkBrojObrisanih, 3) = DRVR("Ids")
                    End If

                    DRVR.Delete()
                Next

                Dim StariFilterRP = RadNalProizvDV.RowFilter
                RadNalProizvDV.RowFilter = "Idb = " & Str(IDB)
                For cuj As Long = 0 To RadNalProizvDV.Count - 1
                    Dim DRVR As DataRowView = RadNalProizvCM.Current

                    DRVR.Delete()
                Next

                RadNalProizvDV.RowFilter = StariFilterRP

                ' Renumbers the remaining visible rows in view order and copies each new number to
                ' that order's RadniNalozi rows. For example, Red_br 1, 2, 3, 4 with 2 deleted
                ' become 1, 2, 3, and the old row 3's lines get 2.
                RedNo = 1
                For Each DRVk As DataRowView In ListRadNalDV
                    Dim DRowDk As DataRow = DRVk.Row
                    DRowDk("Red_br") = RedNo
                    Dim ZIDB = DRowDk("Idb")
                    DRowDk.EndEdit()

                    RadniNaloziDV.RowFilter = "Idb = " & Str(ZIDB)
                    For Each DRVn As DataRowView In RadniNaloziDV
                        Dim DRown As DataRow = DRVn.Row
                        DRown("Red_br") = RedNo
                        DRown.EndEdit()
                    Next

                    RedNo = RedNo + 1
                Next
            Else
                If MessageBox.Show("Brišete sve označene retke iz knjige?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If

                frmStat.Show("Brisanje..." & Chr(13) & Chr(13) & "Pričekajte...")


                ' The array is sized past the last row index, and every slot starts at -1.
                ' Selected positions then receive their row's Idb.
                ReDim marked(ListRadNalDV.Count + 1)
                For ir As Long = 0 To ListRadNalDV.Count
                    marked(ir) = -1
                Next

                If C1TrueDBGrid1.SelectedRows.Count > 0 Then
                    For Each ir1 As Long In C1TrueDBGrid1.SelectedRows
                        Dim DRV1kz As DataRowView = ListRadNalDV(ir1)
                        marked(ir1) = DRV1kz("Idb")
                    Next
                End If

                ' Rows are found again by Idb rather than by position. Earlier deletes shift
                ' positions, but they do not change Idb. A slot still holding -1 finds no row and
                ' is skipped.
                For ir As Long = 0 To ListRadNalDV.Count - 1
                    If _findRowJedanPoJedan0(marked(ir).ToString, "Idb", ListRadNalCM, ListRadNalDV) > -1 Then
                        Dim Staviti As Object
                        UkBrojObrisanih = 0
                        ' The matched row is taken from ListRadNalCM.Current once the lookup
                        ' reports a match.
                        Dim DRVkuj As DataRowView = ListRadNalCM.Current

                        Dim IdbNaloga As Object = DRVkuj("Idb")
                        DRVkuj.Delete()

                        Dim StariFilter = RadniNaloziDV.RowFilter
                        RadniNaloziDV.RowFilter = "Idb = " & Str(IdbNaloga)

                        For ik3 As Object = 0 To RadniNaloziDV.Count - 1
                            Dim DRV2 As DataRowView = RadniNaloziCM.Current
                            Dim SIFRAPARTNERA As Object = DRV2("Sifra")
                            If Trim(DRV2("Sifra")) <> "" Then
                                UkBrojObrisanih = UkBrojObrisanih + 1
                                ObrisaneStavke(UkBrojObrisanih, 1) = DRV2("Idb")
                                ObrisaneStavke(UkBrojObrisanih, 2) = DRV2("Sifra")
                                If IsDBNull(DRV2("Ids")) = False Then ObrisaneStavke(UkBrojObrisanih, 3) = DRV2("Ids")
                            End If

                            DRV2.Delete()
                        Next

                        RadniNaloziDV.RowFilter = StariFilter

                        Dim StariFilterRP = RadNalProizvDV.RowFilter
                        RadNalProizvDV.RowFilter = "Idb = " & Str(IdbNaloga)
                        ' The loop bound is fixed before deleting. Each pass removes the row
                        ' currently under RadNalProizvCM in the filtered view.
                        For cuj As Integer = 0 To RadNalProizvDV.Count - 1
                            Dim DRVr As DataRowView = RadNalProizvCM.Current
                            DRVr.Delete()
                        Next

                        RadNalProizvDV.RowFilter = StariFilterRP
                    End If
                Next

                ' Same renumbering as the single-row path, applied after all selected orders are
                ' gone.
                RedNo = 1

                For Each DRVk As DataRowView In ListRadNalDV
                    Dim DRowDk As DataRow = DRVk.Row
                    Dim ZIDB = DRowDk("Idb")

                    DRowDk("Red_br") = RedNo
                    DRowDk.EndEdit()

                    RadniNaloziDV.RowFilter = "Idb = " & Str(ZIDB)
                    For Each DRVn As DataRowView In RadniNaloziDV
                        Dim DRown As DataRow = DRVn.Row
                        DRown("Red_br") = RedNo
                        DRown.EndEdit()
                    Next

                    RedNo = RedNo + 1
                Next
            End If

            Dim o1 = ListRadNalDV.RowFilter
            Dim StariSort = ListRadNalDV.Sort
            ' Switching the sort away and back forces the view to rebuild its order after the
            ' deletes and renumbering.
            ListRadNalDV.Sort = "RbTK"
            ListRadNalDV.Sort = StariSort
            C1TrueDBGrid1.SelectedRows.Clear()

            C1TrueDBGrid1.Focus()
            SpremiDataSet()
            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))
            RefreshTable(dsListRadNal, "RadniNalozi", TConnStr4, IMEMDB, StrSQLP(2))
            RefreshTable(dsListRadNal, "RadNalProizv", TConnStr4, IMEMDB, StrSQLP(3))

            ' Moves to the row above the deleted one. A negative value is clamped to the first
            ' row.
            ListRadNalCM.Position = TPoz - 1

            frmStat.Close()

        Catch ex As Exception
            ' Closes the status form on failure as well, so it does not stay open.
            frmStat.Close()
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    Private Sub lblBriši_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBriši.MouseLeave
        lblBriši.ForeColor = Color.Black
    End Sub

    Private Sub lblBriši_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblBriši.MouseMove
        lblBriši.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Inserts a blank row before the current one. The new row gets the current Red_br and an
    ''' RbSort between the previous row's and the current row's. All visible rows are then
    ''' renumbered in RbSort order, and their RadniNalozi lines follow.
    ''' </summary>
    Private Sub lblUbaci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUbaci.Click
        Try
            If ListRadNalDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub

            Dim DRV As DataRowView = ListRadNalCM.Current

            Dim Idb = DRV("Idb")

            Dim BrojNaloga = DRV("Red_br")
            Dim DATUM = DRV("Datum")
            Dim RbSort = DRV("RbSort")
            Dim PoslPozicija = C1TrueDBGrid1.BindingContext(ListRadNalDV).Position
            SlijedeciRbTK = DRV("RbTK")

            Dim Sortbezuslova = ListRadNalDV.RowFilter
            Dim Occp = ListRadNalCM.Position

            ' The filter is removed and the view sorted by RbSort so the row just above is the
            ' true neighbour in the full list.
            ListRadNalDV.Sort = "RbSort"
            ListRadNalDV.RowFilter = ""
            ListRadNalCM.Position = _findRowJedanPoJedan0(Idb.ToString, "Idb", ListRadNalCM, ListRadNalDV)

            Dim PRbSort
            If ListRadNalCM.Position > 0 Then
                ListRadNalCM.Position -= 1
                Dim DRVP As DataRowView = ListRadNalCM.Current
                Dim POCRBS = DRVP("RBSort")
                ' Midpoint between the neighbours. For example, previous 3 and current 4 give 3.5,
                ' and a later insert before 3.5 gives 3.25.
                PRbSort = POCRBS + ((RbSort - POCRBS) / 2)
            Else
                ' The first row has no neighbour, so the value goes just below it. For example,
                ' RbSort 1 gives 0.999.
                PRbSort = RbSort - 0.001
            End If


            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))

            ' The next Idb is computed over the whole table, unfiltered and sorted by Idb, so it
            ' is the largest Idb plus 1.
            ListRadNalDV.RowFilter = ""
            ListRadNalDV.Sort = "Idb"
            Dim BrParSRNV As Object
            If ListRadNalDV.Count > 0 Then
                Dim RecNalog = ListRadNalDV(ListRadNalDV.Count - 1)
                BrParSRNV = RecNalog.Item("Idb")
                BrParSRNV = BrParSRNV + 1
            Else
                BrParSRNV = 1
            End If

            Dim DRow As DataRow

            DRow = dsListRadNal.Tables("ListRadNal").NewRow
            DRow("Red_br") = BrojNaloga
            DRow("RBSort") = PRbSort
            DRow("Idb") = BrParSRNV
            DRow("BrSkl") = SklBroj
            DRow("Datum") = DateValue(DATUM).ToShortDateString
            DRow("Status") = " "
            DRow("UkVr") = 0
            DRow("UkNormVr") = 0
            DRow("UkIzdNormVr") = 0
            DRow("OdstPlus") = 0
            DRow("OdstMinus") = 0

            dsListRadNal.Tables("ListRadNal").Rows.Add(DRow)
            DRow.EndEdit()

            ' The variable holds the saved RowFilter, which is restored before renumbering.
            ListRadNalDV.RowFilter = Sortbezuslova
            Dim RedPr As Long = 1
            ListRadNalDV.Sort = "RBSort"

            For Each DRVkr As DataRowView In ListRadNalDV
                Dim DRowkr As DataRow = DRVkr.Row
                Dim ZRIDB = DRowkr.Item("Idb")
                Dim ZRRB = DRowkr.Item("Red_br") + 1
                ' Red_br becomes the 1-based position in RbSort order. Rows after the inserted one
                ' therefore move up by one.
                DRowkr("Red_br") = RedPr
                Dim ZRRB2 As Object = RedPr
                DRowkr.EndEdit()

                RadniNaloziDV.RowFilter = "Idb = " & Str(ZRIDB)
                For Each DRVkr1 As DataRowView In RadniNaloziDV
                    Dim DRowkr1 As DataRow = DRVkr1.Row
                    DRowkr1("Red_br") = ZRRB2
                    DRowkr1.EndEdit()
                Next

                RedPr = RedPr + 1
            Next

            SpremiDataSet()
            RefreshTable(dsListRadNal, "ListRadNal", TConnStr4, IMEMDB, StrSQLP(1))

            ' Returns to the grid position saved before the insert.
            C1TrueDBGrid1.BindingContext(ListRadNalDV).Position = PoslPozicija
            C1TrueDBGrid1.Focus()
            C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(C1TrueDBGrid1.Splits(0).DisplayColumns("Red_br"))

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    Private Sub lblUbaci_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUbaci.MouseLeave
        lblUbaci.ForeColor = Color.Black
    End Sub

    Private Sub lblUbaci_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblUbaci.MouseMove
        lblUbaci.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Commits pending bound edits. If the DataSet then has changes, it writes ListRadNal,
    ''' RadniNalozi and RadNalProizv through the web service or locally, then accepts the changes.
    ''' PROMJENA records whether anything was written.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            ' Ending the current edit on these bindings makes an edit still in progress count in
            ' HasChanges.
            Me.BindingContext(dsListRadNal.Tables("ListRadNal")).EndCurrentEdit()
            Me.BindingContext(dsListRadNal.Tables("RadniNalozi")).EndCurrentEdit()

            If dsListRadNal.HasChanges Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                ' This local instance is configured below and hides the form-level field inside
                ' this method.
                Dim ws As New RensaVia.FenmeFen
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim objCrdnt1 As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = objCrdnt1
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), IMEMDB, "ListRadNal", dsListRadNal, TConnStr4)
                    ' On the web-service path, each table's row states are reset right after its
                    ' update. The local path resets them all at once below.
                    dsListRadNal.Tables("ListRadNal").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), IMEMDB, "RadniNalozi", dsListRadNal, TConnStr4)
                    dsListRadNal.Tables("RadniNalozi").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), IMEMDB, "RadNalProizv", dsListRadNal, TConnStr4)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "ListRadNal", dsListRadNal, TConnStr4)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "RadniNalozi", dsListRadNal, TConnStr4)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "RadNalProizv", dsListRadNal, TConnStr4)
                End If

                ' Marks every row unchanged and drops deleted rows, so the next save does not
                ' resend them.
                dsListRadNal.AcceptChanges()

            Else
                PROMJENA = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Builds a ListRadNal row from the IDB, RedBrDok, SklBroj and GODINA globals, with zero totals
    ''' and a blank status. Dok is the number, a slash and the year, for example RedBrDok 13 gives
    ''' "13/" followed by GODINA. The row is added to the table only. Saving is left to the caller,
    ''' and read-only mode adds nothing.
    ''' </summary>
    Private Sub DodajRedListRadNal()
        If ZDekl.STATDOZV = 3 Then Exit Sub

        Dim DRow As DataRow
        DRow = dsListRadNal.Tables("ListRadNal").NewRow
        DRow("BrSkl") = SklBroj
        DRow("Idb") = IDB
        DRow("Red_br") = RedBrDok
        DRow("Dok") = RedBrDok.ToString & "/" & GODINA.ToString
        DRow("RbSort") = RedBrDok
        DRow("Kolicina") = 0
        DRow("UkVr") = 0
        DRow("UkNormVr") = 0
        DRow("UkIzdNormVr") = 0
        DRow("BrKomIzd") = 0
        DRow("BrKomSkl") = 0
        DRow("OdstPlus") = 0
        DRow("OdstMinus") = 0
        DRow("Status") = " "

        dsListRadNal.Tables("ListRadNal").Rows.Add(DRow)
        DRow.EndEdit()

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Stores the raw key code for the KeyPress handler. The Delete key runs the delete action, and
    ''' Up on the first row moves focus to the search box.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        c1keykod = e.KeyValue

        If e.KeyCode = Keys.Delete Then
            lblBriši_Click(sender, e)
        End If

        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' PONISTI True tells the calling form the list was left without a choice. FormClosing still
    ''' saves pending edits.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        PONISTI = True
        Me.Close()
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
    ''' Incremental search in the current column. Each typed character extends _searchString, and
    ''' the search moves to the next row, wrapping around, whose cell starts with the text, ignoring
    ''' case. For example, with 5 rows and row 3 current, it checks 4, 0, 1, 2. If nothing matches,
    ''' the loop ends back on row 3.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
        ' Back and Delete are recognized from the code KeyDown stored, because KeyPress alone does
        ' not expose it.
        If c1keykod = Keys.Back Or c1keykod = Keys.Delete Then Exit Sub

        _searchString += e.KeyChar
        TextBox1.Text = _searchString

        Dim count As Int32 = C1TrueDBGrid1.Splits(0).Rows.Count
        If count = 0 Then Exit Sub
        Dim startPos As Int32 = C1TrueDBGrid1.Row
        Dim pos As Int32 = (startPos + 1) Mod count

        While pos <> startPos
            Dim cellValue As String = C1TrueDBGrid1(pos, C1TrueDBGrid1.Col).ToString()
            If _searchString.Length <= cellValue.Length AndAlso cellValue.Substring(0, _searchString.Length).ToUpper() = _searchString.ToUpper() Then
                Exit While
            End If

            pos = (pos + 1) Mod count
        End While
        C1TrueDBGrid1.Row = pos
        ' Starts the two-second timer that empties the search text.
        Timer2.Enabled = True
    End Sub


    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs)
        Dim colind = C1TrueDBGrid1.Col
        PostaviTextBox1()
        ' A new column starts a fresh search.
        If colind <> e.LastCol Then _searchString = "" : TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Places TextBox1 above the grid's current column. Left is the grid's left edge, plus the
    ''' record-selector width, plus each visible earlier column's width plus 1, minus the horizontal
    ''' scroll. For example, left 10, selector 12 and visible widths 40 and 60 give 10 + 12 + 41 +
    ''' 61 = 124.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim i

        Dim col = C1TrueDBGrid1.Col
        Dim len = 0

        For i = 0 To col - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).visible = True Then
                Dim colname = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).datacolumn.datafield
                len = len + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(i).Width + 1
            End If
        Next

        Dim x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + len - C1TrueDBGrid1.Splits.Item(0).HorizontalOffset

        TextBox1.Left = x
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(col).Width
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Typing in TextBox1 moves the list to the first row whose current-column value matches the
    ''' text through _findRowLike. On Error Resume Next lets any lookup error pass silently, and
    ''' blank text does nothing.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim pos As Object = -1
        Dim kol As Object = C1TrueDBGrid1.Col
        Dim value As Object = TextBox1.Text
        Dim colname As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(kol).DataColumn.DataField
        If Trim(value) = "" Then Exit Sub

        pos = _findRowLike(value, colname, ListRadNalCM)

        If pos > -1 Then
            ListRadNalCM.Position = pos
            C1TrueDBGrid1.Row = pos
        End If
    End Sub

    ''' <summary>
    ''' Fires two seconds after the last keystroke and disarms itself until the next KeyPress.
    ''' </summary>
    Private Sub Timer2_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer2.Elapsed
        _searchString = String.Empty
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Discards every keystroke, so the year can change only through Button1.
    ''' </summary>
    Private Sub txtGodina_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGodina.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtGodina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGodina.TextChanged

    End Sub

    ''' <summary>
    ''' Switches the list to another year. The year comes from frmGodina through PreslGodina, and
    ''' the database name is PrefiksBaza + "MatZ" + RbFirme + "_" + year. If that database exists,
    ''' TConnStr4 is repointed to it and ListRadNal and RadniNalozi are reloaded. Later refreshes
    ''' and saves also go to that database.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PreslGodina = ZDekl.GODINA

        Dim frmGdn As New frmGodina
        frmGdn.ShowDialog()
        frmGdn.Dispose()


        txtGodina.Text = PreslGodina

        Dim BazaPretrage = ZDekl.PrefiksBaza + "MatZ" + ZDekl.RbFirme.ToString + "_" + PreslGodina.ToString

        If BazaPostoji(BazaPretrage) = False Then
            MsgBox("Ne postoje podaci za godinu " + PreslGodina.ToString)
            Exit Sub
        End If
        If ZDekl.Authent = 1 Then TConnStr4 = "Server=" + ImeServera + "; DataBase=" + BazaPretrage + ";Integrated Security=SSPI" Else TConnStr4 = "Server=" + ImeServera + "; DataBase=" + BazaPretrage + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"


        ' Clearing first keeps rows of the previous year out of the merged tables.
        dsListRadNal.Tables("RadniNalozi").Clear()
        dsListRadNal.Tables("ListRadNal").Clear()

        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim objCrdnt As System.Net.NetworkCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = objCrdnt
            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

            dsListRadNal.Merge(ws.XMLDataSet(2, StrSQLP, ImenaTablica, BazaPretrage, TConnStr4))
        Else
            dsListRadNal.Merge(DAcc.XMLDataSetLok(2, StrSQLP, ImenaTablica, BazaPretrage, TConnStr4))
        End If

        ' Rebinds the list view to the reloaded table in Red_br order.
        With ListRadNalDV
            .Table = dsListRadNal.Tables("ListRadNal")
            .Sort = "Red_br"
        End With


    End Sub

    ''' <summary>
    ''' Copy-mode choice. It stores the selected order's fields in globals, marks all its
    ''' RadniNalozi lines with Preslikano = "x", sets RadNalGodina from the year box and PONISTI
    ''' False, then closes. FormClosing then saves the marks.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        Try
            If ListRadNalDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub

            Dim DRV As DataRowView = ListRadNalCM.Current

            PreslIDBRadNal = DRV("Idb") : preslRed_br = DRV("Red_br")

            ZDekl.preslSifraProizvoda = ""
            ZDekl.preslNazivProizvoda = ""
            ' Product code and name are reset to empty first, so a null leaves no value from an
            ' earlier selection.
            If IsDBNull(DRV("SifraProizvoda")) = False Then ZDekl.preslSifraProizvoda = DRV("SifraProizvoda")
            If IsDBNull(DRV("NazivProizvoda")) = False Then ZDekl.preslNazivProizvoda = DRV("NazivProizvoda")
            If IsDBNull(DRV("BrKomIzd")) = False Then PreslBrKomIzd = DRV("BrKomIzd") Else PreslBrKomIzd = 0
            If IsDBNull(DRV("UkVr")) = False Then PreslUkVr = DRV("UkVr") Else PreslUkVr = 0
            If IsDBNull(DRV("BrKomSkl")) = False Then PreslBrKomSkl = DRV("BrKomSkl") Else PreslBrKomSkl = 0
            If IsDBNull(DRV("Kolicina")) = False Then preslKolicina = DRV("Kolicina") Else preslKolicina = 1

            preslRNKolicina = preslKolicina
            TIPPRESLIKAVANJA = 1

            RadniNaloziDV.RowFilter = "Idb = " & Str(PreslIDBRadNal)

            For Each DRV1 As DataRowView In RadniNaloziDV
                Dim DRow1 As DataRow = DRV1.Row
                DRow1("Preslikano") = "x"
                DRow1.EndEdit()
            Next

            RadNalGodina = Val(txtGodina.Text)
            PONISTI = False

            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Hides the row-editing controls and their menu items according to the version flags. Without
    ''' VRZ_UBACIRED only insertion is hidden.
    ''' </summary>
    Public Sub PodesiVerzijuUProzoru()
        If ZDekl.VRZ_UPRAVLJANJERECIMA = False Then
            Label3.Visible = False : mnuDodaj.Visible = False
            mnuBrisi.Visible = False : mnuUbaci.Visible = False
        End If
        If ZDekl.VRZ_UBACIRED = False Then
            lblUbaci.Visible = False : mnuUbaci.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only this handler checks POC, so the initial check in Load leaves the filter untouched.
    ''' </summary>
    Private Sub rbtSve_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtSve.CheckedChanged

        If POC = True Then Exit Sub

        sqlZavrsen = "Status<>'hz'" : sqlRPZavrsen = "{ListRadNal.Status}<>'hz'"
        ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
        DaUpravlja()
        IzrUk()
    End Sub

    Private Sub rbtZavrsene_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtZavrsene.CheckedChanged
        ' Status 'x' marks a finished order.
        sqlZavrsen = "Status='x'" : sqlRPZavrsen = "{ListRadNal.Status}='x'"
        ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
        DaUpravlja()
        IzrUk()
    End Sub

    Private Sub rbtNezavrsene_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtNezavrsene.CheckedChanged
        ' A single space is the status given to every new row, so this selects unfinished orders.
        sqlZavrsen = "Status=' '" : sqlRPZavrsen = "{ListRadNal.Status}=' '"
        ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
        DaUpravlja()
        IzrUk()
    End Sub

    ''' <summary>
    ''' frmPeriod supplies PocDatum, ZavDatum and PONISTI. The list filter uses #month/day/GODINA#
    ''' literals, which DataView expressions read as month/day/year. For example, day 5 of month 3
    ''' becomes "3/5/" plus GODINA. The report formula uses date(year,month,day) with each date's
    ''' own year. Cancel removes the period condition.
    ''' </summary>
    Private Sub btnPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriod.Click
        Dim frmPeri As New frmPeriod
        frmPeri.ShowDialog()
        frmPeri.Dispose()

        Dim PD = Month(PocDatum).ToString & "/" & DateAndTime.Day(PocDatum).ToString & "/" & GODINA.ToString
        Dim ZD = Month(ZavDatum).ToString & "/" & DateAndTime.Day(ZavDatum).ToString & "/" & GODINA.ToString
        Dim PDP = Year(PocDatum).ToString & "," & Month(PocDatum).ToString & "," & DateAndTime.Day(PocDatum).ToString
        Dim ZDP = Year(ZavDatum).ToString & "," & Month(ZavDatum).ToString & "," & DateAndTime.Day(ZavDatum).ToString

        If PONISTI = False Then
            sqlPeriod = " AND Datum >= #" & PD & "# AND Datum <= #" & ZD & "#"
            sqlRPPeriod = " AND {ListRadNal.Datum}  in date(" & PDP & ") to date(" & ZDP & ")"
            ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
            lblPeriod.Text = "Od " & PocDatum & " do " & ZavDatum
        Else
            sqlPeriod = "" : sqlRPPeriod = ""
            ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
            lblPeriod.Text = "Cijela godina " & Trim(ZDekl.GODINA.ToString)
        End If
        DaUpravlja()
        IzrUk()
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub btnProizvod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProizvod.Click
        Try
            ' PRESLIKAJ True only while the product list is open, so that list runs as a picker.
            ZDekl.PRESLIKAJ = True
            Dim frmlistapro As New frmListaProizvoda
            frmlistapro.ShowDialog()
            frmlistapro.Dispose()
            ZDekl.PRESLIKAJ = False
            If ZDekl.PONISTI = False Then
                ' Single quotes are doubled inside the literal. For example, a code O'K becomes
                ' 'O''K'.
                sqlProizvod = " AND SifraProizvoda='" & Replace(ZDekl.preslSifraProizvoda, "'", "''") & "'"
                sqlRPProizvod = " AND {ListRadNal.SifraProizvoda}='" & Replace(ZDekl.preslSifraProizvoda, "'", "''") & "'"
                ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
                lblProizvod.Text = ZDekl.preslSifraProizvoda & "-" & ZDekl.preslNazivProizvoda
            Else
                sqlProizvod = "" : sqlRPProizvod = ""
                ListRadNalDV.RowFilter = sqlZavrsen + sqlPeriod + sqlProizvod
                lblProizvod.Text = "Svi"
            End If
            DaUpravlja()
            IzrUk()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' btnNova and lblDodaj take the next Red_br from the last row of the filtered view. Both are
    ''' enabled only when no period or product filter is active and the status filter is the
    ''' default. The edit panel is also closed.
    ''' </summary>
    Public Sub DaUpravlja()

        If sqlProizvod = "" And sqlPeriod = "" And sqlZavrsen = "Status<>'hz'" Then

            Label3.Enabled = True
            btnNova.Enabled = True
        Else
            Label3.Enabled = False
            btnNova.Enabled = False
        End If
        Label3.Visible = True
        pnlUredi.Visible = False
    End Sub

    ''' <summary>
    ''' Totals over the rows currently visible in ListRadNalDV, shown in the four labels. Deviation
    ''' adds OdstPlus and subtracts OdstMinus. For example, rows with plus 5 and minus 2, and plus 0
    ''' and minus 1, give 2. "Standard" format adds group separators and two decimals. A null value
    ''' raises an exception, which is shown as a message.
    ''' </summary>
    Public Sub IzrUk()
        Try
            Dim DV As DataView
            DV = ListRadNalDV
            UkUkNormVr = 0
            UkUkIzdNormVr = 0
            UkUkVr = 0
            UkUkOdst = 0

            For Each DRV As DataRowView In DV

                Dim DRow As DataRow = DRV.Row

                UkUkNormVr = UkUkNormVr + DRow("UkNormVr")
                UkUkIzdNormVr = UkUkIzdNormVr + DRow("UkIzdNormVr")
                UkUkVr = UkUkVr + DRow("UkVr")
                UkUkOdst = UkUkOdst + DRow("OdstPlus") - DRow("OdstMinus")
            Next

            lblNormVr.Text = Format(UkUkNormVr, "Standard")
            lblIzdNormVr.Text = Format(UkUkIzdNormVr, "Standard")
            lblVr.Text = Format(UkUkVr, "Standard")
            lblOdst.Text = Format(UkUkOdst, "Standard")

        Catch ex As Exception
            MessageBox.Show(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Prepares and runs the list report. It saves the grid layout and the Dummy header row, picks
    ''' the report file from BRPROIZPODOK and the selected layout, and hands over dsListRadNal and
    ''' the report formula. For example, BRPROIZPODOK 1 with "2.oblik" gives
    ''' MatReporti\ListaRadnihNaloga2.rpt. DEST 0 shows it on screen, and any other value prints it.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim strPath As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim strParentPath = Directory.GetParent(strPath).FullName
        Dim strParentPath2 As String = System.IO.Directory.GetParent(strParentPath).FullName
        Dim place = strParentPath2 & "\" & "Knjig"

        Cursor.Current = Cursors.WaitCursor
        spremiPostavuUBazu(Me, dsListRadNal)
        spremiDummy()

        If BRPROIZPODOK = 1 Then ZDekl.ImeReporta = "ListaRadnihNaloga" Else ZDekl.ImeReporta = "ListaRadnihNalogaVP"

        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\" + "MatReporti" + "\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.dsRPT = dsListRadNal

        ' The same status, period and product conditions as the list filter, in report syntax, so
        ' the report matches what is shown.
        ZDekl.ReportFormula = sqlRPZavrsen + sqlRPPeriod + sqlRPProizvod

        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly one Dummy row carrying the report header values: period, product and the four
    ''' totals. Every other text and number field is blanked. An empty table gets a new row,
    ''' otherwise the current row is overwritten.
    ''' </summary>
    Public Sub spremiDummy()
        Dim dv = New DataView
        dv.Table = dsListRadNal.Tables("Dummy")

        Dim cmDummy = Me.BindingContext(dsListRadNal.Tables("Dummy"))
        Dim staviti
        Dim DRow As DataRow
        If dv.Count = 0 Then
            staviti = True
            DRow = dsListRadNal.Tables("Dummy").NewRow
        Else
            staviti = False
            Dim DRV As DataRowView = cmDummy.Current
            DRow = DRV.Row
        End If

        DRow("Text1") = ""
        DRow("Text2") = lblPeriod.Text
        DRow("Text3") = lblProizvod.Text
        DRow("Text4") = lblNormVr.Text
        DRow("Text5") = lblIzdNormVr.Text
        DRow("Text6") = lblVr.Text
        DRow("Text7") = lblOdst.Text
        DRow("Text8") = ""
        DRow("Text9") = ""
        DRow("Text10") = ""
        DRow("Text11") = ""
        DRow("Text12") = ""
        DRow("Text13") = ""
        DRow("Text14") = ""
        DRow("Text15") = ""
        DRow("Text16") = ""
        DRow("Text17") = ""
        DRow("Text18") = ""
        DRow("Text19") = ""
        DRow("Text20") = ""
        DRow("Text21") = ""
        DRow("Text22") = ""
        DRow("Text23") = ""
        DRow("Text24") = ""
        DRow("Text25") = ""
        DRow("Text26") = ""
        DRow("Text27") = ""
        DRow("Text28") = ""
        DRow("Text29") = ""
        DRow("Text30") = ""
        DRow("Text31") = ""
        DRow("Text32") = ""
        DRow("Text33") = ""
        DRow("Text34") = ""
        DRow("Text35") = ""
        DRow("Text36") = ""
        DRow("Text37") = ""
        DRow("Text38") = ""
        DRow("Text39") = ""
        DRow("Text40") = ""
        DRow("Text41") = ""
        DRow("Text42") = ""
        DRow("Text43") = ""
        DRow("Text44") = ""
        DRow("Text45") = ""
        DRow("Memo") = ""

        DRow("Broj1") = 0
        DRow("Broj2") = 0
        DRow("Broj3") = 0
        DRow("Broj4") = 0
        DRow("Broj5") = 0
        DRow("Broj6") = 0
        DRow("Broj7") = 0
        DRow("Broj8") = 0
        DRow("Broj9") = 0
        DRow("Broj10") = 0
        DRow("Broj11") = 0
        DRow("Broj12") = 0
        DRow("Broj13") = 0
        DRow("Broj14") = 0
        DRow("Broj15") = 0
        DRow("Broj16") = 0
        DRow("Broj17") = 0
        DRow("Broj18") = 0
        DRow("Broj19") = 0
        DRow("Broj20") = 0


        If staviti = True Then
            dsListRadNal.Tables("Dummy").Rows.Add(DRow)
        End If

        DRow.EndEdit()

        ' If the table held two rows, the second is deleted. AcceptChanges then removes it from
        ' the table at once.
        If dv.Count = 2 Then
            cmDummy.Position = 1
            Dim DRV As DataRowView = cmDummy.Current
            DRV.Delete()
            dsListRadNal.Tables("Dummy").AcceptChanges()
        End If
    End Sub


    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        ' 0 sends the report to the screen.
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        ' Any value other than 0 sends the report to the printer.
        Stampaj(1)
    End Sub
End Class
