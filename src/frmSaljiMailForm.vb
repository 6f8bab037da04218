Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Sends a mail with the file privstaza attached. The caller fills tomail, tsubject and ovajtekst;
''' the sender and the SMTP server are entered here.
''' </summary>
Public Class frmSaljiMailForm
    ''' <summary>
    ''' The caller sets these four fields before the form is shown. Load copies three of them and
    ''' privstaza into the controls, but the send handler reads privstaza directly, so the
    ''' attachment cannot be changed on the form.
    ''' </summary>
    Public ovajtekst As String = ""
    Public privstaza As String = ""
    Public tomail As String = ""
    Public tsubject As String = ""

    Private Sub frmSaljiMailForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtOd.Text = "" & email_firme
        txtZa.Text = tomail
        txtNaslov.Text = tsubject
        txtPoruka.Text = ovajtekst
        lblPrilog.Text = privstaza
        ' The port starts at 25 and the SMTP server box starts empty, so the user must enter a
        ' server before sending.
        txtPort.Text = "25"
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnSalji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalji.Click
        If Trim(txtOd.Text) = "" Or Trim(txtZa.Text) = "" Or Trim(txtServer.Text) = "" Then
            MsgBox(prc("Upišite pošiljatelja, primatelja i SMTP server."))
            Exit Sub
        End If
        If privstaza <> "" AndAlso Not IO.File.Exists(privstaza) Then
            MsgBox(prc("Ne postoji fajl") & " " & privstaza)
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Using Poruka As New MailMessage(Trim(txtOd.Text), Trim(txtZa.Text), txtNaslov.Text, txtPoruka.Text)
                If privstaza <> "" Then Poruka.Attachments.Add(New Attachment(privstaza))
                ' Val reads only leading digits, so "587x" gives 587 and text that does not start
                ' with a number gives 0.
                Using Smtp As New SmtpClient(Trim(txtServer.Text), CInt(Val(txtPort.Text)))
                    Smtp.EnableSsl = chkSSL.Checked
                    ' Credentials are set only when a user name is typed. With an empty name the
                    ' client sends without them.
                    If txtKorisnik.Text <> "" Then Smtp.Credentials = New NetworkCredential(txtKorisnik.Text, txtLozinka.Text)
                    Smtp.Send(Poruka)
                End Using
            End Using
            ' The success message and Close run only after Send returns. An exception skips both,
            ' so the form stays open with the user's input intact.
            MsgBox(prc("Mail je poslan."))
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
