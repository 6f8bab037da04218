Imports DataAccessLayer

Public Class frmSrediViseProizv

    ''' <summary>
    ''' TConnStr2 is the connection string handed to every load and save call below; both TConnStr2
    ''' and TConnStr3 are built in Load.
    ''' </summary>
    Dim TConnStr2, TConnStr3, TConnStr4
    ''' <summary>
    ''' Slots 1 to 3 of these two parallel arrays hold a query and its matching table name, and they
    ''' are passed together with the count 3; slot 0 is never set.
    ''' </summary>
    Dim StrSQLP(7) As String
    Dim ImenaTablica(7) As String

    ''' <summary>
    ''' Each view sits over one table of dsSrediProizvode and is paired with a CurrencyManager, so
    ''' Button1_Click can filter a view and then read its current row.
    ''' </summary>
    Dim ListRadNalDV As DataView
    Dim RadniNaloziDV As DataView
    Dim RadNalProizvDV As DataView

    Dim ListRadNalCM As CurrencyManager
    Dim RadniNaloziCM As CurrencyManager
    Dim RadNalProizvCM As CurrencyManager


    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccess


    ''' <summary>
    ''' Every close runs SpremiDataSet, whether it comes from btnIzlaz or from the end of
    ''' Button1_Click, so this is the point where edits reach the database.
    ''' </summary>
    Private Sub frmSrediViseProizv_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SpremiDataSet()
    End Sub

    Private Sub frmSrediViseProizv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Try
            StrSQLP(1) = "SELECT * FROM ListRadNal"
            ImenaTablica(1) = "ListRadNal"

            StrSQLP(2) = "SELECT * FROM RadniNalozi"
            ImenaTablica(2) = "RadniNalozi"

            StrSQLP(3) = "SELECT * FROM RadNalProizv"
            ImenaTablica(3) = "RadNalProizv"

            ' Authent = 1 selects Windows integrated security; any other value puts LoginID and
            ' Password into the connection string.
            If ZDekl.Authent = 1 Then
                'integrirana sigurnost
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + _
                            ";Integrated Security=SSPI"

                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + _
                            ";Integrated Security=SSPI"

            Else
                'sql Server (korisnicko ime/lozinka)

                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + _
                            ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"

                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + _
                            ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccess
            If ZDekl.PREKO_WEB_SERVISA = True Then
                'ws je objekt web-servisa
                Dim MyCrdntls As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = MyCrdntls
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Both branches merge the returned tables into dsSrediProizvode, and the views
                ' below look them up by the names listed in ImenaTablica.
                dsSrediProizvode.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            Else
                dsSrediProizvode.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            End If

            ListRadNalDV = New DataView
            With ListRadNalDV
                .Table = dsSrediProizvode.Tables("ListRadNal")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' The sort fixes the order in which Button1_Click walks the ListRadNal rows.
                .Sort = "Red_br"
            End With
            ' BindingContext gives the form's CurrencyManager for this view; the same instance is
            ' reused for every later lookup on the view.
            ListRadNalCM = Me.BindingContext(ListRadNalDV)


            RadniNaloziDV = New DataView
            With RadniNaloziDV
                .Table = dsSrediProizvode.Tables("RadniNalozi")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
            End With
            RadniNaloziCM = Me.BindingContext(RadniNaloziDV)


            RadNalProizvDV = New DataView
            With RadNalProizvDV
                .Table = dsSrediProizvode.Tables("RadNalProizv")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Red_br"
            End With
            RadNalProizvCM = Me.BindingContext(RadNalProizvDV)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' A failed load disables Button1, so the copy pass cannot run against views that were
            ' never built.
            Button1.Enabled = False
        End Try
    End Sub


    ''' <summary>
    ''' Commits any open edits, then writes the three tables back through the web service or
    ''' DataAccess, depending on the same flag used in Load.
    ''' </summary>
    Sub SpremiDataSet()
        Dim Stat As New frmStatus
        Try
            Stat.Show("Snimam ..." + Chr(13) + "Pričekajte... ")
            ' EndCurrentEdit moves a row still being edited into its table, so HasChanges and the
            ' updates can see it.
            Me.BindingContext(dsSrediProizvode.Tables("ListRadNal")).EndCurrentEdit()
            Me.BindingContext(dsSrediProizvode.Tables("RadniNalozi")).EndCurrentEdit()
            Me.BindingContext(dsSrediProizvode.Tables("RadNalProizv")).EndCurrentEdit()

            ' Nothing is sent when no row changed, so closing after a load with no edits makes no
            ' call.
            If dsSrediProizvode.HasChanges Then
                Cursor.Current = Cursors.WaitCursor

                Dim ws = New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then
                    'ws je objekt web-servisa
                    Dim MyCrdntls As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = MyCrdntls
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ws.UpdateDst(StrSQLP(1), ZDekl.IMEMDB, "ListRadNal", dsSrediProizvode, TConnStr2)
                    dsSrediProizvode.Tables("ListRadNal").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), ZDekl.IMEMDB, "RadniNalozi", dsSrediProizvode, TConnStr2)
                    dsSrediProizvode.Tables("RadniNalozi").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), ZDekl.IMEMDB, "RadNalProizv", dsSrediProizvode, TConnStr2)


                Else

                    DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMEMDB, "ListRadNal", dsSrediProizvode, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), ZDekl.IMEMDB, "RadniNalozi", dsSrediProizvode, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), ZDekl.IMEMDB, "RadNalProizv", dsSrediProizvode, TConnStr2)


                End If


                ' AcceptChanges marks every row as unchanged, so a later save does not send the
                ' same changes again.
                dsSrediProizvode.AcceptChanges()
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The status window is closed in Finally, so it also goes away after an error message.
            Stat.Close()
        End Try

    End Sub


    Private Sub frmSrediViseProizv_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    End Sub

    ''' <summary>
    ''' For each ListRadNal row, copies its product data into the RadNalProizv row with the same
    ''' Idb, creating one if needed, and writes the product code onto every RadniNalozi row with
    ''' that Idb. The changes stay in the dataset until the close at the end runs SpremiDataSet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Panel1.Top = -6
        Label3.Visible = False
        ' The loop keeps the UI thread busy, so the labels are refreshed by hand or they would not
        ' repaint.
        Panel1.Refresh()

        Dim Postoji, BrojDutZapisa, Idb, SifProiz, i, NastaviSa, NazivProizvoda, KolicinaProizvoda
        Dim BrKomIzd, BrKomSkl, Kom, LinksVar
        SifProiz = ""
        NazivProizvoda = ""
        KolicinaProizvoda = ""
        BrKomIzd = ""
        BrKomSkl = ""
        Idb = -1
        Postoji = False
        i = 0
        lblBroj.Visible = True
        lblBroj.Text = ""
        ' Both buttons are disabled, so the pass cannot be started twice or left partway; the form
        ' closes itself when the pass ends.
        btnIzlaz.Enabled = False

        Button1.Enabled = False

        BrojDutZapisa = ListRadNalDV.Count

        For Each Drw As DataRowView In ListRadNalDV

            Dim Drow As DataRow = Drw.Row


            Idb = Drow("Idb")
            SifProiz = Drow("SifraProizvoda")
            NazivProizvoda = Drow("NazivProizvoda")
            KolicinaProizvoda = Drow("Kolicina")
            BrKomIzd = Drow("BrKomIzd")
            BrKomSkl = Drow("BrKomSkl")


            Postoji = False
            ' Str gives a leading space for non-negative numbers, so Idb 42 gives the filter "Idb=
            ' 42".
            RadNalProizvDV.RowFilter = "Idb=" + Str(Idb)

            ' A null code never copies. With a code, the row copies when no RadNalProizv row
            ' exists for the Idb, or when the first one has a null or blank SifProiz; a blank code
            ' then cancels the copy. For example, Idb 7 with code "A1" and an existing row holding
            ' "B2" leaves both tables unchanged.
            If IsDBNull(SifProiz) Then
                Postoji = False
            Else
                If RadNalProizvDV.Count = 0 Then
                    Postoji = True
                Else
                    ' After filtering, position 0 is the first match in Red_br order; only that
                    ' row is checked and later overwritten.
                    RadNalProizvCM.Position = 0
                    Dim DRW1 As DataRowView = RadNalProizvCM.Current
                    Dim DR1 As Object = DRW1.Row

                    ' OrElse stops Trim from being called on DBNull.
                    If IsDBNull(DR1.Item("SifProiz")) OrElse Trim(DR1.Item("SifProiz")) = "" Then
                        Postoji = True
                    End If
                End If
                '----------------------------------------------------------------------
                If Trim(SifProiz) = "" Then
                    Postoji = False
                End If
            End If


            Dim NoviZapis
            NoviZapis = False

            If Postoji = True Then
                Dim DR As DataRow

                ' A new row gets Red_br 1 and is added only after its fields are set. An existing
                ' row is reached again through Current, which still points at position 0 of the
                ' filtered view.
                If RadNalProizvDV.Count = 0 Then
                    NoviZapis = True
                    DR = dsSrediProizvode.Tables("RadNalProizv").NewRow
                    DR("Red_br") = 1
                Else
                    NoviZapis = False
                    'ponovo nadjimo koji red treba editovati....
                    Dim DRW1 As DataRowView = RadNalProizvCM.Current
                    DR = DRW1.Row
                End If
                DR("Idb") = Idb
                DR("SifProiz") = SifProiz
                DR("Naziv") = NazivProizvoda
                DR("Kolicina") = KolicinaProizvoda
                DR("BrKomIzd") = BrKomIzd
                DR("BrKomSkl") = BrKomSkl
                DR("UkRNPVr") = Drow("UkVr")
                If NoviZapis = True Then
                    dsSrediProizvode.Tables("RadNalProizv").Rows.Add(DR)
                End If

                ' EndEdit commits the changed fields on both new and existing rows.
                DR.EndEdit()
            End If

            'sad treba promijeniti sifru radnog naloga
            Dim BrojLinkova
            BrojLinkova = 0
            lblBr.Visible = True
            lblBr.Text = ""

            If Postoji = True Then
                ' The filter uses Idb and the sort uses Rb, so changing SifProiz inside the loop
                ' neither reorders the view nor drops rows from it.
                RadniNaloziDV.RowFilter = "Idb=" + Str(Idb)

                For Each DRW1 As DataRowView In RadniNaloziDV
                    Dim DR1 As DataRow = DRW1.Row
                    DR1("SifProiz") = SifProiz
                    DR1.EndEdit()
                    BrojLinkova = BrojLinkova + 1
                    lblBr.Text = BrojLinkova.ToString
                    lblBr.Refresh()

                Next
            End If

            lblBr.Visible = False
            i = i + 1
            If i = 132 Then
                NastaviSa = 8
            End If
            ' Shows progress as rows done out of the total, for example "12 / 340".
            lblBroj.Text = i.ToString + " / " + BrojDutZapisa.ToString
            lblBroj.Refresh()

        Next
        lblBroj.Visible = False
        MsgBox("Gotovo.")
        ' Closing triggers FormClosing, which saves everything Button1_Click changed.
        Close()

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' This close also saves through FormClosing.
        Close()
    End Sub
End Class
