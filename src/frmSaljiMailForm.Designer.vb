<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaljiMailForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOd = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtZa = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNaslov = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblPrilog = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPoruka = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtKorisnik = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtLozinka = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.btnSalji = New System.Windows.Forms.Button
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Od:"
        '
        'txtOd
        '
        Me.txtOd.Location = New System.Drawing.Point(100, 12)
        Me.txtOd.Name = "txtOd"
        Me.txtOd.Size = New System.Drawing.Size(358, 20)
        Me.txtOd.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Za:"
        '
        'txtZa
        '
        Me.txtZa.Location = New System.Drawing.Point(100, 38)
        Me.txtZa.Name = "txtZa"
        Me.txtZa.Size = New System.Drawing.Size(358, 20)
        Me.txtZa.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Naslov:"
        '
        'txtNaslov
        '
        Me.txtNaslov.Location = New System.Drawing.Point(100, 64)
        Me.txtNaslov.Name = "txtNaslov"
        Me.txtNaslov.Size = New System.Drawing.Size(358, 20)
        Me.txtNaslov.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Prilog:"
        '
        'lblPrilog
        '
        Me.lblPrilog.Location = New System.Drawing.Point(100, 93)
        Me.lblPrilog.Name = "lblPrilog"
        Me.lblPrilog.Size = New System.Drawing.Size(358, 16)
        Me.lblPrilog.TabIndex = 7
        Me.lblPrilog.Text = "lblPrilog"
        '
        'Label5
        '
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.Location = New System.Drawing.Point(12, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Poruka:"
        '
        'txtPoruka
        '
        Me.txtPoruka.Multiline = True
        Me.txtPoruka.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPoruka.Location = New System.Drawing.Point(100, 114)
        Me.txtPoruka.Name = "txtPoruka"
        Me.txtPoruka.Size = New System.Drawing.Size(358, 110)
        Me.txtPoruka.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.Location = New System.Drawing.Point(12, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "SMTP server:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(100, 234)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(250, 20)
        Me.txtServer.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label7.Location = New System.Drawing.Point(12, 263)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Korisnik:"
        '
        'txtKorisnik
        '
        Me.txtKorisnik.Location = New System.Drawing.Point(100, 260)
        Me.txtKorisnik.Name = "txtKorisnik"
        Me.txtKorisnik.Size = New System.Drawing.Size(250, 20)
        Me.txtKorisnik.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label8.Location = New System.Drawing.Point(12, 289)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Lozinka:"
        '
        'txtLozinka
        '
        Me.txtLozinka.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLozinka.Location = New System.Drawing.Point(100, 286)
        Me.txtLozinka.Name = "txtLozinka"
        Me.txtLozinka.Size = New System.Drawing.Size(250, 20)
        Me.txtLozinka.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label9.Location = New System.Drawing.Point(356, 237)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 16)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Port:"
        '
        'txtPort
        '
        Me.txtPort.MaxLength = 5
        Me.txtPort.Location = New System.Drawing.Point(398, 234)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(60, 20)
        Me.txtPort.TabIndex = 17
        '
        'chkSSL
        '
        Me.chkSSL.Location = New System.Drawing.Point(356, 260)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(102, 20)
        Me.chkSSL.TabIndex = 18
        Me.chkSSL.Text = "&SSL"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'btnSalji
        '
        Me.btnSalji.Location = New System.Drawing.Point(246, 318)
        Me.btnSalji.Name = "btnSalji"
        Me.btnSalji.Size = New System.Drawing.Size(100, 26)
        Me.btnSalji.TabIndex = 19
        Me.btnSalji.Text = "&Pošalji"
        Me.btnSalji.UseVisualStyleBackColor = True
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Location = New System.Drawing.Point(358, 318)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(100, 26)
        Me.btnIzlaz.TabIndex = 20
        Me.btnIzlaz.Text = "&Izlaz"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'frmSaljiMailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(470, 356)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnSalji)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtLozinka)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtKorisnik)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtPoruka)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblPrilog)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNaslov)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtZa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtOd)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaljiMailForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Slanje maila"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtZa As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNaslov As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPrilog As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPoruka As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKorisnik As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtLozinka As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents btnSalji As System.Windows.Forms.Button
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
End Class
