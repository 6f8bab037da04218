' Sets up and confirms how the program reaches its SQL data: either directly or through a web
' service, and in the web case as a demo or a registered user. The load handler resets shared
' globals, points PostavaSQLPath at SQLIni.XML, loads the stored settings and chooses which radio
' buttons and panels to show. The exit button checks expiry and storage quota for the web case. It
' then copies the choice into shared flags such as PREKO_WEB_SERVISA, WSERVER and Authent, writes
' the settings back to the XML file and closes the form with DUGME set to True; each refused exit
' leaves DUGME False or as it was.
Imports Microsoft.VisualBasic.ApplicationServices
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System.Runtime.InteropServices
Imports System
Imports System.Data.SqlClient
Imports System.Xml
Imports Proizvodnja.Funkcije
Imports Proizvodnja.KonfiguracijskiSQL
Imports Proizvodnja.IniSQL

Partial Public Class frmWebServisInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PostavaSQLPath must be set before KreirajSQLPostavu and UcitajSQLPostavu run, and the values
    ''' they load (lokalniSQL, demoSQL, SQLPrefiks) decide which panels appear. Any exception is
    ''' shown in a message box and the rest of the setup, including Prevedi, is skipped.
    ''' </summary>
    Private Sub frmWebServisInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' SQLDemoW starts at 1, which shows the DEMO panel after a successful prefix lookup;
            ' btnIzlaz_Click runs its module activation test only when the value is 2.
            SQLDemoW = 1
            NacinPristupaWS = 0

            IP_webservisa = "(local)"
            CrdntKorisnIme = ""
            CrdntLozinka = ""

            lblBrojDana.Text = 0
            lblDate.Text = ""
            WMaxBrFirmi = 0
            WMaxProstor = 0
            lblMaxProstor.Text = ""

            tnow = tnow.adddays(-500)
            Dim sPath As String
            sPath = ""
            Dim sa As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' ApplicationBase ends with a backslash, so the first GetParent only strips it. For
            ' example, "C:\Prog\Modul\" gives "C:\Prog\Modul", then "C:\Prog", and the settings
            ' file is looked for in "C:\Prog\Knjig", a sibling of the module folder. TMODUL 0 uses
            ' the application folder itself.
            If TMODUL = 0 Then
                sPath = sa
            Else
                Dim parentDir As String = System.IO.Directory.GetParent(System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase).FullName
                parentDir = System.IO.Directory.GetParent(parentDir).FullName


                sPath = parentDir & "\Knjig"
            End If

            PostavaSQLPath = sPath & "\SQLIni.XML"
            KreirajSQLPostavu()
            UcitajSQLPostavu()
            ' When a setting was just added and PostojiLiPostava confirms one exists, direct
            ' access is forced by setting lokalniSQL to "0" before the radio buttons are chosen.
            If SSQLPostavaDodana = True Then
                If PostojiLiPostava() = True Then lokalniSQL = "0"
            End If
            pnlDemo.Visible = False

            txtSQLLoginID.Text = SQLLoginID
            txtSQLPassword.Text = SQLPassword
            txtEmail.Text = SQLEmail
            ' tPost records the access mode for PostaviSQL: 0 direct, 1 internet SQL, 2 web
            ' service (set by the web service radio button). UcitajDS runs only on the internet
            ' path, before demoSQL is read.
            If lokalniSQL = "0" Then
                rbtDirektno.Checked = True
                tPost = 0
            Else
                rbtInternetSQL.Checked = True
                tPost = 1

                UcitajDS()
                If demoSQL = "0" Then
                    rbtDemo.Checked = True
                    pnlKorisnik.Visible = False

                    ' Without a stored prefix only pnlDemo2 is shown and the exit button is not
                    ' enabled here.
                    If SQLPrefiks = "" Then
                        pnlDemo2.Visible = True
                        pnlDemo.Visible = False
                        pnlDemo4.Visible = False
                    Else
                        ' If the prefix is not found, PostaviSQL runs and the handler returns
                        ' early. This skips filling the web service text boxes, SrediDugmadImages
                        ' and Prevedi.
                        If NadjiPrefiks(SQLPrefiks) = True Then


                            If Val(SQLDemoW) = 1 Then
                                pnlDemo.Visible = True
                                lblDemo.Text = "DEMO"
                            Else

                                pnlKorisnik.Visible = True
                                lblDemo.Text = "Registrirani korisnik"

                            End If
                            pnlDemo2.Visible = False
                            pnlDemo4.Visible = False
                            ' Shows the prefix pair and the used versus maximum space in MB, the
                            ' same two values btnIzlaz_Click compares for the quota check.
                            lblDemoPrefiks.Text = SQLPrefiks + "  " + RPrefiks
                            lblProstor.Text = tUkVelicina.ToString + " MB"
                            lblMaxProstor.Text = WMaxProstor.ToString + " MB"
                            Button1.Enabled = True
                        Else

                            PostaviSQL()
                            Exit Sub

                        End If


                    End If
                    ' All demo panels share pnlKorisnik's position, so whichever one is visible
                    ' appears in the same place.
                    pnlDemo.Top = pnlKorisnik.Top
                    pnlDemo2.Top = pnlKorisnik.Top
                    pnlDemo4.Top = pnlKorisnik.Top

                Else
                    rbtKorisnik.Checked = True
                    Button1.Enabled = True
                    pnlDemo.Top = pnlKorisnik.Top
                    lblDemo.Text = "Registrirani korisnik"

                    If NadjiPrefiks(SQLPrefiks) = True Then
                        If pnlKorisnik.Visible = True Then rbtKorisnik.Checked = True
                    End If
                End If
            End If


            txtIP_webservisa.Text = IP_webservisa
            txtCrdntKorisnIme.Text = CrdntKorisnIme
            txtCrdntLozinka.Text = CrdntLozinka
            ' NacinPristupaWS is reset to 0 right before PostaviSQL so that call always sees that
            ' value.
            NacinPristupaWS = 0
            PostaviSQL()
            SrediDugmadImages(Me)
            Prevedi(Me, 0, JEZIK)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Expiry, quota and module checks apply only to the internet SQL option; direct access goes
    ''' straight to saving the settings.
    ''' </summary>
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click

        If rbtInternetSQL.Checked Then
            ' The test compares the label text exactly with "0 dana", so any other text passes.
            ' Demo users without the registered panel get the notice that their data is removed
            ' later; everyone else is sent to the distributor. Either way DUGME becomes False and
            ' the form stays open.
            If lblBrojDana.Text = "0 dana" Then
                If rbtDemo.Checked = True And pnlKorisnik.Visible = False Then
                    Dim kor1 As String

                    kor1 = "Isteklo vam je vrijeme  " & lblDatumIsteka.Text & " ."
                    kor1 = kor1 & vbCr & vbCr & "Nakon isteka Vaši DEMO podaci će biti dostupni još 15 dana."
                    kor1 = kor1 & vbCr & "Poslije toga će biti obrisani sa servera."
                    MsgBox(kor1)
                Else

                    Dim kor As String

                    kor = "Isteklo vam je vrijeme  " & lblDatumIsteka.Text & " ."
                    kor = kor & vbCr & vbCr & "Obratite se Vašem Nordaza.NET distrubuteru."
                    MsgBox(kor)
                End If

                DUGME = False
                Exit Sub
            End If
            If lblBrojDana2.Text = "0 dana" Then
                If rbtDemo.Checked = True And pnlKorisnik.Visible = False Then
                    Dim kor1 As String

                    kor1 = "Isteklo vam je vrijeme. " & lblDatumIsteka.Text & " ."
                    kor1 = kor1 & vbCr & vbCr & "Nakon isteka Vaši DEMO podaci će biti dostupni još 15 dana."
                    kor1 = kor1 & vbCr & "Nakon toga će biti obrisani sa servera."
                    MsgBox(kor1)
                Else

                    Dim kor As String

                    kor = "Isteklo vam je vrijeme. " & lblDatumIsteka.Text & " ."
                    kor = kor & vbCr & vbCr & "Obratite se Vašem Nordaza.NET distrubuteru."
                    MsgBox(kor)
                End If
                DUGME = False
                Exit Sub
            End If


            ' Example: with WMaxProstor 100 and tUkVelicina 101 the quota is exceeded. Only a
            ' module (TMODUL not 0) is stopped here; TMODUL 0 continues after the message.
            If WMaxProstor < tUkVelicina Then
                Dim s1 As String

                s1 = "Potrošili ste svoj prostor rezerviran na Cloud servisu. "
                s1 = s1 & vbCr & vbCr & "Da biste oslobodili prostor, možete obrisati neku"
                s1 = s1 & vbCr & "od firmi (modula, godina) koji Vam nisu više potrebni,"
                s1 = s1 & vbCr & "ili zatražite od proizvođača da Vam dodijeli još prostora."
                s1 = s1 & vbCr
                s1 = s1 & vbCr & "Brisanje baza podataka sa servera možete obaviti iz glavnog "
                s1 = s1 & vbCr & "programa knjigovodstvo: Kartoteka/Firme - Briši - Pojedinačno brisanje"

                MsgBox(s1)
                DUGME = False
                If TMODUL <> 0 Then
                    DUGME = False
                    Exit Sub
                End If
            Else
                ' Warns within 3 MB of the limit: 98 + 3 > 100 warns, while 97 + 3 = 100 does not.
                If tUkVelicina + 3 > WMaxProstor Then
                    Dim s2 As String

                    s2 = "Uskoro ćete potrošiti svoj prostor rezerviran na Cloud servisu. "
                    s2 = s2 & vbCr & vbCr & "Da biste oslobodili prostor, možete obrisati neku"
                    s2 = s2 & vbCr & "od firmi (modula, godina) koji Vam nisu više potrebni,"
                    s2 = s2 & vbCr & "ili zatražite od proizvođača da Vam dodijeli još prostora."

                    MsgBox(s2)

                End If
            End If
            If Not IsNumeric(WMaxProstor) Then WMaxProstor = 0
            If Not IsNumeric(tUkVelicina) Then tUkVelicina = 0
            ' Remaining space in MB, for example 100 - 98 = 2.
            SlobodnoProstora = WMaxProstor - tUkVelicina

            ' RPrefiks takes precedence when set. For example, SQLPrefiks "x1" with an empty
            ' RPrefiks gives "ax1_".
            If RPrefiks = "" Then
                PrefiksBaza = "a" + SQLPrefiks + "_"
            Else
                PrefiksBaza = "a" + RPrefiks + "_"
            End If


            POCWS = False
            TBrojKrsnk = Me.TtkBrojKrsnk


            ' Only with SQLDemoW 2 is the current module checked against its activation flag;
            ' TMODUL 0 always counts as active. An inactive module shows its name and returns
            ' without closing the form or changing DUGME.
            If SQLDemoW = 2 Then
                demoSQL = "0"
                ModulJeAktivan = 0
                If TMODUL = 1 Then ModulJeAktivan = TFin
                If TMODUL = 5 Then ModulJeAktivan = TRob
                If TMODUL = 6 Then ModulJeAktivan = TMlp
                If TMODUL = 3 Then ModulJeAktivan = TPla
                If TMODUL = 10 Then ModulJeAktivan = TVirm
                If TMODUL = 4 Then ModulJeAktivan = TMat
                If TMODUL = 11 Then ModulJeAktivan = TProiz
                If TMODUL = 12 Then ModulJeAktivan = THon
                If TMODUL = 13 Then ModulJeAktivan = TOsnsr
                If TMODUL = 14 Then ModulJeAktivan = TSzr
                If TMODUL = 15 Then ModulJeAktivan = TKontr
                If TMODUL = 17 Then ModulJeAktivan = TBlag
                If TMODUL = 18 Then ModulJeAktivan = TPutn
                If TMODUL = 19 Then ModulJeAktivan = TKam
                If TMODUL = 0 Then ModulJeAktivan = True

                If ModulJeAktivan = 0 Then
                    Dim poruka As String
                    poruka = ""
                    Select Case TMODUL
                        Case 1
                            poruka = "Financijsko knjigovodstvo "
                        Case 5
                            poruka = "Veleprodajno knjigovodstvo "
                        Case 6
                            poruka = "Maloprodajno knjigovodstvo "
                        Case 3
                            poruka = "Obračun plaća "
                        Case 10
                            poruka = "Virmani "
                        Case 4
                            poruka = "Materijalno knjigovodstvo "
                        Case 11
                            poruka = "Obračun proizvodnje "
                        Case 12
                            poruka = "Obračun drugih prohoda (honorari) "
                        Case 13
                            poruka = "Obračun osnovnih sredstava "
                        Case 14
                            poruka = "Obrtničko knjigovodstvo "
                        Case 17
                            poruka = "Blagajničko knjigovodstvo "
                        Case 18
                            poruka = "Putni nalozi "
                        Case 19
                            poruka = "Kamate "


                    End Select
                    MsgBox(poruka & "nije aktiviran modul" & vbCr & "na vašem CLOUD Serveru")
                    Exit Sub
                End If

            End If

            PREKO_WEB_SERVISA = True
            WSERVER = 1

        Else
            PREKO_WEB_SERVISA = False
            PrefiksBaza = ""

            WSERVER = 0
        End If
        ' Runs for both access modes: the typed credentials become the shared values whether or
        ' not they are saved.
        SQLLoginID = txtSQLLoginID.Text
        SQLPassword = txtSQLPassword.Text
        If rbtDirektno.Checked Then
            lokalniSQL = 0
        Else
            lokalniSQL = 1
        End If

        If rbtDemo.Checked Then
            demoSQL = "0"
        Else
            demoSQL = "1"
        End If
        ' A demo choice with the registered panel visible is stored as a registered user ("1").
        If rbtDemo.Checked Then
            If pnlKorisnik.Visible = True Then demoSQL = "1"
        End If

        ' Authent is 2 for the web server path and 1 for direct access.
        If WSERVER = 1 Then
            Authent = 2
        Else
            Authent = 1
        End If


        ' Credentials are written to the XML file only when chkZapamti is ticked. Access mode,
        ' demo flag and both prefixes are written every time the form closes through this path.
        If chkZapamti.Checked Then
            PromijeniStavkuSQL(PostavaSQLPath, "SQLLoginID", SQLLoginID)
            PromijeniStavkuSQL(PostavaSQLPath, "SQLPassword", SQLPassword)

        End If
        PromijeniStavkuSQL(PostavaSQLPath, "lokalniSQL", lokalniSQL)
        PromijeniStavkuSQL(PostavaSQLPath, "demoSQL", demoSQL)
        PromijeniStavkuSQL(PostavaSQLPath, "SQLPrefiks", SQLPrefiks)
        PromijeniStavkuSQL(PostavaSQLPath, "RPrefiks", RPrefiks)

        POCWS = False
        ' DUGME True marks a confirmed exit, in contrast with the early returns above that set it
        ' to False.
        DUGME = True

        Me.Close()
    End Sub

    Private Sub rbtDirektno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDirektno.CheckedChanged

    End Sub

    ''' <summary>
    ''' Choosing direct access re-enables the exit button, which the other options can leave
    ''' disabled, and reapplies the SQL setup with tPost 0.
    ''' </summary>
    Private Sub rbtDirektno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDirektno.Click

        btnIzlaz.Enabled = True
        tPost = 0
        PostaviSQL()
    End Sub

    Private Sub rbtPrekoWebServisa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPrekoWebServisa.CheckedChanged

    End Sub

    ''' <summary>
    ''' Web service access uses tPost 2 and reapplies the SQL setup, but unlike the direct option it
    ''' leaves the exit button's state unchanged.
    ''' </summary>
    Private Sub rbtPrekoWebServisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtPrekoWebServisa.Click

        tPost = 2
        PostaviSQL()
    End Sub

End Class
