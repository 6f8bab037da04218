' A confirmation form that deletes one year's database for the current firm and, for some modules,
' creates an empty one in its place. Load reads the active module code (ZDekl.TMODUL) to set the
' warning text, the checkbox caption and ModulStr. btnNastavi_Click moves the delete button and
' Panel1 into view. btnBrisi_Click then drops the checked databases, either through the FenmeFen
' web service or locally through DataAccess. Firm number, year, name prefix, user and connection
' string all come from shared ZDekl state, which must be set before the form opens.
Imports System.Data.SqlClient
Imports DataAccessLayer

Partial Public Class frmBrisiGodinu

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Local SQL route, used when ZDekl.PREKO_WEB_SERVISA is False; created in Load, so
    ''' btnBrisi_Click relies on Load having run.
    ''' </summary>
    Private WithEvents DAcc As DataAccess
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Untyped module label set in Load and inserted into the confirmation question; it stays
    ''' Nothing when TMODUL matches none of the codes handled in Load.
    ''' </summary>
    Dim ModulStr

    ''' <summary>
    ''' Each TMODUL code handled here (1, 5, 6, 4, 11, 3, 12, 15, 9) gets its own warning text; code
    ''' 11 reuses the checkbox caption and ModulStr of code 4.
    ''' </summary>
    Private Sub frmBrisiGodinu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DAcc = New DataAccess

        If ZDekl.TMODUL = 1 Then
            ' Chr(13) breaks the label before the quoted firm name; Str() puts a leading space
            ' before a positive year, which fills the gap after "godinu".
            Me.Label1.Text = "Ovim ćete obrisati Financijsko knjigovodstvo za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Financijsko knjigovodstvo (glavna knjiga)"
            ModulStr = "Financijsko"
        End If

        If ZDekl.TMODUL = 5 Then
            Me.Label1.Text = "Ovim ćete obrisati veleprodajno knjigovodstvo za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Veleprodajno knjigovodstvo"
            ModulStr = "veleprodajno"
        End If

        If ZDekl.TMODUL = 6 Then
            Me.Label1.Text = "Ovim ćete obrisati maloprodajno knjigovodstvo za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Maloprodajno knjigovodstvo"
            ModulStr = "maloprodajno"
        End If

        If ZDekl.TMODUL = 4 Then
            Me.Label1.Text = "Ovim ćete obrisati materijalno knjigovodstvo za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Materijalno knjigovodstvo"
            ModulStr = "materijalno"
        End If

        If ZDekl.TMODUL = 11 Then
            Me.Label1.Text = "Ovim ćete obrisati proizvodnju za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Materijalno knjigovodstvo"
            ModulStr = "materijalno"
        End If

        If ZDekl.TMODUL = 3 Then
            Me.Label1.Text = "Ovim ćete obrisati obračun plata za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Obračun plata"
            ModulStr = "obračun plata"
        End If

        If ZDekl.TMODUL = 12 Then
            Me.Label1.Text = "Ovim ćete obrisati obračun drugih prihoda za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Obračun drugih prihoda"
            ModulStr = "obračun drugih prihoda"
        End If

        If ZDekl.TMODUL = 15 Then
            Me.Label1.Text = "Ovim ćete obrisati kontrolnik o spoljnotrg. poslovima za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Kontrolnik o spoljnotrgovinskim poslovima"
            ModulStr = "kontrolnik o spoljnotrgovinskim poslovima"
        End If

        If ZDekl.TMODUL = 9 Then
            Me.Label1.Text = "Ovim ćete obrisati ugostiteljstvo za firmu " & Chr(13) & "'" + ZDekl.ime_firme + "' za godinu " + Str(ZDekl.GODINA) + "."
            Me.chkFin.Text = "&Ugostiteljstvo"
            ModulStr = "ugostiteljstvo"
        End If

        ' With STATDOZV equal to 3, btnNastavi stays disabled, so btnNastavi_Click can never move
        ' btnBrisi and Panel1 into view.
        If ZDekl.STATDOZV = 3 Then
            btnNastavi.Enabled = False
        End If

        ' Fixed starting height; btnNastavi_Click moves controls up instead of resizing the form.
        Me.Height = 186

        ' Called after all captions above are assigned, so it receives the form with its final
        ' module texts.
        Funkcije.Prevedi(Me, 0, ZDekl.JEZIK)
    End Sub

    ''' <summary>
    ''' Runs in order: confirmation, then the chkFin database, then the chkUraIra database, then
    ''' Close. A failed local drop of the chkFin database leaves through Exit Sub before the URA/IRA
    ''' part runs.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim frm1 As New frmStatus
            ' frm2 shows progress while the module database is recreated, and frm3 does the same
            ' for the URA/IRA database.
            Dim frm2 As New frmStatus
            Dim frm3 As New frmStatus

            ' Answering No returns before anything is deleted; ModulStr supplies the module
            ' wording of the question.
            If MessageBox.Show("Oprez!" & Chr(13) & "Jeste li zaista sigurni da želite obrisati " + ModulStr + Chr(13) + "knjigovodstvo za firmu " + ZDekl.ime_firme + " za godinu " + ZDekl.GODINA.ToString + "?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If


            If chkFin.Checked = True Then


                ' Built as prefix + module tag + firm number + "_" + year, so prefix P, firm 7 and
                ' year Y give PFinZ7_Y for module 1.
                Dim BrisiImeFinDB As String

                ' For the user named "Jalnedor", every tag in this branch gets an EXT_ prefix,
                ' e.g. PEXT_RobZ7_Y for module 5.
                If ZDekl.TImeKrsnk <> "Jalnedor" Then

                    If ZDekl.TMODUL = 1 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "FinZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 5 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "RobZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 6 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "MaloprZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "MatZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If

                Else

                    If ZDekl.TMODUL = 1 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "EXT_FinZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 5 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "EXT_RobZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 6 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "EXT_MaloprZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If
                    If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
                        BrisiImeFinDB = ZDekl.PrefiksBaza + "EXT_MatZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                    End If

                End If

                ' These run after the Jalnedor branch, so modules 15 and 9 take the same name for
                ' every user.
                If ZDekl.TMODUL = 15 Then
                    BrisiImeFinDB = ZDekl.PrefiksBaza + "KONTR" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                End If

                If ZDekl.TMODUL = 9 Then
                    BrisiImeFinDB = ZDekl.PrefiksBaza + "Ugost" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                End If

                ' The name is escaped twice: single quotes are doubled inside the string literal,
                ' and "]" is doubled inside the bracketed identifier (a]b becomes [a]]b]). IF
                ' EXISTS turns the drop into a no-op when the database is absent.
                Dim SqlStr1 = _
                    "IF EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" + Replace(BrisiImeFinDB, "'", "''") + "')" & vbCrLf _
                  & "DROP DATABASE [" & Replace(BrisiImeFinDB, "]", "]]") & "]"

                Dim ws As New RensaVia.FenmeFen

                ' Web route: PreAuthenticate makes the credentials go with the first request, and
                ' the service URL is built from ZDekl.IP_webservisa.
                If ZDekl.PREKO_WEB_SERVISA = True Then

                    Dim CredentialCache1 As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

                    ws.PreAuthenticate = True 'bez ovoga loginaj
                    ws.Credentials = CredentialCache1
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' The code treats a return of 5 as success; any other value shows the
                    ' "database held open by a user" message and carries on to the URA/IRA part.
                    If ws.obaviSQLkomandu(SqlStr1, ZDekl.TConnStr) <> 5 Then
                        MsgBox(prc("Nije uspjelo brisanje baze podataka") + " " + ZDekl.IMEMDB + " ." + Chr(13) + Chr(13) + prc("Netko od korisnika drži tu bazu otvorenom.") + Chr(13) + Chr(13) + "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati.")
                    Else
                        MsgBox(prc("Obrisani podaci za firmu") + " " + ZDekl.ime_firme + " " + prc("za godinu") + " " + ZDekl.GODINA.ToString + Chr(13) + Chr(13) + "(Baza podataka: " + BrisiImeFinDB + ")")

                    End If

                Else


                    ' The local call uses the same success code 5. Unlike the web route, a failure
                    ' here ends the handler, so the form stays open.
                    If DAcc.obaviSQLkomanduLok(SqlStr1, ZDekl.TConnStr) <> 5 Then
                        MsgBox(prc("Nije uspjelo brisanje baze podataka") + " " + ZDekl.IMEMDB + " ." + Chr(13) + Chr(13) + prc("Netko od korisnika drži tu bazu otvorenom.") + Chr(13) + Chr(13) + "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati.")
                        Exit Sub
                    Else

                        MsgBox(prc("Obrisani podaci za firmu") + " " + ZDekl.ime_firme + " " + prc("za godinu") + " " + ZDekl.GODINA.ToString + Chr(13) + Chr(13) + "(Baza podataka: " + BrisiImeFinDB + ")")
                    End If

                    ' Holds an existence code for ZDekl.IMEMDB; the check decides whether a fresh
                    ' database must be created for the module.
                    Dim BazaPostoji

                    If ZDekl.PREKO_WEB_SERVISA = True Then


                        Dim CredentialCache1 As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

                        ws.PreAuthenticate = True 'bez ovoga loginaj
                        ws.Credentials = CredentialCache1
                        ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                        'imamo podataka za firmu
                        If ws.BazaPostoji(ZDekl.IMEMDB, ZDekl.TConnStr) <> "5" Then
                            BazaPostoji = 0
                        Else
                            BazaPostoji = 5
                        End If

                    Else

                        BazaPostoji = DAcc.BazaPostojiLok(ZDekl.IMEMDB, ZDekl.TConnStr)

                    End If

                    ' A code of 0 or 1 leads to a new empty database built by the FormirajBazu
                    ' routine for the active module, e.g. module 11 goes through FormirajBazuMat
                    ' like module 4.
                    If BazaPostoji = 0 Or BazaPostoji = 1 Then
                        frm2.Show(prc("Formiram novu bazu") + " " + ZDekl.IMEMDB)

                        If ZDekl.TMODUL = 1 Then
                            FormirajBazuFin(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 5 Then
                            FormirajBazuRob(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 6 Then
                            FormirajBazuMalopr(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
                            FormirajBazuMat(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 3 Then
                            FormirajBazuPla(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 12 Then
                            FormirajBazuHon(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 15 Then
                            FormirajBazuKontr(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        If ZDekl.TMODUL = 9 Then
                            FormirajBazuUgost(ZDekl.RbFirme, ZDekl.GODINA)
                        End If

                        frm2.Close()
                    End If

                End If
            End If

            ' The URA/IRA name goes into shared ZDekl.BrisiIMEUIMDB rather than a local, using the
            ' same prefix, firm, year and EXT_ rules as above, e.g. PUraIraZ7_Y.
            If chkUraIra.Checked = True Then

                If ZDekl.TImeKrsnk <> "Jalnedor" Then
                    ZDekl.BrisiIMEUIMDB = ZDekl.PrefiksBaza + "UraIraZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                Else
                    ZDekl.BrisiIMEUIMDB = ZDekl.PrefiksBaza + "EXT_UraIraZ" + ZDekl.RbFirme.ToString + "_" + ZDekl.GODINA.ToString
                End If

                ' Same quote and bracket escaping as the module drop, so a missing database is
                ' skipped without error.
                Dim SqlStr1 As String = _
                    "IF EXISTS (SELECT * FROM master..sysdatabases " _
                  & "WHERE Name = '" + Replace(ZDekl.BrisiIMEUIMDB, "'", "''") + "')" & vbCrLf _
                  & "DROP DATABASE [" + Replace(ZDekl.BrisiIMEUIMDB, "]", "]]") + "]"


                Dim ws As New RensaVia.FenmeFen

                If ZDekl.PREKO_WEB_SERVISA = True Then

                    Dim CredentialCache1 As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

                    ws.PreAuthenticate = True 'bez ovoga loginaj
                    ws.Credentials = CredentialCache1
                    ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                    ' On the web route the URA/IRA database is only dropped; no existence check or
                    ' recreation follows.
                    If ws.obaviSQLkomandu(SqlStr1, ZDekl.TConnStr) <> 5 Then
                        MsgBox(prc("Nije uspjelo brisanje baze podataka") + " " + ZDekl.BrisiIMEUIMDB + " ." + Chr(13) + Chr(13) + prc("Netko od korisnika drži tu bazu otvorenom.") + Chr(13) + Chr(13) + "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati.")
                    Else
                        MsgBox(prc("Obrisani podaci URA/IRA za firmu") + " " + ZDekl.ime_firme + " " + prc("za godinu") + " " + ZDekl.GODINA.ToString + Chr(13) + Chr(13) + "(Baza podataka: " + ZDekl.BrisiIMEUIMDB + ")")

                    End If

                Else

                    ' Here a failure does not exit, so the handler still reaches Me.Close.
                    If DAcc.obaviSQLkomanduLok(SqlStr1, ZDekl.TConnStr) <> 5 Then
                        MsgBox(prc("Nije uspjelo brisanje baze podataka") + " " + ZDekl.ime_firme + " ." + Chr(13) + Chr(13) + prc("Netko od korisnika drži tu bazu otvorenom.") + Chr(13) + Chr(13) + "1. Svi korisnici neka izađu van iz programa. Ponovo uđite, pa onda pokušajte obrisati.")
                    Else

                        MsgBox(prc("Obrisani podaci URA/IRA za firmu") + " " + ZDekl.ime_firme + " " + prc("za godinu") + " " + ZDekl.GODINA.ToString + Chr(13) + Chr(13) + "(Baza podataka: " + ZDekl.BrisiIMEUIMDB + ")")

                        Dim BazaPostoji

                        If ZDekl.PREKO_WEB_SERVISA = True Then


                            Dim CredentialCache1 As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)

                            ws.PreAuthenticate = True 'bez ovoga loginaj
                            ws.Credentials = CredentialCache1
                            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                            'imamo podataka za firmu
                            If ws.BazaPostoji(ZDekl.IMEUIMDB, ZDekl.TConnStr) <> "5" Then
                                BazaPostoji = 0
                            Else
                                BazaPostoji = 5
                            End If

                        Else

                            ' The existence check uses ZDekl.IMEUIMDB, not the name just dropped,
                            ' so recreation depends on that separate shared value.
                            BazaPostoji = DAcc.BazaPostojiLok(ZDekl.IMEUIMDB, ZDekl.TConnStr)

                        End If

                        ' Same 0-or-1 rule as the module database; FormirajBazuUraIra takes the
                        ' database name directly instead of firm and year.
                        If BazaPostoji = 0 Or BazaPostoji = 1 Then
                            frm3.Show("Formiram novu bazu " + ZDekl.IMEUIMDB)
                            FormirajBazuUraIra(ZDekl.IMEUIMDB)
                            frm3.Close()
                        End If
                    End If

                End If

            End If
            ' Reached after both optional parts, unless an Exit Sub or an exception stopped the
            ' handler earlier.
            Me.Close()


        Catch EX As Exception
            ' Any exception from the drops or the FormirajBazu routines is shown as a message, and
            ' the form stays open.
            MessageBox.Show(EX.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A two-step reveal: btnNastavi hides itself, btnBrisi takes its vertical position, and Panel1
    ''' moves to the top of the form.
    ''' </summary>
    Private Sub btnNastavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        btnNastavi.Visible = False
        btnBrisi.Top = btnNastavi.Top
        Panel1.Top = 12
    End Sub
End Class
