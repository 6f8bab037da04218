''' <summary>
''' Lets the user load an article list from an XML file into a temporary database and then copy only
''' the articles it lacks into the main "Roba" table. Load fills dsRobList with the "Roba" and
''' "Dummy" tables of the main list database, either through the RensaVia web service or the local
''' DataAccess layer, depending on ZDekl.PREKO_WEB_SERVISA. btnUzmi prepares the temporary
''' "ListArtikala" database, reads the file into dsRobListTemp, checks its "Dummy" header row and
''' saves it there. btnPrekopiraj then adds every file row whose Sifra is not yet in RobaDV to
''' dsRobList, and closing the form writes dsRobList back. TConnStr3 is built in Load and TConnStr2
''' in btnUzmi, so each save method needs its matching step to have run first.
''' </summary>
Public Class frmUcitListArt
    ''' <summary>
    ''' Index 0 is never filled; entries 1 and 2 hold the Roba and Dummy queries, matching the count
    ''' 2 passed to XMLDataSet and XMLDataSetLok.
    ''' </summary>
    Dim StrSQLListe(2), ImenaTablicaListe(2) As String
    Dim TekPath As Object
    Dim RobaTCM, RobaCM, DummyTCM As CurrencyManager
    Dim RobaTDV, RobaDV, DummyTDV As DataView
    ''' <summary>
    ''' Form-level proxy; it is configured and used only in btnUzmi_Click, while Load and the save
    ''' methods create their own local instances.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    '---------------------------
    Dim SQLSkladiste As Object
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    '----------------------------
    Dim PunoImeFajla As Object
    Dim StrSQLListeTemp(2), ImenaTablicaListeTemp(2) As String
    ''' <summary>
    ''' TConnStr2 points at the temporary ImeTempBazeRob database and TConnStr3 at ZDekl.IMELISTMDB;
    ''' both get their value only at run time, in btnUzmi and in Load.
    ''' </summary>
    Dim TConnStr2 As Object
    Dim TConnStr3 As Object
    Dim ImeTempBazeRob As Object
    '---------------------------
    Private Sub frmUcitListArt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close attempts to save dsRobList; a failure is only shown, and the close still
        ' goes ahead.
        Try
            SpremiDataSet()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub frmUcitListArt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"
            '--
            StrSQLListe(2) = "SELECT * FROM Dummy"
            ImenaTablicaListe(2) = "Dummy"

            ' When Authent is 1 the connection uses Windows integrated security; any other value
            ' sends ZDekl.LoginID and ZDekl.Password instead.
            If ZDekl.Authent = 1 Then
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            Dim ws As New RensaVia.FenmeFen
            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim myCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                'primjer poziva web servisa za dohvat xml-a
                'treba paziti redoslijed selecta......prvo master pa onda detail
                dsRobList.Merge(ws.XMLDataSet(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                ' The local path takes the same arguments as the web service call, so both fill
                ' dsRobList with the same two tables.
                dsRobList.Merge(DAcc.XMLDataSetLok(2, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            RobaDV = New DataView
            With RobaDV
                .Table = dsRobList.Tables("Roba")
                ' Sorting on Sifra is what lets btnPrekopiraj look up codes with RobaDV.Find.
                .Sort = "Sifra"
            End With
            RobaCM = Me.BindingContext(RobaDV)

            Dim CRS As Object
            CRS = RobaDV.Count

            Me.Height = 182
            ' btnUzmi reads the path from this label, so the text shown here is the file that gets
            ' loaded unless the user picks another one.
            lblDir.Text = "A:\ListArtikala.xml"
            lblRB.Text = ""
            lblTip.Text = ""
            lblDatum.Text = ""

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnPromeniDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeniDir.Click
        Try
            OpenFileDialog1.FileName = ZDekl.PohranaFajl
            OpenFileDialog1.DefaultExt = "xml"
            OpenFileDialog1.Filter = "XML files (*.xml)|*.xml"
            OpenFileDialog1.InitialDirectory = "c:\"

            Dim PrimDialog As Object
            PrimDialog = OpenFileDialog1.ShowDialog()

            ' On Cancel the label keeps its previous path.
            If PrimDialog <> Windows.Forms.DialogResult.OK Then
                MsgBox("Onda ništa ...", , "Open")
            Else
                Dim Ime As Object
                Ime = OpenFileDialog1.FileName
                lblDir.Text = Ime
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnUzmi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUzmi.Click
        Try

            PunoImeFajla = Trim(lblDir.Text)
            '***********************************************************************************
            'ovaj dio iznad koda na Roba Snimi as
            If System.IO.File.Exists(PunoImeFajla) = False Then
                MsgBox("Taj direktorij / fajl ne postoje.")
                Exit Sub
            End If
            '***********************************************************************************
            ImeTempBazeRob = "ListArtikala"


            ' The second BazaPostoji check runs after BrisiBazu, so FormirajBazuListArt is reached
            ' both on first use and after an existing temp database has been removed.
            If BazaPostoji(ImeTempBazeRob) = True Then
                BrisiBazu(ImeTempBazeRob)
            End If

            If BazaPostoji(ImeTempBazeRob) = False Then
                FormirajBazuListArt(ImeTempBazeRob)
            End If

            StrSQLListeTemp(1) = "SELECT * FROM Roba"
            ImenaTablicaListeTemp(1) = "Roba"
            '--
            StrSQLListeTemp(2) = "SELECT * FROM Dummy"
            ImenaTablicaListeTemp(2) = "Dummy"
            DAcc = New DataAccessLayer.DataAccess
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeTempBazeRob + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeTempBazeRob + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim myCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                'primjer poziva web servisa za dohvat xml-a
                'treba paziti redoslijed selecta......prvo master pa onda detail
                dsRobListTemp.Merge(ws.XMLDataSet(2, StrSQLListeTemp, ImenaTablicaListeTemp, ImeTempBazeRob, TConnStr2))
            Else
                ' Loading the temp tables first gives dsRobListTemp the Roba and Dummy schema that
                ' ReadXml later fills.
                dsRobListTemp.Merge(DAcc.XMLDataSetLok(2, StrSQLListeTemp, ImenaTablicaListeTemp, ImeTempBazeRob, TConnStr2))
            End If


            RobaTDV = New DataView
            With RobaTDV
                .Table = dsRobListTemp.Tables("Roba")
                .Sort = "Sifra"
            End With
            RobaTCM = Me.BindingContext(RobaTDV)

            DummyTDV = New DataView
            DummyTDV.Table = dsRobListTemp.Tables("Dummy")
            DummyTCM = Me.BindingContext(DummyTDV)

            Dim n, i As Long
            Dim RedTacno As Integer
            Dim RowView As System.Data.DataRowView

            ' Each pass deletes the row at the current position, so RobaTDV.Count passes mark
            ' every row loaded from the temp database as deleted; the next save then leaves only
            ' the file's rows there.
            For n = 0 To RobaTDV.Count - 1
                RowView = RobaTCM.Current
                RowView.Delete()
            Next

            Dim Upit As Integer 'podatak da li je BS ili SXLS ili XML fajl
            ' The file's rows are read into the existing tables, so their columns must match the
            ' Roba and Dummy schema loaded above.
            dsRobListTemp.ReadXml(Trim(lblDir.Text))
            Dim Naziv, Datum, Sif, Firma As Object

            Naziv = ""
            Datum = ""
            Sif = 0
            Firma = ""

            ' Without a Dummy header row, Sif stays 0 and the type check below rejects the file.
            If DummyTDV.Count > 0 Then
                Dim RowView2 As System.Data.DataRowView
                RowView2 = DummyTCM.Current
                Sif = RowView2.Item("Broj1")
                Naziv = RowView2.Item("Text1")
                Datum = RowView2.Item("Text2")
                Firma = RowView2.Item("Text3")
            End If
            ' The empty-file check comes before the type check, so a file with a header but no
            ' articles gets the "no data" message.
            If RobaTDV.Count = 0 Then
                MsgBox("U učitanom fajlu nema podataka." + Chr(13) + "Izaberite ispravan fajl.", , "Učitavanje liste artikala i usluga")
                Exit Sub
            End If
            If Sif <> 2 Then
                MsgBox("Tip učitanog fajla je neispravan." + Chr(13) + "Učitali ste " + Naziv, , "Učitavanje liste artikala i usluga")
                Exit Sub
            End If
            lblTip.Text = Naziv
            lblDatum.Text = Datum
            lblFirma.Text = Firma

            ' Writes the deletions and the file's rows to the temporary database using TConnStr2.
            SpremiDataSetT()

            ' Hides the load controls so the copy group moves to the top of the form.
            grpUzmi.Visible = False
            grpPrekopiraj.Top = 6

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Relies on StrSQLListeTemp, ImeTempBazeRob and TConnStr2, which only btnUzmi_Click sets.
    ''' </summary>
    Public Sub SpremiDataSetT()
        ' EndCurrentEdit commits any pending edit in bound controls so HasChanges takes it into
        ' account.
        Me.BindingContext(dsRobListTemp.Tables("Roba")).EndCurrentEdit()
        Me.BindingContext(dsRobListTemp.Tables("Dummy")).EndCurrentEdit()

        If dsRobListTemp.HasChanges = True Then
            ' ZDekl.PROMJENA records whether this save found anything to write.
            ZDekl.PROMJENA = True
            Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen

            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim myCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                'treba paziti redoslijed prvo master pa detail...obratiti paznu kod liste vrsta polja (tu se ubacuju polja koja imaju decimalne)
                ws.UpdateDst(StrSQLListeTemp(1), ImeTempBazeRob, "Roba", dsRobListTemp, TConnStr2)
                ' On the web path the Roba changes are accepted before the second call, so the
                ' dataset sent for Dummy no longer marks Roba rows as changed.
                dsRobListTemp.Tables("Roba").AcceptChanges()
                ws.UpdateDst(StrSQLListeTemp(2), ImeTempBazeRob, "Dummy", dsRobListTemp, TConnStr2)
            Else
                DAcc.UpdateDstLok(StrSQLListeTemp(1), ImeTempBazeRob, "Roba", dsRobListTemp, TConnStr2)
                DAcc.UpdateDstLok(StrSQLListeTemp(2), ImeTempBazeRob, "Dummy", dsRobListTemp, TConnStr2)
            End If

            ' Clears all row states so a later HasChanges check reports only newer edits.
            dsRobListTemp.AcceptChanges()
        Else
            ZDekl.PROMJENA = False
        End If
    End Sub
    Private Sub btnPrekopiraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrekopiraj.Click
        ' With On Error Resume Next, a statement that throws is skipped and the loop carries on,
        ' so a row may be added with only part of its values set.
        On Error Resume Next
        RobaTDV = New DataView
        With RobaTDV
            .Table = dsRobListTemp.Tables("Roba")
            .Sort = "Sifra"
        End With
        RobaTCM = Me.BindingContext(RobaTDV)

        Dim rowView As DataRowView
        Dim BR As Object, rowX As DataRow
        Dim Sif, FindInd As Object

        '21.08
        Dim col As DataColumn
        Dim row As DataRow
        Dim ImeKolone As Object

        BR = 0
        For Each rowView In RobaTDV
            rowX = rowView.Row
            Sif = rowX.Item("Sifra")
            ' RobaDV is sorted on Sifra, so Find returns the row index for that code, or -1 when
            ' the main list lacks it; only those rows are copied and existing articles stay
            ' unchanged.
            FindInd = RobaDV.Find(Sif)
            If FindInd = -1 Then

                row = dsRobList.Tables("Roba").NewRow()
                'prvo idu sva d.polja koja imam u svakoj tabeli u takvim bazama
                'saldo-sve zadnje polje + fields
                For Each col In dsRobListTemp.Tables("Roba").Columns
                    ImeKolone = ""
                    ImeKolone = col.ColumnName
                    ' Copies only the columns that also exist in the main Roba table, leaving out
                    ' Counter.
                    If ColumnExists(dsRobList.Tables("Roba"), ImeKolone) = True And ImeKolone <> "Counter" Then
                        row(ImeKolone) = rowX.Item(ImeKolone)
                    End If
                Next
                row.Item("Sifra") = Sif
                ' Quantities and balances of copied articles start at zero; the column names for
                ' the current quantity and balances come from ZDekl.
                row.Item(ZDekl.GTekKol) = 0
                row.Item(ZDekl.GTekSaldN) = 0
                row.Item(ZDekl.GTekSaldP) = 0
                row.Item("TKol") = 0
                row.Item("FPUpd") = 1
                ' RobaDV views the same table and counts added rows, so Rb keeps growing: with 50
                ' rows the first copied article gets 51 and the next gets 52.
                row.Item("Rb") = RobaDV.Count + 1

                dsRobList.Tables("Roba").Rows.Add(row)
                row.EndEdit()
                BR = BR + 1
                ' Shows the running count of copied articles as the loop goes.
                lblRB.Text = BR.ToString
                lblRB.Refresh()
            End If
        Next

        If BR = 0 Then
            MsgBox("U tom fajlu nema novih artikala za kopiranje.")
            Exit Sub
        End If
        MsgBox("Gotovo. Artikli prekopirani.", , "Kopiranje - završetak")
        grpPrekopiraj.Enabled = False 'pa da onda ne moze make funk ako procitas dva puta sa diska

    End Sub

    ''' <summary>
    ''' Saves to ZDekl.IMELISTMDB with TConnStr3 from Load; it is called from FormClosing.
    ''' </summary>
    Public Sub SpremiDataSet()
        Me.BindingContext(dsRobList.Tables("Roba")).EndCurrentEdit()
        Me.BindingContext(dsRobList.Tables("Dummy")).EndCurrentEdit()

        If dsRobList.HasChanges = True Then
            ZDekl.PROMJENA = True
            Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen

            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim myCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                'treba paziti redoslijed prvo master pa detail...obratiti paznu kod liste vrsta polja (tu se ubacuju polja koja imaju decimalne)
                ws.UpdateDst(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsRobList, TConnStr3)
                ' As in SpremiDataSetT, the Roba changes are accepted before Dummy is sent through
                ' the web service.
                dsRobList.Tables("Roba").AcceptChanges()
                ws.UpdateDst(StrSQLListe(2), ZDekl.IMELISTMDB, "Dummy", dsRobList, TConnStr3)
            Else
                DAcc.UpdateDstLok(StrSQLListe(1), ZDekl.IMELISTMDB, "Roba", dsRobList, TConnStr3)
                DAcc.UpdateDstLok(StrSQLListe(2), ZDekl.IMELISTMDB, "Dummy", dsRobList, TConnStr3)
            End If
            dsRobList.AcceptChanges()
        Else
            ZDekl.PROMJENA = False
        End If
    End Sub

    Private Sub btnUcitajAd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUcitajAd.Click
        ' The other form is shown modally, and this form closes once it returns, which also
        ' triggers the save in FormClosing.
        Dim frmUcitListArtAd As New Proizvodnja.frmUcitListArtAd
        frmUcitListArtAd.ShowDialog()
        frmUcitListArtAd.Dispose()
        Me.Close()
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click

    End Sub
End Class
