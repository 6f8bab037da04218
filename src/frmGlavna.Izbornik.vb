' Menu and toolbar click handlers for the main form. Most handlers open a dialog modally and
' dispose it once it closes, sometimes setting ZDekl flags first or reading them back afterwards.
' Toolbar buttons reuse the matching menu handler. The year handler rebuilds the database names
' for the active module and checks whether each database exists, either through the web service or
' locally. It creates a database when the check calls for it, then tops up the current one. The
' options and copy handlers apply the choices saved in ZDekl back onto this form's appearance and
' title.
Imports DataAccessLayer
Imports System.Net
Imports BAZ
Partial Public Class frmGlavna
    Inherits System.Windows.Forms.Form

    Private Sub mnuGodina_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGodina.Click
        ' A fresh DataAccess is created on each year change; it is used only by the local
        ' existence checks below.
        DAcc = New DataAccess
        Dim frmS As New frmStatus, frmSUra_Ira As New frmStatus
        Dekl.PreslGodina = ZDekl.GODINA
        Dim frm As frmGodina
        If frm Is Nothing Then
            frm = New frmGodina
            ' The dialog gets a reference to this form through glForm.
            frm.glForm = Me
        End If
        frm.ShowDialog()
        frm.Dispose()
        ZDekl.GODINA = Dekl.PreslGodina
        lblGodina.Text = ZDekl.GODINA
        ' Module 1 uses a database named from the prefix, "Fin", the firm number, an underscore
        ' and the year. For example, firm number 3 gives the prefix followed by Fin3_ and the
        ' year.
        If ZDekl.TMODUL = 1 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "Fin" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim brojZapisa As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate makes the service client send the credentials with the first
                ' request.
                ws.PreAuthenticate = True
                ws.Credentials = myCredential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                Dim varPostoji As Object = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
                If varPostoji <> "5" Then
                    brojZapisa = 0
                Else
                    brojZapisa = 5
                End If
            Else
                ' On the local path, the number returned by BazaPostojiLok goes straight into the
                ' same 0-or-1 test, so a local result of 1 also leads to creation.
                brojZapisa = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If brojZapisa = 0 Or brojZapisa = 1 Then
                ' The status form stays open while FormirajBazuFin runs and is closed afterwards;
                ' omoguci(Me, True) runs only after a database was created.
                frmS.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuFin(ZDekl.RbFirme, ZDekl.GODINA)
                frmS.Close()
                omoguci(Me, True)
            End If
        End If
        ' Same sequence as the module 1 block, but for module 5 with "Rob" in the name and
        ' FormirajBazuRob doing the creation.
        If ZDekl.TMODUL = 5 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "Rob" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim brojZapisa As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                Dim varPostoji As Object = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
                If varPostoji <> "5" Then
                    brojZapisa = 0
                Else
                    brojZapisa = 5
                End If
            Else
                brojZapisa = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If brojZapisa = 0 Or brojZapisa = 1 Then
                frmS.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuRob(ZDekl.RbFirme, ZDekl.GODINA)
                frmS.Close()
                omoguci(Me, True)
            End If
        End If

        ' Modules 4 and 11 share one database naming scheme ("MatZ") and one creator,
        ' FormirajBazuMat. The module blocks are separate Ifs, but TMODUL holds a single value, so
        ' at most one of them runs.
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            ZDekl.IMEMDB = ZDekl.PrefiksBaza + "MatZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
            Dim brojZapisa As Object
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                Dim varPostoji As Object = ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr)
                If varPostoji <> "5" Then
                    brojZapisa = 0
                Else
                    brojZapisa = 5
                End If
            Else
                brojZapisa = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)
            End If
            If brojZapisa = 0 Or brojZapisa = 1 Then
                frmS.Show("Formiram bazu " + ZDekl.IMEMDB)
                FormirajBazuMat(ZDekl.RbFirme, ZDekl.GODINA)
                frmS.Close()
                omoguci(Me, True)
            End If
        End If
        'Baza uvoza
        ZDekl.IMEUIMDB = ZDekl.PrefiksBaza + "UraIraZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
        ' The import database is checked and created for every module, using its own name in
        ' IMEUIMDB and its own status form, frmSUra_Ira.
        Dim brojZapisa3 As Object
        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = myCredential
            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

            Dim varPostoji As Object = ws.BazaPostoji(ZDekl.IMEUIMDB, ZDekl.TConnStr)
            ' Same mapping as above: only a "5" reply keeps the value 5, so any other reply leads
            ' to creation.
            If varPostoji <> "5" Then
                brojZapisa3 = 0
            Else
                brojZapisa3 = 5
            End If
        Else
            brojZapisa3 = DAcc.BazaPostojiLok(ZDekl.IMEUIMDB, ZDekl.TConnStr)
        End If
        If brojZapisa3 = 0 Or brojZapisa3 = 1 Then
            frmSUra_Ira.Show("Formiram bazu podataka " + ZDekl.IMEUIMDB)
            FormirajBazuUraIra(ZDekl.IMEUIMDB)
            frmSUra_Ira.Close()
            omoguci(Me, True)
        End If
        ' If TMODUL matched none of 1, 4, 5 or 11, IMEMDB still holds its earlier value and that
        ' database is checked here. The top-up runs only when the database exists and
        ' NEPROVERAVAJBAZE is False, with NadopuniBazu called before NadopuniBazuGlavna.
        If BazaPostoji(ZDekl.IMEMDB) = True Then
            If ZDekl.NEPROVERAVAJBAZE = False Then
                NadopuniBazu()
                NadopuniBazuGlavna()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the toolbar; btnToolBar0 below shows it again.
    ''' </summary>
    Private Sub tlbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbClose.Click
        If ToolStrip1.Visible Then
            ToolStrip1.Visible = False
        End If
    End Sub

    Private Sub mnuIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIzlaz.Click
        Me.Close()
    End Sub

    Private Sub btnToolBar0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolBar0.Click
        If Not ToolStrip1.Visible Then
            ToolStrip1.Visible = True
        End If
    End Sub

    Private Sub mnuZaposleni_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZaposleni.Click
        ' PRESLIKAJ is cleared before several list dialogs open; lists opened from these menu
        ' items start with it False.
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmListaZaposlenih
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuListaTarifnihBrojeva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuListaTarifnihBrojeva.Click
        Dim frm As New frmListTBR
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuListArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListArt.Click
        ZDekl.PRESLIKAJ = False
        ' Both display flags are set to True before the article list opens, so that list starts
        ' with them on.
        ZDekl.PRIKAZUJ_USLUGE = True
        ZDekl.PRIKAZUJ_NORMATIV = True
        Dim frm As New frmRobListN
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub tlbListArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbListArt.Click
        ' Toolbar buttons pass their own sender and e to the menu handler, so both paths do the
        ' same work.
        Call mnuListArt_Click(sender, e)
    End Sub

    Private Sub mnuListaGrupa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaGrupa.Click
        Dim frm As New frmGrupe
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuKupDob_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKupDob.Click
        ' KUPDOB is reset to 0 and PRESLPARTN to False before either partner list opens.
        ZDekl.KUPDOB = 0
        ZDekl.PRESLPARTN = False
        ' DeklVer.VRZ_NOVIKUPDOB chooses between the two partner list forms; each branch disposes
        ' its own form.
        If DeklVer.VRZ_NOVIKUPDOB = True Then
            Dim frm As New frmListKupDob
            frm.ShowDialog()
            frm.Dispose()
        Else
            Dim frm As New frmListPartN
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub tlbKupDob_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbKupDob.Click
        Call mnuKupDob_Click_1(sender, e)
    End Sub

    Private Sub mnuPrimke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrimke.Click
        Dim frm As New frmListaPrimki
        ZDekl.PRESLIKAJ = False
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuSkladiste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSkladiste.Click
        Dim frm As New frmRoba
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuKartice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKartice.Click
        ' STAMPKARTICE is 1 only while the article picker is open and is set back to 0 once it
        ' closes.
        ZDekl.STAMPKARTICE = 1
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmIzbArt
        frm.ShowDialog()
        frm.Dispose()
        ZDekl.STAMPKARTICE = 0
    End Sub

    Private Sub tlbKartice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbKartice.Click
        Call mnuKartice_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The goods toolbar button leads to the warehouse handler (mnuSkladiste).
    ''' </summary>
    Private Sub tlbRoba_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbRoba.Click
        Call mnuSkladiste_Click(sender, e)
    End Sub

    Private Sub mnuDnevnik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDnevnik.Click
        Dim frm As New frmDnevnik
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub tlbDnevnik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbDnevnik.Click
        Call mnuDnevnik_Click(sender, e)
    End Sub

    Private Sub tlbPrimke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbPrimke.Click
        Call mnuPrimke_Click(sender, e)
    End Sub

    Private Sub mnuPocSt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPocSt.Click
        Dim frm As New frmPocStanje
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuInvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvent.Click
        Dim frm As New frmListaInventura
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        Dim frm As New frmInfo
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuOpcije_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpcije.Click
        ZDekl.preslBojaPozadine = BackColor
        Dim frm As New frmOpcije
        frm.glForm = Me
        frm.ShowDialog()
        frm.Dispose()
        BackColor = ZDekl.preslBojaPozadine
        ' An empty LokacijaSlike clears PictureBox2. A path to a missing file leaves the picture
        ' as it was.
        If ZDekl.LokacijaSlike <> "" Then
            If System.IO.File.Exists(ZDekl.LokacijaSlike) Then
                PictureBox2.ImageLocation = ZDekl.LokacijaSlike
                ' The image file is opened only to read its height and is disposed right away.
                ' PictureBox2 loads the picture itself through ImageLocation.
                Dim image As Image = Image.FromFile(ZDekl.LokacijaSlike)
                Dim visina As Object = image.Height
                image.Dispose()
                PictureBox2.SizeMode = PictureBoxSizeMode.AutoSize
            End If
        Else
            PictureBox2.ImageLocation = ""
        End If
        ' LokacijaPozadine is compared with "0", not with an empty string: "0" removes the
        ' background image, and any other value is treated as a file path.
        If ZDekl.LokacijaPozadine <> "0" Then
            If System.IO.File.Exists(ZDekl.LokacijaPozadine) Then
                Dim image As Image = Image.FromFile(ZDekl.LokacijaPozadine)
                Dim staraPozadina As Image = BackgroundImage
                ' The new image is assigned before the old one is disposed, so the form never
                ' holds a disposed background. If the file is missing, the old background stays.
                BackgroundImage = image
                If staraPozadina IsNot Nothing Then staraPozadina.Dispose()
            End If
        Else
            BackgroundImage = Nothing
        End If

        ' With a background image set, the logo, its label, PictureBox2, the user panel and both
        ' version labels are all hidden.
        If ZDekl.LokacijaPozadine <> "0" Then
            PictureBox1.Visible = False
            Label2.Visible = False
            PictureBox2.Visible = False
            pnlKorisnik.Visible = False
            lblDemo.Visible = False
            lblVerzija.Visible = False
        Else
            PictureBox1.Visible = True
            Label2.Visible = True
            ' Colors are compared with ToArgb because Color equality also compares names, so a
            ' named White and an equal ARGB white would not match. The logo group is shown only on
            ' a white background, which overrides the True set just above.
            If BackColor.ToArgb = Color.White.ToArgb Then
                PictureBox1.Visible = True
                Label2.Visible = True
                PictureBox2.Visible = True
            Else
                PictureBox1.Visible = False
                Label2.Visible = False
                PictureBox2.Visible = False
            End If
            ' In demo mode, the demo label replaces the user panel and the version label.
            If ZDekl.DEMO = True Then
                pnlKorisnik.Visible = False
                lblDemo.Visible = True
                lblVerzija.Visible = False
            Else
                pnlKorisnik.Visible = True
                lblDemo.Visible = False
                lblVerzija.Visible = True
            End If
        End If
    End Sub

    Private Sub mnuKopija_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKopija.Click
        Dim frm As New frmKopija
        frm.ShowDialog()
        frm.Dispose()
        ' After the copy dialog, KOPIJA sets the window title suffix, the copy label and the menu
        ' caption. Each branch also rewrites the title from ime_firme and DemoTekst.
        If ZDekl.KOPIJA = False Then
            Me.Text = "Proizvodnja: " + ZDekl.ime_firme + ZDekl.DemoTekst
            lblKopija.Visible = False
            mnuKopija.Text = "Prijelaz u kopiju"
        Else
            Me.Text = "Proizvodnja: " + ZDekl.ime_firme + ZDekl.DemoTekst + "  (KOPIJA)"
            lblKopija.Visible = True
            mnuKopija.Text = "Prijelaz u original"
        End If
    End Sub

    Private Sub mnuSpremiXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpremiXML.Click
        Dim frm As New frmSpremiUXML
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuSnimiZapakuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSnimiZapakuj.Click
        Dim frm As New frmSpremiSaljiBaze
        ' The save-and-send dialog gets a reference to this form through glForm.
        frm.glForm = Me
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuOtpis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOtpis.Click
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmListaOtpisa
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuPovratnice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPovratnice.Click
        Dim frm As New frmListaPovratnica
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuIntIzd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIntIzd.Click
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmListaTrebovanja
        ZDekl.PRESLIKAJ = False
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The delivery-note toolbar button leads to the internal issue handler (mnuIntIzd).
    ''' </summary>
    Private Sub tlbOtpremnice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbOtpremnice.Click
        Call mnuIntIzd_Click(sender, e)
    End Sub

    Private Sub mnuMedjuskl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMedjuskl.Click
        Dim frm As New frmListaMedjuskladisnica
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the inter-warehouse transfer handler.
    ''' </summary>
    Private Sub tlbMedj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbMedj.Click
        Call mnuMedjuskl_Click(sender, e)
    End Sub

    Private Sub mnuZakljuci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZakljuci.Click
        Dim frm As New frmZakljucak
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuBrisiGod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrisiGod.Click
        Dim frm As New frmBrisiGodinu
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuArhiviranje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArhiviranje.Click
        Dim frm As New frmIzborArhive
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuNastimavanje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNastimavanje.Click
        Dim frm As New frmVratiStanje
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' ToolStripButton1 reuses the stock adjustment handler (mnuNastimavanje).
        Call mnuNastimavanje_Click(sender, e)
    End Sub

    Private Sub mnuRadniNalozi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRadniNalozi.Click
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmListRadNal
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the work order handler, including its PRESLIKAJ reset.
    ''' </summary>
    Private Sub tlbRadniNalozi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbRadniNalozi.Click
        Call mnuRadniNalozi_Click(sender, e)
    End Sub

    Private Sub mnuListaProizvoda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuListaProizvoda.Click
        ZDekl.PRESLIKAJ = False
        Dim frm As New frmListaProizvoda
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuPrometMaterijala_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrometMaterijala.Click
        Dim frm As New frmPrometMaterijala
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuPredatnice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPredatnice.Click
        Dim frm As New frmListaPredatnica
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the handover note handler.
    ''' </summary>
    Private Sub tlbPredatnice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbPredatnice.Click
        Call mnuPredatnice_Click(sender, e)
    End Sub

    Private Sub mnuNordaza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNordaza.Click
        Dim strProgramPutanja As String
        ' The program path is taken from the folder one level above the application folder. For
        ' example, a base of C:\P\App\ gives C:\P\App from the first GetParent and C:\P from the
        ' second, so the result is C:\P\Knjig\Knjig.exe. This holds when the base ends with a
        ' separator.
        Dim dirApplicationBase As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        Dim parentDir As String = System.IO.Directory.GetParent(dirApplicationBase).FullName
        parentDir = System.IO.Directory.GetParent(parentDir).FullName
        strProgramPutanja = parentDir & "\Knjig\Knjig.exe"

        On Error GoTo L0
        ' AppActivate tries to bring an already running window with this title to the front. If it
        ' succeeds, control reaches L0 with Err.Number 0 and nothing more happens.
        AppActivate("Nordaza knjigovodstvo")

