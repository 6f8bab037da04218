Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net
Imports Proizvodnja.RensaVia
Imports DataAccessLayer
Imports System.Drawing.Printing

''' <summary>
''' Window that loads stock-book and document-item rows for one warehouse, shows the items of the
''' current document in a grid, and prints them as a report in one of three layouts.
''' </summary>
Public Class frmInvRazlike
    ''' <summary>
    ''' TConnStr2 holds the SQL Server connection string built in Load; it is passed both to the web
    ''' service and to the local data layer for reads and updates.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Slots 1 to 4 pair each SELECT with the table name it fills in dsInvRazlike; slot 0 is left
    ''' empty, and the count 4 passed to the loaders matches the used slots.
    ''' </summary>
    Private StrSQLP(4) As String, ImenaTablica(4) As String
    Private ws As New FenmeFen

    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Dim TrgKnjDV, DokStavkeDV As DataView, TrgKnjCM, DokStavkeCM As CurrencyManager
    ''' <summary>
    ''' Set in Load to the application base folder; Stampaj builds the report file path from it.
    ''' </summary>
    Private TekPath

    Private Sub frmInvRazlike_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NetworkCrd As NetworkCredential
        Try
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Str puts a leading space before a positive number, so the SQL reads for example
            ' "BrSkl= 3", which the server still accepts.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"

            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(2) = "DokStavke"

            StrSQLP(3) = "SELECT * FROM Postava"
            ImenaTablica(3) = "Postava"

            StrSQLP(4) = "SELECT * FROM Dummy"
            ImenaTablica(4) = "Dummy"

            ' Authent equal to 1 selects Windows integrated security; any other value puts the
            ' stored login and password into the connection string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";" + "User Id=" + ZDekl.LoginID + ";" +
                "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' The same four queries are run either remotely through the web service or locally
            ' through DataAccess, and each result is merged into the form's dataset.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                NetworkCrd = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = NetworkCrd
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsInvRazlike.Merge(ws.XMLDataSet(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            Else
                dsInvRazlike.Merge(DAcc.XMLDataSetLok(4, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            End If

            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsInvRazlike.Tables("TrgKnj")
                .Sort = "RbTK"
                ' Only stock-book rows of Tip 16 are visible, sorted by RbTK.
                .RowFilter = "Tip=" & Str(16)
            End With
            TrgKnjCM = Me.BindingContext(TrgKnjDV)
            ' Moves the stock-book position using the helper's result for ZDekl.IDB in the Idb
            ' column. Because lblIDB is bound to this view, the label shows the Idb of that row.
            TrgKnjCM.Position = _findRowJedanPoJedan0(ZDekl.IDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsInvRazlike.Tables("DokStavke")
                ' Shows the items of Tip 17 or 18 that belong to the current Idb. With IDB 42, the
                ' filter becomes "Tip In (17,18) AND Idb= 42".
                .RowFilter = "Tip In (17,18) AND Idb=" & Str(ZDekl.IDB)
            End With
            DokStavkeCM = Me.BindingContext(DokStavkeDV)
            C1TrueDBGrid1.SetDataBinding(DokStavkeDV, "", True)

            lblIDB.DataBindings.Add(New System.Windows.Forms.Binding("Text", TrgKnjDV, "Idb"))
            lblRB.Text = Dekl.RedBrDok.ToString()

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("DugujeN").Visible = False


            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ' Index 0 is preselected, so the report layout defaults to 1 (oblik 1).
            ListBox1.SetSelected(0, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnNaEkran_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaEkran.Click
        Stampaj(0)
    End Sub

    Private Sub btnNaPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaPrinter.Click
        Stampaj(1)
    End Sub

    ''' <summary>
    ''' DEST 0 shows the report on screen and any other value prints it. Postava and Dummy are saved
    ''' first, so the report sees the current values.
    ''' </summary>
    Private Sub Stampaj(ByVal DEST As Object)
        Dim AppPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase   ' C:\Operativni\MyProject\bin\proba\
        Dim PathParent As String = System.IO.Directory.GetParent(AppPath).FullName  ' C:\Operativni\MyProject\bin\
        PathParent = System.IO.Directory.GetParent(PathParent).FullName             ' C:\Operativni\MyProject\
        Dim TekPath2 As String = PathParent + "\Knjig"

        Cursor.Current = Cursors.WaitCursor

        Call spremiPostavuUBazu(Me, dsInvRazlike)

        Call spremiDummy()
        SpremiDataSet()
        ZDekl.ImeReporta = "POPRAZLIKE"
        ZDekl.OBLIK = ListBox1.SelectedIndex + 1
        ' The layout number is one more than the list index. Choosing the second entry gives index
        ' 1, OBLIK 2 and the file "POPRAZLIKE2.rpt".
        ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
        ZDekl.PunoImeReporta = TekPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

        ' The report receives the whole dataset and is limited to the current document by the
        ' DokStavke.Idb formula.
        ZDekl.dsRPT = dsInvRazlike
        ZDekl.RPTSortTableIme = ""
        ZDekl.RPTSortField1 = ""
        ZDekl.RPTSortField2 = ""
        ZDekl.RPTSortField3 = ""
        ZDekl.ReportFormula = "{DokStavke.Idb}=" & Str(ZDekl.IDB)

        If DEST = 0 Then
            stampajReportNaEkran(ZDekl.OBLIK)
        Else
            stampajReportNaPapir(ZDekl.OBLIK)
        End If
    End Sub

    ''' <summary>
    ''' Keeps a single Dummy row to carry values into the report. It reuses the current row when one
    ''' exists, or creates one when the table is empty, then clears every text, memo and number
    ''' field.
    ''' </summary>
    Sub spremiDummy()
        Dim Spremi As Object, DataRW As DataRow, cmDummy As CurrencyManager
        Dim DVDummy As New DataView
        Dim DRV As DataRowView
        DVDummy.Table = dsInvRazlike.Tables("Dummy")
        cmDummy = BindingContext.Item(dsInvRazlike.Tables("Dummy"))
        If DVDummy.Count = 0 Then
            Spremi = True
            DataRW = dsInvRazlike.Tables("Dummy").NewRow()
        Else
            Spremi = False
            DRV = cmDummy.Current
            DataRW = DRV.Row
        End If
        DataRW("Text1") = ""
        DataRW("Text2") = ""
        DataRW("Text3") = ""
        DataRW("Text4") = ""
        DataRW("Text5") = ""
        DataRW("Text6") = ""
        DataRW("Text7") = ""
        DataRW("Text8") = ""
        DataRW("Text9") = ""
        DataRW("Text10") = ""
        DataRW("Text11") = ""
        DataRW("Text12") = ""
        DataRW("Text13") = ""
        DataRW("Text14") = ""
        DataRW("Text15") = ""
        DataRW("Text16") = ""
        DataRW("Text17") = ""
        DataRW("Text18") = ""
        DataRW("Text19") = ""
        DataRW("Text20") = ""
        DataRW("Text21") = ""
        DataRW("Text22") = ""
        DataRW("Text23") = ""
        DataRW("Text24") = ""
        DataRW("Text25") = ""
        DataRW("Text26") = ""
        DataRW("Text27") = ""
        DataRW("Text28") = ""
        DataRW("Text29") = ""
        DataRW("Text30") = ""
        DataRW("Text31") = ""
        DataRW("Text32") = ""
        DataRW("Text33") = ""
        DataRW("Text34") = ""
        DataRW("Text35") = ""
        DataRW("Text36") = ""
        DataRW("Text37") = ""
        DataRW("Text38") = ""
        DataRW("Text39") = ""
        DataRW("Text40") = ""
        DataRW("Text41") = ""
        DataRW("Text42") = ""
        DataRW("Text43") = ""
        DataRW("Text44") = ""
        DataRW("Text45") = ""
        DataRW("Memo") = ""
        DataRW("Broj1") = 0
        DataRW("Broj2") = 0
        DataRW("Broj3") = 0
        DataRW("Broj4") = 0
        DataRW("Broj5") = 0
        DataRW("Broj6") = 0
        DataRW("Broj7") = 0
        DataRW("Broj8") = 0
        DataRW("Broj9") = 0
        DataRW("Broj10") = 0
        DataRW("Broj11") = 0
        DataRW("Broj12") = 0
        DataRW("Broj13") = 0
        DataRW("Broj14") = 0
        DataRW("Broj15") = 0
        DataRW("Broj16") = 0
        DataRW("Broj17") = 0
        DataRW("Broj18") = 0
        DataRW("Broj19") = 0
        DataRW("Broj20") = 0
        ' Text6 and Text7 are cleared above and then refilled with the document number and Idb
        ' shown on the form.
        DataRW("Text6") = Me.lblRB.Text
        DataRW("Text7") = Me.lblIDB.Text

        ' Only a newly created row has to be added; an existing row is already in the table.
        If Spremi = True Then dsInvRazlike.Tables("Dummy").Rows.Add(DataRW)
        DataRW.EndEdit()
        ' When exactly two Dummy rows are present, the second is deleted so the report reads one
        ' row.
        If DVDummy.Count = 2 Then
            cmDummy.Position = 1
            DRV = cmDummy.Current
            DRV.Delete()
        End If
    End Sub

    Sub SpremiDataSet()
        Dim pRensaVia As FenmeFen, NetworkCrd As NetworkCredential
        Try
            ' Nothing is sent when the dataset has no pending changes; ZDekl.PROMJENA records
            ' which case happened.
            If dsInvRazlike.HasChanges() = True Then
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                pRensaVia = New FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    NetworkCrd = New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    pRensaVia.PreAuthenticate = True
                    pRensaVia.Credentials = NetworkCrd
                    pRensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    pRensaVia.UpdateDst(StrSQLP(3), ZDekl.IMEMDB, "Postava", dsInvRazlike, TConnStr2)
                    ' The whole dataset is passed on each call. Accepting Postava's changes here
                    ' means the following Dummy call no longer carries them as pending.
                    dsInvRazlike.Tables("Postava").AcceptChanges()
                    pRensaVia.UpdateDst(StrSQLP(4), ZDekl.IMEMDB, "Dummy", dsInvRazlike, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "Postava", dsInvRazlike, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), ZDekl.IMEMDB, "Dummy", dsInvRazlike, TConnStr2)
                End If
                ' Marks everything as saved, so the next Stampaj call sends only new edits.
                dsInvRazlike.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
