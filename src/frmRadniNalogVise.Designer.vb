Partial Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRadniNalogVise))
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style28 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style27 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style29 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style30 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style31 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style32 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style33 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style34 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style35 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style36 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style37 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style38 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style39 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.chkOmogIzm = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.chkZavrsen = New System.Windows.Forms.CheckBox
        Me.btnBrojKomada = New BHBut.BouncingHoverButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblProsCenaIzd = New System.Windows.Forms.Label
        Me.lblProsCijena = New System.Windows.Forms.Label
        Me.lblBrKomSkl = New System.Windows.Forms.Label
        Me.lblBrKomIzd = New System.Windows.Forms.Label
        Me.txtBrojKomada = New System.Windows.Forms.TextBox
        Me.btnProizvod = New BHBut.BouncingHoverButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNazivProizvoda = New System.Windows.Forms.TextBox
        Me.txtSifraProizvoda = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblIDB = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtDatum = New System.Windows.Forms.DateTimePicker
        Me.lblRBRn = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btnBrisProizv = New BHBut.BouncingHoverButton
        Me.btnDodProizv = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnDodTekst = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblOdst = New System.Windows.Forms.Label
        Me.lblIzdNormVr = New System.Windows.Forms.Label
        Me.lblVr = New System.Windows.Forms.Label
        Me.lblNormVr = New System.Windows.Forms.Label
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.Button7 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Table3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnBrisiRedove = New BHBut.BouncingHoverButton
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DodajRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BrišisveRedoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dsListe = New System.Data.DataSet
        Me.dsRadniNalog = New System.Data.DataSet
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRadniNalog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOpis)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.chkOmogIzm)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.chkZavrsen)
        Me.GroupBox1.Controls.Add(Me.btnBrojKomada)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lblProsCenaIzd)
        Me.GroupBox1.Controls.Add(Me.lblProsCijena)
        Me.GroupBox1.Controls.Add(Me.lblBrKomSkl)
        Me.GroupBox1.Controls.Add(Me.lblBrKomIzd)
        Me.GroupBox1.Controls.Add(Me.txtBrojKomada)
        Me.GroupBox1.Controls.Add(Me.btnProizvod)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtNazivProizvoda)
        Me.GroupBox1.Controls.Add(Me.txtSifraProizvoda)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblIDB)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtDatum)
        Me.GroupBox1.Controls.Add(Me.lblRBRn)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(966, 79)
        Me.GroupBox1.TabIndex = 197
        Me.GroupBox1.TabStop = False
        '
        'txtOpis
        '
        Me.txtOpis.Location = New System.Drawing.Point(81, 51)
        Me.txtOpis.MaxLength = 100
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.Size = New System.Drawing.Size(411, 20)
        Me.txtOpis.TabIndex = 179
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(13, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 16)
        Me.Label19.TabIndex = 178
        Me.Label19.Text = "Opis:"
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOmogIzm.Location = New System.Drawing.Point(846, 41)
        Me.chkOmogIzm.Name = "chkOmogIzm"
        Me.chkOmogIzm.Size = New System.Drawing.Size(110, 18)
        Me.chkOmogIzm.TabIndex = 177
        Me.chkOmogIzm.TabStop = False
        Me.chkOmogIzm.Text = "&Omogući izmjene"
        Me.chkOmogIzm.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(848, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 16)
        Me.Label18.TabIndex = 176
        Me.Label18.Text = "Status:"
        '
        'chkZavrsen
        '
        Me.chkZavrsen.AutoSize = True
        Me.chkZavrsen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkZavrsen.Location = New System.Drawing.Point(885, 58)
        Me.chkZavrsen.Name = "chkZavrsen"
        Me.chkZavrsen.Size = New System.Drawing.Size(71, 17)
        Me.chkZavrsen.TabIndex = 175
        Me.chkZavrsen.Text = "&Završen  "
        Me.chkZavrsen.UseVisualStyleBackColor = True
        '
        'btnBrojKomada
        '
        Me.btnBrojKomada.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrojKomada.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrojKomada.BorderHover = True
        Me.btnBrojKomada.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrojKomada.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.btnBrojKomada.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrojKomada.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrojKomada.DrawBorder = True
        Me.btnBrojKomada.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnBrojKomada.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrojKomada.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrojKomada.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrojKomada.Image = CType(resources.GetObject("btnBrojKomada.Image"), System.Drawing.Image)
        Me.btnBrojKomada.Location = New System.Drawing.Point(772, 99)
        Me.btnBrojKomada.Name = "btnBrojKomada"
        Me.btnBrojKomada.Size = New System.Drawing.Size(18, 18)
        Me.btnBrojKomada.TabIndex = 174
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(487, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(178, 13)
        Me.Label15.TabIndex = 173
        Me.Label15.Text = "Broj komada iz porudžbine:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(487, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(154, 16)
        Me.Label14.TabIndex = 172
        Me.Label14.Text = "Predato na skladište komada."
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(487, 158)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(209, 16)
        Me.Label13.TabIndex = 171
        Me.Label13.Text = "Prosečna cena po izdatom kom. po norm.:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(487, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(198, 16)
        Me.Label11.TabIndex = 170
        Me.Label11.Text = "Prosečna cena po izdatom komadu:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(487, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(167, 16)
        Me.Label7.TabIndex = 167
        Me.Label7.Text = "Izdato materijala za komada:"
        '
        'lblProsCenaIzd
        '
        Me.lblProsCenaIzd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProsCenaIzd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProsCenaIzd.ForeColor = System.Drawing.Color.Blue
        Me.lblProsCenaIzd.Location = New System.Drawing.Point(702, 174)
        Me.lblProsCenaIzd.Name = "lblProsCenaIzd"
        Me.lblProsCenaIzd.Size = New System.Drawing.Size(65, 17)
        Me.lblProsCenaIzd.TabIndex = 166
        Me.lblProsCenaIzd.Text = "lblProsCenaIzd"
        Me.lblProsCenaIzd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProsCijena
        '
        Me.lblProsCijena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProsCijena.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProsCijena.ForeColor = System.Drawing.Color.Blue
        Me.lblProsCijena.Location = New System.Drawing.Point(702, 157)
        Me.lblProsCijena.Name = "lblProsCijena"
        Me.lblProsCijena.Size = New System.Drawing.Size(65, 17)
        Me.lblProsCijena.TabIndex = 165
        Me.lblProsCijena.Text = "lblProsCijena"
        Me.lblProsCijena.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBrKomSkl
        '
        Me.lblBrKomSkl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBrKomSkl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBrKomSkl.ForeColor = System.Drawing.Color.Blue
        Me.lblBrKomSkl.Location = New System.Drawing.Point(702, 138)
        Me.lblBrKomSkl.Name = "lblBrKomSkl"
        Me.lblBrKomSkl.Size = New System.Drawing.Size(65, 17)
        Me.lblBrKomSkl.TabIndex = 164
        Me.lblBrKomSkl.Text = "lblBrKomSkl"
        Me.lblBrKomSkl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBrKomIzd
        '
        Me.lblBrKomIzd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBrKomIzd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBrKomIzd.ForeColor = System.Drawing.Color.Blue
        Me.lblBrKomIzd.Location = New System.Drawing.Point(703, 121)
        Me.lblBrKomIzd.Name = "lblBrKomIzd"
        Me.lblBrKomIzd.Size = New System.Drawing.Size(65, 17)
        Me.lblBrKomIzd.TabIndex = 163
        Me.lblBrKomIzd.Text = "lblBrKomIzd"
        Me.lblBrKomIzd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBrojKomada
        '
        Me.txtBrojKomada.Location = New System.Drawing.Point(702, 99)
        Me.txtBrojKomada.Name = "txtBrojKomada"
        Me.txtBrojKomada.Size = New System.Drawing.Size(66, 20)
        Me.txtBrojKomada.TabIndex = 162
        '
        'btnProizvod
        '
        Me.btnProizvod.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnProizvod.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnProizvod.BorderHover = True
        Me.btnProizvod.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnProizvod.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.btnProizvod.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnProizvod.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnProizvod.DrawBorder = True
        Me.btnProizvod.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnProizvod.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnProizvod.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnProizvod.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProizvod.Image = CType(resources.GetObject("btnProizvod.Image"), System.Drawing.Image)
        Me.btnProizvod.Location = New System.Drawing.Point(357, 118)
        Me.btnProizvod.Name = "btnProizvod"
        Me.btnProizvod.Size = New System.Drawing.Size(20, 20)
        Me.btnProizvod.TabIndex = 161
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(13, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 11)
        Me.Label5.TabIndex = 160
        Me.Label5.Text = "Naziv"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "proizvoda"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "proizvoda"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 12)
        Me.Label2.TabIndex = 157
        Me.Label2.Text = "Šifra"
        '
        'txtNazivProizvoda
        '
        Me.txtNazivProizvoda.Location = New System.Drawing.Point(83, 144)
        Me.txtNazivProizvoda.MaxLength = 100
        Me.txtNazivProizvoda.Name = "txtNazivProizvoda"
        Me.txtNazivProizvoda.Size = New System.Drawing.Size(294, 20)
        Me.txtNazivProizvoda.TabIndex = 0
        '
        'txtSifraProizvoda
        '
        Me.txtSifraProizvoda.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSifraProizvoda.Location = New System.Drawing.Point(85, 118)
        Me.txtSifraProizvoda.MaxLength = 30
        Me.txtSifraProizvoda.Name = "txtSifraProizvoda"
        Me.txtSifraProizvoda.Size = New System.Drawing.Size(271, 20)
        Me.txtSifraProizvoda.TabIndex = 155
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(823, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 16)
        Me.Label6.TabIndex = 154
        Me.Label6.Text = "Datum:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label12.Location = New System.Drawing.Point(407, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(0, 13)
        Me.Label12.TabIndex = 150
        '
        'lblIDB
        '
        Me.lblIDB.BackColor = System.Drawing.Color.Transparent
        Me.lblIDB.ForeColor = System.Drawing.Color.DimGray
        Me.lblIDB.Location = New System.Drawing.Point(81, 31)
        Me.lblIDB.Name = "lblIDB"
        Me.lblIDB.Size = New System.Drawing.Size(65, 16)
        Me.lblIDB.TabIndex = 143
        Me.lblIDB.Text = "lblIDB"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(13, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 142
        Me.Label8.Text = "ID broj:"
        '
        'txtDatum
        '
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(868, 15)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(88, 20)
        Me.txtDatum.TabIndex = 6
        '
        'lblRBRn
        '
        Me.lblRBRn.BackColor = System.Drawing.Color.Transparent
        Me.lblRBRn.ForeColor = System.Drawing.Color.Blue
        Me.lblRBRn.Location = New System.Drawing.Point(81, 15)
        Me.lblRBRn.Name = "lblRBRn"
        Me.lblRBRn.Size = New System.Drawing.Size(65, 16)
        Me.lblRBRn.TabIndex = 3
        Me.lblRBRn.Text = "lblRBRn"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Redni broj:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnBrisProizv)
        Me.GroupBox5.Controls.Add(Me.btnDodProizv)
        Me.GroupBox5.Controls.Add(Me.C1TrueDBGrid2)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 89)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(962, 215)
        Me.GroupBox5.TabIndex = 205
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Proizvodi"
        '
        'btnBrisProizv
        '
        Me.btnBrisProizv.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrisProizv.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrisProizv.BorderHover = True
        Me.btnBrisProizv.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisProizv.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBrisProizv.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrisProizv.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrisProizv.DrawBorder = True
        Me.btnBrisProizv.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnBrisProizv.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisProizv.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisProizv.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisProizv.Image = CType(resources.GetObject("btnBrisProizv.Image"), System.Drawing.Image)
        Me.btnBrisProizv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisProizv.Location = New System.Drawing.Point(139, 180)
        Me.btnBrisProizv.Name = "btnBrisProizv"
        Me.btnBrisProizv.Size = New System.Drawing.Size(120, 21)
        Me.btnBrisProizv.TabIndex = 185
        Me.btnBrisProizv.Text = "Briši redak"
        '
        'btnDodProizv
        '
        Me.btnDodProizv.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnDodProizv.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnDodProizv.BorderHover = True
        Me.btnDodProizv.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnDodProizv.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnDodProizv.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnDodProizv.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnDodProizv.DrawBorder = True
        Me.btnDodProizv.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnDodProizv.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodProizv.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodProizv.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodProizv.Image = CType(resources.GetObject("btnDodProizv.Image"), System.Drawing.Image)
        Me.btnDodProizv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodProizv.Location = New System.Drawing.Point(13, 180)
        Me.btnDodProizv.Name = "btnDodProizv"
        Me.btnDodProizv.Size = New System.Drawing.Size(120, 21)
        Me.btnDodProizv.TabIndex = 184
        Me.btnDodProizv.Text = "Dodaj redak"
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowAddNew = True
        Me.C1TrueDBGrid2.AllowColSelect = False
        Me.C1TrueDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid2.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid2.CaptionHeight = 17
        Me.C1TrueDBGrid2.CaptionStyle = Style18
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.EditorStyle = Style22
        Me.C1TrueDBGrid2.EmptyRows = True
        Me.C1TrueDBGrid2.EvenRowStyle = Style24
        Me.C1TrueDBGrid2.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ExtendRightColumn = True
        Me.C1TrueDBGrid2.FilterBarStyle = Style26
        Me.C1TrueDBGrid2.FooterStyle = Style13
        Me.C1TrueDBGrid2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid2.GroupStyle = Style14
        Me.C1TrueDBGrid2.HeadingStyle = Style28
        Me.C1TrueDBGrid2.HighLightRowStyle = Style1
        Me.C1TrueDBGrid2.Images.Add(CType(resources.GetObject("C1TrueDBGrid2.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid2.InactiveStyle = Style2
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(12, 19)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.OddRowStyle = Style3
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid2.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid2.RecordSelectorStyle = Style4
        Me.C1TrueDBGrid2.RecordSelectorWidth = 17
        Me.C1TrueDBGrid2.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style5
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(933, 150)
        Me.C1TrueDBGrid2.Style = Style6
        Me.C1TrueDBGrid2.TabIndex = 183
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'btnDodTekst
        '
        Me.btnDodTekst.Location = New System.Drawing.Point(11, 571)
        Me.btnDodTekst.Name = "btnDodTekst"
        Me.btnDodTekst.Size = New System.Drawing.Size(119, 23)
        Me.btnDodTekst.TabIndex = 204
        Me.btnDodTekst.Text = "&Dodatni tekst"
        Me.btnDodTekst.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lblOdst)
        Me.GroupBox2.Controls.Add(Me.lblIzdNormVr)
        Me.GroupBox2.Controls.Add(Me.lblVr)
        Me.GroupBox2.Controls.Add(Me.lblNormVr)
        Me.GroupBox2.Location = New System.Drawing.Point(446, 560)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(283, 68)
        Me.GroupBox2.TabIndex = 203
        Me.GroupBox2.TabStop = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(6, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(122, 13)
        Me.Label17.TabIndex = 177
        Me.Label17.Text = "Odstupanje:"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(6, 37)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(111, 13)
        Me.Label16.TabIndex = 176
        Me.Label16.Text = "Izdana vrijednost:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(6, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 13)
        Me.Label10.TabIndex = 175
        Me.Label10.Text = "Izdana vrijednost po normativu:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(6, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(136, 13)
        Me.Label9.TabIndex = 174
        Me.Label9.Text = "Normirana vrijednost:"
        '
        'lblOdst
        '
        Me.lblOdst.ForeColor = System.Drawing.Color.Blue
        Me.lblOdst.Location = New System.Drawing.Point(166, 50)
        Me.lblOdst.Name = "lblOdst"
        Me.lblOdst.Size = New System.Drawing.Size(109, 13)
        Me.lblOdst.TabIndex = 3
        Me.lblOdst.Text = "lblOdst"
        Me.lblOdst.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIzdNormVr
        '
        Me.lblIzdNormVr.ForeColor = System.Drawing.Color.Blue
        Me.lblIzdNormVr.Location = New System.Drawing.Point(166, 24)
        Me.lblIzdNormVr.Name = "lblIzdNormVr"
        Me.lblIzdNormVr.Size = New System.Drawing.Size(109, 13)
        Me.lblIzdNormVr.TabIndex = 2
        Me.lblIzdNormVr.Text = "lblIzdNormVr"
        Me.lblIzdNormVr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVr
        '
        Me.lblVr.ForeColor = System.Drawing.Color.Blue
        Me.lblVr.Location = New System.Drawing.Point(166, 37)
        Me.lblVr.Name = "lblVr"
        Me.lblVr.Size = New System.Drawing.Size(109, 13)
        Me.lblVr.TabIndex = 1
        Me.lblVr.Text = "lblVr"
        Me.lblVr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNormVr
        '
        Me.lblNormVr.ForeColor = System.Drawing.Color.Blue
        Me.lblNormVr.Location = New System.Drawing.Point(166, 11)
        Me.lblNormVr.Name = "lblNormVr"
        Me.lblNormVr.Size = New System.Drawing.Size(109, 13)
        Me.lblNormVr.TabIndex = 0
        Me.lblNormVr.Text = "lblNormVr"
        Me.lblNormVr.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.btnOdustani.Location = New System.Drawing.Point(860, 577)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(113, 23)
        Me.btnOdustani.TabIndex = 200
        Me.btnOdustani.Text = "Odustani"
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
        Me.btnOK.Location = New System.Drawing.Point(860, 605)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(113, 23)
        Me.btnOK.TabIndex = 201
        Me.btnOK.Text = "OK"
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.Location = New System.Drawing.Point(736, 605)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(118, 23)
        Me.Button7.TabIndex = 202
        Me.Button7.Text = "Spremi"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(261, 561)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 67)
        Me.GroupBox3.TabIndex = 199
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ispis"
        '
        'btnNaPrinter
        '
        Me.btnNaPrinter.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNaPrinter.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNaPrinter.BorderHover = True
        Me.btnNaPrinter.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNaPrinter.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNaPrinter.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNaPrinter.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNaPrinter.DrawBorder = True
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnNaPrinter.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNaPrinter.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNaPrinter.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNaPrinter.Image = CType(resources.GetObject("btnNaPrinter.Image"), System.Drawing.Image)
        Me.btnNaPrinter.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNaPrinter.Location = New System.Drawing.Point(88, 40)
        Me.btnNaPrinter.Name = "btnNaPrinter"
        Me.btnNaPrinter.Size = New System.Drawing.Size(80, 20)
        Me.btnNaPrinter.TabIndex = 130
        Me.btnNaPrinter.Text = "  Na printer"
        Me.btnNaPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNaEkran
        '
        Me.btnNaEkran.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNaEkran.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNaEkran.BorderHover = True
        Me.btnNaEkran.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNaEkran.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNaEkran.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNaEkran.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNaEkran.DrawBorder = True
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnNaEkran.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNaEkran.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNaEkran.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNaEkran.Image = CType(resources.GetObject("btnNaEkran.Image"), System.Drawing.Image)
        Me.btnNaEkran.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNaEkran.Location = New System.Drawing.Point(88, 16)
        Me.btnNaEkran.Name = "btnNaEkran"
        Me.btnNaEkran.Size = New System.Drawing.Size(80, 20)
        Me.btnNaEkran.TabIndex = 129
        Me.btnNaEkran.Text = "  Na ekran"
        Me.btnNaEkran.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(72, 43)
        Me.ListBox1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Table3)
        Me.GroupBox4.Controls.Add(Me.C1TrueDBGrid1)
        Me.GroupBox4.Controls.Add(Me.btnDodaj)
        Me.GroupBox4.Controls.Add(Me.btnBrisi)
        Me.GroupBox4.Controls.Add(Me.btnBrisiRedove)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 308)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(962, 248)
        Me.GroupBox4.TabIndex = 198
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Materijali - troškovi"
        '
        'Table3
        '
        Me.Table3.AllowColSelect = False
        Me.Table3.AllowRowSelect = False
        Me.Table3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.Table3.AllowUpdate = False
        Me.Table3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Table3.CaptionHeight = 17
        Me.Table3.CaptionStyle = Style7
        Me.Table3.CollapseColor = System.Drawing.Color.Black
        Me.Table3.ColumnHeaders = False
        Me.Table3.DataMember = "KonPlan"
        Me.Table3.EditorStyle = Style8
        Me.Table3.EmptyRows = True
        Me.Table3.EvenRowStyle = Style9
        Me.Table3.ExpandColor = System.Drawing.Color.Black
        Me.Table3.ExtendRightColumn = True
        Me.Table3.FilterBarStyle = Style10
        Me.Table3.FooterStyle = Style11
        Me.Table3.GroupByCaption = "Drag a column header here to group by that column"
        Me.Table3.GroupStyle = Style12
        Me.Table3.HeadingStyle = Style15
        Me.Table3.HighLightRowStyle = Style16
        Me.Table3.Images.Add(CType(resources.GetObject("Table3.Images"), System.Drawing.Image))
        Me.Table3.InactiveStyle = Style17
        Me.Table3.Location = New System.Drawing.Point(742, 84)
        Me.Table3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.Table3.Name = "Table3"
        Me.Table3.OddRowStyle = Style19
        Me.Table3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.Table3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.Table3.PreviewInfo.ZoomFactor = 75
        Me.Table3.PrintInfo.PageSettings = CType(resources.GetObject("Table3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.Table3.PrintInfo.ShowOptionsDialog = False
        Me.Table3.RecordSelectors = False
        Me.Table3.RecordSelectorStyle = Style20
        Me.Table3.RecordSelectorWidth = 17
        Me.Table3.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.Table3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.Table3.RowHeight = 15
        Me.Table3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.Table3.SelectedStyle = Style21
        Me.Table3.Size = New System.Drawing.Size(592, 192)
        Me.Table3.Style = Style23
        Me.Table3.TabIndex = 172
        Me.Table3.Text = "C1TrueDBGrid2"
        Me.Table3.Visible = False
        Me.Table3.PropBag = resources.GetString("Table3.PropBag")
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowAddNew = True
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.White
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style25
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style27
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style29
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style30
        Me.C1TrueDBGrid1.FooterStyle = Style31
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style32
        Me.C1TrueDBGrid1.HeadingStyle = Style33
        Me.C1TrueDBGrid1.HighLightRowStyle = Style34
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style35
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(16, 19)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style36
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style37
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style38
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(933, 197)
        Me.C1TrueDBGrid1.Style = Style39
        Me.C1TrueDBGrid1.TabIndex = 3
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'btnDodaj
        '
        Me.btnDodaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnDodaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnDodaj.BorderHover = True
        Me.btnDodaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnDodaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnDodaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnDodaj.DrawBorder = True
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(12, 221)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 21)
        Me.btnDodaj.TabIndex = 166
        Me.btnDodaj.Text = "Dodaj redak"
        '
        'btnBrisi
        '
        Me.btnBrisi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrisi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrisi.BorderHover = True
        Me.btnBrisi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBrisi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrisi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrisi.DrawBorder = True
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(138, 221)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 21)
        Me.btnBrisi.TabIndex = 167
        Me.btnBrisi.Text = "Briši redak"
        '
        'btnBrisiRedove
        '
        Me.btnBrisiRedove.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrisiRedove.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrisiRedove.BorderHover = True
        Me.btnBrisiRedove.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiRedove.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBrisiRedove.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrisiRedove.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrisiRedove.DrawBorder = True
        Me.btnBrisiRedove.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnBrisiRedove.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisiRedove.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisiRedove.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiRedove.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisiRedove.Location = New System.Drawing.Point(264, 221)
        Me.btnBrisiRedove.Name = "btnBrisiRedove"
        Me.btnBrisiRedove.Size = New System.Drawing.Size(118, 21)
        Me.btnBrisiRedove.TabIndex = 171
        Me.btnBrisiRedove.Text = "Briši sve retke"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DodajRedToolStripMenuItem, Me.BrišiRedToolStripMenuItem, Me.ToolStripMenuItem1, Me.BrišisveRedoveToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(162, 76)
        '
        'DodajRedToolStripMenuItem
        '
        Me.DodajRedToolStripMenuItem.Name = "DodajRedToolStripMenuItem"
        Me.DodajRedToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.DodajRedToolStripMenuItem.Text = "&Dodaj red"
        '
        'BrišiRedToolStripMenuItem
        '
        Me.BrišiRedToolStripMenuItem.Name = "BrišiRedToolStripMenuItem"
        Me.BrišiRedToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.BrišiRedToolStripMenuItem.Text = "&Briši red"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(158, 6)
        '
        'BrišisveRedoveToolStripMenuItem
        '
        Me.BrišisveRedoveToolStripMenuItem.Name = "BrišisveRedoveToolStripMenuItem"
        Me.BrišisveRedoveToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.BrišisveRedoveToolStripMenuItem.Text = "Briši &sve redove"
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsRadniNalog
        '
        Me.dsRadniNalog.DataSetName = "dsRadniNalog"
        Me.dsRadniNalog.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmRadniNalogVise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(985, 635)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnDodTekst)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRadniNalogVise"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Radni nalog - više proizvoda"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRadniNalog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
