Partial Public Class frmWebServisInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the module's own settings file and the shared SQL settings file into ZDekl fields, and
    ''' drives the layout of the connection form. KreirajSQLPostavu must run before
    ''' UcitajSQLPostavu, because it creates the SQL file with default items when that file is
    ''' missing or empty, and the reader then fills the shared fields from it. PostaviSQL resizes
    ''' the form and shows one group of controls according to tPost. The radio-button Click handlers
    ''' move between the demo and registered-user panels, which all sit at the same position.
    ''' Button1 tests the chosen connection, checks the user's login, confirms the "nordaza"
    ''' database exists and only then enables the exit button.
    ''' </summary>
    Public Sub UcitajWSPostavu()

        Dim tmp As Object

        ' The file names below are appended straight to this base path, with no separator added in
        ' between.
        tmp = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

        '1-Financije, 2-Fakturiranje,3-Plac,4-Diskrecijeni obrt roba,5-Maloprodaja 1, 6-MalprodajaFinansijski,7-Servisi,
        '8-Servisi amortizer,9-Ugostiteljstvo 1, 10-Virmani,11-Diskrecijeni obrt materijal,12-Hoteli, 13-Osnosredstva,
        '14-Obrtna sredstva, 15-Kontrola

        If ZDekl.TMODUL = 1 Then ZDekl.PostavaPath = tmp & "FinIni.XML"
        If ZDekl.TMODUL = 5 Then ZDekl.PostavaPath = tmp & "RobIni.XML"
        If ZDekl.TMODUL = 6 Then ZDekl.PostavaPath = tmp & "MaloprIni.XML"
        If ZDekl.TMODUL = 9 Then ZDekl.PostavaPath = tmp & "UgostIni.XML"
        If ZDekl.TMODUL = 3 Then ZDekl.PostavaPath = tmp & "PlaIni.XML"
        If ZDekl.TMODUL = 10 Then ZDekl.PostavaPath = tmp & "VirmIni.XML"
        ' Modules 4 and 11 both read MatIni.XML. For a TMODUL value not listed here (0, 2, 7, 8 or
        ' 16, for example), PostavaPath keeps whatever value it had before.
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then ZDekl.PostavaPath = tmp & "MatIni.XML"
        If ZDekl.TMODUL = 12 Then ZDekl.PostavaPath = tmp & "HonIni.XML"
        If ZDekl.TMODUL = 13 Then ZDekl.PostavaPath = tmp & "OsnsrIni.XML"
        If ZDekl.TMODUL = 14 Then ZDekl.PostavaPath = tmp & "SzrIni.XML"
        If ZDekl.TMODUL = 15 Then ZDekl.PostavaPath = tmp & "KontrIni.XML"
        If ZDekl.TMODUL = 17 Then ZDekl.PostavaPath = tmp & "BlagIni.XML"
        If ZDekl.TMODUL = 18 Then ZDekl.PostavaPath = tmp & "PutnIni.XML"
        If ZDekl.TMODUL = 19 Then ZDekl.PostavaPath = tmp & "KamIni.XML"


        Dim xmlDoc As New Xml.XmlDocument
        Dim xmlElement As Xml.XmlElement
        Dim NadjenPost As Xml.XmlElement

        ' There is no Try in this method, so a missing or malformed file throws straight to the
        ' caller.
        xmlDoc.Load(ZDekl.PostavaPath)

        Dim xmlNode As Xml.XmlNode = xmlDoc.SelectSingleNode("//Postava")
        If Not (xmlNode Is Nothing) Then
            If TypeOf xmlNode Is Xml.XmlElement Then NadjenPost = DirectCast(xmlNode, Xml.XmlElement)
            ' Each lookup uses "//", so it searches the whole document, and the first matching
            ' Stavka wins even if it lies outside Postava.
            xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='IP_webservisa']")
            If Not (xmlNode Is Nothing) Then
                xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                ZDekl.IP_webservisa = xmlElement.InnerText
            End If

            xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='NacinPristupaWS']")
            If Not (xmlNode Is Nothing) Then
                xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                ' An empty item becomes 0. Any other text goes through Val, so "2" gives 2, "2x"
                ' gives 2 and "abc" gives 0.
                If xmlElement.InnerText = "" Then
                    ZDekl.NacinPristupaWS = 0
                Else
                    ZDekl.NacinPristupaWS = xmlElement.InnerText
                End If
                ZDekl.NacinPristupaWS = Val(ZDekl.NacinPristupaWS)
            End If

            xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='CrdntKorisnIme']")
            If Not (xmlNode Is Nothing) Then
                xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                ZDekl.CrdntKorisnIme = xmlElement.InnerText
            End If

            xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='CrdntLozinka']")
            If Not (xmlNode Is Nothing) Then
                xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                ZDekl.CrdntLozinka = xmlElement.InnerText
            End If

        Else
            ' When there is no Postava element, the four web service fields keep their earlier
            ' values.
            MsgBox("Postava nije pronađena")
        End If
    End Sub
    ''' <summary>
    ''' Down and Up act as Tab and Shift+Tab. Setting Handled stops the control from also processing
    ''' the arrow key itself. The same pattern repeats in the other KeyDown handlers below.
    ''' </summary>
    Private Sub txtIP_webservisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIP_webservisa.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtIP_webservisa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIP_webservisa.TextChanged

    End Sub

    Private Sub txtCrdntKorisnIme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCrdntKorisnIme.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtCrdntKorisnIme_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCrdntKorisnIme.TextChanged

    End Sub

    Private Sub txtCrdntLozinka_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCrdntLozinka.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtCrdntLozinka_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCrdntLozinka.TextChanged

    End Sub

    ''' <summary>
    ''' On a radio button the arrows would otherwise move the selection inside the group, so here
    ''' they only move the focus.
    ''' </summary>
    Private Sub rbtPrekoWebServisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbtPrekoWebServisa.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If

    End Sub

    Private Sub rbtDirektno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbtDirektno.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub btnTestiraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestiraj.Click

    End Sub

    ''' <summary>
    ''' Each item that is present overwrites its shared field, and each missing item leaves its
    ''' field unchanged. Errors only show a message box, so the caller continues with the earlier
    ''' values.
    ''' </summary>
    Public Sub UcitajSQLPostavu()

        Try
            Dim xmlDoc As New Xml.XmlDocument
            Dim xmlElement As Xml.XmlElement
            Dim NadjenPost As Xml.XmlElement

            xmlDoc.Load(ZDekl.PostavaSQLPath)

            Dim xmlNode As Xml.XmlNode = xmlDoc.SelectSingleNode("//PostavaSQL")
            If Not (xmlNode Is Nothing) Then
                If TypeOf xmlNode Is Xml.XmlElement Then NadjenPost = DirectCast(xmlNode, Xml.XmlElement)
                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='Authent']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.Authent = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='SQLLoginID']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.SQLLoginID = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='SQLPassword']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.SQLPassword = xmlElement.InnerText
                End If


                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='lokalniSQL']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    lokalniSQL = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='demoSQL']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.demoSQL = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='SQLPrefiks']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.SQLPrefiks = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='RPrefiks']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.RPrefiks = xmlElement.InnerText
                End If

                xmlNode = xmlDoc.SelectSingleNode("//Stavka[@type='SQLEmail']")
                If Not (xmlNode Is Nothing) Then
                    xmlElement = DirectCast(xmlNode, Xml.XmlElement)
                    ZDekl.SQLEmail = xmlElement.InnerText
                End If

            Else
                MsgBox("Postava SQL nije pronađena")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a skeleton only when the file does not exist or has zero length. A non-empty file is
    ''' returned unchanged, even if some of its items are missing.
    ''' </summary>
    Private Sub KreirajSQLPostavu()

        Try
            Dim xmlDoc As Xml.XmlDocument
            Dim xmlRoot As Xml.XmlElement
            Dim xmlNode As Xml.XmlElement
            Dim xmlProcInstr As Xml.XmlProcessingInstruction
            Dim xmlComment As Xml.XmlComment

            If System.IO.File.Exists(ZDekl.PostavaSQLPath) Then
                Dim fi As New System.IO.FileInfo(ZDekl.PostavaSQLPath)
                If fi.Length > 0 Then
                    Return
                End If
            End If
            xmlDoc = New Xml.XmlDocument()
            xmlProcInstr = xmlDoc.CreateProcessingInstruction("xml", "version='1.0'")
            xmlDoc.AppendChild(xmlProcInstr)
            xmlComment = xmlDoc.CreateComment("SQL postava")
            xmlDoc.AppendChild(xmlComment)
            ' The document element is named "xml", and PostavaSQL sits under it. The readers find
            ' PostavaSQL anyway because they search with "//".
            xmlNode = xmlDoc.CreateElement("xml")
            xmlDoc.AppendChild(xmlNode)

            xmlRoot = xmlNode.AppendChild(xmlDoc.CreateElement("PostavaSQL"))

            xmlDoc.Save(ZDekl.PostavaSQLPath)

            ' Runs after Save because DodajSQLPostavu reloads the file from disk.
            DodajSQLPostavu()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the default items, and returns early if PostavaSQL cannot be found. The defaults
    ''' lokalniSQL "1" and demoSQL "0" mean that a fresh file points to the cloud path in demo mode
    ''' until Load or the user changes it.
    ''' </summary>
    Private Sub DodajSQLPostavu()
        Try
            Dim xmlDoc As New Xml.XmlDocument
            Dim xmlElem As Xml.XmlElement
            Dim xmlNode As Xml.XmlNode
            Dim Kont As Xml.XmlElement

            xmlDoc.Load(ZDekl.PostavaSQLPath)
            xmlNode = xmlDoc.SelectSingleNode("//PostavaSQL")
            If Not (xmlNode Is Nothing) Then
                If TypeOf xmlNode Is Xml.XmlElement Then Kont = DirectCast(xmlNode, Xml.XmlElement)

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "Probna firma")
                xmlElem.SetAttribute("type", "ime_firme")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "1")
                xmlElem.SetAttribute("type", "RbFirme")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "(local)")
                xmlElem.SetAttribute("type", "ImeServera")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "1")
                xmlElem.SetAttribute("type", "Authent")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "")
                xmlElem.SetAttribute("type", "SQLLoginID")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "")
                xmlElem.SetAttribute("type", "SQLPassword")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "1")
                xmlElem.SetAttribute("type", "lokalniSQL")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "0")
                xmlElem.SetAttribute("type", "demoSQL")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "")
                xmlElem.SetAttribute("type", "SQLPrefiks")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "")
                xmlElem.SetAttribute("type", "RPrefiks")

                xmlElem = Funkcije.InsertTextNode(xmlDoc, Kont, "Stavka", "")
                xmlElem.SetAttribute("type", "SQLEmail")

                xmlDoc.Save(ZDekl.PostavaSQLPath)
                ' Set only after a successful save. Load reads this flag to decide whether to
                ' check for an existing setup.
                SSQLPostavaDodana = True

            Else
                MsgBox("Postava " + ZDekl.PostavaPath + " nije pronadjena")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' tPost 0 gives the direct layout, which is small and has no extra groups. tPost 2 shows the
    ''' web service fields in GroupBox1. Any other value (1 from Load, 3 from rbtInternetSQL_Click)
    ''' shows pnlDemo3 in GroupBox1's place. Both non-direct layouts disable btnIzlaz, so the user
    ''' must pass the test in Button1 to leave.
    ''' </summary>
    Public Sub PostaviSQL()

        If tPost = 0 Then
            ZDekl.NacinPristupaWS = 0
            ' Setting Checked raises CheckedChanged but not Click, so this does not re-enter
            ' rbtDirektno_Click.
            rbtDirektno.Checked = True
            ZDekl.NacinPristupaWS = 0
            GroupBox1.Visible = False
            pnlDemo3.Visible = False
            btnIzlaz.Top = 98
            Me.Height = 166
        ElseIf tPost = 2 Then
            ZDekl.NacinPristupaWS = 1
            GroupBox1.Visible = True
            pnlDemo3.Visible = False
            btnIzlaz.Top = Button1.Top
            btnIzlaz.Enabled = False
            Me.Height = 340
            txtIP_webservisa.Focus()
        Else
            ZDekl.NacinPristupaWS = 2
            GroupBox1.Visible = False
            pnlDemo3.Visible = True
            btnIzlaz.Top = Button1.Top
            btnIzlaz.Enabled = False
            Me.Height = 323
            ' pnlDemo3 takes GroupBox1's left edge and height, so the two layouts line up.
            pnlDemo3.Left = GroupBox1.Left
            pnlDemo3.Height = GroupBox1.Height
        End If

        Me.Width = 357
    End Sub
    Private Sub rbtInternetSQL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtInternetSQL.CheckedChanged

    End Sub
    Private Sub rbtInternetSQL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtInternetSQL.Click

        ' Reloads the account data before showing it. With no stored prefix, demo is forced,
        ' because a user without a prefix can only start as a demo user.
        UcitajDS()
        If ZDekl.SQLPrefiks <> "" Then
            NadjiPrefiks(ZDekl.SQLPrefiks)
            If rbtDemo.Checked = True Then '"change" ne okida za bazu u nastajanju tj.jos ne napunjenu
                rbtDemo_Click(sender, e)
            End If
        Else
            rbtDemo.Checked = True
            rbtDemo_Click(sender, e)
        End If

        ' tPost 3 falls into the Else branch of PostaviSQL, which is the cloud layout.
        tPost = 3
        PostaviSQL()

    End Sub

    'SQL WEB
    Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlDemo3.Enter

    End Sub

    Private Sub rbtDemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDemo.CheckedChanged

    End Sub

    Private Sub rbtDemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtDemo.Click

        'nakon uspješnog registriranja RPrefiks ostaje ali sad je novi korisnik preimenovao u demo i izjavio da nije registriran nego demo
        If ZDekl.RPrefiks <> "" Then
            MsgBox("Vi više niste demo korisnik.")
            rbtKorisnik.Checked = True
            Exit Sub
        End If


        ' With no prefix, pnlDemo2 lets the user enter one, and Button1 stays disabled because
        ' there is no account to test yet.
        If ZDekl.SQLPrefiks = "" Then
            pnlDemo2.Visible = True
            pnlDemo.Visible = False
            Button1.Enabled = False
        Else
            pnlDemo.Visible = True
            pnlDemo2.Visible = False
            Button1.Enabled = True
        End If
        pnlKorisnik.Visible = False
        pnlDemo.Top = pnlKorisnik.Top
        pnlDemo2.Top = pnlKorisnik.Top
        ' Load writes this label text for a registered account. Keeping pnlKorisnik visible here
        ' makes btnIzlaz save demoSQL as "1", and makes Button1 refuse to continue in demo mode.
        If lblDemo.Text = "Registrirani korisnik" Then
            pnlKorisnik.Visible = True
        End If

    End Sub

    Private Sub rbtKorisnik_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtKorisnik.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shows only the login panel, and Button1 becomes available to check the typed credentials.
    ''' </summary>
    Private Sub rbtKorisnik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtKorisnik.Click
        pnlDemo.Visible = False
        pnlDemo2.Visible = False
        pnlDemo4.Visible = False
        pnlKorisnik.Visible = True
        pnlDemo.Top = pnlKorisnik.Top
        pnlDemo2.Top = pnlKorisnik.Top
        Button1.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the values already held in the fields. tUkVelicina can still be 0 here, because
    ''' Button1 measures it only after a successful test.
    ''' </summary>
    Private Sub btnDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDemo.Click
        pnlDemo4.Top = pnlKorisnik.Top
        pnlDemo4.Visible = True
        pnlDemo.Visible = False
        pnlDemo2.Visible = False
        lblDemoPrefiks.Text = ZDekl.SQLPrefiks + "  " + ZDekl.RPrefiks
        lblMaxProstor.Text = ZDekl.WMaxProstor.ToString + " MB"
        lblProstor.Text = tUkVelicina.ToString + " MB"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ppkorisnIme As Object
        Dim pplozinka As Object


        ' When the web service test fails, nothing below runs, and btnIzlaz stays in whatever
        ' state it was.
        If TestirajWebServis() = False Then
            Exit Sub
        End If

        ' The cloud path switches to authentication mode 2 and builds TConnStr from the server
        ' name and the login alone. DataBase is left empty.
        If rbtInternetSQL.Checked = True Then
            ZDekl.Authent = 2
            ImeServera = Funkcije.DeKriptiraj(":6157=5=7<<@")

            ZDekl.LoginID = "sa"
            ZDekl.Password = Funkcije.DeKriptiraj("nLnw}t_O,s<")
            ZDekl.PREKO_WEB_SERVISA = True
            ZDekl.TConnStr = "Server=" + ImeServera + "; DataBase=" + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"


        Else
            ZDekl.Authent = 1

        End If

        'Da li je prijavljen?
        If rbtKorisnik.Checked = True Then
            ppkorisnIme = txtSQLLoginID.Text
            pplozinka = txtSQLPassword.Text
            If chkZapamti.Checked = True Then
                ZDekl.SQLLoginID = ppkorisnIme
                ZDekl.SQLPassword = pplozinka
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "SQLLoginID", ZDekl.SQLLoginID)
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "SQLPassword", ZDekl.SQLPassword)
            End If
            If ppkorisnIme = "" Then
                MsgBox("Niste upisali korisničko ime.")
                txtSQLLoginID.Focus()
                Exit Sub
            ElseIf pplozinka = "" Then
                MsgBox("Niste upisali lozinku.")
                txtSQLPassword.Focus()
                Exit Sub
            ElseIf PotvrdiCode(ppkorisnIme, pplozinka) = False Then
                Exit Sub
            Else
                ' A confirmed login clears lblDemo, so rbtDemo_Click no longer forces pnlKorisnik
                ' back into view. It then saves the mode, the demo flag and both prefixes as they
                ' stand after PotvrdiCode.
                lblDemo.Text = ""
                pnlKorisnik.Visible = False
                pnlDemo.Top = pnlKorisnik.Top
                pnlDemo.Visible = True
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "lokalniSQL", lokalniSQL)
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "demoSQL", ZDekl.demoSQL)
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "SQLPrefiks", ZDekl.SQLPrefiks)
                PromijeniStavkuSQL((ZDekl.PostavaSQLPath), "RPrefiks", ZDekl.RPrefiks)

            End If
        End If

        ' Demo is selected while the registered panel is showing, so the test is refused.
        If rbtDemo.Checked = True Then
            If pnlKorisnik.Visible = True Then
                MsgBox("Vi više niste demo korisnik.")
                Exit Sub
            End If
        End If

        ' The test counts as passed only when the database "nordaza" is found.
        If Funkcije.BazaPostoji("nordaza") = False Then
            MsgBox("Neuspješan test SQL Servera.")
            Exit Sub
        Else
            ' A value of 0 is treated as not yet measured, so UkVelicina runs once per session
            ' unless the size really is 0.
            If tUkVelicina = 0 Then
                tUkVelicina = UkVelicina()
            End If
            lblProstor.Text = tUkVelicina.ToString + " MB"

            MsgBox("Uspješan test SQL Servera." + vbCr + vbCr + "Za nastavak kliknite OK")
            ' This is the only place in this file that re-enables btnIzlaz after PostaviSQL has
            ' disabled it for a cloud or web service layout.
            btnIzlaz.Enabled = True
        End If


    End Sub

End Class
