Option Explicit On
Imports System.IO
Imports System.Data
Imports System.Net
Imports System.Xml
Imports DataAccessLayer

Public Class frmUcitListPartn

    'pohrana file-a opcenito, pa se on prelima:
    Dim PunoImeFajla

    ''' <summary>
    ''' Queries and table names for the temporary import database. Only slots 1 and 2 are filled, in
    ''' btnUzmi_Click, and SpremiDataSetT reuses them when it writes the temp data back.
    ''' </summary>
    Dim StrSQLPTemp(2) As String
    Dim ImenaTablicaTemp(2) As String
    ''' <summary>
    ''' Connection string for the temporary database named by ImeTempBazePartn. It is built in
    ''' btnUzmi_Click and used again by SpremiDataSetT, so the import must run before the temp save.
    ''' </summary>
    Dim TConnStr2
    ''' <summary>
    ''' Connection string for the main partner list database IMELISTMDB. It is built on load and
    ''' reused by SpremiDataSet on close.
    ''' </summary>
    Dim TConnStr3
    ''' <summary>
    ''' Created on load and again on each import. It carries the local read and update calls when
    ''' PREKO_WEB_SERVISA is False.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Web service proxy used by Load and btnUzmi_Click. The two save routines each build their own
    ''' instance instead of using this one.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen

    Dim ImeTempBazePartn

#Region " frmUcitListPartn_FormClosing "

    ''' <summary>
    ''' Closing the form always tries to save dsPartneri, so partners added by btnPrekopiraj_Click
    ''' are stored when that handler calls Me.Close.
    ''' </summary>
    Private Sub frmUcitListPartn_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            SpremiDataSet()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

#Region " VARIJABLE "

    ''' <summary>
    ''' ListPartTDV and DummyTDV view the temporary import dataset; ListPartDV views the main
    ''' partner list. Each has a matching CurrencyManager from the form's BindingContext.
    ''' </summary>
    Private ListPartTDV As DataView
    Private ListPartDV As DataView
    Private DummyTDV As DataView


    Private ListPartTCM As CurrencyManager
    Private ListPartCM As CurrencyManager
    Private DummyTCM As CurrencyManager


    Dim TekPath
    Dim StrSQLP(2) As String
    Dim ImenaTablica(2) As String
#End Region

#Region " frmUcitListPartn_Load  +  btnPromeniDir_Click "

    Private Sub frmUcitListPartn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' TekPath gets the application base folder.
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            ' Slot 0 of both arrays stays empty; the count 2 is passed together with slots 1 and 2
            ' filled.
            StrSQLP(1) = "SELECT * FROM ListPart"
            ImenaTablica(1) = "ListPart"

            StrSQLP(2) = "SELECT * FROM Dummy"
            ImenaTablica(2) = "Dummy"

            DAcc = New DataAccessLayer.DataAccess

            ' Authent = 1 selects Windows integrated security; any other value puts LoginID and
            ' Password into the connection string.
            If Authent = 1 Then

                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"

            Else

                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"

            End If

            ' Both branches merge the same two tables, ListPart and Dummy, into dsPartneri. One
            ' goes through the web service at IP_webservisa and the other through the local data
            ' layer.
            If PREKO_WEB_SERVISA = True Then

                Dim WMreza As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = WMreza
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsPartneri.Merge(ws.XMLDataSet(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr3))

            Else

                dsPartneri.Merge(DAcc.XMLDataSetLok(2, StrSQLP, ImenaTablica, IMELISTMDB, TConnStr3))

            End If

            ' Sorting by Ime_partnera is needed because btnPrekopiraj_Click calls Find on this
            ' view with a partner name.
            ListPartDV = New DataView

            With ListPartDV
                .Table = dsPartneri.Tables("ListPart")
                .Sort = "Ime_partnera"
            End With

            ListPartCM = CType(BindingContext(ListPartDV), CurrencyManager)

            Me.Height = 182

            ' A default file path is shown until the user picks another one through
            ' btnPromeniDir_Click.
            lblDir.Text = "A:\KupciDobavljaci.xml"
            lblRB.Text = ""
            lblTip.Text = ""
            lblDatum.Text = ""

            Prevedi(Me, 0, JEZIK)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Private Sub btnPromeniDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeniDir.Click

        Try

            ' The dialog starts from PohranaFajl, accepts only .xml files and opens in c:\.
            OpenFileDialog1.FileName = PohranaFajl
            OpenFileDialog1.DefaultExt = "xml"
            OpenFileDialog1.Filter = "XML files (*.xml)|*.xml"
            OpenFileDialog1.InitialDirectory = "c:\"

            Dim dLResult As Object = OpenFileDialog1.ShowDialog

            ' Check to see that the user clicked OK and not Cancel:
            If dLResult <> CInt(Windows.Forms.DialogResult.OK) Then
                MsgBox("Onda ništa ...")
                Exit Sub
            End If

            ' Only lblDir is updated here. btnUzmi_Click reads the path back from that label.
            Dim PunoImeFajla = OpenFileDialog1.FileName

            lblDir.Text = CStr(PunoImeFajla)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

