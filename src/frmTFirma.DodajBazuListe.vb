' Sets up the firm's lists database and the firm-settings form around it. dodajBazuListe builds
' the database name and connection string and asks a web service or local data access whether the
' database exists, creating it if needed. It then merges the list tables into dsListe and binds
' DataViews to them, which DodajTarifneBrojeve and ProveriListuArtikala then work with. Spremi and
' lblPorZast_Click write into the current FirmeCM row. The dialog handlers read shared values only
' when the PONISTI flag left by the dialog is False. NadopuniPostavu adds missing entries to the
' Postava XML file, and the KeyDown handlers map arrow keys to focus moves.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Xml
Imports Proizvodnja.Funkcije
Imports System.Drawing.Drawing2D
Imports Ionic.Zip
Partial Public Class frmTFirma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run before any code that reads dsListe's Postava, Skladista or ListTbr tables or their
    ''' views, because it fills them and binds the CurrencyManagers.
    ''' </summary>
    Private Sub dodajBazuListe()
        Dim TestBroja
        Dim StatusBaze
        Dim frmSta As New frmStatus
        Dim StatusPostojanjaBazeNaServeru
        ' The name is PrefiksBaza plus "ListeZ" plus the firm number, e.g. RbFirme 3 gives
        ' PrefiksBaza + "ListeZ3"; when TImeKrsnk is "Jalnedor" the infix becomes "EXT_ListeZ".
        If TImeKrsnk <> "Jalnedor" Then
            IMELISTMDB = PrefiksBaza + "ListeZ" + RbFirme.ToString
        Else
            IMELISTMDB = PrefiksBaza + "EXT_ListeZ" + RbFirme.ToString
        End If
        ' Authent 1 uses Windows integrated security; any other value uses the SQL login from
        ' LoginID and Password.
        If Authent = 1 Then '1 windows 0 sql authentication!!!!
            TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
        Else
            TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If
        ' Credentials and URL are set on ws before each call. Only a service answer of "5" counts
        ' as status 5; every other answer maps to 0, so the database is created.
        If PREKO_WEB_SERVISA = True Then
            Dim cred1 As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            Me.ws.PreAuthenticate = True
            Me.ws.Credentials = cred1
            Me.ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            StatusPostojanjaBazeNaServeru = Me.ws.BazaPostoji(IMELISTMDB, CStr(TConnStr))
            If StatusPostojanjaBazeNaServeru <> "5" Then
                StatusBaze = 0
            Else
                StatusBaze = 5
            End If
        Else
            ' The local check returns its status directly; both 0 and 1 lead to creation below.
            StatusBaze = DAcc.BazaPostojiLok(IMELISTMDB, CStr(TConnStr))
        End If
        ' After a new database is created, the current warehouse is reset to the first one.
        If StatusBaze = 0 Or StatusBaze = 1 Then
            frmSta.Show("Formiram bazu " + IMELISTMDB)
            FormirajBazuListe(IMELISTMDB)
            frmSta.Close()
            TekSkladiste = "Skladište1"
            SklBroj = 1
        End If
        ' Credentials are applied again here, so this step does not depend on the existence check
        ' having used the service.
        If PREKO_WEB_SERVISA = True Then
            Dim cred1 As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            Me.ws.PreAuthenticate = True
            Me.ws.Credentials = cred1
            Me.ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            ' Merge combines the returned tables with whatever dsListe already holds instead of
            ' replacing them.
            dsListe.Merge(Me.ws.XMLDataSet(4, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
        Else
            dsListe.Merge(DAcc.XMLDataSetLok(4, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
        End If

        ' Postava is unfiltered and fully editable; views built here replace any earlier ones on
        ' later calls.
        PostavaDV = New DataView
        With PostavaDV
            .Table = dsListe.Tables("Postava")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .RowFilter = ""
        End With
        ' Taking the CurrencyManager from the form's BindingContext lets every control bound to
        ' the same view share one current position.
        PostavaCM = CType(BindingContext(PostavaDV), CurrencyManager)
        SkladistaDV = New DataView
        With SkladistaDV
            .Table = dsListe.Tables("Skladista")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            ' Skladista rows are ordered by Red_br, so the first row is the lowest serial number.
            .Sort = "Red_br"
        End With
        SkladistaCM = CType(BindingContext(SkladistaDV), CurrencyManager)
        ListTbrDV = New DataView
        With ListTbrDV
            .Table = dsListe.Tables("ListTbr")
            .Sort = "Tbr"
        End With
        ListTbrCM = CType(BindingContext(ListTbrDV), CurrencyManager)
        TestBroja = SkladistaDV.Count
    End Sub

    ''' <summary>
    ''' Adds four tariff rows in memory only, with Red_br equal to Tbr: 1 and 2 at 0% VAT, 3 at 25%
    ''' and 4 at 10%, all with StopaPPotr 0. Calling it again adds the same numbers a second time
    ''' unless a table constraint rejects them.
    ''' </summary>
    Public Sub DodajTarifneBrojeve()
        Dim LisTbrRow As DataRow
        LisTbrRow = dsListe.Tables("ListTbr").NewRow
        LisTbrRow("Red_br") = 1
        LisTbrRow("Tbr") = 1
        LisTbrRow("StopaPDV") = 0
        LisTbrRow("StopaPPotr") = 0
        dsListe.Tables("ListTbr").Rows.Add(LisTbrRow)
        LisTbrRow.EndEdit()
        LisTbrRow = dsListe.Tables("ListTbr").NewRow
        LisTbrRow("Red_br") = 2
        LisTbrRow("Tbr") = 2
        LisTbrRow("StopaPDV") = 0
        LisTbrRow("StopaPPotr") = 0
        dsListe.Tables("ListTbr").Rows.Add(LisTbrRow)
        LisTbrRow.EndEdit()
        'pdv25
        LisTbrRow = dsListe.Tables("ListTbr").NewRow
        LisTbrRow("Red_br") = 3
        LisTbrRow("Tbr") = 3
        LisTbrRow("StopaPDV") = 25
        LisTbrRow("StopaPPotr") = 0
        dsListe.Tables("ListTbr").Rows.Add(LisTbrRow)
        LisTbrRow.EndEdit()
        'pdv10 
        LisTbrRow = dsListe.Tables("ListTbr").NewRow
        LisTbrRow("Red_br") = 4
        LisTbrRow("Tbr") = 4
        LisTbrRow("StopaPDV") = 10
        LisTbrRow("StopaPPotr") = 0
        dsListe.Tables("ListTbr").Rows.Add(LisTbrRow)
        LisTbrRow.EndEdit()
    End Sub

    Private Sub lblRb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRb.Click

    End Sub
    ''' <summary>
    ''' Moves FirmeCM to TekPozTFirm before writing, so the radio state lands on that firm's row
    ''' whatever row was current. Any error is only shown in a message box and the method returns
    ''' normally.
    ''' </summary>
    Private Sub Spremi()
        Dim f As DataRowView

        Try
            FirmeCM.Position = TekPozTFirm
            f = FirmeCM.Current
            f("ObvPDVa") = Me.rbJesteUPdv.Checked
            f.EndEdit()
        Catch exp As Exception
            MessageBox.Show(exp.Message)
        End Try
    End Sub


    Private Sub txtTel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTel.TextChanged

    End Sub
    ''' <summary>
    ''' Needs dsListe's Roba table loaded. It binds a new RobaDV sorted by Sifra, then fills every
    ''' null GotProizv from the same row's Normativ.
    ''' </summary>
    Public Sub ProveriListuArtikala()
        Dim PostojiGot
        Dim RbGot
        Dim ROWRB As DataRowView
        Dim c As DataRow
        Dim frmSta3 As New frmStatus
        Cursor.Current = Cursors.WaitCursor
        frmSta3.Show("Provjeravam listu artikala..." & Chr(13) & "Pričekajte nekoliko minuta...")
        RobaDV = New DataView
        With RobaDV
            .Table = dsListe.Tables("Roba")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "Sifra"
        End With
        RobaCM = CType(BindingContext(RobaDV), CurrencyManager)
        'radi dodavanja slucajnog indikatora
        RbGot = ""
        PostojiGot = False
        ' Example: a row with GotProizv null and Normativ 2.5 gets GotProizv 2.5 and sets
        ' PostojiGot. Rows that already have a value are left unchanged.
        For Each ROWRB In RobaDV
            c = ROWRB.Row
            RbGot = c("Sifra")
            If IsDBNull(c("GotProizv")) Then
                c("GotProizv") = c("Normativ")
                c.EndEdit()
                PostojiGot = True
            End If
        Next
        ' Saves only when at least one row was filled, so a list with no null GotProizv causes no
        ' write.
        If PostojiGot = True Then SpremiDataSet()
        frmSta3.Close()
    End Sub

    ''' <summary>
    ''' Down arrow acts as Tab and Up as Shift+Tab. Setting Handled keeps the arrow from reaching
    ''' the text box itself.
    ''' </summary>
    Private Sub txtVlasnik_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVlasnik.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtVlasnik_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVlasnik.TextChanged

    End Sub

    Private Sub txtJMBGVlasnika_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJMBGVlasnika.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtJMBGVlasnika_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtJMBGVlasnika.TextChanged

    End Sub

    Private Sub txtStopaPdv_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStopaPdv.TextChanged

    End Sub

    Private Sub txtZiroRn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZiroRn.TextChanged

    End Sub

    Private Sub txtIban_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIban.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtIban_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIban.TextChanged

    End Sub

    Private Sub txtSwift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSwift.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtSwift_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSwift.TextChanged

    End Sub

    ''' <summary>
    ''' The dialog leaves its choice in shared presl* values, which are read only when PONISTI is
    ''' False. The form is disposed first because only those shared values are needed afterwards.
    ''' </summary>
    Private Sub btnRiroRni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRiroRni.Click

        Dim frmForm2 As New frmZiroRacuniFirme
        frmForm2.ShowDialog()
        frmForm2.Dispose()
        If PONISTI = False Then
            txtZiroRn.Text = preslZirRacun
            txtSwift.Text = preslSwiftCode
            txtIban.Text = preslIban
            ' Bank names are cut to 30 characters, e.g. a 35-character name keeps its first 30.
            txtBanka.Text = Strings.Left(preslNazivBanke, 30)
        End If
        ' Focus returns to the account field whether or not a choice was made.
        txtZiroRn.Focus()
    End Sub

    ''' <summary>
    ''' On confirmation, the four values left by frmPorZast are copied into the current firm row,
    ''' and EndEdit commits them to that row. On cancel, focus goes back to the name field and
    ''' nothing is written.
    ''' </summary>
    Private Sub lblPorZast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPorZast.Click
        Dim frmPZ As New frmPorZast
        Dim RowTFirma As DataRowView

        frmPZ.ShowDialog()
        frmPZ.Dispose()
        If PONISTI = True Then
            txtNaziv.Focus()
            Exit Sub
        Else
            RowTFirma = FirmeCM.Current
            RowTFirma("NazivPorZast") = NazivPorZast
            RowTFirma("MjestPorZast") = MjestPorZast
            RowTFirma("AdresaPorZast") = AdresaPorZast
            RowTFirma("OIBPorZast") = OIBPorZast
            RowTFirma.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' Together with the MouseMove handler, this makes the label turn blue while hovered and black
    ''' again when the pointer leaves.
    ''' </summary>
    Private Sub lblPorZast_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPorZast.MouseLeave
        lblPorZast.ForeColor = Color.Black


    End Sub

    Private Sub lblPorZast_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblPorZast.MouseMove
        lblPorZast.ForeColor = Color.MediumBlue

    End Sub

    ''' <summary>
    ''' Adds an empty Stavka for each of six type names that has no Stavka of that type anywhere in
    ''' the file. Existing entries are left alone, so repeated runs add nothing new.
    ''' </summary>
    Private Sub NadopuniPostavu()
        Dim pth As String
        Dim doc As New XmlDocument
        ' With no XmlResolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        doc.XmlResolver = Nothing
        doc.Load(PostavaPath)
        pth = PostavaPath
        Dim selectedNode As XmlNode
        Dim dokRoot As XmlElement
        Dim newNode As XmlElement
        Dim xmlItem As XmlElement = Nothing
        selectedNode = doc.SelectSingleNode("//Postava")
        ' Without a Postava element there is nothing to add to, so the file is left untouched.
        If selectedNode Is Nothing Then
            MsgBox("Postava " + PostavaPath + " nije pronadjena")
            Exit Sub
        End If
        If TypeOf (selectedNode) Is XmlElement Then
            xmlItem = CType(selectedNode, XmlElement)
        End If
        selectedNode = doc.SelectSingleNode("//Stavka[@type='NazivPorZast']")
        If selectedNode Is Nothing Then
            ' The new element is created through Funkcije.InsertTextNode with the Postava element
            ' as parent and then tagged with its type. The file is saved after each insertion, so
            ' one run can rewrite it up to six times.
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "NazivPorZast")
            doc.Save(pth)
        End If

        selectedNode = doc.SelectSingleNode("//Stavka[@type='MjestPorZast']")
        If selectedNode Is Nothing Then
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "MjestPorZast")
            doc.Save(pth)
        End If
        selectedNode = doc.SelectSingleNode("//Stavka[@type='AdresaPorZast']")
        If selectedNode Is Nothing Then
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "AdresaPorZast")
            doc.Save(pth)
        End If
        selectedNode = doc.SelectSingleNode("//Stavka[@type='OIBPorZast']")
        If selectedNode Is Nothing Then
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "OIBPorZast")
            doc.Save(pth)
        End If
        'Ispostava i sifra opcine za JOPPD obrazac
        selectedNode = doc.SelectSingleNode("//Stavka[@type='Ispostava']")
        If selectedNode Is Nothing Then
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "Ispostava")
            doc.Save(pth)
        End If
        selectedNode = doc.SelectSingleNode("//Stavka[@type='SifraOpcine']")
        If selectedNode Is Nothing Then
            newNode = Funkcije.InsertTextNode(doc, xmlItem, "Stavka", "")
            newNode.SetAttribute("type", "SifraOpcine")
            doc.Save(pth)
        End If
    End Sub


    Private Sub txtNazivDjel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNazivDjel.TextChanged

    End Sub

    ''' <summary>
    ''' Same arrow-key focus mapping as the other KeyDown handlers, so arrow keys step through the
    ''' JOPPD fields in tab order.
    ''' </summary>
    Private Sub txtIspostava_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIspostava.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtIspostava_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIspostava.TextChanged

    End Sub

    Private Sub txtSifraOpcine_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSifraOpcine.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtSifraOpcine_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSifraOpcine.TextChanged

    End Sub


End Class
