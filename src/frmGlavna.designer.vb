Partial Class frmGlavna
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlavna))
        Me.lblKopija = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVerzija = New System.Windows.Forms.Label()
        Me.pnlKorisnik = New System.Windows.Forms.Panel()
        Me.lblKorisnik = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDemo = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tlbFirme = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbPrimke = New System.Windows.Forms.ToolStripButton()
        Me.tlbOtpremnice = New System.Windows.Forms.ToolStripButton()
        Me.tlbPovrat = New System.Windows.Forms.ToolStripButton()
        Me.tlbMedj = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbRadniNalozi = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbPredatnice = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbRoba = New System.Windows.Forms.ToolStripButton()
        Me.tlbKartice = New System.Windows.Forms.ToolStripButton()
        Me.tlbDnevnik = New System.Windows.Forms.ToolStripButton()
        Me.tlbListArt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbKupDob = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tlbClose = New System.Windows.Forms.ToolStripButton()
        Me.tlbNordaza = New System.Windows.Forms.ToolStripButton()
        Me.lblGodina = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.lblSkladiste = New System.Windows.Forms.ToolStripLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.KartotekaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKorisnik = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPeriodIznajm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIzlaz = New System.Windows.Forms.ToolStripMenuItem()
        Me.KartotekaToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFirme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSkladista = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuZaposleni = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuListaTarifnihBrojeva = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuListArt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListaGrupa = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKupDob = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpcijeProizvodnje = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObradaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInvent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPocSt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrimke = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIntIzd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPovratnice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMedjuskl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOtpis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRadniNalozi = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPredatnice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuObracunavanje = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuZakljuci = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBrisiGod = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArhiviranje = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNastimavanje = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRoba = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSkladiste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKartice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDnevnik = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuListaProizvoda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrometMaterijala = New System.Windows.Forms.ToolStripMenuItem()
        Me.PostavaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGodina = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpcije = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKopija = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpremiXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSnimiZapakuj = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNordaza = New System.Windows.Forms.ToolStripMenuItem()
        Me.PomoćToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUputstva = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVerzije = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnToolBar0 = New BHBut.BouncingHoverButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.lblJezik = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlKorisnik.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblKopija
        '
        Me.lblKopija.AutoSize = True
        Me.lblKopija.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblKopija.ForeColor = System.Drawing.Color.Coral
        Me.lblKopija.Location = New System.Drawing.Point(821, 63)
        Me.lblKopija.Name = "lblKopija"
        Me.lblKopija.Size = New System.Drawing.Size(133, 24)
        Me.lblKopija.TabIndex = 11
        Me.lblKopija.Text = "Rad u KOPIJI"
        Me.lblKopija.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblKopija.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(621, 629)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(284, 50)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(895, 634)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 45)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = ".net"
        '
        'lblVerzija
        '
        Me.lblVerzija.AutoSize = True
        Me.lblVerzija.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblVerzija.ForeColor = System.Drawing.Color.DarkGray
        Me.lblVerzija.Location = New System.Drawing.Point(772, 682)
        Me.lblVerzija.Name = "lblVerzija"
        Me.lblVerzija.Size = New System.Drawing.Size(74, 24)
        Me.lblVerzija.TabIndex = 23
        Me.lblVerzija.Text = "Verzija"
        Me.lblVerzija.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlKorisnik
        '
        Me.pnlKorisnik.Controls.Add(Me.lblKorisnik)
        Me.pnlKorisnik.Controls.Add(Me.Label1)
        Me.pnlKorisnik.Location = New System.Drawing.Point(12, 627)
        Me.pnlKorisnik.Name = "pnlKorisnik"
        Me.pnlKorisnik.Size = New System.Drawing.Size(600, 73)
        Me.pnlKorisnik.TabIndex = 22
        '
        'lblKorisnik
        '
        Me.lblKorisnik.AutoSize = True
        Me.lblKorisnik.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblKorisnik.ForeColor = System.Drawing.Color.DarkGray
        Me.lblKorisnik.Location = New System.Drawing.Point(37, 26)
        Me.lblKorisnik.Name = "lblKorisnik"
        Me.lblKorisnik.Size = New System.Drawing.Size(116, 24)
        Me.lblKorisnik.TabIndex = 4
        Me.lblKorisnik.Text = "lblKorisnik"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkGray
        Me.Label1.Location = New System.Drawing.Point(18, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Registered user :"
        '
        'lblDemo
        '
        Me.lblDemo.AutoSize = True
        Me.lblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDemo.ForeColor = System.Drawing.Color.Brown
        Me.lblDemo.Location = New System.Drawing.Point(629, 682)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(137, 24)
        Me.lblDemo.TabIndex = 21
        Me.lblDemo.Text = "DEMO verzija"
        Me.lblDemo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDemo.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbFirme, Me.ToolStripSeparator1, Me.tlbPrimke, Me.tlbOtpremnice, Me.tlbPovrat, Me.tlbMedj, Me.ToolStripSeparator2, Me.tlbRadniNalozi, Me.ToolStripSeparator8, Me.tlbPredatnice, Me.ToolStripSeparator14, Me.tlbRoba, Me.tlbKartice, Me.tlbDnevnik, Me.tlbListArt, Me.ToolStripSeparator10, Me.tlbKupDob, Me.ToolStripLabel2, Me.tlbClose, Me.tlbNordaza, Me.lblGodina, Me.ToolStripLabel1, Me.ToolStripSeparator4, Me.ToolStripButton1, Me.ToolStripSeparator12, Me.ToolStripLabel3, Me.lblSkladiste})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1028, 29)
        Me.ToolStrip1.TabIndex = 26
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tlbFirme
        '
        Me.tlbFirme.AutoSize = False
        Me.tlbFirme.BackColor = System.Drawing.Color.Transparent
        Me.tlbFirme.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFirme.Image = CType(resources.GetObject("tlbFirme.Image"), System.Drawing.Image)
        Me.tlbFirme.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbFirme.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFirme.Name = "tlbFirme"
        Me.tlbFirme.Size = New System.Drawing.Size(24, 24)
        Me.tlbFirme.Text = "Firme"
        Me.tlbFirme.ToolTipText = "Firme"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 29)
        '
        'tlbPrimke
        '
        Me.tlbPrimke.AutoSize = False
        Me.tlbPrimke.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPrimke.Image = CType(resources.GetObject("tlbPrimke.Image"), System.Drawing.Image)
        Me.tlbPrimke.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbPrimke.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPrimke.Name = "tlbPrimke"
        Me.tlbPrimke.Size = New System.Drawing.Size(24, 24)
        Me.tlbPrimke.Text = "Prijemnice"
        '
        'tlbOtpremnice
        '
        Me.tlbOtpremnice.AutoSize = False
        Me.tlbOtpremnice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbOtpremnice.Image = CType(resources.GetObject("tlbOtpremnice.Image"), System.Drawing.Image)
        Me.tlbOtpremnice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbOtpremnice.Name = "tlbOtpremnice"
        Me.tlbOtpremnice.Size = New System.Drawing.Size(24, 24)
        Me.tlbOtpremnice.Text = "Izdatnice"
        '
        'tlbPovrat
        '
        Me.tlbPovrat.AutoSize = False
        Me.tlbPovrat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPovrat.Image = CType(resources.GetObject("tlbPovrat.Image"), System.Drawing.Image)
        Me.tlbPovrat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbPovrat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPovrat.Name = "tlbPovrat"
        Me.tlbPovrat.Size = New System.Drawing.Size(24, 24)
        Me.tlbPovrat.Text = "Povratnice"
        '
        'tlbMedj
        '
        Me.tlbMedj.AutoSize = False
        Me.tlbMedj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbMedj.Image = CType(resources.GetObject("tlbMedj.Image"), System.Drawing.Image)
        Me.tlbMedj.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbMedj.Name = "tlbMedj"
        Me.tlbMedj.Size = New System.Drawing.Size(24, 24)
        Me.tlbMedj.Text = "Međuskladišnice"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'tlbRadniNalozi
        '
        Me.tlbRadniNalozi.AutoSize = False
        Me.tlbRadniNalozi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbRadniNalozi.Image = CType(resources.GetObject("tlbRadniNalozi.Image"), System.Drawing.Image)
        Me.tlbRadniNalozi.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbRadniNalozi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbRadniNalozi.Name = "tlbRadniNalozi"
        Me.tlbRadniNalozi.Size = New System.Drawing.Size(24, 24)
        Me.tlbRadniNalozi.Text = "Radni nalozi"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 29)
        '
        'tlbPredatnice
        '
        Me.tlbPredatnice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPredatnice.Image = CType(resources.GetObject("tlbPredatnice.Image"), System.Drawing.Image)
        Me.tlbPredatnice.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbPredatnice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPredatnice.Name = "tlbPredatnice"
        Me.tlbPredatnice.Size = New System.Drawing.Size(25, 26)
        Me.tlbPredatnice.Text = "Predatnice"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 29)
        '
        'tlbRoba
        '
        Me.tlbRoba.AutoSize = False
        Me.tlbRoba.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbRoba.Image = CType(resources.GetObject("tlbRoba.Image"), System.Drawing.Image)
        Me.tlbRoba.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbRoba.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbRoba.Name = "tlbRoba"
        Me.tlbRoba.Size = New System.Drawing.Size(24, 24)
        Me.tlbRoba.Text = "Skladište"
        '
        'tlbKartice
        '
        Me.tlbKartice.AutoSize = False
        Me.tlbKartice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbKartice.Image = CType(resources.GetObject("tlbKartice.Image"), System.Drawing.Image)
        Me.tlbKartice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbKartice.Name = "tlbKartice"
        Me.tlbKartice.Size = New System.Drawing.Size(24, 24)
        Me.tlbKartice.Text = "Kartice robe"
        '
        'tlbDnevnik
        '
        Me.tlbDnevnik.AutoSize = False
        Me.tlbDnevnik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDnevnik.Image = CType(resources.GetObject("tlbDnevnik.Image"), System.Drawing.Image)
        Me.tlbDnevnik.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbDnevnik.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDnevnik.Name = "tlbDnevnik"
        Me.tlbDnevnik.Size = New System.Drawing.Size(24, 24)
        Me.tlbDnevnik.Text = "Dnevnik"
        '
        'tlbListArt
        '
        Me.tlbListArt.AutoSize = False
        Me.tlbListArt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbListArt.Image = CType(resources.GetObject("tlbListArt.Image"), System.Drawing.Image)
        Me.tlbListArt.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbListArt.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbListArt.Name = "tlbListArt"
        Me.tlbListArt.Size = New System.Drawing.Size(24, 24)
        Me.tlbListArt.Text = "Lista artikala"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.AutoSize = False
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 29)
        '
        'tlbKupDob
        '
        Me.tlbKupDob.AutoSize = False
        Me.tlbKupDob.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbKupDob.Image = CType(resources.GetObject("tlbKupDob.Image"), System.Drawing.Image)
        Me.tlbKupDob.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbKupDob.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbKupDob.Name = "tlbKupDob"
        Me.tlbKupDob.Size = New System.Drawing.Size(24, 24)
        Me.tlbKupDob.Text = "Kupci i dobavljači"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(13, 26)
        Me.ToolStripLabel2.Text = "  "
        '
        'tlbClose
        '
        Me.tlbClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbClose.AutoSize = False
        Me.tlbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbClose.Image = CType(resources.GetObject("tlbClose.Image"), System.Drawing.Image)
        Me.tlbClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbClose.Name = "tlbClose"
        Me.tlbClose.Size = New System.Drawing.Size(20, 20)
        Me.tlbClose.Text = "Zatvori liniju alata"
        '
        'tlbNordaza
        '
        Me.tlbNordaza.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbNordaza.AutoSize = False
        Me.tlbNordaza.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbNordaza.Image = CType(resources.GetObject("tlbNordaza.Image"), System.Drawing.Image)
        Me.tlbNordaza.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tlbNordaza.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbNordaza.Name = "tlbNordaza"
        Me.tlbNordaza.Size = New System.Drawing.Size(20, 20)
        Me.tlbNordaza.Text = "Nordaza glavni program"
        '
        'lblGodina
        '
        Me.lblGodina.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblGodina.AutoSize = False
        Me.lblGodina.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblGodina.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblGodina.Name = "lblGodina"
        Me.lblGodina.Size = New System.Drawing.Size(60, 22)
        Me.lblGodina.Text = "lblGodina"
        Me.lblGodina.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(44, 26)
        Me.ToolStripLabel1.Text = "Godina:"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 29)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton1.Text = "Vrati korak nazad"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 29)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(62, 26)
        Me.ToolStripLabel3.Text = "   Skladište:"
        '
        'lblSkladiste
        '
        Me.lblSkladiste.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSkladiste.Name = "lblSkladiste"
        Me.lblSkladiste.Size = New System.Drawing.Size(59, 26)
        Me.lblSkladiste.Text = "lblSkladiste"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KartotekaToolStripMenuItem, Me.KartotekaToolStripMenuItem2, Me.ObradaMenuItem, Me.mnuRoba, Me.PostavaToolStripMenuItem, Me.PomoćToolStripMenuItem, Me.ToolStripLabel5, Me.lblJezik, Me.ToolStripLabel6})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1028, 24)
        Me.MenuStrip1.TabIndex = 25
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'KartotekaToolStripMenuItem
        '
        Me.KartotekaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInfo, Me.mnuKorisnik, Me.mnuPeriodIznajm, Me.ToolStripMenuItem1, Me.mnuIzlaz})
        Me.KartotekaToolStripMenuItem.Name = "KartotekaToolStripMenuItem"
        Me.KartotekaToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.KartotekaToolStripMenuItem.Text = "Info"
        '
        'mnuInfo
        '
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Size = New System.Drawing.Size(182, 22)
        Me.mnuInfo.Text = "Info"
        '
        'mnuKorisnik
        '
        Me.mnuKorisnik.Name = "mnuKorisnik"
        Me.mnuKorisnik.Size = New System.Drawing.Size(182, 22)
        Me.mnuKorisnik.Text = "&Korisnik"
        '
        'mnuPeriodIznajm
        '
        Me.mnuPeriodIznajm.Name = "mnuPeriodIznajm"
        Me.mnuPeriodIznajm.Size = New System.Drawing.Size(182, 22)
        Me.mnuPeriodIznajm.Text = "&Period iznajmljivanja"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(179, 6)
        '
        'mnuIzlaz
        '
        Me.mnuIzlaz.Name = "mnuIzlaz"
        Me.mnuIzlaz.ShortcutKeyDisplayString = "Alt F4"
        Me.mnuIzlaz.Size = New System.Drawing.Size(182, 22)
        Me.mnuIzlaz.Text = "I&zlaz"
        '
        'KartotekaToolStripMenuItem2
        '
        Me.KartotekaToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFirme, Me.mnuSkladista, Me.ToolStripMenuItem2, Me.mnuZaposleni, Me.ToolStripSeparator5, Me.mnuListaTarifnihBrojeva, Me.ToolStripSeparator6, Me.mnuListArt, Me.mnuListaGrupa, Me.ToolStripMenuItem12, Me.mnuKupDob, Me.mnuOpcijeProizvodnje})
        Me.KartotekaToolStripMenuItem2.Name = "KartotekaToolStripMenuItem2"
        Me.KartotekaToolStripMenuItem2.Size = New System.Drawing.Size(66, 20)
        Me.KartotekaToolStripMenuItem2.Text = "Kartoteka"
        '
        'mnuFirme
        '
        Me.mnuFirme.Name = "mnuFirme"
        Me.mnuFirme.Size = New System.Drawing.Size(184, 22)
        Me.mnuFirme.Text = "Firme"
        '
        'mnuSkladista
        '
        Me.mnuSkladista.Name = "mnuSkladista"
        Me.mnuSkladista.Size = New System.Drawing.Size(184, 22)
        Me.mnuSkladista.Text = "&Skladišta"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(181, 6)
        '
        'mnuZaposleni
        '
        Me.mnuZaposleni.Name = "mnuZaposleni"
        Me.mnuZaposleni.Size = New System.Drawing.Size(184, 22)
        Me.mnuZaposleni.Text = "Zaposleni"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(181, 6)
        '
        'mnuListaTarifnihBrojeva
        '
        Me.mnuListaTarifnihBrojeva.Name = "mnuListaTarifnihBrojeva"
        Me.mnuListaTarifnihBrojeva.Size = New System.Drawing.Size(184, 22)
        Me.mnuListaTarifnihBrojeva.Text = "Lista tarifnih brojeva"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(181, 6)
        '
        'mnuListArt
        '
        Me.mnuListArt.Name = "mnuListArt"
        Me.mnuListArt.Size = New System.Drawing.Size(184, 22)
        Me.mnuListArt.Text = "&Lista artikala i usluga"
        '
        'mnuListaGrupa
        '
        Me.mnuListaGrupa.Name = "mnuListaGrupa"
        Me.mnuListaGrupa.Size = New System.Drawing.Size(184, 22)
        Me.mnuListaGrupa.Text = "Lista &grupa artikala"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(181, 6)
        '
        'mnuKupDob
        '
        Me.mnuKupDob.Name = "mnuKupDob"
        Me.mnuKupDob.Size = New System.Drawing.Size(184, 22)
        Me.mnuKupDob.Text = "Kupci i dobavljači"
        '
        'mnuOpcijeProizvodnje
        '
        Me.mnuOpcijeProizvodnje.Name = "mnuOpcijeProizvodnje"
        Me.mnuOpcijeProizvodnje.Size = New System.Drawing.Size(184, 22)
        Me.mnuOpcijeProizvodnje.Text = "Op&cije proizvodnje"
        '
        'ObradaMenuItem
        '
        Me.ObradaMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInvent, Me.mnuPocSt, Me.ToolStripMenuItem3, Me.mnuPrimke, Me.ToolStripSeparator7, Me.mnuIntIzd, Me.mnuPovratnice, Me.mnuMedjuskl, Me.mnuOtpis, Me.ToolStripMenuItem6, Me.mnuRadniNalozi, Me.ToolStripSeparator3, Me.mnuPredatnice, Me.ToolStripSeparator13, Me.mnuObracunavanje, Me.ToolStripSeparator15, Me.mnuZakljuci, Me.mnuBrisiGod, Me.ToolStripMenuItem7, Me.mnuArhiviranje, Me.ToolStripSeparator9, Me.mnuNastimavanje})
        Me.ObradaMenuItem.Name = "ObradaMenuItem"
        Me.ObradaMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.ObradaMenuItem.Text = "Obrada"
        '
        'mnuInvent
        '
        Me.mnuInvent.Name = "mnuInvent"
        Me.mnuInvent.Size = New System.Drawing.Size(235, 22)
        Me.mnuInvent.Text = "P&opisi"
        '
        'mnuPocSt
        '
        Me.mnuPocSt.Name = "mnuPocSt"
        Me.mnuPocSt.Size = New System.Drawing.Size(235, 22)
        Me.mnuPocSt.Text = "&Početno stanje"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(232, 6)
        '
        'mnuPrimke
        '
        Me.mnuPrimke.Name = "mnuPrimke"
        Me.mnuPrimke.Size = New System.Drawing.Size(235, 22)
        Me.mnuPrimke.Text = "&Primke"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(232, 6)
        '
        'mnuIntIzd
        '
        Me.mnuIntIzd.Name = "mnuIntIzd"
        Me.mnuIntIzd.Size = New System.Drawing.Size(235, 22)
        Me.mnuIntIzd.Text = "&Izdatnice"
        '
        'mnuPovratnice
        '
        Me.mnuPovratnice.Name = "mnuPovratnice"
        Me.mnuPovratnice.Size = New System.Drawing.Size(235, 22)
        Me.mnuPovratnice.Text = "Po&vratnice"
        '
        'mnuMedjuskl
        '
        Me.mnuMedjuskl.Name = "mnuMedjuskl"
        Me.mnuMedjuskl.Size = New System.Drawing.Size(235, 22)
        Me.mnuMedjuskl.Text = "&Međuskladišnice"
        '
        'mnuOtpis
        '
        Me.mnuOtpis.Name = "mnuOtpis"
        Me.mnuOtpis.Size = New System.Drawing.Size(235, 22)
        Me.mnuOtpis.Text = "Otpisi"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(232, 6)
        '
        'mnuRadniNalozi
        '
        Me.mnuRadniNalozi.Name = "mnuRadniNalozi"
        Me.mnuRadniNalozi.Size = New System.Drawing.Size(235, 22)
        Me.mnuRadniNalozi.Text = "&Radni nalozi"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(232, 6)
        '
        'mnuPredatnice
        '
        Me.mnuPredatnice.Name = "mnuPredatnice"
        Me.mnuPredatnice.Size = New System.Drawing.Size(235, 22)
        Me.mnuPredatnice.Text = "&Predatnice"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(232, 6)
        '
        'mnuObracunavanje
        '
        Me.mnuObracunavanje.Name = "mnuObracunavanje"
        Me.mnuObracunavanje.Size = New System.Drawing.Size(235, 22)
        Me.mnuObracunavanje.Text = "Obračunavanje prometa"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(232, 6)
        '
        'mnuZakljuci
        '
        Me.mnuZakljuci.Name = "mnuZakljuci"
        Me.mnuZakljuci.Size = New System.Drawing.Size(235, 22)
        Me.mnuZakljuci.Text = "Zaključi godinu"
        '
        'mnuBrisiGod
        '
        Me.mnuBrisiGod.Name = "mnuBrisiGod"
        Me.mnuBrisiGod.Size = New System.Drawing.Size(235, 22)
        Me.mnuBrisiGod.Text = "Briši godinu"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(232, 6)
        '
        'mnuArhiviranje
        '
        Me.mnuArhiviranje.Name = "mnuArhiviranje"
        Me.mnuArhiviranje.Size = New System.Drawing.Size(235, 22)
        Me.mnuArhiviranje.Text = "Arhiviranje"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(232, 6)
        '
        'mnuNastimavanje
        '
        Me.mnuNastimavanje.Name = "mnuNastimavanje"
        Me.mnuNastimavanje.Size = New System.Drawing.Size(235, 22)
        Me.mnuNastimavanje.Text = "&Poravnavanje i vraćanje stanja"
        '
        'mnuRoba
        '
        Me.mnuRoba.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSkladiste, Me.mnuKartice, Me.mnuDnevnik, Me.ToolStripSeparator11, Me.mnuListaProizvoda, Me.mnuPrometMaterijala})
        Me.mnuRoba.Name = "mnuRoba"
        Me.mnuRoba.Size = New System.Drawing.Size(60, 20)
        Me.mnuRoba.Text = "&Materijal"
        '
        'mnuSkladiste
        '
        Me.mnuSkladiste.Name = "mnuSkladiste"
        Me.mnuSkladiste.Size = New System.Drawing.Size(169, 22)
        Me.mnuSkladiste.Text = "&Skladište"
        '
        'mnuKartice
        '
        Me.mnuKartice.Name = "mnuKartice"
        Me.mnuKartice.Size = New System.Drawing.Size(169, 22)
        Me.mnuKartice.Text = "&Kartice materijala"
        '
        'mnuDnevnik
        '
        Me.mnuDnevnik.Name = "mnuDnevnik"
        Me.mnuDnevnik.Size = New System.Drawing.Size(169, 22)
        Me.mnuDnevnik.Text = "&Dnevnik"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(166, 6)
        '
        'mnuListaProizvoda
        '
        Me.mnuListaProizvoda.Name = "mnuListaProizvoda"
        Me.mnuListaProizvoda.Size = New System.Drawing.Size(169, 22)
        Me.mnuListaProizvoda.Text = "Lista proizvoda"
        '
        'mnuPrometMaterijala
        '
        Me.mnuPrometMaterijala.Name = "mnuPrometMaterijala"
        Me.mnuPrometMaterijala.Size = New System.Drawing.Size(169, 22)
        Me.mnuPrometMaterijala.Text = "Promet materijala"
        '
        'PostavaToolStripMenuItem
        '
        Me.PostavaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGodina, Me.ToolStripMenuItem10, Me.mnuOpcije, Me.mnuKopija, Me.mnuSpremiXML, Me.mnuSnimiZapakuj, Me.ToolStripMenuItem11, Me.mnuNordaza})
        Me.PostavaToolStripMenuItem.Name = "PostavaToolStripMenuItem"
        Me.PostavaToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.PostavaToolStripMenuItem.Text = "Podešavanja"
        '
        'mnuGodina
        '
        Me.mnuGodina.Name = "mnuGodina"
        Me.mnuGodina.Size = New System.Drawing.Size(271, 22)
        Me.mnuGodina.Text = "Tekuća godina"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(268, 6)
        '
        'mnuOpcije
        '
        Me.mnuOpcije.Name = "mnuOpcije"
        Me.mnuOpcije.Size = New System.Drawing.Size(271, 22)
        Me.mnuOpcije.Text = "Opcije"
        '
        'mnuKopija
        '
        Me.mnuKopija.Name = "mnuKopija"
        Me.mnuKopija.Size = New System.Drawing.Size(271, 22)
        Me.mnuKopija.Text = "Prijelaz u kopiju"
        '
        'mnuSpremiXML
        '
        Me.mnuSpremiXML.Name = "mnuSpremiXML"
        Me.mnuSpremiXML.Size = New System.Drawing.Size(271, 22)
        Me.mnuSpremiXML.Text = "Snimi/učitaj XML bazu podataka "
        '
        'mnuSnimiZapakuj
        '
        Me.mnuSnimiZapakuj.Name = "mnuSnimiZapakuj"
        Me.mnuSnimiZapakuj.Size = New System.Drawing.Size(271, 22)
        Me.mnuSnimiZapakuj.Text = "Snimi/učitaj zapakirane baze podataka"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(268, 6)
        '
        'mnuNordaza
        '
        Me.mnuNordaza.Name = "mnuNordaza"
        Me.mnuNordaza.Size = New System.Drawing.Size(271, 22)
        Me.mnuNordaza.Text = "Nordaza knjigovodstvo - glavni program"
        '
        'PomoćToolStripMenuItem
        '
        Me.PomoćToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUputstva, Me.ToolStripMenuItem4, Me.mnuVerzije})
        Me.PomoćToolStripMenuItem.Name = "PomoćToolStripMenuItem"
        Me.PomoćToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
        Me.PomoćToolStripMenuItem.Text = "Pomoć"
        '
        'mnuUputstva
        '
        Me.mnuUputstva.Name = "mnuUputstva"
        Me.mnuUputstva.Size = New System.Drawing.Size(192, 22)
        Me.mnuUputstva.Text = "Uputstva za rad"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(189, 6)
        '
        'mnuVerzije
        '
        Me.mnuVerzije.Name = "mnuVerzije"
        Me.mnuVerzije.Size = New System.Drawing.Size(192, 22)
        Me.mnuVerzije.Text = "Nordaza verzije i paketi"
        '
        'btnToolBar0
        '
        Me.btnToolBar0.BackColor1 = System.Drawing.Color.White
        Me.btnToolBar0.BackColor2 = System.Drawing.Color.White
        Me.btnToolBar0.BorderHover = True
        Me.btnToolBar0.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.btnToolBar0.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.btnToolBar0.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnToolBar0.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnToolBar0.FlatStyle = CType(1, BHBut.BouncingHoverButton.FltStyle)
        Me.btnToolBar0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnToolBar0.ForeColor = System.Drawing.Color.DimGray
        Me.btnToolBar0.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnToolBar0.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.btnToolBar0.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnToolBar0.Location = New System.Drawing.Point(993, 30)
        Me.btnToolBar0.Name = "btnToolBar0"
        Me.btnToolBar0.Size = New System.Drawing.Size(16, 16)
        Me.btnToolBar0.TabIndex = 27
        Me.btnToolBar0.Text = "X"
        Me.btnToolBar0.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(53, 90)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(74, 56)
        Me.PictureBox2.TabIndex = 28
        Me.PictureBox2.TabStop = False
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(13, 17)
        Me.ToolStripLabel5.Text = "  "
        Me.ToolStripLabel5.Visible = False
        '
        'lblJezik
        '
        Me.lblJezik.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lblJezik.ForeColor = System.Drawing.Color.Blue
        Me.lblJezik.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lblJezik.Name = "lblJezik"
        Me.lblJezik.Size = New System.Drawing.Size(17, 17)
        Me.lblJezik.Text = " - "
        Me.lblJezik.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel6.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(58, 17)
        Me.ToolStripLabel6.Text = "Language:"
        '
        'frmGlavna
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1028, 726)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.btnToolBar0)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblVerzija)
        Me.Controls.Add(Me.pnlKorisnik)
        Me.Controls.Add(Me.lblDemo)
        Me.Controls.Add(Me.lblKopija)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGlavna"
        Me.Text = "Proizvodnja"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlKorisnik.ResumeLayout(False)
        Me.pnlKorisnik.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