#Region " btnUzmi_Click  +  SpremiDataSet "

    Private Sub btnUzmi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUzmi.Click

        Try

            ' The path comes from the label, so the user can keep the default path or one chosen
            ' in the dialog.
            PunoImeFajla = Trim(lblDir.Text)

            If Not File.Exists(PunoImeFajla) Then
                MsgBox("Taj direktorij / fajl ne postoje.")
                Exit Sub
            End If

            ' Any existing temp database of this name is dropped and a fresh one is created. Each
            ' import therefore starts from an empty ListPart and Dummy structure.
            ImeTempBazePartn = "ListKupDobT"

            'ako postoji taj fajl, mičemo ga:
            If BazaPostoji(ImeTempBazePartn) = True Then
                BrisiBazu(ImeTempBazePartn)
            End If

            If BazaPostoji(ImeTempBazePartn) = False Then
                FormirajBazuListPart(ImeTempBazePartn)
            End If

            StrSQLPTemp(1) = "SELECT * FROM ListPart"
            ImenaTablicaTemp(1) = "ListPart"

            StrSQLPTemp(2) = "SELECT * FROM Dummy"
            ImenaTablicaTemp(2) = "Dummy"

            DAcc = New DataAccessLayer.DataAccess

            '*******************************************
            '             PUNJENJE FAJLOVA - temp          
            '*******************************************
            Dim RecTempBroj As Long

            ' The connection string has the same shape as TConnStr3 but points at the temp
            ' database.
            If Authent = 1 Then

                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + ImeTempBazePartn + ";Integrated Security=SSPI"

            Else

                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + ImeTempBazePartn + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"

            End If

            If PREKO_WEB_SERVISA = True Then

                Dim WMreza As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = WMreza
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsPartneriTemp.Merge(ws.XMLDataSet(2, StrSQLPTemp, ImenaTablicaTemp, ImeTempBazePartn, TConnStr2))

            Else

                dsPartneriTemp.Merge(DAcc.XMLDataSetLok(2, StrSQLPTemp, ImenaTablicaTemp, ImeTempBazePartn, TConnStr2))


            End If

            ' Views and currency managers are bound to the temp dataset so rows can be removed
            ' through them before the XML is read.
            ListPartTDV = New DataView
            With ListPartTDV
                .Table = dsPartneriTemp.Tables("ListPart")
                .Sort = "Ime_partnera"
            End With

            ListPartTCM = CType(BindingContext(ListPartTDV), CurrencyManager)

            DummyTDV = New DataView
            DummyTDV.Table = dsPartneriTemp.Tables("Dummy")
            DummyTCM = CType(BindingContext(DummyTDV), CurrencyManager)

            '*******************************************
            '             BRISANJE
            '*******************************************
            Dim RedSkl As DataRowView

            ' The count is taken once before the loop. Each pass deletes the row at the manager's
            ' current position, so every row already loaded from the temp database is marked
            ' deleted.
            For RecTempBroj = 0 To ListPartTDV.Count - 1

                RedSkl = CType(ListPartTCM.Current, DataRowView)
                With RedSkl
                    .Delete()
                End With
            Next RecTempBroj

            ' At most one Dummy row is removed: the one that was current before the position
            ' change.
            If DummyTDV.Count > 0 Then
                Dim DummyTDR As DataRowView
                DummyTDR = CType(DummyTCM.Current, DataRowView)
                DummyTCM.Position = DummyTDV.Count
                DummyTDR.Delete()
            End If


            '*******************************************
            '             Nabavi XML Data za unos !
            '*******************************************
            Dim XmlPostavke As New XmlReaderSettings
            ' DTDs in the file are ignored and no external resources are resolved while the XML is
            ' read into dsPartneriTemp.
            XmlPostavke.DtdProcessing = DtdProcessing.Ignore
            XmlPostavke.XmlResolver = Nothing
            Using XmlCitac As XmlReader = XmlReader.Create(Trim(lblDir.Text), XmlPostavke)
                dsPartneriTemp.ReadXml(XmlCitac)
            End Using

            'u Dummiju se nalaze podaci o dat.sn. fajla i njegovom tipu i o firmi:
            Dim Tip
            Dim Datum
            Dim TekBroj
            Dim Firma
            Tip = ""
            Datum = ""
            TekBroj = 0
            Firma = ""

            If DummyTDV.Count > 0 Then

                Dim DummyTDR As DataRowView
                DummyTDR = CType(DummyTCM.Current, DataRowView)

                TekBroj = DummyTDR("Broj1")
                Tip = DummyTDR("Text1")
                Datum = DummyTDR("Text2")
                Firma = DummyTDR("Text3")

            End If

            ' Rows marked deleted above are not counted, so a zero count means the XML itself held
            ' no ListPart rows.
            If ListPartTDV.Count = 0 Then
                MsgBox("U učitanom fajlu nema podataka." + Chr(13) + "Izaberite ispravan fajl.", 0, "Učitavanje liste partnera")
                Exit Sub
            End If

            ' Only files whose Dummy Broj1 equals 1 are accepted. A file with no Dummy row keeps
            ' TekBroj = 0 and is rejected, with an empty type in the message.
            If TekBroj <> 1 Then
                MsgBox("Tip učitanog fajla je neispravan." + Chr(13) + "Učitali ste " + Tip, 0, "Učitavanje liste partnera")
                Exit Sub
            End If

            lblTip.Text = Tip
            lblDatum.Text = Datum
            lblFirma.Text = Firma

            ' The deletions and the imported rows are written to the temp database. The import
            ' group is then hidden and the copy group moved to the top.
            SpremiDataSetT()

            grpUzmi.Visible = False
            grpPrekopiraj.Top = 6

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "  SpremiDataSetT "

    ''' <summary>
    ''' The temp dataset is saved the same way SpremiDataSet saves the main one, with the temp
    ''' queries, the temp database name and TConnStr2.
    ''' </summary>
    Public Sub SpremiDataSetT()

        Dim WinStatus As New frmStatus
        WinStatus.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))

        Try

        ' Pending edits are ended first, so HasChanges also covers values that are still being
        ' edited.
        BindingContext(dsPartneriTemp.Tables("ListPart")).EndCurrentEdit()
        BindingContext(dsPartneriTemp.Tables("Dummy")).EndCurrentEdit()

        If dsPartneriTemp.HasChanges = True Then

            'markiramo da je bilo promjena
            PROMJENA = True

            Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen

            If PREKO_WEB_SERVISA = True Then

                Dim WMreza As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = WMreza
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' On the web path, ListPart changes are accepted between the two calls. The local
                ' path accepts everything only after both updates.
                ws.UpdateDst(StrSQLPTemp(1), ImeTempBazePartn, "ListPart", dsPartneriTemp, TConnStr2)
                dsPartneriTemp.Tables("ListPart").AcceptChanges()
                ws.UpdateDst(StrSQLPTemp(2), ImeTempBazePartn, "Dummy", dsPartneriTemp, TConnStr2)

            Else

                DAcc.UpdateDstLok(StrSQLPTemp(1), ImeTempBazePartn, "ListPart", dsPartneriTemp, TConnStr2)
                DAcc.UpdateDstLok(StrSQLPTemp(2), ImeTempBazePartn, "Dummy", dsPartneriTemp, TConnStr2)

            End If

            dsPartneriTemp.AcceptChanges()

        Else

            'markiramo da nije bilo promjena
            PROMJENA = False

        End If

        Finally
            ' The status window closes even when an update throws. The exception still goes on to
            ' the caller's handler.
            WinStatus.Close()
        End Try

    End Sub

