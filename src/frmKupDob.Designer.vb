<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKupDob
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
        Me.grpTip = New System.Windows.Forms.GroupBox
        Me.rbtKupac = New System.Windows.Forms.RadioButton
        Me.rbtDobavljac = New System.Windows.Forms.RadioButton
        Me.rbtKupDob = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStrBroj = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNaziv = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAdresa = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPostBroj = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSjediste = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDrzava = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtOIB = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMatbr = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtZiroracun = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtIban = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTel = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.btnSpremi = New System.Windows.Forms.Button
        Me.btnOdustani = New System.Windows.Forms.Button
        Me.grpTip.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTip
        '
        Me.grpTip.Controls.Add(Me.rbtKupac)
        Me.grpTip.Controls.Add(Me.rbtDobavljac)
        Me.grpTip.Controls.Add(Me.rbtKupDob)
        Me.grpTip.Location = New System.Drawing.Point(12, 6)
        Me.grpTip.Name = "grpTip"
        Me.grpTip.Size = New System.Drawing.Size(396, 44)
        Me.grpTip.TabIndex = 0
        Me.grpTip.Text = "Tip partnera"
        '
        'rbtKupac
        '
        Me.rbtKupac.Location = New System.Drawing.Point(12, 17)
        Me.rbtKupac.Name = "rbtKupac"
        Me.rbtKupac.Size = New System.Drawing.Size(100, 20)
        Me.rbtKupac.TabIndex = 1
        Me.rbtKupac.Text = "&Kupac"
        Me.rbtKupac.UseVisualStyleBackColor = True
        '
        'rbtDobavljac
        '
        Me.rbtDobavljac.Location = New System.Drawing.Point(130, 17)
        Me.rbtDobavljac.Name = "rbtDobavljac"
        Me.rbtDobavljac.Size = New System.Drawing.Size(100, 20)
        Me.rbtDobavljac.TabIndex = 2
        Me.rbtDobavljac.Text = "&Dobavljač"
        Me.rbtDobavljac.UseVisualStyleBackColor = True
        '
        'rbtKupDob
        '
        Me.rbtKupDob.Location = New System.Drawing.Point(248, 17)
        Me.rbtKupDob.Name = "rbtKupDob"
        Me.rbtKupDob.Size = New System.Drawing.Size(140, 20)
        Me.rbtKupDob.TabIndex = 3
        Me.rbtKupDob.Text = "K&upac i dobavljač"
        Me.rbtKupDob.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Location = New System.Drawing.Point(12, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Šifra:"
        '
        'txtStrBroj
        '
        Me.txtStrBroj.MaxLength = 20
        Me.txtStrBroj.Location = New System.Drawing.Point(130, 62)
        Me.txtStrBroj.Name = "txtStrBroj"
        Me.txtStrBroj.Size = New System.Drawing.Size(278, 20)
        Me.txtStrBroj.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Location = New System.Drawing.Point(12, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Naziv:"
        '
        'txtNaziv
        '
        Me.txtNaziv.MaxLength = 100
        Me.txtNaziv.Location = New System.Drawing.Point(130, 88)
        Me.txtNaziv.Name = "txtNaziv"
        Me.txtNaziv.Size = New System.Drawing.Size(278, 20)
        Me.txtNaziv.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Location = New System.Drawing.Point(12, 117)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Adresa:"
        '
        'txtAdresa
        '
        Me.txtAdresa.MaxLength = 100
        Me.txtAdresa.Location = New System.Drawing.Point(130, 114)
        Me.txtAdresa.Name = "txtAdresa"
        Me.txtAdresa.Size = New System.Drawing.Size(278, 20)
        Me.txtAdresa.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label4.Location = New System.Drawing.Point(12, 143)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Poštanski broj:"
        '
        'txtPostBroj
        '
        Me.txtPostBroj.MaxLength = 10
        Me.txtPostBroj.Location = New System.Drawing.Point(130, 140)
        Me.txtPostBroj.Name = "txtPostBroj"
        Me.txtPostBroj.Size = New System.Drawing.Size(278, 20)
        Me.txtPostBroj.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label5.Location = New System.Drawing.Point(12, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Mjesto:"
        '
        'txtSjediste
        '
        Me.txtSjediste.MaxLength = 30
        Me.txtSjediste.Location = New System.Drawing.Point(130, 166)
        Me.txtSjediste.Name = "txtSjediste"
        Me.txtSjediste.Size = New System.Drawing.Size(278, 20)
        Me.txtSjediste.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.Location = New System.Drawing.Point(12, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 16)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Država:"
        '
        'txtDrzava
        '
        Me.txtDrzava.MaxLength = 15
        Me.txtDrzava.Location = New System.Drawing.Point(130, 192)
        Me.txtDrzava.Name = "txtDrzava"
        Me.txtDrzava.Size = New System.Drawing.Size(278, 20)
        Me.txtDrzava.TabIndex = 15
        '
        'Label7
        '
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label7.Location = New System.Drawing.Point(12, 221)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "OIB:"
        '
        'txtOIB
        '
        Me.txtOIB.MaxLength = 20
        Me.txtOIB.Location = New System.Drawing.Point(130, 218)
        Me.txtOIB.Name = "txtOIB"
        Me.txtOIB.Size = New System.Drawing.Size(278, 20)
        Me.txtOIB.TabIndex = 17
        '
        'Label8
        '
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label8.Location = New System.Drawing.Point(12, 247)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 16)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Matični broj:"
        '
        'txtMatbr
        '
        Me.txtMatbr.MaxLength = 15
        Me.txtMatbr.Location = New System.Drawing.Point(130, 244)
        Me.txtMatbr.Name = "txtMatbr"
        Me.txtMatbr.Size = New System.Drawing.Size(278, 20)
        Me.txtMatbr.TabIndex = 19
        '
        'Label9
        '
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label9.Location = New System.Drawing.Point(12, 273)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 16)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Žiro račun:"
        '
        'txtZiroracun
        '
        Me.txtZiroracun.MaxLength = 100
        Me.txtZiroracun.Location = New System.Drawing.Point(130, 270)
        Me.txtZiroracun.Name = "txtZiroracun"
        Me.txtZiroracun.Size = New System.Drawing.Size(278, 20)
        Me.txtZiroracun.TabIndex = 21
        '
        'Label10
        '
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label10.Location = New System.Drawing.Point(12, 299)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "IBAN:"
        '
        'txtIban
        '
        Me.txtIban.MaxLength = 30
        Me.txtIban.Location = New System.Drawing.Point(130, 296)
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(278, 20)
        Me.txtIban.TabIndex = 23
        '
        'Label11
        '
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label11.Location = New System.Drawing.Point(12, 325)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 16)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Telefon:"
        '
        'txtTel
        '
        Me.txtTel.MaxLength = 100
        Me.txtTel.Location = New System.Drawing.Point(130, 322)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(278, 20)
        Me.txtTel.TabIndex = 25
        '
        'Label12
        '
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label12.Location = New System.Drawing.Point(12, 351)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 16)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "E-mail:"
        '
        'txtEmail
        '
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Location = New System.Drawing.Point(130, 348)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(278, 20)
        Me.txtEmail.TabIndex = 27
        '
        'btnSpremi
        '
        Me.btnSpremi.Location = New System.Drawing.Point(196, 382)
        Me.btnSpremi.Name = "btnSpremi"
        Me.btnSpremi.Size = New System.Drawing.Size(100, 26)
        Me.btnSpremi.TabIndex = 28
        Me.btnSpremi.Text = "&Spremi"
        Me.btnSpremi.UseVisualStyleBackColor = True
        '
        'btnOdustani
        '
        Me.btnOdustani.Location = New System.Drawing.Point(308, 382)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(100, 26)
        Me.btnOdustani.TabIndex = 29
        Me.btnOdustani.Text = "&Odustani"
        Me.btnOdustani.UseVisualStyleBackColor = True
        '
        'frmKupDob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(420, 420)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnSpremi)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtIban)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtZiroracun)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtMatbr)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtOIB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDrzava)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSjediste)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPostBroj)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAdresa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNaziv)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStrBroj)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpTip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKupDob"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kupac / dobavljač"
        Me.grpTip.ResumeLayout(False)
        Me.grpTip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpTip As System.Windows.Forms.GroupBox
    Friend WithEvents rbtKupac As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDobavljac As System.Windows.Forms.RadioButton
    Friend WithEvents rbtKupDob As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStrBroj As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNaziv As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAdresa As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPostBroj As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSjediste As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDrzava As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtOIB As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMatbr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtZiroracun As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtIban As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents btnSpremi As System.Windows.Forms.Button
    Friend WithEvents btnOdustani As System.Windows.Forms.Button
End Class