L0:
        ' Error 5 is raised when no such window is found. Only then is the program started with
        ' Shell, which stores the process id in FinID, or a message is shown if the file is
        ' missing. Any other error number falls through to the end of the method.
        If Err.Number = 5 Then
            If System.IO.File.Exists(strProgramPutanja) = True Then
                FinID = Shell(strProgramPutanja, AppWinStyle.NormalFocus)
            Else
                MsgBox("Ne postoji glavni Nordaza program knjigovodstvo.")
            End If
            ' Resume Next continues after the AppActivate call, which lands on L0 again; Err is
            ' cleared by Resume, so the test fails and the method exits.
            Resume Next
        End If
    End Sub

    Private Sub tlbNordaza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbNordaza.Click
        ' The toolbar button reuses the handler that switches to or starts the external program.
        Call mnuNordaza_Click(sender, e)
    End Sub

    Private Sub mnuKorisnik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKorisnik.Click
        Dim frm As New frmKorisnik
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuUputstva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUputstva.Click
        ' SelectedNodeName1 is cleared before the help form opens.
        ZDekl.SelectedNodeName1 = ""
        Dim frm As New frmPomocN
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuObracunavanje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuObracunavanje.Click
        Dim frm As New frmObracunavanje
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub mnuPeriodIznajm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPeriodIznajm.Click
        ' WSERVER chooses the dialog: 0 opens frmRentBlokada, and any other value opens
        ' frmWServerPeriod.
        If WSERVER = 0 Then
            Dim frm As New frmRentBlokada
            frm.ShowDialog()
            frm.Dispose()
        Else
            Dim frm As New frmWServerPeriod
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub lblVerzija_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVerzija.Click
        ' Clicking the version label opens frmRentBlokada only when the label shows this exact
        ' text; any other text does nothing.
        If lblVerzija.Text = "A-RENT paket" Then
            Dim frm As New frmRentBlokada
            frm.ShowDialog()
            frm.Dispose()
        Else

        End If

    End Sub

    Private Sub tlbPovrat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tlbPovrat.Click
        ' The return toolbar button reuses the return note handler.
        Call mnuPovratnice_Click(sender, e)
    End Sub

    Private Sub mnuOpcijeProizvodnje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpcijeProizvodnje.Click
        ' Opens the production options dialog modally and disposes it when it closes.
        Dim frm As New frmOpcijeProiz
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
