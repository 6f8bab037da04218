''' <summary>
''' Closes an inventory year for one store by reading this year's TrgKnj and DokStavke tables and
''' next year's, and creating the next-year databases first when they are reported missing. For each
''' item code in the Roba view, it removes earlier closings, opening lines and levelings, then
''' writes a Tip 20 closing line dated 31 December and a matching Tip 0 opening line dated 1
''' January. btnOK_Click drives the run, and Zakljuci sets the header keys, loops the items through
''' the Brisi* methods and ZakljuciKarticu, and uses IzrUk's totals for the two header rows. Nothing
''' is written back until the form closes with DUGME True, through SpremiDataSetS and
''' SpremiDataSetN. ZDekl.PREKO_WEB_SERVISA chooses between the web service and the local data
''' access layer.
''' </summary>
Public Class frmZakljucak
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Web service proxy used only by the Load handler; btnOK_Click and the two save methods each
    ''' create their own local proxy.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' btnOK_Click replaces this with a fresh instance, and the local save path uses whichever
    ''' instance was assigned last.
    ''' </summary>
    Public WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' TConnStr2 points at the current-year database and TConnStr3 at the next-year one; both are
    ''' built in btnOK_Click and reused when the datasets are saved on close.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    Dim ImeMatBazeNext, ImeUraIraBazeNext As Object

    ''' <summary>
    ''' The query and table-name arrays are filled from index 1, so slot 0 stays empty and the count
    ''' passed to XMLDataSet (2 for the current year, 3 for the next) matches the filled slots.
    ''' </summary>
    Dim StrSQLPS(2) As String
    Dim StrSQLPN(3) As String
    Dim ImenaTablicaS(2), ImenaTablicaN(3) As String

    ''' <summary>
    ''' Current-year views with their currency managers; the delete loops in the Brisi* methods
    ''' remove rows through the currency manager's current row.
    ''' </summary>
    Dim TrgKnjSDV, DokStavkeSDV As DataView
    Dim TrgKnjSCM, DokStavkeSCM As CurrencyManager

    ''' <summary>
    ''' Next-year views; BrisiPocetnoStanje, BrisiNivelacije and Zakljuci each set their own
    ''' RowFilter on DokStavkeNDV, so every user must set the filter before reading it.
    ''' </summary>
    Dim TrgKnjNDV, DokStavkeNDV, DokStavkeZpcNDV As DataView
    Dim TrgKnjNCM, DokStavkeNCM, DokStavkeZpcNCM As CurrencyManager

    Dim SkladistaDV, RobaDV As DataView
    Dim SkladistaCM, RobaCM As CurrencyManager
    Public glForm As frmGlavna
    Dim TConnStrSkl
    Dim StrSQLListe(2) As String
    Dim ImenaTablicaListe(2) As String

    ''' <summary>
    ''' DUGME is the save-on-close flag: btnOK_Click sets it True, while btnOdustani and the error
    ''' handler in Zakljuci set it False so that FormClosing writes nothing.
    ''' </summary>
    Dim VECZAKLJ, DUGME As Object 'False: Zaključak prvi puta, True: Zaključak već bio, pa se prepravlja
    ''' <summary>
    ''' Values from the last card line of the item being closed, plus the header keys: ZIdb and
    ''' ZRbTK for the closing and NIdb and NRbTK for the opening. The keys are set once per run in
    ''' Zakljuci and reused for every item line.
    ''' </summary>
    Dim ZSaldoN, ZSaldoP, ZStanje, ZNaziv, ZJedmj, ZIdb, ZRbTK, ZPC, ZNC, NIdb, NRbTK, ZStopaPDV, ZMjera As Object
    ''' <summary>
    ''' Next-year opening totals summed by IzrUk; Zakljuci writes them negated into the closing
    ''' header and unchanged into the opening header.
    ''' </summary>
    Dim NUkUlIznNV, NUkUlIznPV, NUkPVBPDV, NUkPDV, NUkPVSaPDV As Object
    ''' <summary>
    ''' BrisiZakljucke sets this to the number of closing lines it found for the item it processed
    ''' last.
    ''' </summary>
    Dim BROJ_OBRISANIH_ZAKLJUCAKA As Object = 0

    Private Sub frmZakljucak_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saving happens only here, writing the current-year dataset first and then the next-year
        ' one.
        If DUGME = True Then
            SpremiDataSetS()
            SpremiDataSetN()
        End If
    End Sub


    ''' <summary>
    ''' Sets the compact layout, then loads the Skladista and Roba lists from the lists database
    ''' into dsListe, through the web service or locally.
    ''' </summary>
    Private Sub frmZakljucak_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ProgressBar1.Visible = False
            ProgressBar1.Maximum = 100
            ProgressBar1.Value = 0
            ProgressBar1.Step = 1
            ' The form starts 170 high, and Zakljuci enlarges it to 220 while the progress bar and
            ' status label are in use.
            Me.Height = 170
            DUGME = False
            Label3.Text = ""
            Label2.Text = ""

            DUGME = False

            lblGodina.Text = ZDekl.GODINA

            'Inicijalizacija dugmadi - kuglice
            Funkcije.SrediDugmadImages(Me)

            StrSQLListe(1) = "SELECT * FROM Skladista"
            ImenaTablicaListe(1) = "Skladista"
            StrSQLListe(2) = "SELECT * FROM Roba"
            ImenaTablicaListe(2) = "Roba"

            ' Authent 1 uses Windows integrated security; any other value builds a SQL login from
            ' ZDekl.LoginID and ZDekl.Password.
            If ZDekl.Authent = 1 Then
                TConnStrSkl = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";Integrated Security=SSPI"
            Else 'Authent=2
                TConnStrSkl = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMELISTMDB & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim cc As System.Net.NetworkCredential
                cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                Me.ws.PreAuthenticate = True
                Me.ws.Credentials = cc
                Me.ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                Me.dsListe.Merge(Me.ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStrSkl))
            Else
                Me.dsListe.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStrSkl))
            End If
            Dim dt1 As DataTable = Me.dsListe.Tables(0)

            SkladistaDV = New DataView
            With SkladistaDV
                .Table = Me.dsListe.Tables("Skladista")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only stores with Tip 2 are kept, ordered by Red_br.
                .RowFilter = "Tip=2"
                .Sort = "Red_br"
            End With
            SkladistaCM = CType(BindingContext.Item(SkladistaDV), CurrencyManager)

            RobaDV = New DataView
            With RobaDV
                .Table = Me.dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting by Sifra places equal codes next to each other, which lets the item loop
                ' in Zakljuci process each code once.
                .Sort = "Sifra"
            End With
            RobaCM = CType(BindingContext.Item(RobaDV), CurrencyManager)

            ' Zakljuci iterates RobaDV with this filter in place, so in demo mode only items with
            ' Rb up to 11 get closed.
            If ZDekl.DEMO = True Then
                RobaDV.RowFilter = "Rb<=11"
                If Dekl.UPOZDEMO = True Then MsgBox("U DEMO verziji ova opcija je ograničena.")
            Else
                RobaDV.RowFilter = ""
            End If

            ' With STATDOZV 3 the run button is disabled, so a closing cannot be started from this
            ' form.
            If ZDekl.STATDOZV = 3 Then
                btnOK.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the next-year databases, loads both years into dsZakljS and dsZakljN, runs Zakljuci
    ''' and ObračunajPrometDokumenta, then closes the form and reports whether the closing was new
    ''' or repeated.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim f3 As New frmStatus
        Try
            ProgressBar1.Visible = True

            Dim f1 As New frmStatus
            Dim f2 As New frmStatus

            ' This is set before any work, so closing the form saves both datasets; only the
            ' handler inside Zakljuci clears it again on failure.
            DUGME = True

            Dim GodNext
            GodNext = ZDekl.GODINA + 1
            ' With RbFirme 3 and GODINA G, the name is "MatZ3_" followed by G+1.
            ImeMatBazeNext = "MatZ" & ZDekl.RbFirme.ToString & "_" & GodNext.ToString
            DAcc = New DataAccessLayer.DataAccess
            Dim RezProv As Object
            Dim UraIraBazaPostoji As Object
            Dim ws As RensaVia.FenmeFen = New RensaVia.FenmeFen

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim cc As System.Net.NetworkCredential
                cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cc
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                UraIraBazaPostoji = ws.BazaPostoji(ImeMatBazeNext, ZDekl.TConnStr)
                ' The web service answers with a string in which only "5" counts as an existing
                ' database; any other answer maps to 0, so the database gets created.
                If UraIraBazaPostoji <> "5" Then RezProv = 0 Else RezProv = 5
            Else
                RezProv = DAcc.BazaPostojiLok(ImeMatBazeNext, ZDekl.TConnStr)
            End If

            ' Creation runs only for result 0 or 1; any other result leaves the database
            ' untouched.
            If RezProv = 0 Or RezProv = 1 Then
                f1.Show("Formiram bazu " & ImeMatBazeNext)
                Funkcije.FormirajBazuMat(ZDekl.RbFirme, ZDekl.GODINA + 1)
                f1.Close()
            End If

            ImeUraIraBazeNext = "UraIraZ" & ZDekl.RbFirme.ToString & "_" & GodNext.ToString
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim cc As System.Net.NetworkCredential
                cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cc
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                UraIraBazaPostoji = ws.BazaPostoji(ImeUraIraBazeNext, ZDekl.TConnStr)
                If UraIraBazaPostoji <> "5" Then RezProv = 0 Else RezProv = 5
            Else
                RezProv = DAcc.BazaPostojiLok(ImeUraIraBazeNext, ZDekl.TConnStr)
            End If

            If RezProv = 0 Or RezProv = 1 Then
                f2.Show("Formiram bazu " & ImeUraIraBazeNext)
                Funkcije.FormirajBazuUraIra(ImeUraIraBazeNext)
                f2.Close()
            End If

            ' f3 stays open through the whole closing and is closed both at the end and in the
            ' error handler.
            f3.Show("Zaključujem godinu" & vbCr & "Pričekajte...")

            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";Integrated Security=SSPI"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ImeMatBazeNext & ";Integrated Security=SSPI"
            Else 'Authent=2
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
                TConnStr3 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ImeMatBazeNext & ";User Id=" & ZDekl.LoginID & ";" & "Password=" & ZDekl.Password & ";"
            End If

            Dim GodD, Nula, SatiD, BrSklad, N1 As Object
            Dim Promj As Object
            GodD = -1 : Nula = 0 : SatiD = ""

            ' The store number from Dekl.SklBroj is held in GodD, passed to Zakljuci as the store
            ' and shown in Label2.
            BrSklad = Dekl.SklBroj
            GodD = BrSklad

            StrSQLPS(1) = "SELECT * FROM TrgKnj"
            ImenaTablicaS(1) = "TrgKnj"

            StrSQLPS(2) = "SELECT * FROM DokStavke"
            ImenaTablicaS(2) = "DokStavke"

            StrSQLPN(1) = "SELECT * FROM TrgKnj"
            ImenaTablicaN(1) = "TrgKnj"

            StrSQLPN(2) = "SELECT * FROM DokStavke"
            ImenaTablicaN(2) = "DokStavke"

            ' Next-year Tip 3 lines are loaded a second time into a separate DokStavkeZpc table.
            ' BrisiNivelacije deletes Tip 3 lines only from DokStavke, so this copy still holds
            ' them when it is passed to ObračunajPrometDokumenta.
            StrSQLPN(3) = "SELECT * FROM DokStavke WHERE Tip=" & Str(3)
            ImenaTablicaN(3) = "DokStavkeZpc"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim cc As System.Net.NetworkCredential
                cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cc
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' The current-year tables come from ZDekl.IMEMDB via TConnStr2, and the next-year
                ' tables from the new database via TConnStr3.
                Me.dsZakljS.Merge(ws.XMLDataSet(2, StrSQLPS, ImenaTablicaS, ZDekl.IMEMDB, TConnStr2))
                Me.dsZakljN.Merge(ws.XMLDataSet(3, StrSQLPN, ImenaTablicaN, ImeMatBazeNext, TConnStr3))
            Else
                Me.dsZakljS.Merge(DAcc.XMLDataSetLok(2, StrSQLPS, ImenaTablicaS, ZDekl.IMEMDB, TConnStr2))
                Me.dsZakljN.Merge(DAcc.XMLDataSetLok(3, StrSQLPN, ImenaTablicaN, ImeMatBazeNext, TConnStr3))
            End If

            TrgKnjSDV = New DataView
            With TrgKnjSDV
                .Table = Me.dsZakljS.Tables("TrgKnj")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "RbTK"
            End With
            TrgKnjSCM = CType(BindingContext.Item(TrgKnjSDV), CurrencyManager)

            DokStavkeSDV = New DataView
            With DokStavkeSDV
                .Table = Me.dsZakljS.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Ordering by date and then RbTK makes the last row of a view filtered to one item
                ' that item's latest card line, which ZakljuciKarticu reads as the year-end
                ' balance.
                .Sort = "Datum, RbTK"
            End With
            DokStavkeSCM = CType(BindingContext.Item(DokStavkeSDV), CurrencyManager)

            TrgKnjNDV = New DataView
            With TrgKnjNDV
                .Table = Me.dsZakljN.Tables("TrgKnj")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "RbTK"
            End With
            TrgKnjNCM = CType(BindingContext.Item(TrgKnjNDV), CurrencyManager)

            DokStavkeNDV = New DataView
            With DokStavkeNDV
                .Table = Me.dsZakljN.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Datum, RbTK"
            End With
            DokStavkeNCM = CType(BindingContext.Item(DokStavkeNDV), CurrencyManager)

            Label2.Text = (GodD.ToString & " " & SatiD)
            Label2.Refresh()

            Zakljuci(GodD)

            N1 = Nula

            ' This call must follow Zakljuci, because it receives NIdb, the opening-header Idb
            ' that Zakljuci settles, along with the rebuilt next-year lines.
            SkladisneFunkcije.ObračunajPrometDokumenta(N1, Me, Me.dsZakljN.Tables("DokStavke"), Me.DokStavkeNDV, Me.DokStavkeNCM, Me.RobaDV, Me.RobaCM, Me.dsZakljN.Tables("DokStavkeZpc"), NIdb)

            ' Closing raises FormClosing, which saves the datasets because DUGME is True; the
            ' message and label resets below still run in this handler.
            Me.Close()

            ' VECZAKLJ, set in Zakljuci, chooses between the wording for a repeated closing and
            ' the wording for a first closing.
            If VECZAKLJ = True Then
                Promj = "Skladište: " & Dekl.TekSkladiste & Chr(13) & _
                "Ponovo zaključena godina " & ZDekl.GODINA.ToString & "." & Chr(13) & Chr(13) & _
                "Prepravljeni zaključci u godini " & ZDekl.GODINA.ToString & " i prepravljeno početno stanje u godini " & (ZDekl.GODINA + 1).ToString & "."

            Else
                Promj = "Skladište: " & Dekl.TekSkladiste & Chr(13) & _
                "Zaključena godina " & ZDekl.GODINA.ToString & "." & Chr(13) & Chr(13) & _
                "Formirani zaključci u godini " & ZDekl.GODINA.ToString & " i formirano početno stanje u godini " & (ZDekl.GODINA + 1).ToString & "."
            End If

            Me.Height = 170
            Label2.Text = ""
            Label3.Text = ""
            f3.Close()
            MsgBox(Promj)
        Catch ex As Exception
            f3.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' For store TBrskl, settles the keys of the closing and opening headers, rebuilds the closing
    ''' and opening lines item by item, and then fills both header rows from IzrUk's totals. Any
    ''' error clears DUGME and is rethrown to btnOK_Click.
    ''' </summary>
    Private Sub Zakljuci(ByVal TBrskl)

        Dim ZRow As DataRow
        Dim ZRowView As DataRowView

        Try
            Label3.Text = "Brišem prethodne zaključke"
            Label3.Refresh()
            ProgressBar1.Visible = True
            Dim SortPomS, SortPomN As Object
            ' SortPomS keeps the view's RowFilter and SortPomN its Sort, so both can be restored
            ' after the key lookups.
            SortPomS = TrgKnjSDV.RowFilter : SortPomN = TrgKnjSDV.Sort
            TrgKnjSDV.RowFilter = "BrSkl=" & Str(TBrskl)
            TrgKnjSDV.Sort = "RbTK"
            ' The next RbTK follows the store's highest one: if it is 41 the closing gets 42, and
            ' with no header rows for the store it gets 1.
            If TrgKnjSDV.Count > 0 Then
                ZRowView = TrgKnjSDV.Item(TrgKnjSDV.Count - 1)
                ZRbTK = ZRowView.Item("RbTK")
                ZRbTK = ZRbTK + 1 'Šalje se RbTK pa se povećava za 1
            Else
                ZRbTK = 1 'Šalje se 1
            End If
            ' Idb is searched over all stores, unlike RbTK, so the new closing header's Idb is
            ' higher than any existing header Idb in the table.
            TrgKnjSDV.RowFilter = "" : TrgKnjSDV.Sort = "Idb"
            If TrgKnjSDV.Count > 0 Then
                ZRowView = TrgKnjSDV.Item(TrgKnjSDV.Count - 1)
                ZIdb = ZRowView.Item("Idb")
                ZIdb = ZIdb + 1 'Šalje se Idb pa se povećava za 1
            Else
                ZIdb = 1 'Šalje se 1
            End If
            ' The opening header always gets RbTK 0.
            NRbTK = 0

            Dim BezPocUNov As Object = False
            Dim NIdbPos As Object
            TrgKnjNDV.RowFilter = "BrSkl=" & Str(TBrskl)
            ' When an opening header (Tip 0) already exists for this store in the next year, its
            ' Idb is reused so the rebuilt opening lines share that header.
            NIdbPos = _findRowJedanPoJedan0("0", "Tip", TrgKnjNCM, TrgKnjNDV)
            If NIdbPos = -1 Then
                BezPocUNov = True
            Else
                BezPocUNov = False
                TrgKnjNCM.Position = NIdbPos
                ZRowView = TrgKnjNCM.Current
                ZRow = ZRowView.Row
                NIdb = ZRowView.Item("Idb")
            End If
            If BezPocUNov = True Then 'Ako nije zaključena prošla godina
                ' Without an existing opening header, the new Idb is one above the highest Idb in
                ' the whole next-year TrgKnj table, or 1 if the table is empty.
                TrgKnjNDV.RowFilter = "" : TrgKnjNDV.Sort = "Idb"
                If TrgKnjNDV.Count > 0 Then
                    ZRowView = TrgKnjNDV.Item(TrgKnjNDV.Count - 1)
                    NIdb = ZRowView.Item("Idb")
                    NIdb = NIdb + 1 'Šalje se Idb pa se povećava za 1
                Else
                    NIdb = 1 'Šalje se 1
                End If
            End If

            ' Restores the filter and sort saved before the key lookups.
            TrgKnjSDV.RowFilter = SortPomS : TrgKnjSDV.Sort = SortPomN
            ProgressBar1.Value = 0

            Me.Height = 220
            Dim Broj5, BrojUk As Object
            Broj5 = 0
            BrojUk = RobaDV.Count
            Broj5 = 0
            Label3.Text = "Zaključujem godinu"
            Label3.Refresh()

            Dim RowRob As DataRowView
            Dim RowRobR As DataRow
            Dim NazivRob As Object
            ' Sif carries the previous code, so a repeated Sifra in the sorted view is skipped but
            ' still advances the progress bar.
            Dim Sif As Object = "xxyyx"

            For Each RowRob In RobaDV
                RowRobR = RowRob.Row
                If RowRobR("Sifra") <> Sif Then
                    Sif = RowRobR("Sifra")
                    NazivRob = RowRobR("Naziv")
                    Label3.Text = Sif & " " & NazivRob
                    Label3.Refresh()
                    ' Per item, next-year opening lines and levelings are cleared and current-year
                    ' closing lines deleted before the new lines are written, so a repeated run
                    ' replaces the earlier closing instead of adding to it.
                    BrisiPocetnoStanje(Sif, TBrskl)
                    BrisiNivelacije(Sif, TBrskl)
                    BrisiZakljucke(Sif, TBrskl)
                    ZakljuciKarticu(Sif, TBrskl)
                    ' DoEvents lets the labels and progress bar repaint between items.
                    Application.DoEvents()
                End If
                Broj5 = Broj5 + 1
                ' Example: with 250 rows in RobaDV, the bar stands at 20 after 50 rows.
                ProgressBar1.Value = (Broj5 / BrojUk) * 100
                ProgressBar1.Refresh()
            Next

            ' IzrUk totals whatever DokStavkeNDV shows, so the view is narrowed to this store's
            ' opening lines first.
            DokStavkeNDV.RowFilter = "BrSkl=" & Str(TBrskl) & " AND Tip=" & Str(0)
            IzrUk()
            TrgKnjSDV.RowFilter = "BrSkl=" & Str(TBrskl)
            Dim ZPos As Object
            ' An existing closing header (Tip 20) marks a repeated closing; that row is
            ' overwritten instead of a second one being added.
            ZPos = _findRowJedanPoJedan0("20", "Tip", TrgKnjSCM, TrgKnjSDV)
            If ZPos = -1 Then
                VECZAKLJ = False
                ZRow = dsZakljS.Tables("TrgKnj").NewRow
            Else
                VECZAKLJ = True
                ZRowView = TrgKnjSCM.Current
                ZRow = ZRowView.Row
            End If
            ZRow("Opis") = "Zaključak"
            ZRow("Tip") = 20
            ZRow("Idb") = ZIdb
            ZRow("VezniIdb") = 0
            ZRow("BrSkl") = TBrskl
            ZRow("RbTK") = ZRbTK
            ZRow("IdbZPC") = -1
            ' The closing header is dated 31 December of the closed year and carries the negated
            ' opening totals, so it offsets the opening header of the next year.
            ZRow("Datum") = New DateTime(ZDekl.GODINA, 12, 31).ToShortDateString
            ZRow("UlIznNV") = -NUkUlIznNV
            ZRow("UlIznPV") = -NUkUlIznPV 'KORIGIRANO
            ZRow("PVBPDV") = 0
            ZRow("PDV") = 0
            ZRow("PV") = 0
            ZRow("UlPVBPDV") = -NUkPVBPDV
            ZRow("UlPDV") = -NUkPDV
            ZRow("NV") = 0
            ZRow("Marza") = 0

            ' Only a newly created row is added to the table; a reused row is edited in place and
            ' EndEdit commits it either way.
            If ZPos = -1 Then dsZakljS.Tables("TrgKnj").Rows.Add(ZRow)
            ZRow.EndEdit()

            TrgKnjNDV.RowFilter = "BrSkl=" & Str(TBrskl)
            ZPos = _findRowJedanPoJedan0("0", "Tip", TrgKnjNCM, TrgKnjNDV)
            If ZPos = -1 Then
                ZRow = dsZakljN.Tables("TrgKnj").NewRow
            Else
                TrgKnjNCM.Position = ZPos
                ZRowView = TrgKnjNCM.Current
                ZRow = ZRowView.Row
            End If
            ZRow("Opis") = "Početno stanje"
            ZRow("Tip") = 0
            ZRow("Idb") = NIdb
            ZRow("VezniIdb") = 0
            ZRow("BrSkl") = TBrskl
            ZRow("RbTK") = NRbTK
            ZRow("IdbZPC") = -1
            ' The opening header is dated 1 January of the next year and is marked with RucnaNiv
            ' 1.
            ZRow("Datum") = New DateTime(ZDekl.GODINA + 1, 1, 1).ToShortDateString
            ZRow("UlIznNV") = NUkUlIznNV
            ZRow("UlIznPV") = NUkUlIznPV
            ZRow("PVBPDV") = 0
            ZRow("PDV") = 0
            ZRow("PV") = 0
            ZRow("UlPVBPDV") = NUkPVBPDV
            ZRow("UlPDV") = NUkPDV
            ZRow("RucnaNiv") = 1

            If ZPos = -1 Then dsZakljN.Tables("TrgKnj").Rows.Add(ZRow)
            ZRow.EndEdit()

        Catch ex As Exception
            ' Clearing DUGME means closing the form after this failure writes nothing; the
            ' exception then goes on to btnOK_Click's handler.
            DUGME = False
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one item's next-year opening lines (Tip 0) in one store. The count is taken before
    ''' the loop, and each pass deletes the currency manager's current row; the deleted row drops
    ''' out of the filtered view, so the next match becomes current. With no matches UI is -1 and
    ''' the loop does not run.
    ''' </summary>
    Private Sub BrisiPocetnoStanje(ByVal ASifra, ByVal TBrSkl)
        DokStavkeNDV.RowFilter = "BrSkl=" & Str(TBrSkl) & " AND Sifra='" & ASifra & "'" & " AND Tip =" & Str(0)
        Dim I, UI, X As Long
        Dim RowView As DataRowView

        I = 0 : UI = DokStavkeNDV.Count - 1
        For X = I To UI
            RowView = DokStavkeNCM.Current
            RowView.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Deletes one item's next-year leveling lines (Tip 3) in one store, using the same
    ''' count-then-delete-current pattern.
    ''' </summary>
    Private Sub BrisiNivelacije(ByVal ASifra, ByVal TBrSkl)
        DokStavkeNDV.RowFilter = "BrSkl=" & Str(TBrSkl) & " AND Sifra='" & ASifra & "'" & " AND Tip =" & Str(3)
        Dim I, UI, X As Long
        Dim RowView As DataRowView

        I = 0 : UI = DokStavkeNDV.Count - 1
        For X = I To UI
            RowView = DokStavkeNCM.Current
            RowView.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Deletes one item's current-year closing lines (Tip 20) in one store with the same pattern,
    ''' first recording how many there were.
    ''' </summary>
    Private Sub BrisiZakljucke(ByVal ASifra, ByVal TBrSkl)
        DokStavkeSDV.RowFilter = "BrSkl=" & Str(TBrSkl) & " AND Sifra='" & ASifra & "'" & " AND Tip =" & Str(20)

        BROJ_OBRISANIH_ZAKLJUCAKA = DokStavkeSDV.Count

        Dim I, UI, X As Long
        Dim RowView As DataRowView

        I = 0 : UI = DokStavkeSDV.Count - 1
        For X = I To UI
            RowView = DokStavkeSCM.Current
            RowView.Delete()
        Next
    End Sub


    ''' <summary>
    ''' Reads the item's latest ordinary card line in the current year and, when its balances are
    ''' nonzero, adds a closing line that zeroes the card and a next-year opening line carrying the
    ''' balances. Errors are shown and swallowed, so the item loop in Zakljuci moves on to the next
    ''' item.
    ''' </summary>
    Private Sub ZakljuciKarticu(ByVal ASifra, ByVal TBrSkl)
        Dim ZRowView As DataRowView
        Dim ZRow As DataRow
        Dim ZPos As Object
        Dim ZPos1 As Object

        Try
            ' Closings (20) and levelings (3) are left out, so the last row is the latest ordinary
            ' line, and its running Stanje, NSaldo and PSaldo are the year-end balances.
            DokStavkeSDV.RowFilter = "BrSkl=" & Str(TBrSkl) & " AND Sifra='" & ASifra & "'" & " AND Tip<>" & Str(20) & " AND Tip<>" & Str(3)
            If DokStavkeSDV.Count > 0 Then
                ZRowView = DokStavkeSDV.Item(DokStavkeSDV.Count - 1)
                ZSaldoN = ZRowView.Item("NSaldo")
                ZStanje = ZRowView.Item("Stanje")
                ZSaldoP = ZRowView.Item("PSaldo")
                ZNaziv = ZRowView.Item("Naziv")
                ZPC = ZRowView.Item("PC")
                ZNC = ZRowView.Item("NC")
                ZStopaPDV = ZRowView.Item("StopaPDV")
                ZMjera = ZRowView.Item("Mjera")

                ' A missing or zero Mjera becomes 1, so the PVSaPDV and PDV divisions below cannot
                ' divide by zero.
                If IsDBNull(ZMjera) = True Then ZMjera = 1
                If ZMjera = 0 Then ZMjera = 1
                If IsDBNull(ZRowView.Item("Jed_mj")) = False Then ZJedmj = ZRowView.Item("Jed_mj")

                ' Lines are written only when both purchase balance and quantity are nonzero; an
                ' item with Stanje 0 and NSaldo 15 gets neither line.
                If ZSaldoN <> 0 And ZStanje <> 0 Then

                    ZPos = DokStavkeSDV.Count + 1
                    Dim ZVrDok As Integer = 20
                    ' Both new lines get the text "20" as Ids.
                    ZPos1 = ZVrDok.ToString
                    ' The closing line reverses the card: Ulaz is -Stanje and DugujeN and DugujeP
                    ' are the negated balances, bringing quantity and value to zero on 31
                    ' December.
                    ZRow = dsZakljS.Tables("DokStavke").NewRow()
                    ZRow("Sifra") = ASifra
                    ZRow("Tip") = 20
                    ZRow("Sadrzaj") = "Zaključak"
                    ZRow("Idb") = ZIdb
                    ZRow("Ids") = ZPos1
                    ZRow("RbTK") = ZRbTK
                    ZRow("Datum") = New DateTime(ZDekl.GODINA, 12, 31).ToShortDateString
                    ZRow("BrSkl") = TBrSkl
                    ZRow("Naziv") = ZNaziv
                    ZRow("StopaPDV") = ZStopaPDV
                    ZRow("Mjera") = ZMjera
                    ZRow("Kolicina") = ZStanje
                    ZRow("Jed_cj") = 0 'Daje se drugi put
                    ZRow("NC") = ZNC
                    ZRow("RabatPost") = 0
                    ZRow("Vrednost") = 0
                    ZRow("NV") = ZSaldoN
                    ZRow("PC") = ZPC
                    ZRow("PocPC") = ZPC
                    ZRow("PV") = ZSaldoP
                    ZRow("Ulaz") = -ZStanje
                    ZRow("Izlaz") = 0
                    ZRow("Stanje") = 0
                    ZRow("PSaldo") = 0
                    ZRow("NSaldo") = 0
                    ZRow("Jed_cjVal") = 0
                    ZRow("Vrednost") = 0
                    ZRow("VrednostVal") = 0
                    ZRow("ZavTrPost") = 0
                    ZRow("ZavTrIzn") = 0
                    ZRow("MarzaPost") = 0
                    ZRow("MarzaIzn") = 0
                    ZRow("DugujeN") = -ZSaldoN
                    ZRow("DugujeP") = -ZSaldoP
                    ZRow("PotrazujeN") = 0
                    ZRow("PotrazujeP") = 0

                    dsZakljS.Tables("DokStavke").Rows.Add(ZRow)
                    ZRow.EndEdit()

                    ' The opening line mirrors the closing with positive values in the next year,
                    ' priced per unit at the last purchase price NC.
                    ZRow = dsZakljN.Tables("DokStavke").NewRow()
                    ZRow("Sifra") = ASifra
                    ZRow("Tip") = 0
                    ZRow("Sadrzaj") = "Poc.stanje"
                    ZRow("Idb") = NIdb
                    ZRow("Ids") = ZPos1
                    ZRow("RbTK") = NRbTK
                    ZRow("Datum") = New DateTime((ZDekl.GODINA + 1), 1, 1).ToShortDateString
                    ZRow("BrSkl") = TBrSkl
                    ZRow("Naziv") = ZNaziv
                    ZRow("StopaPDV") = ZStopaPDV
                    ZRow("Mjera") = ZMjera
                    ZRow("Kolicina") = ZStanje
                    ZRow("Jed_cj") = ZNC
                    ZRow("NC") = ZNC
                    ZRow("RabatPost") = 0
                    ZRow("Vrednost") = ZSaldoN
                    ZRow("NV") = ZSaldoN
                    ZRow("PC") = ZPC
                    ZRow("PocPC") = ZPC
                    ZRow("PV") = ZSaldoP
                    ZRow("PVSaPDV") = 0
                    ZRow("PDV") = 0
                    ZRow("Ulaz") = ZStanje
                    ZRow("Izlaz") = 0
                    ZRow("Stanje") = ZStanje
                    ZRow("PSaldo") = ZSaldoP
                    ZRow("NSaldo") = ZSaldoN
                    ' Example: Stanje 10, PC 50, Mjera 1 and StopaPDV 25 give PVSaPDV 10*50/1*1.25
                    ' = 625 and PDV 125; these replace the zeros assigned a few lines earlier.
                    ZRow("PVSaPDV") = ZStanje * ZRowView.Item("PC") / ZMjera * (1 + ZStopaPDV / 100)
                    ZRow("PDV") = ZStanje * ZRowView.Item("PC") / ZMjera * (ZStopaPDV / 100)
                    ZRow("Jed_cjVal") = 0
                    ZRow("VrednostVal") = 0
                    ZRow("ZavTrPost") = 0
                    ZRow("ZavTrIzn") = 0
                    ZRow("MarzaPost") = 0
                    ZRow("MarzaIzn") = 0
                    ZRow("DugujeN") = ZSaldoN
                    ZRow("DugujeP") = ZSaldoP
                    ZRow("PotrazujeN") = 0
                    ZRow("PotrazujeP") = 0

                    dsZakljN.Tables("DokStavke").Rows.Add(ZRow)
                    ZRow.EndEdit()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the current-year TrgKnj and DokStavke tables back through TConnStr2 and sets
    ''' ZDekl.PROMJENA to record whether anything changed. Errors are shown, and the status form
    ''' closes in every case.
    ''' </summary>
    Public Sub SpremiDataSetS()
        Dim f As New frmStatus
        Try
            f.Show("Snimam ..." & vbCr & "Pričekajte... ")
            ' Commits any pending edit so the rows count in HasChanges.
            BindingContext(dsZakljS.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsZakljS.Tables("DokStavke")).EndCurrentEdit()

            If dsZakljS.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim cc As System.Net.NetworkCredential
                    cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cc
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLPS(1), ZDekl.IMEMDB, "TrgKnj", dsZakljS, TConnStr2)
                    ' On the web path TrgKnj is accepted before the DokStavke call, so when the
                    ' whole dataset is sent again its TrgKnj rows no longer appear as changes.
                    dsZakljS.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLPS(2), ZDekl.IMEMDB, "DokStavke", dsZakljS, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLPS(1), ZDekl.IMEMDB, "TrgKnj", dsZakljS, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLPS(2), ZDekl.IMEMDB, "DokStavke", dsZakljS, TConnStr2)
                End If

                ' Marking every row unchanged after both updates means a later save sends nothing
                ' twice.
                dsZakljS.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the next-year TrgKnj and DokStavke tables through TConnStr3, the connection to the
    ''' new year's database. Only these two table names are passed, so DokStavkeZpc is not written.
    ''' </summary>
    Public Sub SpremiDataSetN()
        Dim f As New frmStatus
        Try
            f.Show("Snimam ..." & vbCr & "Pričekajte... ")
            BindingContext(dsZakljN.Tables("TrgKnj")).EndCurrentEdit()
            BindingContext(dsZakljN.Tables("DokStavke")).EndCurrentEdit()

            If dsZakljN.HasChanges Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim cc As System.Net.NetworkCredential
                    cc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = cc
                    ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLPN(1), ZDekl.IMEMDB, "TrgKnj", dsZakljN, TConnStr3)
                    dsZakljN.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLPN(2), ZDekl.IMEMDB, "DokStavke", dsZakljN, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLPN(1), ZDekl.IMEMDB, "TrgKnj", dsZakljN, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLPN(2), ZDekl.IMEMDB, "DokStavke", dsZakljN, TConnStr3)
                End If

                dsZakljN.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sums the rows DokStavkeNDV currently shows into the NUk* fields. The totals reset before the
    ''' empty check, so an empty view yields zeros. NUkUlIznPV and NUkPVSaPDV both take PVSaPDV, and
    ''' NUkPVBPDV takes PV. Example: two lines with NV 100 and 50 give NUkUlIznNV 150, written as
    ''' -150 in the closing header.
    ''' </summary>
    Public Sub IzrUk()
        Try
            Dim DSV As DataView
            Dim RW As DataRowView
            Dim R As DataRow

            DSV = DokStavkeNDV

            NUkUlIznNV = 0
            NUkUlIznPV = 0
            NUkPVSaPDV = 0
            NUkPDV = 0
            NUkPVBPDV = 0

            If DokStavkeNDV.Count = 0 Then
                Exit Sub
            End If

            For Each RW In DSV
                R = RW.Row
                NUkUlIznNV = NUkUlIznNV + R("NV")
                NUkUlIznPV = NUkUlIznPV + R("PVSaPDV")
                NUkPVSaPDV = NUkPVSaPDV + R("PVSaPDV")
                NUkPVBPDV = NUkPVBPDV + R("PV")
                NUkPDV = NUkPDV + R("PDV")
            Next
        Catch ex As Exception
            ' After an error the totals hold whatever was summed so far, and Zakljuci still writes
            ' them into the headers.
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub btnOdustani_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ' Clearing DUGME makes the close below skip saving.
        DUGME = False
        Me.Close()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class
