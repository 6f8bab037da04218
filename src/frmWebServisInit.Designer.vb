Partial Class frmWebServisInit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.rbtDirektno = New System.Windows.Forms.RadioButton
        Me.rbtPrekoWebServisa = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtCrdntLozinka = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCrdntKorisnIme = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtIP_webservisa = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnTestiraj = New System.Windows.Forms.Button
        Me.pnlDemo3 = New System.Windows.Forms.GroupBox
        Me.pnlDemo = New System.Windows.Forms.Panel
        Me.lblMaxProstor = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblProstor = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblDatumIsteka = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblDatumIsteka2 = New System.Windows.Forms.Label
        Me.lblBrojDana2 = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblBrojDana = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblDemoPrefiks = New System.Windows.Forms.Label
        Me.lblDemo = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnlDemo2 = New System.Windows.Forms.Panel
        Me.btnDemo = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlDemo4 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.btnTrazi = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.btnPotvrdi = New System.Windows.Forms.Button
        Me.pnlKorisnik = New System.Windows.Forms.Panel
        Me.chkZapamti = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSQLPassword = New System.Windows.Forms.TextBox
        Me.txtSQLLoginID = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.rbtKorisnik = New System.Windows.Forms.RadioButton
        Me.rbtDemo = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.dsKorisnici = New System.Data.DataSet
        Me.rbtInternetSQL = New System.Windows.Forms.RadioButton
        Me.btnTestWebServis = New System.Windows.Forms.Button
        Me.lblDate = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.pnlDemo3.SuspendLayout()
        Me.pnlDemo.SuspendLayout()
        Me.pnlDemo2.SuspendLayout()
        Me.pnlDemo4.SuspendLayout()
        Me.pnlKorisnik.SuspendLayout()
        CType(Me.dsKorisnici, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnIzlaz.Location = New System.Drawing.Point(221, 266)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(116, 24)
        Me.btnIzlaz.TabIndex = 0
        Me.btnIzlaz.Text = "&OK"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'rbtDirektno
        '
        Me.rbtDirektno.AutoSize = True
        Me.rbtDirektno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtDirektno.Location = New System.Drawing.Point(28, 45)
        Me.rbtDirektno.Name = "rbtDirektno"
        Me.rbtDirektno.Size = New System.Drawing.Size(90, 17)
        Me.rbtDirektno.TabIndex = 0
        Me.rbtDirektno.Text = "SQL Server"
        Me.rbtDirektno.UseVisualStyleBackColor = True
        '
        'rbtPrekoWebServisa
        '
        Me.rbtPrekoWebServisa.AutoSize = True
        Me.rbtPrekoWebServisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPrekoWebServisa.Location = New System.Drawing.Point(393, 18)
        Me.rbtPrekoWebServisa.Name = "rbtPrekoWebServisa"
        Me.rbtPrekoWebServisa.Size = New System.Drawing.Size(134, 17)
        Me.rbtPrekoWebServisa.TabIndex = 1
        Me.rbtPrekoWebServisa.Text = "Preko Web Servisa"
        Me.rbtPrekoWebServisa.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Način pristupa bazama podataka:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCrdntLozinka)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCrdntKorisnIme)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtIP_webservisa)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 169)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'txtCrdntLozinka
        '
        Me.txtCrdntLozinka.AcceptsTab = True
        Me.txtCrdntLozinka.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCrdntLozinka.Location = New System.Drawing.Point(31, 126)
        Me.txtCrdntLozinka.Name = "txtCrdntLozinka"
        Me.txtCrdntLozinka.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCrdntLozinka.Size = New System.Drawing.Size(276, 21)
        Me.txtCrdntLozinka.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(276, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Lozinka (password) za web servis:"
        '
        'txtCrdntKorisnIme
        '
        Me.txtCrdntKorisnIme.AcceptsTab = True
        Me.txtCrdntKorisnIme.Location = New System.Drawing.Point(31, 80)
        Me.txtCrdntKorisnIme.Name = "txtCrdntKorisnIme"
        Me.txtCrdntKorisnIme.Size = New System.Drawing.Size(276, 20)
        Me.txtCrdntKorisnIme.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(276, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Korisničko ime (User name) za web servis:"
        '
        'txtIP_webservisa
        '
        Me.txtIP_webservisa.AcceptsTab = True
        Me.txtIP_webservisa.Location = New System.Drawing.Point(29, 34)
        Me.txtIP_webservisa.Name = "txtIP_webservisa"
        Me.txtIP_webservisa.Size = New System.Drawing.Size(276, 20)
        Me.txtIP_webservisa.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(276, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Ime servera ili IP adresa servera na kojem je web servis:"
        '
        'btnTestiraj
        '
        Me.btnTestiraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnTestiraj.Location = New System.Drawing.Point(407, 257)
        Me.btnTestiraj.Name = "btnTestiraj"
        Me.btnTestiraj.Size = New System.Drawing.Size(146, 24)
        Me.btnTestiraj.TabIndex = 5
        Me.btnTestiraj.Text = "&Testiraj web servis"
        Me.btnTestiraj.UseVisualStyleBackColor = True
        '
        'pnlDemo3
        '
        Me.pnlDemo3.Controls.Add(Me.pnlDemo)
        Me.pnlDemo3.Controls.Add(Me.pnlDemo2)
        Me.pnlDemo3.Controls.Add(Me.pnlDemo4)
        Me.pnlDemo3.Controls.Add(Me.pnlKorisnik)
        Me.pnlDemo3.Controls.Add(Me.rbtKorisnik)
        Me.pnlDemo3.Controls.Add(Me.rbtDemo)
        Me.pnlDemo3.Location = New System.Drawing.Point(393, 91)
        Me.pnlDemo3.Name = "pnlDemo3"
        Me.pnlDemo3.Size = New System.Drawing.Size(323, 516)
        Me.pnlDemo3.TabIndex = 7
        Me.pnlDemo3.TabStop = False
        '
        'pnlDemo
        '
        Me.pnlDemo.Controls.Add(Me.lblMaxProstor)
        Me.pnlDemo.Controls.Add(Me.Label16)
        Me.pnlDemo.Controls.Add(Me.lblProstor)
        Me.pnlDemo.Controls.Add(Me.Label14)
        Me.pnlDemo.Controls.Add(Me.lblDatumIsteka)
        Me.pnlDemo.Controls.Add(Me.Label7)
        Me.pnlDemo.Controls.Add(Me.lblDatumIsteka2)
        Me.pnlDemo.Controls.Add(Me.lblBrojDana2)
        Me.pnlDemo.Controls.Add(Me.lblEmail)
        Me.pnlDemo.Controls.Add(Me.Label13)
        Me.pnlDemo.Controls.Add(Me.lblBrojDana)
        Me.pnlDemo.Controls.Add(Me.Label12)
        Me.pnlDemo.Controls.Add(Me.lblDemoPrefiks)
        Me.pnlDemo.Controls.Add(Me.lblDemo)
        Me.pnlDemo.Controls.Add(Me.Label8)
        Me.pnlDemo.Location = New System.Drawing.Point(7, 154)
        Me.pnlDemo.Name = "pnlDemo"
        Me.pnlDemo.Size = New System.Drawing.Size(310, 126)
        Me.pnlDemo.TabIndex = 7
        '
        'lblMaxProstor
        '
        Me.lblMaxProstor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblMaxProstor.ForeColor = System.Drawing.Color.Blue
        Me.lblMaxProstor.Location = New System.Drawing.Point(112, 77)
        Me.lblMaxProstor.Name = "lblMaxProstor"
        Me.lblMaxProstor.Size = New System.Drawing.Size(152, 16)
        Me.lblMaxProstor.TabIndex = 18
        Me.lblMaxProstor.Text = "lblMaxProstor"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(21, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 16)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Max. prostora:"
        '
        'lblProstor
        '
        Me.lblProstor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblProstor.ForeColor = System.Drawing.Color.Blue
        Me.lblProstor.Location = New System.Drawing.Point(113, 92)
        Me.lblProstor.Name = "lblProstor"
        Me.lblProstor.Size = New System.Drawing.Size(152, 16)
        Me.lblProstor.TabIndex = 16
        Me.lblProstor.Text = "lblProstor"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(21, 93)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 16)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Utrošeno prostora:"
        '
        'lblDatumIsteka
        '
        Me.lblDatumIsteka.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatumIsteka.ForeColor = System.Drawing.Color.Blue
        Me.lblDatumIsteka.Location = New System.Drawing.Point(225, 63)
        Me.lblDatumIsteka.Name = "lblDatumIsteka"
        Me.lblDatumIsteka.Size = New System.Drawing.Size(86, 16)
        Me.lblDatumIsteka.TabIndex = 14
        Me.lblDatumIsteka.Text = "lblDatumIsteka"
        Me.lblDatumIsteka.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(21, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Preostalo vrijeme X:"
        Me.Label7.Visible = False
        '
        'lblDatumIsteka2
        '
        Me.lblDatumIsteka2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatumIsteka2.ForeColor = System.Drawing.Color.Blue
        Me.lblDatumIsteka2.Location = New System.Drawing.Point(223, 108)
        Me.lblDatumIsteka2.Name = "lblDatumIsteka2"
        Me.lblDatumIsteka2.Size = New System.Drawing.Size(86, 16)
        Me.lblDatumIsteka2.TabIndex = 12
        Me.lblDatumIsteka2.Text = "lblDatumIsteka2"
        Me.lblDatumIsteka2.Visible = False
        '
        'lblBrojDana2
        '
        Me.lblBrojDana2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblBrojDana2.ForeColor = System.Drawing.Color.Blue
        Me.lblBrojDana2.Location = New System.Drawing.Point(128, 108)
        Me.lblBrojDana2.Name = "lblBrojDana2"
        Me.lblBrojDana2.Size = New System.Drawing.Size(80, 16)
        Me.lblBrojDana2.TabIndex = 11
        Me.lblBrojDana2.Text = "lblBrojDana2"
        Me.lblBrojDana2.Visible = False
        '
        'lblEmail
        '
        Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblEmail.ForeColor = System.Drawing.Color.Blue
        Me.lblEmail.Location = New System.Drawing.Point(113, 30)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(152, 16)
        Me.lblEmail.TabIndex = 10
        Me.lblEmail.Text = "lblEmail"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(21, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 16)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Email;"
        '
        'lblBrojDana
        '
        Me.lblBrojDana.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblBrojDana.ForeColor = System.Drawing.Color.Blue
        Me.lblBrojDana.Location = New System.Drawing.Point(113, 63)
        Me.lblBrojDana.Name = "lblBrojDana"
        Me.lblBrojDana.Size = New System.Drawing.Size(152, 16)
        Me.lblBrojDana.TabIndex = 8
        Me.lblBrojDana.Text = "lblBrojDana"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(21, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 16)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Preostalo vrijeme:"
        '
        'lblDemoPrefiks
        '
        Me.lblDemoPrefiks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDemoPrefiks.ForeColor = System.Drawing.Color.Blue
        Me.lblDemoPrefiks.Location = New System.Drawing.Point(113, 47)
        Me.lblDemoPrefiks.Name = "lblDemoPrefiks"
        Me.lblDemoPrefiks.Size = New System.Drawing.Size(152, 16)
        Me.lblDemoPrefiks.TabIndex = 6
        Me.lblDemoPrefiks.Text = "lblDemoPrefiks"
        '
        'lblDemo
        '
        Me.lblDemo.Location = New System.Drawing.Point(4, 7)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(189, 16)
        Me.lblDemo.TabIndex = 3
        Me.lblDemo.Text = "Demo"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(21, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Prefiks:"
        '
        'pnlDemo2
        '
        Me.pnlDemo2.Controls.Add(Me.btnDemo)
        Me.pnlDemo2.Controls.Add(Me.Label10)
        Me.pnlDemo2.Location = New System.Drawing.Point(6, 260)
        Me.pnlDemo2.Name = "pnlDemo2"
        Me.pnlDemo2.Size = New System.Drawing.Size(310, 96)
        Me.pnlDemo2.TabIndex = 10
        '
        'btnDemo
        '
        Me.btnDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnDemo.Location = New System.Drawing.Point(74, 36)
        Me.btnDemo.Name = "btnDemo"
        Me.btnDemo.Size = New System.Drawing.Size(169, 24)
        Me.btnDemo.TabIndex = 4
        Me.btnDemo.Text = "&Aktiviraj WEB Server DEMO"
        Me.btnDemo.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(276, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Demo"
        '
        'pnlDemo4
        '
        Me.pnlDemo4.Controls.Add(Me.Label11)
        Me.pnlDemo4.Controls.Add(Me.txtCode)
        Me.pnlDemo4.Controls.Add(Me.btnTrazi)
        Me.pnlDemo4.Controls.Add(Me.Label9)
        Me.pnlDemo4.Controls.Add(Me.txtEmail)
        Me.pnlDemo4.Controls.Add(Me.btnPotvrdi)
        Me.pnlDemo4.Location = New System.Drawing.Point(7, 397)
        Me.pnlDemo4.Name = "pnlDemo4"
        Me.pnlDemo4.Size = New System.Drawing.Size(310, 100)
        Me.pnlDemo4.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 41)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 30)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Šifra koju ste dobili na Vaš email:"
        '
        'txtCode
        '
        Me.txtCode.AcceptsTab = True
        Me.txtCode.Location = New System.Drawing.Point(131, 44)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(77, 20)
        Me.txtCode.TabIndex = 9
        '
        'btnTrazi
        '
        Me.btnTrazi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnTrazi.Location = New System.Drawing.Point(226, 9)
        Me.btnTrazi.Name = "btnTrazi"
        Me.btnTrazi.Size = New System.Drawing.Size(72, 24)
        Me.btnTrazi.TabIndex = 8
        Me.btnTrazi.Text = "&Traži šifru"
        Me.btnTrazi.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 16)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "E-mail:"
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsTab = True
        Me.txtEmail.Location = New System.Drawing.Point(51, 10)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(157, 20)
        Me.txtEmail.TabIndex = 6
        '
        'btnPotvrdi
        '
        Me.btnPotvrdi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnPotvrdi.Location = New System.Drawing.Point(228, 64)
        Me.btnPotvrdi.Name = "btnPotvrdi"
        Me.btnPotvrdi.Size = New System.Drawing.Size(72, 24)
        Me.btnPotvrdi.TabIndex = 5
        Me.btnPotvrdi.Text = "&Potvrdi"
        Me.btnPotvrdi.UseVisualStyleBackColor = True
        '
        'pnlKorisnik
        '
        Me.pnlKorisnik.Controls.Add(Me.chkZapamti)
        Me.pnlKorisnik.Controls.Add(Me.Label6)
        Me.pnlKorisnik.Controls.Add(Me.txtSQLPassword)
        Me.pnlKorisnik.Controls.Add(Me.txtSQLLoginID)
        Me.pnlKorisnik.Controls.Add(Me.Label5)
        Me.pnlKorisnik.Location = New System.Drawing.Point(7, 58)
        Me.pnlKorisnik.Name = "pnlKorisnik"
        Me.pnlKorisnik.Size = New System.Drawing.Size(310, 108)
        Me.pnlKorisnik.TabIndex = 6
        '
        'chkZapamti
        '
        Me.chkZapamti.AutoSize = True
        Me.chkZapamti.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkZapamti.Location = New System.Drawing.Point(232, 93)
        Me.chkZapamti.Name = "chkZapamti"
        Me.chkZapamti.Size = New System.Drawing.Size(64, 17)
        Me.chkZapamti.TabIndex = 6
        Me.chkZapamti.Text = "Zapamti"
        Me.chkZapamti.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(276, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Korisničko ime (User name) za Nordaza.NET SQL Server:"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.AcceptsTab = True
        Me.txtSQLPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSQLPassword.Location = New System.Drawing.Point(24, 68)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(276, 21)
        Me.txtSQLPassword.TabIndex = 4
        '
        'txtSQLLoginID
        '
        Me.txtSQLLoginID.AcceptsTab = True
        Me.txtSQLLoginID.Location = New System.Drawing.Point(24, 26)
        Me.txtSQLLoginID.MaxLength = 50
        Me.txtSQLLoginID.Name = "txtSQLLoginID"
        Me.txtSQLLoginID.Size = New System.Drawing.Size(276, 20)
        Me.txtSQLLoginID.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(276, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Lozinka (password):"
        '
        'rbtKorisnik
        '
        Me.rbtKorisnik.AutoSize = True
        Me.rbtKorisnik.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtKorisnik.Location = New System.Drawing.Point(11, 34)
        Me.rbtKorisnik.Name = "rbtKorisnik"
        Me.rbtKorisnik.Size = New System.Drawing.Size(168, 17)
        Me.rbtKorisnik.TabIndex = 9
        Me.rbtKorisnik.Text = "registrirani &Cloud korisnik"
        Me.rbtKorisnik.UseVisualStyleBackColor = True
        '
        'rbtDemo
        '
        Me.rbtDemo.AutoSize = True
        Me.rbtDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtDemo.Location = New System.Drawing.Point(11, 16)
        Me.rbtDemo.Name = "rbtDemo"
        Me.rbtDemo.Size = New System.Drawing.Size(61, 17)
        Me.rbtDemo.TabIndex = 8
        Me.rbtDemo.Text = "DEMO"
        Me.rbtDemo.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button1.Location = New System.Drawing.Point(12, 266)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(203, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "&Testiraj Nordaza SQL Server"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'dsKorisnici
        '
        Me.dsKorisnici.DataSetName = "dsKorisnici"
        Me.dsKorisnici.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'rbtInternetSQL
        '
        Me.rbtInternetSQL.AutoSize = True
        Me.rbtInternetSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtInternetSQL.Location = New System.Drawing.Point(28, 68)
        Me.rbtInternetSQL.Name = "rbtInternetSQL"
        Me.rbtInternetSQL.Size = New System.Drawing.Size(292, 17)
        Me.rbtInternetSQL.TabIndex = 6
        Me.rbtInternetSQL.Text = "CLOUD (Nordaza.NET SQL Server na internetu)"
        Me.rbtInternetSQL.UseVisualStyleBackColor = True
        '
        'btnTestWebServis
        '
        Me.btnTestWebServis.Location = New System.Drawing.Point(16, 388)
        Me.btnTestWebServis.Name = "btnTestWebServis"
        Me.btnTestWebServis.Size = New System.Drawing.Size(151, 23)
        Me.btnTestWebServis.TabIndex = 9
        Me.btnTestWebServis.Text = "Call TestirajWebServis()"
        Me.btnTestWebServis.UseVisualStyleBackColor = True
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(124, 4)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(222, 15)
        Me.lblDate.TabIndex = 10
        Me.lblDate.Text = "lblDate"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmWebServisInit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 621)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.btnTestWebServis)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnlDemo3)
        Me.Controls.Add(Me.rbtInternetSQL)
        Me.Controls.Add(Me.btnTestiraj)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.rbtPrekoWebServisa)
        Me.Controls.Add(Me.rbtDirektno)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWebServisInit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL Server Init"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlDemo3.ResumeLayout(False)
        Me.pnlDemo3.PerformLayout()
        Me.pnlDemo.ResumeLayout(False)
        Me.pnlDemo2.ResumeLayout(False)
        Me.pnlDemo4.ResumeLayout(False)
        Me.pnlDemo4.PerformLayout()
        Me.pnlKorisnik.ResumeLayout(False)
        Me.pnlKorisnik.PerformLayout()
        CType(Me.dsKorisnici, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