#End Region

#End Region

#Region " btnPrekopiraj_Click "

    Private Sub btnPrekopiraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrekopiraj.Click

        Dim ImeP
        Dim TipP

        Dim Rcd
        Dim Rcd2 As DataRow
        Dim ListPartR As DataRowView

        Dim TRowNew As DataRow

        Try

            ' The temp rows are re-sorted by Tip and then Broj, so new partners are numbered in
            ' that order.
            ListPartTDV = New DataView
            With ListPartTDV
                .Table = dsPartneriTemp.Tables("ListPart")
                .Sort = "Tip, Broj"
            End With
            ListPartTCM = CType(BindingContext(ListPartTDV), CurrencyManager)

            Dim Broj1
            Dim Broj2
            Dim Broj3
            Dim Rbr

            ' For each partner type 1 to 3, the view is sorted by Broj ascending and the last row
            ' gives the highest number in use. A type with no rows starts from 0.
            ListPartDV.RowFilter = "Tip = 1"
            ListPartDV.Sort = "Broj"

            If ListPartDV.Count > 0 Then
                ListPartR = ListPartDV(ListPartDV.Count - 1)
                Broj1 = ListPartR("Broj")
            Else
                Broj1 = 0
            End If

            ListPartDV.RowFilter = "Tip = 2"

            If ListPartDV.Count > 0 Then
                ListPartR = ListPartDV(ListPartDV.Count - 1)
                Broj2 = ListPartR("Broj")
            Else
                Broj2 = 0
            End If

            ListPartDV.RowFilter = "Tip = 3"

            If ListPartDV.Count > 0 Then
                ListPartR = ListPartDV(ListPartDV.Count - 1)
                Broj3 = ListPartR("Broj")
            Else
                Broj3 = 0
            End If

            ' Rbr becomes the highest Idb in the main list, or 0 when the list is empty.
            ListPartDV.RowFilter = ""
            ListPartDV.Sort = "Idb"

            If ListPartDV.Count > 0 Then
                ListPartR = ListPartDV(ListPartDV.Count - 1)
                Rbr = ListPartR("Idb")
            Else
                Rbr = 0
            End If

            ListPartDV.RowFilter = ""
            ' The sort is set back to Ime_partnera so Find can match the imported names.
            ListPartDV.Sort = "Ime_partnera"

            ' Rcd starts at 1 and goes up once per added partner. It is used both as the Idb
            ' offset and as the "nothing copied" test.
            Rcd = 1

            For Each row As DataRowView In ListPartTDV

                Rcd2 = row.Row
                ImeP = Rcd2("Ime_partnera")

                TipP = Rcd2("Tip")

                ' Find returns -1 when no existing partner has exactly this name. Only those
                ' partners are copied, so names already in the list are skipped.
                Dim Rez As Object = ListPartDV.Find(ImeP)

                If Rez = -1 Then

                    TRowNew = dsPartneri.Tables("ListPart").NewRow()

                    ' Example: if the highest Tip 1 Broj is 7 and the highest Idb is 40, the first
                    ' new Tip 1 partner gets Broj and StrBroj 8 and Idb 41. A following new Tip 2
                    ' partner in a list with no Tip 2 rows gets Broj 1 and Idb 42. Types outside 1
                    ' to 3 get no Broj.
                    If TipP = 1 Then
                        Broj1 += 1
                        TRowNew("Broj") = Broj1
                        TRowNew("StrBroj") = Broj1
                    End If

                    If TipP = 2 Then
                        Broj2 += 1
                        TRowNew("Broj") = Broj2
                        TRowNew("StrBroj") = Broj2
                    End If

                    If TipP = 3 Then
                        Broj3 += 1
                        TRowNew("Broj") = Broj3
                        TRowNew("StrBroj") = Broj3
                    End If

                    TRowNew("Idb") = Rbr + Rcd
                    TRowNew("Tip") = TipP
                    TRowNew("Ime_partnera") = ImeP
                    TRowNew("Sjediste") = Rcd2("Sjediste")
                    TRowNew("Adresa") = Rcd2("Adresa")
                    TRowNew("Ziroracun") = Rcd2("Ziroracun")
                    TRowNew("Tel") = Rcd2("Tel")
                    TRowNew("Fax") = Rcd2("Fax")
                    TRowNew("Ime_osobe") = Rcd2("Ime_osobe")
                    TRowNew("Matbr") = Rcd2("Matbr")
                    TRowNew("Post_broj") = Rcd2("Post_broj")
                    TRowNew("Drzava") = Rcd2("Drzava")
                    TRowNew("Banka") = Rcd2("Banka")
                    TRowNew("RacBank") = Rcd2("RacBank")
                    TRowNew("RabKat") = Rcd2("RabKat")
                    TRowNew("TipRab") = Rcd2("TipRab")
                    TRowNew("Rabat") = Rcd2("Rabat")
                    TRowNew("NacinPlac") = Rcd2("NacinPlac")
                    TRowNew("OsigurPlac") = Rcd2("OsigurPlac")
                    TRowNew("PocSt") = Rcd2("PocSt")
                    TRowNew("Opis") = Rcd2("Opis")
                    TRowNew("Email") = Rcd2("Email")
                    TRowNew("Banka2") = Rcd2("Banka2")
                    TRowNew("Www") = Rcd2("Www")
                    TRowNew("RBkom") = Rcd2("RBkom")
                    TRowNew("NazivKom") = Rcd2("NazivKom")
                    TRowNew("RegBroj") = Rcd2("RegBroj")
                    TRowNew("Sifradjel") = Rcd2("Sifradjel")
                    TRowNew("ObvPDVa") = Rcd2("ObvPDVa")
                    TRowNew("Poljoprivrednik") = Rcd2("Poljoprivrednik")
                    TRowNew("InoTip") = Rcd2("InoTip")
                    TRowNew("OIB") = Rcd2("OIB")
                    TRowNew("PDVBr") = Rcd2("PDVBr")

                    ' The new row is added to the first table of dsPartneri. It is not saved here;
                    ' SpremiDataSet writes it when Me.Close below raises FormClosing.
                    dsPartneri.Tables(0).Rows.Add(TRowNew)

                    TRowNew.EndEdit()

                    Rcd += 1

                End If

            Next


            ' Rcd still being 1 means no imported name was missing from the main list.
            If Rcd = 1 Then
                MsgBox("U tom fajlu nema novih partnera za kopiranje.")
                Exit Sub
            End If

            MsgBox("Gotovo. Partneri prekopirani.", 0, "Kopiranje - završetak")
            Me.Close()
            grpPrekopiraj.Enabled = False

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "SpremiDataSet "

    ''' <summary>
    ''' The main partner list is saved by ending the pending edits and, only if dsPartneri has
    ''' changes, sending ListPart and then Dummy through the web service or the local layer.
    ''' Afterwards all changes are accepted and PROMJENA is set.
    ''' </summary>
    Sub SpremiDataSet()

        Dim WinStatus As New frmStatus
        WinStatus.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))

        Try

        BindingContext(dsPartneri.Tables("ListPart")).EndCurrentEdit()
        BindingContext(dsPartneri.Tables("Dummy")).EndCurrentEdit()


        If dsPartneri.HasChanges = True Then

            'markiramo da je bilo promjena
            PROMJENA = True

            Cursor.Current = Cursors.WaitCursor

            Dim ws As New RensaVia.FenmeFen

            If PREKO_WEB_SERVISA = True Then

                Dim WMreza As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = WMreza
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ws.UpdateDst(StrSQLP(1), IMELISTMDB, "ListPart", dsPartneri, TConnStr3)
                dsPartneri.Tables("ListPart").AcceptChanges()
                ws.UpdateDst(StrSQLP(2), IMELISTMDB, "Dummy", dsPartneri, TConnStr3)

            Else

                DAcc.UpdateDstLok(StrSQLP(1), IMELISTMDB, "ListPart", dsPartneri, TConnStr3)
                DAcc.UpdateDstLok(StrSQLP(2), IMELISTMDB, "Dummy", dsPartneri, TConnStr3)

            End If

            dsPartneri.AcceptChanges()

        Else

            'markiramo da nije bilo promjena
            PROMJENA = False
        End If

        Finally
            WinStatus.Close()
        End Try

    End Sub

#End Region

#End Region

#Region " btnUcitajAd_Click "

    ''' <summary>
    ''' The other import form is opened modally and disposed, and then this form is closed. The
    ''' close still runs SpremiDataSet on dsPartneri.
    ''' </summary>
    Private Sub btnUcitajAd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUcitajAd.Click

        Dim UcitavanjeAdacci As New frmUcitListPartnAd
        UcitavanjeAdacci.ShowDialog()
        UcitavanjeAdacci.Dispose()
        Me.Close()

    End Sub

#End Region

End Class
