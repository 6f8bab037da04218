Imports System.Net
Imports System.ComponentModel

Public Class frmDnevnik
    ''' <summary>
    ''' Connection strings built in Load: TConnStr2 targets ZDekl.IMEMDB (DokStavke, Postava, Dummy)
    ''' and TConnStr3 targets ZDekl.IMELISTMDB (Roba).
    ''' </summary>
    Private TConnStr2
    Private TConnStr3
    ''' <summary>
    ''' Entries 1 to 3 hold the queries and table names passed with a count of 3; index 0 is never
    ''' filled.
    ''' </summary>
    Dim StrSQLP(3) As String
    Dim ImenaTablica(3) As String
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Tracks the grid's current DokStavke row; btnBrisi deletes through it.
    ''' </summary>
    Dim DokStavkeCM As CurrencyManager
    Dim RobaCM As CurrencyManager

    ''' <summary>
    ''' Sorted by Datum and RbTK; its RowFilter is the single place where every on-screen
    ''' restriction is combined.
    ''' </summary>
    Dim DokStavkeDV As DataView
    Dim RobaDV As DataView

    Dim TekPath
    Dim SQLSkladiste
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    Dim ind
    ''' <summary>
    ''' Either " AND Idb&lt;=30" in demo mode or empty; appended to every row filter so demo limits
    ''' survive filter rebuilds.
    ''' </summary>
    Dim sqlDEMO
    ''' <summary>
    ''' Chosen view: 0 shows N and P columns, 1 only N columns with Tip 3 rows hidden, 2 only P
    ''' columns; it selects the report name in Stampaj and mnuOtvoriReport.
    ''' </summary>
    Dim TIPPRIKAZA
    ''' <summary>
    ''' Row-filter date fragment; sqlRPPeriod2 is its report-formula counterpart, both empty when
    ''' the whole year is shown.
    ''' </summary>
    Dim sqlPeriod As Object = ""
    Dim sqlRPPeriod1 As Object = ""
    Dim sqlRPPeriod2 As Object = ""

    ''' <summary>
    ''' Totals recomputed by IzrUk over the rows currently visible in DokStavkeDV.
    ''' </summary>
    Dim UkRazdPV
    Dim UkRazdNV
    Dim UkZadPV
    Dim UkZadNV

    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String

    ''' <summary>
    ''' Filter fragments set by IzdvojiGrupu; SQLRPDnevnikGrupa being non-empty is how btnPeriod
    ''' knows a group selection is active.
    ''' </summary>
    Dim SQLDnevnikGrupa As Object = ""
    Dim SQLRPDnevnikGrupa As Object = ""
    Dim TSifraGrupe As Object = ""

    ''' <summary>
    ''' Saving first means a successful save clears HasChanges and the form closes; if changes
    ''' remain (for example the save raised an error), OdustaniOdZatvaranja decides whether closing
    ''' is cancelled.
    ''' </summary>
    Private Sub frmDnevnik_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SpremiDataSet()
        If dsDnevnik.HasChanges Then
            If OdustaniOdZatvaranja() Then e.Cancel = True
        End If
    End Sub

    Private Sub Dnevnik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fDOK As New frmStatus
        Try
            fDOK.Show("Otvaram dnevnik...")
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Str puts a leading space before non-negative numbers, so store 5 yields " WHERE
            ' BrSkl= 5"; only that store's DokStavke rows are loaded and later saved.
            SQLSkladiste = " WHERE BrSkl=" & Str(Dekl.SklBroj)
            StrSQLP(1) = "SELECT * FROM DokStavke" + SQLSkladiste
            ImenaTablica(1) = "DokStavke"

            StrSQLP(2) = "SELECT * FROM Postava"
            ImenaTablica(2) = "Postava"

            StrSQLP(3) = "SELECT * FROM Dummy"
            ImenaTablica(3) = "Dummy"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"

            lblPeriod.Text = "Čitava godina"
            sqlPeriod = ""

            lblIzdvajanja.Text = ""

            ' Authent = 1 uses Windows integrated security; any other value uses SQL login and
            ' password from ZDekl.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            Dim ws As New RensaVia.FenmeFen

            ' Both branches fill the same two datasets; the web branch first sets credentials and
            ' builds the service URL from ZDekl.IP_webservisa.
            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim crdntls As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crdntls
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsDnevnik.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))

                dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsDnevnik.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))

                dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            If ZDekl.DEMO Then
                sqlDEMO = " AND Idb<=30"
                If Dekl.UPOZDEMO = True Then
                    MsgBox("U DEMO verziji ova opcija je ograničena.")
                End If

            Else
                sqlDEMO = ""
            End If
            Dekl.PreslSifraGrupe = ""

            ZDekl.ImePartnera = ""
            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsDnevnik.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Datum,  RbTK"
            End With

            ' The CurrencyManager must come from the same DataView object the grid is bound to, or
            ' Current would not follow the grid's selected row.
            DokStavkeCM = CType(Me.BindingContext(DokStavkeDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)

            ' Sorting by Sifra is required because RobaDV.Find in IzdvojiGrupu and
            ' btnProvjeriSifre searches on the sort key.
            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .Sort = "Sifra"
            End With
            RobaCM = CType(Me.BindingContext(RobaDV), CurrencyManager)

            If ZDekl.DEMO Then
                DokStavkeDV.RowFilter = "Idb<=30"
            End If


            ' Setting Checked raises the matching CheckedChanged handler when the value changes,
            ' which sets TIPPRIKAZA and rebuilds RowFilter using ZDekl.SQLDnevnikDok and
            ' SQLDnevnikArt as they stand before they are cleared further down.
            If DeklVer.VRZ_PRODCENE = False Then
                GroupBox2.Enabled = False
                RadioButton2.Checked = True

            Else
                RadioButton1.Checked = True

            End If

            ' Fills the total labels for the rows visible after the initial filter.
            IzrUk()

            ' Resets the document, article and customer/supplier selections held in ZDekl so each
            ' opening starts unfiltered.
            ZDekl.SQLDnevnikDok = ""
            ZDekl.SQLRPDnevnikDok = ""
            ZDekl.strDnevnikDok = ""

            ZDekl.strDnevnikArt = ""
            ZDekl.SQLDnevnikArt = ""
            ZDekl.SQLRPDnevnikArt = ""

            ZDekl.strDnevnikKupDob = ""
            ZDekl.strRPDnevnikKupDob = ""

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ' Index 0 becomes OBLIK 1 in Stampaj, so the three entries pick report files ending in
            ' 1, 2 or 3.
            ListBox1.SetSelected(0, True)

            ' Modules 4 and 11 allow only view 1; TIPPRIKAZA is set directly because RadioButton2
            ' may already be checked and then raises no event.
            If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
                RadioButton2.Checked = True
                TIPPRIKAZA = 1

                RadioButton1.Enabled = False
                RadioButton3.Enabled = False

            End If

            ' These columns stay hidden until Alt+D in C1TrueDBGrid1_KeyDown reveals them.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Visible = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tip").Visible = False

            Dim btnImage As Bitmap = btnPeriod.Image
            btnImage.MakeTransparent()

            ' With STATDOZV equal to 3 the view and price choices are locked.
            If ZDekl.STATDOZV = 3 Then
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
            End If

            fDOK.Close()

        Catch ex As Exception
            ' The status window is closed on failure too, and the error text is shown instead of
            ' propagating.
            fDOK.Close()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' View 0: every N and P column and both total panels are shown; the filter admits all rows
    ''' with Tip at least -1.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = True


        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = True

        DokStavkeDV.RowFilter = "Tip>=-1" + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod
        TIPPRIKAZA = 0
        pnlNC.Visible = True
        pnlPC.Visible = True
        GroupBox4.Visible = True

    End Sub


    ''' <summary>
    ''' View 2: only P columns and the P total panel are shown; the row filter is the same as view
    ''' 0.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = False
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = True

        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = False
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = False
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = True

        DokStavkeDV.RowFilter = "Tip>=-1" + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod
        TIPPRIKAZA = 2
        pnlNC.Visible = False
        pnlPC.Visible = True
        GroupBox4.Visible = True

    End Sub

    ''' <summary>
    ''' View 1: only N columns and the N total panel are shown.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("NC").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PC").Visible = False

        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeP").Visible = False
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeN").Visible = True
        C1TrueDBGrid1.Splits(0, 0).DisplayColumns("PotrazujeP").Visible = False

        ' Str(3) gives " 3", so the filter starts "Tip<> 3" and drops Tip 3 rows in this view
        ' only.
        DokStavkeDV.RowFilter = "Tip<>" + Str(3) + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod

        TIPPRIKAZA = 1
        pnlNC.Visible = True
        pnlPC.Visible = False
        GroupBox4.Visible = True

    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' DEST 0 previews on screen, any other value prints; the report reads dsDnevnik, so pending
    ''' Postava and Dummy data are stored first.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST)
        Dim TekPath2
        TekPath2 = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim Dir As String = System.IO.Directory.GetParent(TekPath2).FullName
        Dir = System.IO.Directory.GetParent(Dir).FullName

        'ovo je za Knjigovodstvo, zbog subreporta
        Dim SubDir As String
        SubDir = Dir + "\Knjig"

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        spremiPostavuUBazu(Me, dsDnevnik)
        spremiDummy()

        ' Report name follows TIPPRIKAZA: 0 gives DNEVNIKS, 1 DNEVNIKN, 2 DNEVNIKP, anything else
        ' DNEVNIK.
        ZDekl.ImeReporta = "DNEVNIK"
        If TIPPRIKAZA = 0 Then ZDekl.ImeReporta = "DNEVNIKS"
        If TIPPRIKAZA = 1 Then ZDekl.ImeReporta = "DNEVNIKN"
        If TIPPRIKAZA = 2 Then ZDekl.ImeReporta = "DNEVNIKP"

        ' Second list entry (index 1) with TIPPRIKAZA 1 gives OBLIK 2 and file DNEVNIKN2.rpt; Trim
        ' removes the space Str adds.
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        Dim DirMatReporti
        DirMatReporti = TekPath

        ' Report folder is the application folder unless network reports are enabled.
        If ZDekl.MREZNIREPORTI = True Then
            DirMatReporti = ZDekl.MrezniReportiDir
        End If

        ' Module picks the subfolder; for a module not listed here PunoImeReporta keeps its
        ' previous value.
        If ZDekl.TMODUL = 5 Then ZDekl.PunoImeReporta = DirMatReporti + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = DirMatReporti + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then ZDekl.PunoImeReporta = DirMatReporti + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        If ZDekl.TMODUL = 9 Then ZDekl.PunoImeReporta = DirMatReporti + "\UgostReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.dsRPT = dsDnevnik

        ZDekl.RPTSortTableIme = "DokStavke"
        ZDekl.RPTSortField1 = "Datum"
        ZDekl.RPTSortField2 = "RbTK"
        ZDekl.RPTSortField2 = ""
        ZDekl.RPTSortField3 = ""
        ZDekl.RPTSortDirection = 1

        Dim IZZUL
        ' Without a document selection, view 1 limits the report to a fixed list of Tip values;
        ' Str adds leading spaces, giving "[ 0, 1, 5, 14, 8, 6, 2, 23, 20, 17, 18, 16]".
        If TIPPRIKAZA = 1 Then
            If ZDekl.SQLRPDnevnikDok = "" Then
                IZZUL = "[" & Str(0) & ","
                IZZUL = IZZUL + Str(1) + ","
                IZZUL = IZZUL + Str(5) + ","
                IZZUL = IZZUL + Str(14) + ","
                IZZUL = IZZUL + Str(8) + ","
                IZZUL = IZZUL + Str(6) + ","
                IZZUL = IZZUL + Str(2) + ","
                IZZUL = IZZUL + Str(23) + ","
                IZZUL = IZZUL + Str(20) + ","
                IZZUL = IZZUL + Str(17) + ","
                IZZUL = IZZUL + Str(18) + ","
                IZZUL = IZZUL + Str(16) + "]"

                ' Pieces are joined in the same order as the row filter: type, period, article,
                ' group, customer/supplier.
                ZDekl.ReportFormula = "{DokStavke.Tip} In " + IZZUL + sqlRPPeriod2 + ZDekl.SQLRPDnevnikArt + SQLRPDnevnikGrupa + ZDekl.strRPDnevnikKupDob
            Else
                ZDekl.ReportFormula = ZDekl.SQLRPDnevnikDok + sqlRPPeriod2 + ZDekl.SQLRPDnevnikArt + SQLRPDnevnikGrupa + ZDekl.strRPDnevnikKupDob
            End If
        Else
            ' Views 0 and 2 use Tip greater than -5 as an always-present first condition so every
            ' later fragment can start with AND.
            If ZDekl.SQLRPDnevnikDok = "" Then
                ZDekl.ReportFormula = "{DokStavke.Tip}>-5  " + sqlRPPeriod2 + ZDekl.SQLRPDnevnikArt + SQLRPDnevnikGrupa + ZDekl.strRPDnevnikKupDob
            Else
                ZDekl.ReportFormula = ZDekl.SQLRPDnevnikDok + sqlRPPeriod2 + ZDekl.SQLRPDnevnikArt + SQLRPDnevnikGrupa + ZDekl.strRPDnevnikKupDob
            End If

        End If
        ' The customer/supplier restriction is cleared after being used once, so later row-filter
        ' rebuilds and prints run without it.
        ZDekl.strDnevnikKupDob = ""
        ZDekl.strRPDnevnikKupDob = ""

        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If

    End Sub

    ''' <summary>
    ''' Leaves the Dummy table with one row holding blank text and number fields, the current store
    ''' name in Text4 and the extra text in Memo, for the report to read.
    ''' </summary>
    Sub spremiDummy()
        Dim StariQ
        Dim dvDummy As New DataView
        dvDummy.Table = dsDnevnik.Tables("Dummy")

        Dim cmDummy As CurrencyManager
        ' Reuses the form's binding position for the Dummy table so the row edited is the one
        ' SpremiDataSet's EndCurrentEdit covers.
        cmDummy = CType(Me.BindingContext(dsDnevnik.Tables("Dummy")), CurrencyManager)

        Dim dRowView As DataRowView
        Dim dRow As DataRow

        ' An empty table gets a new row that is added below; otherwise the current row is
        ' overwritten in place.
        If dvDummy.Count = 0 Then
            StariQ = True
            dRow = dsDnevnik.Tables("Dummy").NewRow

        Else
            StariQ = False
            dRowView = cmDummy.Current
            dRow = dRowView.Row

        End If

        ' Every field is reset before the two values are set so nothing from an earlier print is
        ' left in the row.
        dRow("Text1") = ""
        dRow("Text2") = ""
        dRow("Text3") = ""
        dRow("Text4") = ""
        dRow("Text5") = ""
        dRow("Text6") = ""
        dRow("Text7") = ""
        dRow("Text8") = ""
        dRow("Text9") = ""

        dRow("Text10") = ""
        dRow("Text11") = ""
        dRow("Text12") = ""
        dRow("Text13") = ""
        dRow("Text14") = ""
        dRow("Text15") = ""
        dRow("Text16") = ""
        dRow("Text17") = ""
        dRow("Text18") = ""
        dRow("Text19") = ""

        dRow("Text20") = ""
        dRow("Text21") = ""
        dRow("Text22") = ""
        dRow("Text23") = ""
        dRow("Text24") = ""
        dRow("Text25") = ""
        dRow("Text26") = ""
        dRow("Text27") = ""
        dRow("Text28") = ""
        dRow("Text29") = ""

        dRow("Text30") = ""
        dRow("Text31") = ""
        dRow("Text32") = ""
        dRow("Text33") = ""
        dRow("Text34") = ""
        dRow("Text35") = ""
        dRow("Text36") = ""
        dRow("Text37") = ""
        dRow("Text38") = ""
        dRow("Text39") = ""

        dRow("Text40") = ""
        dRow("Text41") = ""
        dRow("Text42") = ""
        dRow("Text43") = ""
        dRow("Text44") = ""
        dRow("Text45") = ""

        dRow("Memo") = ""
        dRow("Broj1") = 0
        dRow("Broj2") = 0
        dRow("Broj3") = 0
        dRow("Broj4") = 0
        dRow("Broj5") = 0
        dRow("Broj6") = 0
        dRow("Broj7") = 0
        dRow("Broj8") = 0
        dRow("Broj9") = 0
        dRow("Broj10") = 0

        dRow("Broj11") = 0
        dRow("Broj12") = 0
        dRow("Broj13") = 0
        dRow("Broj14") = 0
        dRow("Broj15") = 0
        dRow("Broj16") = 0
        dRow("Broj17") = 0
        dRow("Broj18") = 0
        dRow("Broj19") = 0
        dRow("Broj20") = 0

        dRow("Text4") = Dekl.TekSkladiste
        dRow("Memo") = Dekl.TDodTekst

        If StariQ = True Then
            dsDnevnik.Tables("Dummy").Rows.Add(dRow)
        End If

        dRow.EndEdit()
        ' When two rows are present the one at position 1 is deleted; AcceptChanges then marks
        ' every Dummy row unchanged, so this deletion and the edits above are not sent by
        ' SpremiDataSet.
        If dvDummy.Count = 2 Then
            cmDummy.Position = 1
            dRowView = cmDummy.Current
            dRowView.Delete()
            dsDnevnik.Tables("Dummy").AcceptChanges()
        End If

    End Sub

    ''' <summary>
    ''' Reveals the three maintenance buttons at fixed positions and hides the label that opened
    ''' them.
    ''' </summary>
    Private Sub Ispravke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIspravke.Click

        btnBrisi.Visible = True
        btnBrisi.Left = 200
        btnBrisi.Top = 600
        Me.lblIspravke.Visible = False

        btnSrediDatume.Visible = True
        btnSrediDatume.Left = 200
        btnSrediDatume.Top = 620

        btnProvjeriSifre.Visible = True
        btnProvjeriSifre.Left = 200
        btnProvjeriSifre.Top = 640

    End Sub

    Private Sub lblIspravke_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblIspravke.MouseLeave
        lblIspravke.ForeColor = Color.Black
    End Sub

    Private Sub lblIspravke_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblIspravke.MouseMove
        lblIspravke.ForeColor = Color.MediumBlue
    End Sub
    ''' <summary>
    ''' Deletes the grid's current row from dsDnevnik; the database row is removed only when
    ''' SpremiDataSet runs.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try

            Dim dRowView As DataRowView
            Dim Pitanje As String
            ' While the grid is adding a new row there is no stored row to delete, so nothing is
            ' done.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If DokStavkeDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Pitanje = "Ovim ćete obrisati zadati red iz dnevnika knjiženja."
            Pitanje = Pitanje + " Pravilnije je brisati pojedine redove u pripadajućem dokumentu,"
            Pitanje = Pitanje + "a ne u dnevniku."
            Pitanje = Pitanje + " Jeste li ipak sigurni da želite obrisati "
            Pitanje = Pitanje + "zadani red iz dnevnika? "

            ' Any answer other than No proceeds to deletion.
            If MessageBox.Show(Pitanje, "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If


            dRowView = DokStavkeCM.Current
            dRowView.Delete()
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Commits pending edits and, when dsDnevnik has changes, writes DokStavke, Postava and Dummy
    ''' in that order, setting ZDekl.PROMJENA to show whether anything was saved.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim fDOK As New frmStatus
        Try
            fDOK.Show("Snimam ..." + Chr(13) + "Pričekajte... ")

            ' Ends in-progress grid and binding edits first, otherwise HasChanges would miss a
            ' cell still being edited.
            Me.BindingContext(DokStavkeDV).EndCurrentEdit()
            Me.BindingContext(dsDnevnik.Tables("Postava")).EndCurrentEdit()
            Me.BindingContext(dsDnevnik.Tables("Dummy")).EndCurrentEdit()


            If dsDnevnik.HasChanges Then
                ZDekl.PROMJENA = True
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                Dim ws As New RensaVia.FenmeFen

                ' Each update call gets the original SELECT so the table is written back against
                ' the same query it was loaded from.
                If ZDekl.PREKO_WEB_SERVISA = True Then

                    Dim crdntls As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = crdntls
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "DokStavke", dsDnevnik, TConnStr2)
                    ' In the web branch each table is accepted right after its own update; the
                    ' final AcceptChanges covers Dummy.
                    dsDnevnik.Tables("DokStavke").AcceptChanges()

                    ws.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "Postava", dsDnevnik, TConnStr2)
                    dsDnevnik.Tables("Postava").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), ZDekl.IMEMDB, "Dummy", dsDnevnik, TConnStr2)

                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "DokStavke", dsDnevnik, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "Postava", dsDnevnik, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "Dummy", dsDnevnik, TConnStr2)

                End If
                dsDnevnik.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
            fDOK.Close()

        Catch ex As Exception
            ' On an error AcceptChanges is skipped, so changes stay pending and FormClosing will
            ' see them.
            fDOK.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Reads the period chosen in frmPeriod from ZDekl.PocDatum, ZavDatum and PONISTI (PONISTI
    ''' means whole year) and rebuilds the row filter and report fragment.
    ''' </summary>
    Private Sub btnPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPeriod.Click
        Dim fPeriod As New frmPeriod
        fPeriod.ShowDialog()
        fPeriod.Dispose()

        Dim sqlPeriod1
        Dim sqlRPDatum1
        Dim sqlRPDatum2
        Dim sqlPeriod2

        ' DataView date literals are month/day/year; the year comes from ZDekl.GODINA, not from
        ' the chosen dates, and there are no leading zeros.
        sqlPeriod1 = Month(ZDekl.PocDatum).ToString & "/" & DateAndTime.Day(ZDekl.PocDatum).ToString & "/" & ZDekl.GODINA.ToString
        sqlPeriod2 = Month(ZDekl.ZavDatum).ToString & "/" & DateAndTime.Day(ZDekl.ZavDatum).ToString & "/" & ZDekl.GODINA.ToString

        ' The report fragment uses date(year,month,day) with the chosen dates' own years.
        sqlRPDatum1 = Year(ZDekl.PocDatum).ToString & "," & Month(ZDekl.PocDatum).ToString & "," & DateAndTime.Day(ZDekl.PocDatum).ToString
        sqlRPDatum2 = Year(ZDekl.ZavDatum).ToString & "," & Month(ZDekl.ZavDatum).ToString & "," & DateAndTime.Day(ZDekl.ZavDatum).ToString

        Dim sqlTip As String = "Tip>=-1"
        ' Keeps view 1's exclusion of Tip 3 rows; views 0 and 2 use Tip>=-1.
        If TIPPRIKAZA = 1 Then sqlTip = "Tip<>" + Str(3)

        If ZDekl.PONISTI = False Then
            sqlPeriod = " AND Datum >= #" + sqlPeriod1 + "# AND Datum <= #" + sqlPeriod2 + "#"
            sqlRPPeriod1 = "{DokStavke.Datum}  in date(" + sqlRPDatum1 + ") to date(" + sqlRPDatum2 + ")"
            sqlRPPeriod2 = " AND {DokStavke.Datum}  in date(" + sqlRPDatum1 + ") to date(" + sqlRPDatum2 + ")"

            DokStavkeDV.RowFilter = sqlTip + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod + ZDekl.strDnevnikKupDob
            lblPeriod.Text = "Od " & ZDekl.PocDatum & " do " & ZDekl.ZavDatum
        Else
            sqlPeriod = ""
            sqlRPPeriod1 = ""
            sqlRPPeriod2 = ""
            DokStavkeDV.RowFilter = sqlTip + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod + ZDekl.strDnevnikKupDob
            lblPeriod.Text = "Cijela godina " & Trim(ZDekl.GODINA.ToString)
        End If
        ' Replacing RowFilter drops the " AND Oznaka=1" group condition, so an active group
        ' selection is marked and appended again.
        If SQLRPDnevnikGrupa <> "" Then IzdvojiGrupu(Dekl.PreslSifraGrupe)
        IzrUk()
        GroupBox4.Visible = True
        C1TrueDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Sums DugujeN, PotrazujeN, DugujeP and PotrazujeP over the rows visible in DokStavkeDV,
    ''' treating DBNull as 0, and shows each pair's totals and difference.
    ''' </summary>
    Sub IzrUk()
        Try
            With DokStavkeDV
                UkRazdPV = 0
                UkRazdNV = 0
                UkZadPV = 0
                UkZadNV = 0

                Dim dr As DataRow
                Dim drv As DataRowView

                Dim Obrada As Object = 0
                Dim Obrada1 As Object = 0
                Dim Obrada2 As Object = 0
                Dim Obrada3 As Object = 0

                For Each drv In DokStavkeDV
                    dr = drv.Row

                    Obrada = 0
                    Obrada1 = 0
                    Obrada2 = 0
                    Obrada3 = 0

                    If Not (IsDBNull(dr("DugujeN"))) Then
                        Obrada = dr("DugujeN")
                    End If
                    ' Each value is rounded to two decimals before summing, so rows of 100.004 and
                    ' 50 DugujeN total 150.00, and with 30 PotrazujeN the N difference is 120.00.
                    Obrada = CDbl(Format(Obrada, "fixed"))
                    UkZadNV = UkZadNV + Obrada

                    If Not (IsDBNull(dr("PotrazujeN"))) Then
                        Obrada1 = dr("PotrazujeN")
                    End If
                    Obrada1 = CDbl(Format(Obrada1, "fixed"))
                    UkRazdNV = UkRazdNV + Obrada1

                    If Not (IsDBNull(dr("DugujeP"))) Then
                        Obrada2 = dr("DugujeP")
                    End If
                    Obrada2 = CDbl(Format(Obrada2, "fixed"))
                    UkZadPV = UkZadPV + Obrada2

                    If Not (IsDBNull(dr("PotrazujeP"))) Then
                        Obrada3 = dr("PotrazujeP")
                    End If
                    Obrada3 = CDbl(Format(Obrada3, "fixed"))
                    UkRazdPV = UkRazdPV + Obrada3

                Next

                lblZadNV.Text = Format(UkZadNV, "Standard")
                lblRazdNV.Text = Format(UkRazdNV, "Standard")
                lblRazlNV.Text = Format(UkZadNV - UkRazdNV, "Standard")

                lblZadPV.Text = Format(UkZadPV, "Standard")
                lblRazdPV.Text = Format(UkRazdPV, "Standard")
                lblRazlPV.Text = Format(UkZadPV - UkRazdPV, "Standard")

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Rewrites every row's Datum to its date part only, dropping any time of day.
    ''' </summary>
    Private Sub btnSrediDatume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSrediDatume.Click

        Dim SaveRowFilter
        SaveRowFilter = DokStavkeDV.RowFilter
        ' Clearing the filter makes the loop visit all loaded rows, not just visible ones; the
        ' saved filter is put back afterwards.
        DokStavkeDV.RowFilter = ""

        Dim dr As DataRow
        Dim drv As DataRowView
        Dim DatumX As Object
        For Each drv In DokStavkeDV
            dr = drv.Row

            DatumX = dr("Datum")
            If IsDate(DatumX) Then
                dr("Datum") = DateValue(DatumX).ToShortDateString
            End If
            dr.EndEdit()


        Next

        DokStavkeDV.RowFilter = SaveRowFilter
    End Sub

    ''' <summary>
    ''' One-shot: the first tick disables the timer and hides picOsmijeh.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        picOsmijeh.Visible = False
    End Sub

    ''' <summary>
    ''' Computes the same report path as Stampaj and opens that file through OtvoriReport.
    ''' </summary>
    Private Sub mnuOtvoriReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click
        Try
            ZDekl.ImeReporta = "DNEVNIK"
            If TIPPRIKAZA = 0 Then ZDekl.ImeReporta = "DNEVNIKS"
            If TIPPRIKAZA = 1 Then ZDekl.ImeReporta = "DNEVNIKN"
            If TIPPRIKAZA = 2 Then ZDekl.ImeReporta = "DNEVNIKP"

            ZDekl.OBLIK = ListBox1.SelectedIndex + 1
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

            Dim DirMatReporti
            DirMatReporti = TekPath

            If ZDekl.MREZNIREPORTI = True Then
                DirMatReporti = ZDekl.MrezniReportiDir
            End If

            If ZDekl.TMODUL = 5 Then ZDekl.PunoImeReporta = DirMatReporti + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            If ZDekl.TMODUL = 6 Then ZDekl.PunoImeReporta = DirMatReporti + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then ZDekl.PunoImeReporta = DirMatReporti + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            If ZDekl.TMODUL = 9 Then ZDekl.PunoImeReporta = DirMatReporti + "\UgostReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

            ZDekl.OBLIK = ListBox1.SelectedIndex + 1

            OtvoriReport(ZDekl.PunoImeReporta)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
    End Sub

    ''' <summary>
    ''' Blocked in demo mode and in versions 8, 4 and 1; otherwise applies the selections made in
    ''' frmIzdvajanjaDnevnik.
    ''' </summary>
    Private Sub btnIzdvajanja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzdvajanja.Click

        If ZDekl.DEMO Then
            MsgBox("U demo verziji nedostupno")

            Exit Sub
        End If

        If ZDekl.TVERZIJA = 8 Or ZDekl.TVERZIJA = 4 Or ZDekl.TVERZIJA = 1 Then
            MsgBox("U ovoj verziji nedostupno")
            Exit Sub
        End If

        Dim fIzdDnevnik As New frmIzdvajanjaDnevnik
        fIzdDnevnik.ShowDialog()
        fIzdDnevnik.Dispose()

        ' This rebuild always starts with Tip>=-1, whatever view is chosen.
        If ZDekl.PONISTI = False Then
            Dim sqlSkl

            sqlSkl = ""
            ' ZDekl.PreslIdDnevnik is appended as-is, limiting the view to one IDb value.
            If ZDekl.PreslIdDnevnik <> "" Then
                sqlSkl = " AND IDb=" + ZDekl.PreslIdDnevnik
            End If

            DokStavkeDV.RowFilter = "Tip>=-1" + sqlSkl + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod + ZDekl.strDnevnikKupDob

            ' Marks rows of the selected article group and appends its condition; an empty group
            ' code clears the group report fragment instead.
            IzdvojiGrupu(Dekl.PreslSifraGrupe)

            IzrUk()
            GroupBox4.Visible = True
            C1TrueDBGrid1.Focus()
            lblIzdvajanja.Text = "Zadana ..."

        Else
            ' Cancelling drops the group fragment and the IDb limit and clears the selection
            ' label.
            SQLRPDnevnikGrupa = ""
            Dim sqlSkl
            sqlSkl = ""

            DokStavkeDV.RowFilter = "Tip>=-1" + sqlSkl + ZDekl.SQLDnevnikDok + ZDekl.SQLDnevnikArt + sqlDEMO + sqlPeriod + ZDekl.strDnevnikKupDob

            IzrUk()
            GroupBox4.Visible = True
            C1TrueDBGrid1.Focus()
            lblIzdvajanja.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Returns at once when TSifraGrupe is empty; otherwise each visible row is marked in Oznaka by
    ''' whether its article's group equals Dekl.PreslSifraGrupe, then filter and report fragment are
    ''' extended.
    ''' </summary>
    Public Sub IzdvojiGrupu(ByVal TSifraGrupe)
        Dim drv As DataRowView
        Dim dr As DataRow

        If TSifraGrupe = "" Then
            SQLRPDnevnikGrupa = ""
            Exit Sub
        End If

        Dim SifRobeGr
        SifRobeGr = ""

        Dim Sifra
        Dim pNalaziR As Object


        For Each drv In DokStavkeDV
            dr = drv.Row

            Sifra = dr("Sifra")


            SifRobeGr = ""
            ' Find returns -1 when Sifra is not in Roba; such rows, and rows with no group, get an
            ' empty group and are marked 0.
            pNalaziR = RobaDV.Find(Sifra)

            If pNalaziR > -1 Then
                If Not (IsDBNull(RobaDV(pNalaziR)("SifraGrupe"))) Then
                    SifRobeGr = RobaDV(pNalaziR)("SifraGrupe")
                Else

                    SifRobeGr = ""
                End If

            End If

            If SifRobeGr <> Dekl.PreslSifraGrupe.ToString Then
                dr("Oznaka") = 0
            Else
                dr("Oznaka") = 1
            End If
            ' Writing Oznaka changes DokStavke rows, so these marks count as changes and are
            ' written by SpremiDataSet.
            dr.EndEdit()

        Next

        ' Appended to whatever filter is current, so callers must set a fresh base filter first or
        ' the condition repeats.
        SQLDnevnikGrupa = " AND Oznaka=1"
        DokStavkeDV.RowFilter = DokStavkeDV.RowFilter + SQLDnevnikGrupa

        SQLRPDnevnikGrupa = " AND {DokStavke.Oznaka}=1"

    End Sub

    ''' <summary>
    ''' Previews IZVTOP1.rpt from the application's RobReporti folder, sorted on the RekProd table
    ''' by ZDekl.HeadClickField, with no selection formula.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim TekPath2
        TekPath2 = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim Dir As String = System.IO.Directory.GetParent(TekPath2).FullName
        Dir = System.IO.Directory.GetParent(Dir).FullName

        'ovo je za Knjigovodstvo, zbog subreporta
        Dim SubDir As String
        SubDir = Dir + "\Knjig"

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        spremiDummy()

        ZDekl.ImeReporta = "IZVTOP"
        ZDekl.OBLIK = 1

        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.PunoImeReporta = TekPath + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ZDekl.RPTSortTableIme = "RekProd"
        ZDekl.RPTSortField1 = ZDekl.HeadClickField

        ZDekl.RPTSortField2 = ""
        ZDekl.RPTSortField3 = ""

        ZDekl.dsRPT = dsDnevnik
        ZDekl.ReportFormula = ""
        stampajReportNaEkran(ZDekl.OBLIK)

    End Sub

    ''' <summary>
    ''' Reports each DokStavke row whose Sifra has no match in Roba, letting the user stop at any
    ''' mismatch.
    ''' </summary>
    Private Sub btnProvjeriSifre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProvjeriSifre.Click
        Dim Pitanje As String = "Ovim možete usporediti artikle u dnevniku"
        Pitanje = Pitanje + Chr(13) + "s artiklima u listi artikala."

        Pitanje = Pitanje + Chr(13) + Chr(13) + "Jeste li sigurni da to želite?"

        If MessageBox.Show(Pitanje, "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim dr As DataRow
        Dim drv As DataRowView

        Dim fStat As New frmStatus

        Dim StariDV

        StariDV = DokStavkeDV.RowFilter
        ' The filter is cleared so all loaded rows are checked, and restored on both exit paths.
        DokStavkeDV.RowFilter = ""

        Dim broj
        Dim brojac
        broj = DokStavkeDV.Count
        brojac = 1

        Dim pNalazi
        For Each drv In DokStavkeDV
            dr = drv.Row

            Dim sifra
            sifra = dr("Sifra")

            pNalazi = RobaDV.Find(sifra)
            If pNalazi = -1 Then
                MsgBox("U listi artikala nema artikla " + sifra + " " + dr("Naziv"))
                Dim poruka

                poruka = "U listi artikala nema artikla " + dr("Sifra") + "-" + dr("Naziv")
                poruka = poruka + Chr(13) + Chr(13) + "Želite li nastaviti pregled?"
                poruka = poruka + Chr(13) + "Yes -  nastavi pregled"
                poruka = poruka + Chr(13) + "No - prekini pregled"


                Dim Odg
                Odg = MessageBox.Show(poruka, "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo)
                ' No restores the filter and closes the status window before leaving.
                If Odg = Windows.Forms.DialogResult.No Then
                    DokStavkeDV.RowFilter = StariDV
                    fStat.Close()

                    Exit Sub
                End If

            End If

            ' Progress shows the current row and count, such as 3/40.
            fStat.Show("Uspoređujem arikl iz dnevnika sa ariklima u listi artikala." + Chr(13) + dr("Sifra") + "-" + dr("Naziv") + Chr(13) + "Pričekajte... " + brojac.ToString + "/" + broj.ToString)

            brojac = brojac + 1

        Next

        DokStavkeDV.RowFilter = StariDV

        fStat.Close()

    End Sub

    ''' <summary>
    ''' Any error in this handler is skipped.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        'PRIKAZ STOPE POREZA

        On Error Resume Next

        Dim CTRL As Integer
        Dim Alt As Integer

        ' Only Alt+D with no other modifier reveals StopaPDV and Tip and turns on grid sorting;
        ' they stay visible until the form reloads.
        If e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt Then
            CTRL = 1
        Else
            CTRL = 0
        End If

        If CTRL Then
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Visible = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tip").Visible = True
            C1TrueDBGrid1.AllowSort = True
        End If
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click


    End Sub

    Private Sub lblIzdvajanja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblIzdvajanja.Click

    End Sub
End Class
