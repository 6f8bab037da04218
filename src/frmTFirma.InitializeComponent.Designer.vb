Partial Class frmTFirma
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTFirma))
        Me.lblRb = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtWww = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtBanka = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtZupanija = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtNadlPorUp = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtOpcina = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtNazivDjel = New System.Windows.Forms.TextBox()
        Me.txtSifraDjel = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRegBr = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtZiroRn = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMatbr = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDrzava = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPostBroj = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAdresa = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMjesto = New System.Windows.Forms.TextBox()
        Me.txtNaziv = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNaziv = New System.Windows.Forms.Label()
        Me.dsFirme = New System.Data.DataSet
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.dsListe = New System.Data.DataSet
        Me.txtMobilni = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtOIB = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtPDVBr = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtStopaPdvPolj = New System.Windows.Forms.TextBox
        Me.txtStopaPPdv = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtStopaPdv = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbtNijeUPdv = New System.Windows.Forms.RadioButton
        Me.rbJesteUPdv = New System.Windows.Forms.RadioButton
        Me.grpSkladiste = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.lblSkladiste = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.dsListaRadnihVremena = New System.Data.DataSet
        Me.dsTipoviObracuna = New System.Data.DataSet
        Me.txtJMBGVlasnika = New System.Windows.Forms.TextBox
        Me.txtVlasnik = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.chkProvjeriBaze = New System.Windows.Forms.CheckBox
        Me.txtSifSjedFirme = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.btnRiroRni = New System.Windows.Forms.Button
        Me.txtIban = New System.Windows.Forms.TextBox
        Me.txtSwift = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.lblPorZast = New System.Windows.Forms.Label
        Me.txtIspostava = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSifraOpcine = New System.Windows.Forms.TextBox
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpSkladiste.SuspendLayout()
        CType(Me.dsListaRadnihVremena, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsTipoviObracuna, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'lblRb
        Me.lblRb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblRb.ForeColor = System.Drawing.Color.Blue
        Me.lblRb.Location = New System.Drawing.Point(101, 5)
        Me.lblRb.Name = "lblRb"
        Me.lblRb.Size = New System.Drawing.Size(168, 16)
        Me.lblRb.TabIndex = 120
        Me.lblRb.Text = "lblRb"
        'Label15
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(10, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 16)
        Me.Label15.TabIndex = 119
        Me.Label15.Text = "Redni broj:"
        'txtWww
        Me.txtWww.Location = New System.Drawing.Point(104, 464)
        Me.txtWww.MaxLength = 40
        Me.txtWww.Name = "txtWww"
        Me.txtWww.Size = New System.Drawing.Size(344, 20)
        Me.txtWww.TabIndex = 23
        'Label16
        Me.Label16.Location = New System.Drawing.Point(9, 464)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 23)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "www:"
        'txtBanka
        Me.txtBanka.Location = New System.Drawing.Point(104, 442)
        Me.txtBanka.MaxLength = 30
        Me.txtBanka.Name = "txtBanka"
        Me.txtBanka.Size = New System.Drawing.Size(344, 20)
        Me.txtBanka.TabIndex = 22
        'txtEmail
        Me.txtEmail.Location = New System.Drawing.Point(104, 420)
        Me.txtEmail.MaxLength = 40
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(344, 20)
        Me.txtEmail.TabIndex = 21
        'Label18
        Me.Label18.Location = New System.Drawing.Point(9, 442)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 23)
        Me.Label18.TabIndex = 113
        Me.Label18.Text = "Banka:"
        'Label19
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(9, 422)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 23)
        Me.Label19.TabIndex = 111
        Me.Label19.Text = "E-mail:"
        'txtZupanija
        Me.txtZupanija.Location = New System.Drawing.Point(104, 398)
        Me.txtZupanija.MaxLength = 30
        Me.txtZupanija.Name = "txtZupanija"
        Me.txtZupanija.Size = New System.Drawing.Size(344, 20)
        Me.txtZupanija.TabIndex = 20
        'Label10
        Me.Label10.Location = New System.Drawing.Point(9, 400)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 23)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Županija:"
        'txtNadlPorUp
        Me.txtNadlPorUp.Location = New System.Drawing.Point(104, 354)
        Me.txtNadlPorUp.MaxLength = 80
        Me.txtNadlPorUp.Name = "txtNadlPorUp"
        Me.txtNadlPorUp.Size = New System.Drawing.Size(148, 20)
        Me.txtNadlPorUp.TabIndex = 17
        'Label11
        Me.Label11.Location = New System.Drawing.Point(9, 356)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 23)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Nadl.por.uprava:"
        'txtOpcina
        Me.txtOpcina.Location = New System.Drawing.Point(104, 376)
        Me.txtOpcina.MaxLength = 30
        Me.txtOpcina.Name = "txtOpcina"
        Me.txtOpcina.Size = New System.Drawing.Size(148, 20)
        Me.txtOpcina.TabIndex = 19
        'Label12
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(9, 378)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 23)
        Me.Label12.TabIndex = 105
        Me.Label12.Text = "Općina:"
        'txtNazivDjel
        Me.txtNazivDjel.Location = New System.Drawing.Point(104, 332)
        Me.txtNazivDjel.MaxLength = 30
        Me.txtNazivDjel.Name = "txtNazivDjel"
        Me.txtNazivDjel.Size = New System.Drawing.Size(344, 20)
        Me.txtNazivDjel.TabIndex = 16
        'txtSifraDjel
        Me.txtSifraDjel.Location = New System.Drawing.Point(104, 310)
        Me.txtSifraDjel.MaxLength = 30
        Me.txtSifraDjel.Name = "txtSifraDjel"
        Me.txtSifraDjel.Size = New System.Drawing.Size(344, 20)
        Me.txtSifraDjel.TabIndex = 115
        'Label13
        Me.Label13.Location = New System.Drawing.Point(9, 334)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 23)
        Me.Label13.TabIndex = 103
        Me.Label13.Text = "Naziv djelatnosti:"
        'Label14
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(9, 312)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 23)
        Me.Label14.TabIndex = 101
        Me.Label14.Text = "Šifra djelatnosti:"
        'txtRegBr
        Me.txtRegBr.Location = New System.Drawing.Point(104, 288)
        Me.txtRegBr.MaxLength = 15
        Me.txtRegBr.Name = "txtRegBr"
        Me.txtRegBr.Size = New System.Drawing.Size(148, 20)
        Me.txtRegBr.TabIndex = 13
        'Label5
        Me.Label5.Location = New System.Drawing.Point(10, 288)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 23)
        Me.Label5.TabIndex = 99
        Me.Label5.Text = "Regist. broj MIO:"
        'txtZiroRn
        Me.txtZiroRn.Location = New System.Drawing.Point(104, 200)
        Me.txtZiroRn.MaxLength = 30
        Me.txtZiroRn.Name = "txtZiroRn"
        Me.txtZiroRn.Size = New System.Drawing.Size(328, 20)
        Me.txtZiroRn.TabIndex = 8
        'Label6
        Me.Label6.Location = New System.Drawing.Point(9, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 97
        Me.Label6.Text = "Žiro račun:"
        'txtMatbr
        Me.txtMatbr.Location = New System.Drawing.Point(104, 266)
        Me.txtMatbr.MaxLength = 20
        Me.txtMatbr.Name = "txtMatbr"
        Me.txtMatbr.Size = New System.Drawing.Size(345, 20)
        Me.txtMatbr.TabIndex = 12
        'Label7
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(9, 266)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 17)
        Me.Label7.TabIndex = 95
        Me.Label7.Text = "Matični broj:"
        'txtFax
        Me.txtFax.Location = New System.Drawing.Point(104, 178)
        Me.txtFax.MaxLength = 30
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(344, 20)
        Me.txtFax.TabIndex = 7
        'txtTel
        Me.txtTel.Location = New System.Drawing.Point(104, 134)
        Me.txtTel.MaxLength = 50
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(344, 20)
        Me.txtTel.TabIndex = 5
        'Label8
        Me.Label8.Location = New System.Drawing.Point(9, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 23)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "Fax:"
        'Label9
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(9, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 91
        Me.Label9.Text = "Telefoni:"
        'txtDrzava
        Me.txtDrzava.Location = New System.Drawing.Point(104, 112)
        Me.txtDrzava.MaxLength = 15
        Me.txtDrzava.Name = "txtDrzava"
        Me.txtDrzava.Size = New System.Drawing.Size(344, 20)
        Me.txtDrzava.TabIndex = 4
        'Label4
        Me.Label4.Location = New System.Drawing.Point(9, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "Država:"
        'txtPostBroj
        Me.txtPostBroj.Location = New System.Drawing.Point(104, 68)
        Me.txtPostBroj.MaxLength = 7
        Me.txtPostBroj.Name = "txtPostBroj"
        Me.txtPostBroj.Size = New System.Drawing.Size(344, 20)
        Me.txtPostBroj.TabIndex = 2
        'Label3
        Me.Label3.Location = New System.Drawing.Point(9, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "Poštanski broj:"
        'txtAdresa
        Me.txtAdresa.Location = New System.Drawing.Point(104, 90)
        Me.txtAdresa.MaxLength = 80
        Me.txtAdresa.Name = "txtAdresa"
        Me.txtAdresa.Size = New System.Drawing.Size(344, 20)
        Me.txtAdresa.TabIndex = 3
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Adresa:"
        'txtMjesto
        Me.txtMjesto.Location = New System.Drawing.Point(104, 46)
        Me.txtMjesto.MaxLength = 40
        Me.txtMjesto.Name = "txtMjesto"
        Me.txtMjesto.Size = New System.Drawing.Size(344, 20)
        Me.txtMjesto.TabIndex = 1
        'txtNaziv
        Me.txtNaziv.Location = New System.Drawing.Point(104, 23)
        Me.txtNaziv.MaxLength = 80
        Me.txtNaziv.Name = "txtNaziv"
        Me.txtNaziv.Size = New System.Drawing.Size(344, 20)
        Me.txtNaziv.TabIndex = 0
        'Label2
        Me.Label2.Location = New System.Drawing.Point(9, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Mjesto:"
        'lblNaziv
        Me.lblNaziv.BackColor = System.Drawing.Color.Transparent
        Me.lblNaziv.Location = New System.Drawing.Point(9, 27)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(97, 20)
        Me.lblNaziv.TabIndex = 81
        Me.lblNaziv.Text = "Naziv"
        'dsFirme
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        'Button1
        Me.Button1.Location = New System.Drawing.Point(496, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 24)
        Me.Button1.TabIndex = 121
        Me.Button1.Text = "Button1"
        'btnOdustani
        Me.btnOdustani.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOdustani.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOdustani.BorderHover = True
        Me.btnOdustani.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOdustani.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOdustani.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOdustani.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOdustani.DrawBorder = True
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(312, 681)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 24)
        Me.btnOdustani.TabIndex = 19
        Me.btnOdustani.Text = "Odustani"
        'btnOK
        Me.btnOK.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOK.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOK.BorderHover = True
        Me.btnOK.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOK.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOK.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(312, 651)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 24)
        Me.btnOK.TabIndex = 27
        Me.btnOK.Text = "OK"
        'dsListe
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        'txtMobilni
        Me.txtMobilni.Location = New System.Drawing.Point(104, 156)
        Me.txtMobilni.MaxLength = 50
        Me.txtMobilni.Name = "txtMobilni"
        Me.txtMobilni.Size = New System.Drawing.Size(344, 20)
        Me.txtMobilni.TabIndex = 6
        'Label22
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(9, 156)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(89, 23)
        Me.Label22.TabIndex = 124
        Me.Label22.Text = "Mobiteli:"
        'txtOIB
        Me.txtOIB.Location = New System.Drawing.Point(104, 244)
        Me.txtOIB.MaxLength = 30
        Me.txtOIB.Name = "txtOIB"
        Me.txtOIB.Size = New System.Drawing.Size(345, 20)
        Me.txtOIB.TabIndex = 11
        'Label23
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(9, 244)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 23)
        Me.Label23.TabIndex = 126
        Me.Label23.Text = "OIB:"
        'txtPDVBr
        Me.txtPDVBr.Location = New System.Drawing.Point(313, 288)
        Me.txtPDVBr.MaxLength = 30
        Me.txtPDVBr.Name = "txtPDVBr"
        Me.txtPDVBr.Size = New System.Drawing.Size(136, 20)
        Me.txtPDVBr.TabIndex = 14
        'Label24
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(256, 291)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 20)
        Me.Label24.TabIndex = 128
        Me.Label24.Text = "PDV broj:"
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.txtStopaPdvPolj)
        Me.GroupBox3.Controls.Add(Me.txtStopaPPdv)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.txtStopaPdv)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Location = New System.Drawing.Point(235, 558)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(211, 86)
        Me.GroupBox3.TabIndex = 136
        Me.GroupBox3.TabStop = False
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(6, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 13)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Stopa PDV-a 3:"
        'txtStopaPdvPolj
        Me.txtStopaPdvPolj.Location = New System.Drawing.Point(128, 58)
        Me.txtStopaPdvPolj.Name = "txtStopaPdvPolj"
        Me.txtStopaPdvPolj.Size = New System.Drawing.Size(77, 20)
        Me.txtStopaPdvPolj.TabIndex = 28
        Me.txtStopaPdvPolj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'txtStopaPPdv
        Me.txtStopaPPdv.Location = New System.Drawing.Point(128, 35)
        Me.txtStopaPPdv.Name = "txtStopaPPdv"
        Me.txtStopaPPdv.Size = New System.Drawing.Size(77, 20)
        Me.txtStopaPPdv.TabIndex = 30
        Me.txtStopaPPdv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(5, 38)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "Stopa PDV-a 2:"
        'txtStopaPdv
        Me.txtStopaPdv.Location = New System.Drawing.Point(128, 12)
        Me.txtStopaPdv.Name = "txtStopaPdv"
        Me.txtStopaPdv.Size = New System.Drawing.Size(77, 20)
        Me.txtStopaPdv.TabIndex = 29
        Me.txtStopaPdv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 13)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "Stopa PDV-a 1:"
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.rbtNijeUPdv)
        Me.GroupBox2.Controls.Add(Me.rbJesteUPdv)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 558)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(215, 44)
        Me.GroupBox2.TabIndex = 135
        Me.GroupBox2.TabStop = False
        'rbtNijeUPdv
        Me.rbtNijeUPdv.AutoSize = True
        Me.rbtNijeUPdv.Location = New System.Drawing.Point(8, 24)
        Me.rbtNijeUPdv.Name = "rbtNijeUPdv"
        Me.rbtNijeUPdv.Size = New System.Drawing.Size(123, 17)
        Me.rbtNijeUPdv.TabIndex = 3
        Me.rbtNijeUPdv.TabStop = True
        Me.rbtNijeUPdv.Text = "Nije obveznik PDV-a"
        Me.rbtNijeUPdv.UseVisualStyleBackColor = True
        'rbJesteUPdv
        Me.rbJesteUPdv.AutoSize = True
        Me.rbJesteUPdv.Location = New System.Drawing.Point(8, 8)
        Me.rbJesteUPdv.Name = "rbJesteUPdv"
        Me.rbJesteUPdv.Size = New System.Drawing.Size(104, 17)
        Me.rbJesteUPdv.TabIndex = 2
        Me.rbJesteUPdv.TabStop = True
        Me.rbJesteUPdv.Text = "Obveznik PDV-a"
        Me.rbJesteUPdv.UseVisualStyleBackColor = True
        'grpSkladiste
        Me.grpSkladiste.Controls.Add(Me.Button2)
        Me.grpSkladiste.Controls.Add(Me.lblSkladiste)
        Me.grpSkladiste.Controls.Add(Me.Label25)
        Me.grpSkladiste.Location = New System.Drawing.Point(11, 601)
        Me.grpSkladiste.Name = "grpSkladiste"
        Me.grpSkladiste.Size = New System.Drawing.Size(216, 43)
        Me.grpSkladiste.TabIndex = 134
        Me.grpSkladiste.TabStop = False
        'Button2
        Me.Button2.Location = New System.Drawing.Point(191, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(20, 21)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "&S"
        Me.Button2.UseVisualStyleBackColor = True
        'lblSkladiste
        Me.lblSkladiste.AutoSize = True
        Me.lblSkladiste.ForeColor = System.Drawing.Color.Blue
        Me.lblSkladiste.Location = New System.Drawing.Point(18, 26)
        Me.lblSkladiste.Name = "lblSkladiste"
        Me.lblSkladiste.Size = New System.Drawing.Size(60, 13)
        Me.lblSkladiste.TabIndex = 5
        Me.lblSkladiste.Text = "lblSkladiste"
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(5, 10)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 13)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Aktivno skladište:"
        'dsListaRadnihVremena
        Me.dsListaRadnihVremena.DataSetName = "dsListaRadnihVremena"
        Me.dsListaRadnihVremena.Locale = New System.Globalization.CultureInfo("hr-HR")
        'dsTipoviObracuna
        Me.dsTipoviObracuna.DataSetName = "dsTipoviObracuna"
        Me.dsTipoviObracuna.Locale = New System.Globalization.CultureInfo("hr-HR")
        'txtJMBGVlasnika
        Me.txtJMBGVlasnika.Location = New System.Drawing.Point(104, 508)
        Me.txtJMBGVlasnika.MaxLength = 30
        Me.txtJMBGVlasnika.Name = "txtJMBGVlasnika"
        Me.txtJMBGVlasnika.Size = New System.Drawing.Size(344, 20)
        Me.txtJMBGVlasnika.TabIndex = 25
        'txtVlasnik
        Me.txtVlasnik.Location = New System.Drawing.Point(104, 486)
        Me.txtVlasnik.MaxLength = 30
        Me.txtVlasnik.Name = "txtVlasnik"
        Me.txtVlasnik.Size = New System.Drawing.Size(344, 20)
        Me.txtVlasnik.TabIndex = 24
        'Label27
        Me.Label27.Location = New System.Drawing.Point(9, 508)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(100, 23)
        Me.Label27.TabIndex = 140
        Me.Label27.Text = "JMBG vlasnika:"
        'Label28
        Me.Label28.Location = New System.Drawing.Point(9, 486)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 23)
        Me.Label28.TabIndex = 139
        Me.Label28.Text = "Vlasnik:"
        'chkProvjeriBaze
        Me.chkProvjeriBaze.AutoSize = True
        Me.chkProvjeriBaze.Checked = True
        Me.chkProvjeriBaze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvjeriBaze.Location = New System.Drawing.Point(16, 685)
        Me.chkProvjeriBaze.Name = "chkProvjeriBaze"
        Me.chkProvjeriBaze.Size = New System.Drawing.Size(135, 17)
        Me.chkProvjeriBaze.TabIndex = 152
        Me.chkProvjeriBaze.Text = "&Provjeri baze podataka"
        Me.chkProvjeriBaze.UseVisualStyleBackColor = True
        'txtSifSjedFirme
        Me.txtSifSjedFirme.Location = New System.Drawing.Point(202, 531)
        Me.txtSifSjedFirme.MaxLength = 10
        Me.txtSifSjedFirme.Name = "txtSifSjedFirme"
        Me.txtSifSjedFirme.Size = New System.Drawing.Size(246, 20)
        Me.txtSifSjedFirme.TabIndex = 26
        'Label29
        Me.Label29.Location = New System.Drawing.Point(9, 533)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(156, 17)
        Me.Label29.TabIndex = 154
        Me.Label29.Text = "Šifra sjedišta firme:"
        'btnRiroRni
        Me.btnRiroRni.Location = New System.Drawing.Point(435, 200)
        Me.btnRiroRni.Name = "btnRiroRni"
        Me.btnRiroRni.Size = New System.Drawing.Size(14, 20)
        Me.btnRiroRni.TabIndex = 155
        Me.btnRiroRni.UseVisualStyleBackColor = True
        'txtIban
        Me.txtIban.Location = New System.Drawing.Point(104, 222)
        Me.txtIban.MaxLength = 30
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Size = New System.Drawing.Size(153, 20)
        Me.txtIban.TabIndex = 9
        'txtSwift
        Me.txtSwift.Location = New System.Drawing.Point(313, 222)
        Me.txtSwift.MaxLength = 30
        Me.txtSwift.Name = "txtSwift"
        Me.txtSwift.Size = New System.Drawing.Size(136, 20)
        Me.txtSwift.TabIndex = 10
        'Label26
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(263, 225)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 14)
        Me.Label26.TabIndex = 159
        Me.Label26.Text = "SWIFT:"
        'Label30
        Me.Label30.Location = New System.Drawing.Point(10, 222)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(100, 14)
        Me.Label30.TabIndex = 158
        Me.Label30.Text = "IBAN:"
        'lblPorZast
        Me.lblPorZast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPorZast.ForeColor = System.Drawing.Color.Black
        Me.lblPorZast.Location = New System.Drawing.Point(313, 5)
        Me.lblPorZast.Name = "lblPorZast"
        Me.lblPorZast.Size = New System.Drawing.Size(132, 15)
        Me.lblPorZast.TabIndex = 160
        Me.lblPorZast.Text = "Porezni zastupnik  >>"
        Me.lblPorZast.TextAlign = System.Drawing.ContentAlignment.TopRight
        'txtIspostava
        Me.txtIspostava.Location = New System.Drawing.Point(326, 354)
        Me.txtIspostava.MaxLength = 30
        Me.txtIspostava.Name = "txtIspostava"
        Me.txtIspostava.Size = New System.Drawing.Size(122, 20)
        Me.txtIspostava.TabIndex = 18
        'Label31
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(255, 357)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 16)
        Me.Label31.TabIndex = 162
        Me.Label31.Text = "Ispostava:"
        'Label32
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(255, 378)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(65, 16)
        Me.Label32.TabIndex = 163
        Me.Label32.Text = "Šifra općine"
        'txtSifraOpcine
        Me.txtSifraOpcine.Location = New System.Drawing.Point(326, 376)
        Me.txtSifraOpcine.MaxLength = 15
        Me.txtSifraOpcine.Name = "txtSifraOpcine"
        Me.txtSifraOpcine.Size = New System.Drawing.Size(123, 20)
        Me.txtSifraOpcine.TabIndex = 164
        'frmTFirma
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(459, 711)
        Me.Controls.Add(Me.txtSifraOpcine)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.txtIspostava)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.lblPorZast)
        Me.Controls.Add(Me.txtIban)
        Me.Controls.Add(Me.txtSwift)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.btnRiroRni)
        Me.Controls.Add(Me.txtSifSjedFirme)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.chkProvjeriBaze)
        Me.Controls.Add(Me.txtJMBGVlasnika)
        Me.Controls.Add(Me.txtVlasnik)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpSkladiste)
        Me.Controls.Add(Me.txtSifraDjel)
        Me.Controls.Add(Me.txtRegBr)
        Me.Controls.Add(Me.txtPDVBr)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtOIB)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtMobilni)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblRb)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtWww)
        Me.Controls.Add(Me.txtBanka)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtZupanija)
        Me.Controls.Add(Me.txtNadlPorUp)
        Me.Controls.Add(Me.txtOpcina)
        Me.Controls.Add(Me.txtNazivDjel)
        Me.Controls.Add(Me.txtZiroRn)
        Me.Controls.Add(Me.txtMatbr)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.txtTel)
        Me.Controls.Add(Me.txtDrzava)
        Me.Controls.Add(Me.txtPostBroj)
        Me.Controls.Add(Me.txtAdresa)
        Me.Controls.Add(Me.txtMjesto)
        Me.Controls.Add(Me.txtNaziv)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNaziv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTFirma"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firma"
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpSkladiste.ResumeLayout(False)
        Me.grpSkladiste.PerformLayout()
        CType(Me.dsListaRadnihVremena, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsTipoviObracuna, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
