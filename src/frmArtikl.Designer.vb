Partial Class frmArtikl
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArtikl))
        Me.dsArtikl = New System.Data.DataSet
        Me.txtMasa = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtMjestaZaSjedenje = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtGodinaProizvodnje = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtBrojVrata = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.cmbOblikKaroserije = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtBrojSasije = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtBoja = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtModel = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtTipAuta = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtMarka = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtCO2 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtStopaTrosarine = New System.Windows.Forms.TextBox
        Me.grpTrosarine = New System.Windows.Forms.GroupBox
        Me.lblP5 = New System.Windows.Forms.Label
        Me.lblP4 = New System.Windows.Forms.Label
        Me.lblP3 = New System.Windows.Forms.Label
        Me.lblP2 = New System.Windows.Forms.Label
        Me.lblP1 = New System.Windows.Forms.Label
        Me.Label151 = New System.Windows.Forms.Label
        Me.Label150 = New System.Windows.Forms.Label
        Me.Label149 = New System.Windows.Forms.Label
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label147 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.lblMPCVal = New System.Windows.Forms.Label
        Me.txtMPCVal = New System.Windows.Forms.TextBox
        Me.lblGramaza = New System.Windows.Forms.Label
        Me.txtGramaza = New System.Windows.Forms.TextBox
        Me.lblStopaPPotr = New System.Windows.Forms.Label
        Me.txtStopaPPotr = New System.Windows.Forms.TextBox
        Me.txtNapomena2 = New System.Windows.Forms.TextBox
        Me.txtNapomena1 = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.txtGrupa = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.chkOpMarza = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtObujam = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtSnaga = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.txtDrzava = New System.Windows.Forms.TextBox
        Me.chkAmbalaza = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.btnNormativ = New BHBut.BouncingHoverButton
        Me.txtJed_mj = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbRobUsl = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Button13 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTbr = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtMPC = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtPCsaPDV = New System.Windows.Forms.TextBox
        Me.txtMjera = New System.Windows.Forms.TextBox
        Me.txtMinKol = New System.Windows.Forms.TextBox
        Me.txtPC = New System.Windows.Forms.TextBox
        Me.txtProizvodac = New System.Windows.Forms.TextBox
        Me.txtPCVal = New System.Windows.Forms.TextBox
        Me.txtStopaPDV = New System.Windows.Forms.TextBox
        Me.txtUCDbroj = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtDatumReg = New System.Windows.Forms.DateTimePicker
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtRegistBroj = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtSpec = New System.Windows.Forms.TextBox
        Me.txtArtikl = New System.Windows.Forms.TextBox
        Me.txtNaziv = New System.Windows.Forms.TextBox
        Me.txtSifra = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtBarKod = New System.Windows.Forms.TextBox
        Me.txtDatumUCD = New System.Windows.Forms.DateTimePicker
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.txtONEN = New System.Windows.Forms.TextBox
        CType(Me.dsArtikl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpTrosarine.SuspendLayout()
        Me.SuspendLayout()
        '
        'dsArtikl
        '
        Me.dsArtikl.DataSetName = "dsArtikl"
        Me.dsArtikl.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'txtMasa
        '
        Me.txtMasa.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMasa.Location = New System.Drawing.Point(615, 128)
        Me.txtMasa.MaxLength = 20
        Me.txtMasa.Name = "txtMasa"
        Me.txtMasa.Size = New System.Drawing.Size(85, 20)
        Me.txtMasa.TabIndex = 26
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(501, 132)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(117, 13)
        Me.Label35.TabIndex = 261
        Me.Label35.Text = "Masa praznog vozila:"
        '
        'txtMjestaZaSjedenje
        '
        Me.txtMjestaZaSjedenje.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMjestaZaSjedenje.Location = New System.Drawing.Point(616, 153)
        Me.txtMjestaZaSjedenje.MaxLength = 20
        Me.txtMjestaZaSjedenje.Name = "txtMjestaZaSjedenje"
        Me.txtMjestaZaSjedenje.Size = New System.Drawing.Size(85, 20)
        Me.txtMjestaZaSjedenje.TabIndex = 25
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(501, 156)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(114, 13)
        Me.Label34.TabIndex = 260
        Me.Label34.Text = "Mjesta za sjedenje:"
        '
        'txtGodinaProizvodnje
        '
        Me.txtGodinaProizvodnje.BackColor = System.Drawing.Color.White
        Me.txtGodinaProizvodnje.Location = New System.Drawing.Point(855, 61)
        Me.txtGodinaProizvodnje.MaxLength = 20
        Me.txtGodinaProizvodnje.Name = "txtGodinaProizvodnje"
        Me.txtGodinaProizvodnje.Size = New System.Drawing.Size(85, 20)
        Me.txtGodinaProizvodnje.TabIndex = 24
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(722, 64)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(101, 13)
        Me.Label33.TabIndex = 259
        Me.Label33.Text = "Godina proizvodnje:"
        '
        'txtBrojVrata
        '
        Me.txtBrojVrata.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBrojVrata.Location = New System.Drawing.Point(854, 174)
        Me.txtBrojVrata.MaxLength = 20
        Me.txtBrojVrata.Name = "txtBrojVrata"
        Me.txtBrojVrata.Size = New System.Drawing.Size(80, 20)
        Me.txtBrojVrata.TabIndex = 23
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(717, 176)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 13)
        Me.Label32.TabIndex = 258
        Me.Label32.Text = "Broj vrata:"
        '
        'cmbOblikKaroserije
        '
        Me.cmbOblikKaroserije.BackColor = System.Drawing.Color.Gainsboro
        Me.cmbOblikKaroserije.FormattingEnabled = True
        Me.cmbOblikKaroserije.Location = New System.Drawing.Point(778, 198)
        Me.cmbOblikKaroserije.Name = "cmbOblikKaroserije"
        Me.cmbOblikKaroserije.Size = New System.Drawing.Size(156, 21)
        Me.cmbOblikKaroserije.TabIndex = 190
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(497, 73)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 13)
        Me.Label27.TabIndex = 251
        Me.Label27.Text = "šasije:"
        '
        'txtBrojSasije
        '
        Me.txtBrojSasije.BackColor = System.Drawing.Color.White
        Me.txtBrojSasije.Location = New System.Drawing.Point(561, 62)
        Me.txtBrojSasije.MaxLength = 20
        Me.txtBrojSasije.Name = "txtBrojSasije"
        Me.txtBrojSasije.Size = New System.Drawing.Size(141, 20)
        Me.txtBrojSasije.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(497, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(38, 13)
        Me.Label28.TabIndex = 248
        Me.Label28.Text = "Broj"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(497, 46)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(61, 13)
        Me.Label26.TabIndex = 247
        Me.Label26.Text = "automobila:"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(927, 33)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(14, 22)
        Me.Button3.TabIndex = 246
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(703, 34)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(14, 22)
        Me.Button4.TabIndex = 245
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(722, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 13)
        Me.Label22.TabIndex = 244
        Me.Label22.Text = "automobila:"
        '
        'txtBoja
        '
        Me.txtBoja.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBoja.Location = New System.Drawing.Point(784, 34)
        Me.txtBoja.MaxLength = 30
        Me.txtBoja.Name = "txtBoja"
        Me.txtBoja.Size = New System.Drawing.Size(141, 20)
        Me.txtBoja.TabIndex = 20
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(722, 34)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 13)
        Me.Label23.TabIndex = 242
        Me.Label23.Text = "Boja"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(510, 46)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(38, 13)
        Me.Label24.TabIndex = 241
        Me.Label24.Text = "vozila:"
        '
        'txtModel
        '
        Me.txtModel.BackColor = System.Drawing.Color.Gainsboro
        Me.txtModel.Location = New System.Drawing.Point(561, 35)
        Me.txtModel.MaxLength = 20
        Me.txtModel.Name = "txtModel"
        Me.txtModel.Size = New System.Drawing.Size(141, 20)
        Me.txtModel.TabIndex = 19
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(497, 34)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(38, 13)
        Me.Label25.TabIndex = 239
        Me.Label25.Text = "Model"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(927, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(14, 22)
        Me.Button2.TabIndex = 238
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(703, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(14, 22)
        Me.Button1.TabIndex = 237
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(722, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 13)
        Me.Label20.TabIndex = 236
        Me.Label20.Text = "automobila:"
        '
        'txtTipAuta
        '
        Me.txtTipAuta.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTipAuta.Location = New System.Drawing.Point(784, 7)
        Me.txtTipAuta.MaxLength = 20
        Me.txtTipAuta.Name = "txtTipAuta"
        Me.txtTipAuta.Size = New System.Drawing.Size(141, 20)
        Me.txtTipAuta.TabIndex = 18
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(722, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(38, 13)
        Me.Label21.TabIndex = 234
        Me.Label21.Text = "Tip"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(497, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(38, 14)
        Me.Label19.TabIndex = 233
        Me.Label19.Text = "vozila:"
        '
        'txtMarka
        '
        Me.txtMarka.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMarka.Location = New System.Drawing.Point(561, 8)
        Me.txtMarka.MaxLength = 20
        Me.txtMarka.Name = "txtMarka"
        Me.txtMarka.Size = New System.Drawing.Size(141, 20)
        Me.txtMarka.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(497, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(38, 14)
        Me.Label18.TabIndex = 231
        Me.Label18.Text = "Marka"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.txtONEN)
        Me.Panel1.Controls.Add(Me.txtCO2)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Controls.Add(Me.txtStopaTrosarine)
        Me.Panel1.Controls.Add(Me.grpTrosarine)
        Me.Panel1.Controls.Add(Me.lblMPCVal)
        Me.Panel1.Controls.Add(Me.txtMPCVal)
        Me.Panel1.Controls.Add(Me.lblGramaza)
        Me.Panel1.Controls.Add(Me.txtGramaza)
        Me.Panel1.Controls.Add(Me.lblStopaPPotr)
        Me.Panel1.Controls.Add(Me.txtStopaPPotr)
        Me.Panel1.Controls.Add(Me.txtNapomena2)
        Me.Panel1.Controls.Add(Me.txtNapomena1)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Controls.Add(Me.Button5)
        Me.Panel1.Controls.Add(Me.txtGrupa)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.txtMasa)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.chkOpMarza)
        Me.Panel1.Controls.Add(Me.txtMjestaZaSjedenje)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.txtBrojVrata)
        Me.Panel1.Controls.Add(Me.txtObujam)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.txtSnaga)
        Me.Panel1.Controls.Add(Me.cmbOblikKaroserije)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.Button6)
        Me.Panel1.Controls.Add(Me.txtDrzava)
        Me.Panel1.Controls.Add(Me.chkAmbalaza)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.btnNormativ)
        Me.Panel1.Controls.Add(Me.txtJed_mj)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmbRobUsl)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Button13)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtTbr)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtMPC)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btnOdustani)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txtPCsaPDV)
        Me.Panel1.Controls.Add(Me.txtMjera)
        Me.Panel1.Controls.Add(Me.txtMinKol)
        Me.Panel1.Controls.Add(Me.txtPC)
        Me.Panel1.Controls.Add(Me.txtProizvodac)
        Me.Panel1.Controls.Add(Me.txtPCVal)
        Me.Panel1.Controls.Add(Me.txtStopaPDV)
        Me.Panel1.Location = New System.Drawing.Point(3, 142)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(950, 255)
        Me.Panel1.TabIndex = 230
        '
        'txtCO2
        '
        Me.txtCO2.BackColor = System.Drawing.Color.Gainsboro
        Me.txtCO2.Location = New System.Drawing.Point(615, 226)
        Me.txtCO2.MaxLength = 10
        Me.txtCO2.Name = "txtCO2"
        Me.txtCO2.Size = New System.Drawing.Size(85, 20)
        Me.txtCO2.TabIndex = 684
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(501, 228)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(89, 13)
        Me.Label47.TabIndex = 683
        Me.Label47.Text = "CO2:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(717, 128)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(81, 13)
        Me.Label46.TabIndex = 681
        Me.Label46.Text = "Stopa trošarine:"
        '
        'txtStopaTrosarine
        '
        Me.txtStopaTrosarine.BackColor = System.Drawing.Color.Gainsboro
        Me.txtStopaTrosarine.Location = New System.Drawing.Point(854, 125)
        Me.txtStopaTrosarine.Name = "txtStopaTrosarine"
        Me.txtStopaTrosarine.Size = New System.Drawing.Size(81, 20)
        Me.txtStopaTrosarine.TabIndex = 682
        Me.txtStopaTrosarine.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpTrosarine
        '
        Me.grpTrosarine.Controls.Add(Me.lblP5)
        Me.grpTrosarine.Controls.Add(Me.lblP4)
        Me.grpTrosarine.Controls.Add(Me.lblP3)
        Me.grpTrosarine.Controls.Add(Me.lblP2)
        Me.grpTrosarine.Controls.Add(Me.lblP1)
        Me.grpTrosarine.Controls.Add(Me.Label151)
        Me.grpTrosarine.Controls.Add(Me.Label150)
        Me.grpTrosarine.Controls.Add(Me.Label149)
        Me.grpTrosarine.Controls.Add(Me.Label148)
        Me.grpTrosarine.Controls.Add(Me.Label147)
        Me.grpTrosarine.Controls.Add(Me.Button7)
        Me.grpTrosarine.Controls.Add(Me.TextBox5)
        Me.grpTrosarine.Controls.Add(Me.Button8)
        Me.grpTrosarine.Controls.Add(Me.TextBox4)
        Me.grpTrosarine.Controls.Add(Me.Button9)
        Me.grpTrosarine.Controls.Add(Me.TextBox3)
        Me.grpTrosarine.Controls.Add(Me.Button10)
        Me.grpTrosarine.Controls.Add(Me.TextBox2)
        Me.grpTrosarine.Controls.Add(Me.Button11)
        Me.grpTrosarine.Controls.Add(Me.TextBox1)
        Me.grpTrosarine.Location = New System.Drawing.Point(497, 62)
        Me.grpTrosarine.Name = "grpTrosarine"
        Me.grpTrosarine.Size = New System.Drawing.Size(440, 57)
        Me.grpTrosarine.TabIndex = 680
        Me.grpTrosarine.TabStop = False
        Me.grpTrosarine.Text = "Posebni porez  (trošarine)"
        '
        'lblP5
        '
        Me.lblP5.AutoSize = True
        Me.lblP5.Location = New System.Drawing.Point(396, 16)
        Me.lblP5.Name = "lblP5"
        Me.lblP5.Size = New System.Drawing.Size(21, 13)
        Me.lblP5.TabIndex = 687
        Me.lblP5.Text = "(%)"
        '
        'lblP4
        '
        Me.lblP4.AutoSize = True
        Me.lblP4.Location = New System.Drawing.Point(311, 16)
        Me.lblP4.Name = "lblP4"
        Me.lblP4.Size = New System.Drawing.Size(21, 13)
        Me.lblP4.TabIndex = 686
        Me.lblP4.Text = "(%)"
        '
        'lblP3
        '
        Me.lblP3.AutoSize = True
        Me.lblP3.Location = New System.Drawing.Point(226, 15)
        Me.lblP3.Name = "lblP3"
        Me.lblP3.Size = New System.Drawing.Size(21, 13)
        Me.lblP3.TabIndex = 686
        Me.lblP3.Text = "(%)"
        '
        'lblP2
        '
        Me.lblP2.AutoSize = True
        Me.lblP2.Location = New System.Drawing.Point(138, 16)
        Me.lblP2.Name = "lblP2"
        Me.lblP2.Size = New System.Drawing.Size(21, 13)
        Me.lblP2.TabIndex = 686
        Me.lblP2.Text = "(%)"
        '
        'lblP1
        '
        Me.lblP1.AutoSize = True
        Me.lblP1.Location = New System.Drawing.Point(54, 15)
        Me.lblP1.Name = "lblP1"
        Me.lblP1.Size = New System.Drawing.Size(21, 13)
        Me.lblP1.TabIndex = 685
        Me.lblP1.Text = "(%)"
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label151.Location = New System.Drawing.Point(354, 16)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(45, 13)
        Me.Label151.TabIndex = 29
        Me.Label151.Text = "Tablica5"
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label150.Location = New System.Drawing.Point(265, 16)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(45, 13)
        Me.Label150.TabIndex = 28
        Me.Label150.Text = "Tablica4"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label149.Location = New System.Drawing.Point(178, 15)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(45, 13)
        Me.Label149.TabIndex = 27
        Me.Label149.Text = "Tablica3"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label148.Location = New System.Drawing.Point(94, 16)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(45, 13)
        Me.Label148.TabIndex = 26
        Me.Label148.Text = "Tablica2"
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label147.Location = New System.Drawing.Point(9, 15)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(45, 13)
        Me.Label147.TabIndex = 25
        Me.Label147.Text = "Tablica1"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(420, 31)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(14, 21)
        Me.Button7.TabIndex = 24
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(354, 32)
        Me.TextBox5.MaxLength = 30
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(62, 20)
        Me.TextBox5.TabIndex = 23
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(334, 31)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(14, 21)
        Me.Button8.TabIndex = 22
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(268, 32)
        Me.TextBox4.MaxLength = 30
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(62, 20)
        Me.TextBox4.TabIndex = 21
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(247, 30)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(14, 21)
        Me.Button9.TabIndex = 20
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(181, 31)
        Me.TextBox3.MaxLength = 30
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(63, 20)
        Me.TextBox3.TabIndex = 19
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(161, 30)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(14, 21)
        Me.Button10.TabIndex = 18
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(94, 31)
        Me.TextBox2.MaxLength = 30
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(64, 20)
        Me.TextBox2.TabIndex = 17
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(75, 30)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(14, 21)
        Me.Button11.TabIndex = 16
        Me.Button11.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 31)
        Me.TextBox1.MaxLength = 30
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(62, 20)
        Me.TextBox1.TabIndex = 15
        '
        'lblMPCVal
        '
        Me.lblMPCVal.AutoSize = True
        Me.lblMPCVal.Location = New System.Drawing.Point(346, 202)
        Me.lblMPCVal.Name = "lblMPCVal"
        Me.lblMPCVal.Size = New System.Drawing.Size(70, 13)
        Me.lblMPCVal.TabIndex = 679
        Me.lblMPCVal.Text = "MPC u valuti:"
        '
        'txtMPCVal
        '
        Me.txtMPCVal.Location = New System.Drawing.Point(417, 199)
        Me.txtMPCVal.Name = "txtMPCVal"
        Me.txtMPCVal.Size = New System.Drawing.Size(66, 20)
        Me.txtMPCVal.TabIndex = 678
        Me.txtMPCVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGramaza
        '
        Me.lblGramaza.AutoSize = True
        Me.lblGramaza.Location = New System.Drawing.Point(248, 201)
        Me.lblGramaza.Name = "lblGramaza"
        Me.lblGramaza.Size = New System.Drawing.Size(52, 13)
        Me.lblGramaza.TabIndex = 678
        Me.lblGramaza.Text = "Gramaža:"
        '
        'txtGramaza
        '
        Me.txtGramaza.Location = New System.Drawing.Point(300, 199)
        Me.txtGramaza.Name = "txtGramaza"
        Me.txtGramaza.Size = New System.Drawing.Size(43, 20)
        Me.txtGramaza.TabIndex = 677
        Me.txtGramaza.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStopaPPotr
        '
        Me.lblStopaPPotr.AutoSize = True
        Me.lblStopaPPotr.Location = New System.Drawing.Point(368, 114)
        Me.lblStopaPPotr.Name = "lblStopaPPotr"
        Me.lblStopaPPotr.Size = New System.Drawing.Size(77, 13)
        Me.lblStopaPPotr.TabIndex = 675
        Me.lblStopaPPotr.Text = "Stopa por.potr:"
        Me.lblStopaPPotr.Visible = False
        '
        'txtStopaPPotr
        '
        Me.txtStopaPPotr.Location = New System.Drawing.Point(445, 111)
        Me.txtStopaPPotr.Name = "txtStopaPPotr"
        Me.txtStopaPPotr.Size = New System.Drawing.Size(38, 20)
        Me.txtStopaPPotr.TabIndex = 676
        Me.txtStopaPPotr.Text = "0"
        Me.txtStopaPPotr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStopaPPotr.Visible = False
        '
        'txtNapomena2
        '
        Me.txtNapomena2.BackColor = System.Drawing.Color.White
        Me.txtNapomena2.Location = New System.Drawing.Point(563, 31)
        Me.txtNapomena2.MaxLength = 300
        Me.txtNapomena2.Name = "txtNapomena2"
        Me.txtNapomena2.Size = New System.Drawing.Size(375, 20)
        Me.txtNapomena2.TabIndex = 672
        '
        'txtNapomena1
        '
        Me.txtNapomena1.BackColor = System.Drawing.Color.White
        Me.txtNapomena1.Location = New System.Drawing.Point(563, 3)
        Me.txtNapomena1.MaxLength = 300
        Me.txtNapomena1.Name = "txtNapomena1"
        Me.txtNapomena1.Size = New System.Drawing.Size(375, 20)
        Me.txtNapomena1.TabIndex = 671
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(494, 33)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 19)
        Me.Label45.TabIndex = 674
        Me.Label45.Text = "Napomena2:"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(495, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 19)
        Me.Label44.TabIndex = 673
        Me.Label44.Text = "Napomena1:"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(210, 191)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(14, 21)
        Me.Button5.TabIndex = 670
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtGrupa
        '
        Me.txtGrupa.BackColor = System.Drawing.Color.Gainsboro
        Me.txtGrupa.Location = New System.Drawing.Point(96, 191)
        Me.txtGrupa.Name = "txtGrupa"
        Me.txtGrupa.Size = New System.Drawing.Size(111, 20)
        Me.txtGrupa.TabIndex = 669
        Me.txtGrupa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 196)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(39, 13)
        Me.Label43.TabIndex = 668
        Me.Label43.Text = "Grupa:"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(717, 208)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(54, 13)
        Me.Label29.TabIndex = 263
        Me.Label29.Text = "karoserije:"
        '
        'chkOpMarza
        '
        Me.chkOpMarza.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOpMarza.Location = New System.Drawing.Point(248, 179)
        Me.chkOpMarza.Name = "chkOpMarza"
        Me.chkOpMarza.Size = New System.Drawing.Size(237, 16)
        Me.chkOpMarza.TabIndex = 667
        Me.chkOpMarza.Text = "Poseban postupak oporezivanja marže"
        Me.chkOpMarza.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(717, 196)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(38, 13)
        Me.Label30.TabIndex = 262
        Me.Label30.Text = "Oblik"
        '
        'txtObujam
        '
        Me.txtObujam.BackColor = System.Drawing.Color.Gainsboro
        Me.txtObujam.Location = New System.Drawing.Point(616, 202)
        Me.txtObujam.MaxLength = 20
        Me.txtObujam.Name = "txtObujam"
        Me.txtObujam.Size = New System.Drawing.Size(85, 20)
        Me.txtObujam.TabIndex = 251
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(501, 205)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(117, 13)
        Me.Label37.TabIndex = 179
        Me.Label37.Text = "Obujam motora:"
        '
        'txtSnaga
        '
        Me.txtSnaga.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSnaga.Location = New System.Drawing.Point(616, 177)
        Me.txtSnaga.MaxLength = 20
        Me.txtSnaga.Name = "txtSnaga"
        Me.txtSnaga.Size = New System.Drawing.Size(85, 20)
        Me.txtSnaga.TabIndex = 250
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(501, 179)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(101, 13)
        Me.Label36.TabIndex = 175
        Me.Label36.Text = "Snaga motora:"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(304, 28)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(14, 21)
        Me.Button6.TabIndex = 170
        Me.Button6.UseVisualStyleBackColor = True
        '
        'txtDrzava
        '
        Me.txtDrzava.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDrzava.Location = New System.Drawing.Point(363, 30)
        Me.txtDrzava.MaxLength = 30
        Me.txtDrzava.Name = "txtDrzava"
        Me.txtDrzava.Size = New System.Drawing.Size(120, 20)
        Me.txtDrzava.TabIndex = 666
        '
        'chkAmbalaza
        '
        Me.chkAmbalaza.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAmbalaza.Location = New System.Drawing.Point(248, 161)
        Me.chkAmbalaza.Name = "chkAmbalaza"
        Me.chkAmbalaza.Size = New System.Drawing.Size(237, 16)
        Me.chkAmbalaza.TabIndex = 143
        Me.chkAmbalaza.Text = "Povratna &ambalaža  ..................................................."
        Me.chkAmbalaza.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(320, 32)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(47, 13)
        Me.Label31.TabIndex = 168
        Me.Label31.Text = "Država:"
        '
        'btnNormativ
        '
        Me.btnNormativ.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNormativ.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNormativ.BorderHover = True
        Me.btnNormativ.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNormativ.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNormativ.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNormativ.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNormativ.DrawBorder = True
        Me.btnNormativ.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnNormativ.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNormativ.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNormativ.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNormativ.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNormativ.Location = New System.Drawing.Point(12, 221)
        Me.btnNormativ.Name = "btnNormativ"
        Me.btnNormativ.Size = New System.Drawing.Size(163, 23)
        Me.btnNormativ.TabIndex = 142
        Me.btnNormativ.Text = "Složeni artikl / Normativ"
        '
        'txtJed_mj
        '
        Me.txtJed_mj.Location = New System.Drawing.Point(96, 3)
        Me.txtJed_mj.MaxLength = 5
        Me.txtJed_mj.Name = "txtJed_mj"
        Me.txtJed_mj.Size = New System.Drawing.Size(126, 20)
        Me.txtJed_mj.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(9, 167)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 13)
        Me.Label17.TabIndex = 141
        Me.Label17.Text = "Roba/Usluga:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(236, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Broj komada u jed.mjere:"
        '
        'cmbRobUsl
        '
        Me.cmbRobUsl.FormattingEnabled = True
        Me.cmbRobUsl.Location = New System.Drawing.Point(96, 164)
        Me.cmbRobUsl.Name = "cmbRobUsl"
        Me.cmbRobUsl.Size = New System.Drawing.Size(126, 21)
        Me.cmbRobUsl.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Jedinica mjere:"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button13.Location = New System.Drawing.Point(465, 84)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(20, 20)
        Me.Button13.TabIndex = 139
        Me.Button13.Text = "L"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(248, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Stopa PDV-a:"
        '
        'txtTbr
        '
        Me.txtTbr.BackColor = System.Drawing.Color.Gainsboro
        Me.txtTbr.Location = New System.Drawing.Point(359, 84)
        Me.txtTbr.Name = "txtTbr"
        Me.txtTbr.Size = New System.Drawing.Size(98, 20)
        Me.txtTbr.TabIndex = 11
        Me.txtTbr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(248, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Tip poreza: "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(248, 87)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 137
        Me.Label16.Text = "Tarifni broj:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Cijena u valuti:"
        '
        'txtMPC
        '
        Me.txtMPC.Location = New System.Drawing.Point(96, 107)
        Me.txtMPC.Name = "txtMPC"
        Me.txtMPC.Size = New System.Drawing.Size(126, 20)
        Me.txtMPC.TabIndex = 12
        Me.txtMPC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "VPC bez PDV:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 135
        Me.Label15.Text = "MPC:"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(359, 58)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(126, 21)
        Me.ComboBox1.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "VPC sa PDV:"
        '
        'btnOK
        '
        Me.btnOK.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOK.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOK.BorderHover = True
        Me.btnOK.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOK.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOK.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(271, 226)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(103, 23)
        Me.btnOK.TabIndex = 32
        Me.btnOK.Text = "OK"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Proizvođač:"
        '
        'btnOdustani
        '
        Me.btnOdustani.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOdustani.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOdustani.BorderHover = True
        Me.btnOdustani.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOdustani.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOdustani.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOdustani.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOdustani.DrawBorder = True
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(380, 226)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(105, 23)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(248, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Minimalna količina:"
        '
        'txtPCsaPDV
        '
        Me.txtPCsaPDV.Location = New System.Drawing.Point(96, 81)
        Me.txtPCsaPDV.Name = "txtPCsaPDV"
        Me.txtPCsaPDV.Size = New System.Drawing.Size(126, 20)
        Me.txtPCsaPDV.TabIndex = 10
        Me.txtPCsaPDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMjera
        '
        Me.txtMjera.Location = New System.Drawing.Point(363, 3)
        Me.txtMjera.Name = "txtMjera"
        Me.txtMjera.Size = New System.Drawing.Size(122, 20)
        Me.txtMjera.TabIndex = 6
        Me.txtMjera.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMinKol
        '
        Me.txtMinKol.Location = New System.Drawing.Point(359, 135)
        Me.txtMinKol.Name = "txtMinKol"
        Me.txtMinKol.Size = New System.Drawing.Size(126, 20)
        Me.txtMinKol.TabIndex = 15
        Me.txtMinKol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPC
        '
        Me.txtPC.Location = New System.Drawing.Point(96, 55)
        Me.txtPC.Name = "txtPC"
        Me.txtPC.Size = New System.Drawing.Size(126, 20)
        Me.txtPC.TabIndex = 8
        Me.txtPC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtProizvodac
        '
        Me.txtProizvodac.Location = New System.Drawing.Point(96, 29)
        Me.txtProizvodac.MaxLength = 30
        Me.txtProizvodac.Name = "txtProizvodac"
        Me.txtProizvodac.Size = New System.Drawing.Size(206, 20)
        Me.txtProizvodac.TabIndex = 7
        '
        'txtPCVal
        '
        Me.txtPCVal.Location = New System.Drawing.Point(96, 135)
        Me.txtPCVal.Name = "txtPCVal"
        Me.txtPCVal.Size = New System.Drawing.Size(126, 20)
        Me.txtPCVal.TabIndex = 14
        Me.txtPCVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStopaPDV
        '
        Me.txtStopaPDV.Location = New System.Drawing.Point(323, 110)
        Me.txtStopaPDV.Name = "txtStopaPDV"
        Me.txtStopaPDV.Size = New System.Drawing.Size(44, 20)
        Me.txtStopaPDV.TabIndex = 13
        Me.txtStopaPDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUCDbroj
        '
        Me.txtUCDbroj.BackColor = System.Drawing.Color.White
        Me.txtUCDbroj.Location = New System.Drawing.Point(803, 112)
        Me.txtUCDbroj.MaxLength = 15
        Me.txtUCDbroj.Name = "txtUCDbroj"
        Me.txtUCDbroj.Size = New System.Drawing.Size(137, 20)
        Me.txtUCDbroj.TabIndex = 31
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(722, 110)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 13)
        Me.Label40.TabIndex = 185
        Me.Label40.Text = "Broj carinske "
        '
        'txtDatumReg
        '
        Me.txtDatumReg.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatumReg.Location = New System.Drawing.Point(852, 86)
        Me.txtDatumReg.Name = "txtDatumReg"
        Me.txtDatumReg.RightToLeftLayout = True
        Me.txtDatumReg.Size = New System.Drawing.Size(88, 20)
        Me.txtDatumReg.TabIndex = 30
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(722, 90)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(127, 13)
        Me.Label39.TabIndex = 183
        Me.Label39.Text = "Datum prve registracije:"
        '
        'txtRegistBroj
        '
        Me.txtRegistBroj.BackColor = System.Drawing.Color.White
        Me.txtRegistBroj.Location = New System.Drawing.Point(619, 86)
        Me.txtRegistBroj.MaxLength = 10
        Me.txtRegistBroj.Name = "txtRegistBroj"
        Me.txtRegistBroj.Size = New System.Drawing.Size(84, 20)
        Me.txtRegistBroj.TabIndex = 29
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(497, 93)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(101, 13)
        Me.Label38.TabIndex = 181
        Me.Label38.Text = "Regist.broj:"
        '
        'txtSpec
        '
        Me.txtSpec.Location = New System.Drawing.Point(99, 116)
        Me.txtSpec.MaxLength = 50
        Me.txtSpec.Name = "txtSpec"
        Me.txtSpec.Size = New System.Drawing.Size(389, 20)
        Me.txtSpec.TabIndex = 4
        '
        'txtArtikl
        '
        Me.txtArtikl.Location = New System.Drawing.Point(99, 90)
        Me.txtArtikl.MaxLength = 50
        Me.txtArtikl.Name = "txtArtikl"
        Me.txtArtikl.Size = New System.Drawing.Size(389, 20)
        Me.txtArtikl.TabIndex = 3
        '
        'txtNaziv
        '
        Me.txtNaziv.Location = New System.Drawing.Point(99, 38)
        Me.txtNaziv.MaxLength = 100
        Me.txtNaziv.Name = "txtNaziv"
        Me.txtNaziv.Size = New System.Drawing.Size(389, 20)
        Me.txtNaziv.TabIndex = 1
        '
        'txtSifra
        '
        Me.txtSifra.Location = New System.Drawing.Point(99, 10)
        Me.txtSifra.MaxLength = 30
        Me.txtSifra.Name = "txtSifra"
        Me.txtSifra.Size = New System.Drawing.Size(389, 20)
        Me.txtSifra.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 228
        Me.Label5.Text = "Naziv:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 226
        Me.Label4.Text = "Specifikacija:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 223
        Me.Label2.Text = "Artikl:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 220
        Me.Label1.Text = "Šifra:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 229
        Me.Label11.Text = "Bar kod:"
        '
        'txtBarKod
        '
        Me.txtBarKod.Location = New System.Drawing.Point(99, 64)
        Me.txtBarKod.MaxLength = 15
        Me.txtBarKod.Name = "txtBarKod"
        Me.txtBarKod.Size = New System.Drawing.Size(389, 20)
        Me.txtBarKod.TabIndex = 2
        '
        'txtDatumUCD
        '
        Me.txtDatumUCD.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatumUCD.Location = New System.Drawing.Point(615, 111)
        Me.txtDatumUCD.Name = "txtDatumUCD"
        Me.txtDatumUCD.RightToLeftLayout = True
        Me.txtDatumUCD.Size = New System.Drawing.Size(88, 20)
        Me.txtDatumUCD.TabIndex = 260
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(497, 115)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(83, 13)
        Me.Label41.TabIndex = 261
        Me.Label41.Text = "Datum UCD:"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(722, 123)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 17)
        Me.Label42.TabIndex = 668
        Me.Label42.Text = "deklaracije:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(716, 151)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(127, 13)
        Me.Label48.TabIndex = 685
        Me.Label48.Text = "Fiksna trošarina(ON+EN):"
        '
        'txtONEN
        '
        Me.txtONEN.BackColor = System.Drawing.Color.Gainsboro
        Me.txtONEN.Location = New System.Drawing.Point(853, 148)
        Me.txtONEN.Name = "txtONEN"
        Me.txtONEN.Size = New System.Drawing.Size(81, 20)
        Me.txtONEN.TabIndex = 686
        Me.txtONEN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmArtikl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 408)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.txtDatumUCD)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txtGodinaProizvodnje)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtBrojSasije)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.txtUCDbroj)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtDatumReg)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtRegistBroj)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.txtBoja)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtModel)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtTipAuta)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtMarka)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtSpec)
        Me.Controls.Add(Me.txtArtikl)
        Me.Controls.Add(Me.txtNaziv)
        Me.Controls.Add(Me.txtSifra)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtBarKod)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArtikl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Artikl"
        CType(Me.dsArtikl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpTrosarine.ResumeLayout(False)
        Me.grpTrosarine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
