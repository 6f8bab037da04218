Partial Class frmRoba
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRoba))
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.dsRoba = New System.Data.DataSet
        Me.Timer2 = New System.Timers.Timer
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuUrediTablicu = New System.Windows.Forms.MenuItem
        Me.mnuSortNum = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuOpis = New System.Windows.Forms.MenuItem
        Me.mnuSlika = New System.Windows.Forms.MenuItem
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnIzdvajanje = New System.Windows.Forms.Button
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.btnStanja = New System.Windows.Forms.Button
        Me.chkUkup = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbtManjOdMin = New System.Windows.Forms.RadioButton
        Me.rbtManjOdNul = New System.Windows.Forms.RadioButton
        Me.rbtVecOdNul = New System.Windows.Forms.RadioButton
        Me.rbtSvi = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNSaldo = New System.Windows.Forms.Label
        Me.lblPSaldo = New System.Windows.Forms.Label
        Me.picOsmijeh = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtAjoj = New System.Windows.Forms.Label
        Me.btnUskladi = New BHBut.BouncingHoverButton
        Me.lblDodatak = New System.Windows.Forms.Label
        Me.dsKartica = New System.Data.DataSet
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.dsRoba, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picOsmijeh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dsRoba
        '
        Me.dsRoba.DataSetName = "dsRoba"
        Me.dsRoba.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AlternatingRows = True
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.White
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ContextMenu = Me.ContextMenu1
        Me.C1TrueDBGrid1.EditorStyle = Style2
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style3
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style4
        Me.C1TrueDBGrid1.FooterStyle = Style5
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style6
        Me.C1TrueDBGrid1.HeadingStyle = Style7
        Me.C1TrueDBGrid1.HighLightRowStyle = Style8
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style9
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(18, 82)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style10
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style11
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style12
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(965, 462)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 1
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUrediTablicu, Me.mnuSortNum, Me.MenuItem2, Me.mnuOpis, Me.mnuSlika})
        '
        'mnuUrediTablicu
        '
        Me.mnuUrediTablicu.Index = 0
        Me.mnuUrediTablicu.Text = "&Uredi tablicu"
        '
        'mnuSortNum
        '
        Me.mnuSortNum.Index = 1
        Me.mnuSortNum.Text = "&Sortiraj numerički"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'mnuOpis
        '
        Me.mnuOpis.Index = 3
        Me.mnuOpis.Text = "&Opis"
        '
        'mnuSlika
        '
        Me.mnuSlika.Index = 4
        Me.mnuSlika.Text = "Slika"
        '
        'btnIzlaz
        '
        Me.btnIzlaz.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnIzlaz.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnIzlaz.BorderHover = True
        Me.btnIzlaz.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnIzlaz.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnIzlaz.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIzlaz.DrawBorder = True
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Button_STANDARD
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(879, 559)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(102, 23)
        Me.btnIzlaz.TabIndex = 36
        Me.btnIzlaz.Text = "Izlaz"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 62)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 162
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.btnIzdvajanje)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Controls.Add(Me.btnStanja)
        Me.GroupBox1.Controls.Add(Me.chkUkup)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rbtManjOdMin)
        Me.GroupBox1.Controls.Add(Me.rbtManjOdNul)
        Me.GroupBox1.Controls.Add(Me.rbtVecOdNul)
        Me.GroupBox1.Controls.Add(Me.rbtSvi)
        Me.GroupBox1.Location = New System.Drawing.Point(17, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(966, 57)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(538, 84)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(422, 45)
        Me.Panel1.TabIndex = 166
        Me.Panel1.Visible = False
        '
        'btnIzdvajanje
        '
        Me.btnIzdvajanje.BackColor = System.Drawing.SystemColors.Control
        Me.btnIzdvajanje.Location = New System.Drawing.Point(8, 15)
        Me.btnIzdvajanje.Name = "btnIzdvajanje"
        Me.btnIzdvajanje.Size = New System.Drawing.Size(121, 21)
        Me.btnIzdvajanje.TabIndex = 165
        Me.btnIzdvajanje.Text = "Izdvajanje"
        Me.btnIzdvajanje.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RadioButton1.Location = New System.Drawing.Point(795, 24)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(156, 15)
        Me.RadioButton1.TabIndex = 8
        Me.RadioButton1.Text = "Samo &artikli sa stanjem < 0"
        Me.RadioButton1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'btnStanja
        '
        Me.btnStanja.Location = New System.Drawing.Point(345, 14)
        Me.btnStanja.Name = "btnStanja"
        Me.btnStanja.Size = New System.Drawing.Size(163, 22)
        Me.btnStanja.TabIndex = 7
        Me.btnStanja.Text = "&Prikaži stanja po skladištima"
        Me.btnStanja.UseVisualStyleBackColor = True
        '
        'chkUkup
        '
        Me.chkUkup.AutoSize = True
        Me.chkUkup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUkup.Location = New System.Drawing.Point(201, 14)
        Me.chkUkup.Name = "chkUkup"
        Me.chkUkup.Size = New System.Drawing.Size(129, 17)
        Me.chkUkup.TabIndex = 6
        Me.chkUkup.Text = "&Kolona ukupno stanje"
        Me.chkUkup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkUkup.UseVisualStyleBackColor = True
        Me.chkUkup.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.DarkGray
        Me.Label2.Location = New System.Drawing.Point(708, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 39)
        Me.Label2.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkGray
        Me.Label1.Location = New System.Drawing.Point(526, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 39)
        Me.Label1.TabIndex = 4
        '
        'rbtManjOdMin
        '
        Me.rbtManjOdMin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtManjOdMin.Location = New System.Drawing.Point(722, 39)
        Me.rbtManjOdMin.Name = "rbtManjOdMin"
        Me.rbtManjOdMin.Size = New System.Drawing.Size(229, 16)
        Me.rbtManjOdMin.TabIndex = 3
        Me.rbtManjOdMin.Text = "Samo &artikli sa stanjem < minimalna količina" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rbtManjOdMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtManjOdMin.UseVisualStyleBackColor = True
        '
        'rbtManjOdNul
        '
        Me.rbtManjOdNul.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtManjOdNul.Location = New System.Drawing.Point(795, 9)
        Me.rbtManjOdNul.Name = "rbtManjOdNul"
        Me.rbtManjOdNul.Size = New System.Drawing.Size(156, 15)
        Me.rbtManjOdNul.TabIndex = 2
        Me.rbtManjOdNul.Text = "Samo &artikli sa stanjem <= 0"
        Me.rbtManjOdNul.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbtManjOdNul.UseVisualStyleBackColor = True
        '
        'rbtVecOdNul
        '
        Me.rbtVecOdNul.AutoSize = True
        Me.rbtVecOdNul.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtVecOdNul.Location = New System.Drawing.Point(547, 31)
        Me.rbtVecOdNul.Name = "rbtVecOdNul"
        Me.rbtVecOdNul.Size = New System.Drawing.Size(150, 17)
        Me.rbtVecOdNul.TabIndex = 1
        Me.rbtVecOdNul.Text = "Samo &artikli sa stanjem > 0"
        Me.rbtVecOdNul.UseVisualStyleBackColor = True
        '
        'rbtSvi
        '
        Me.rbtSvi.AutoSize = True
        Me.rbtSvi.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtSvi.Location = New System.Drawing.Point(657, 13)
        Me.rbtSvi.Name = "rbtSvi"
        Me.rbtSvi.Size = New System.Drawing.Size(40, 17)
        Me.rbtSvi.TabIndex = 0
        Me.rbtSvi.Text = "&Svi"
        Me.rbtSvi.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 555)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 164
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Button_STANDARD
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Button_STANDARD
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
        Me.ListBox1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.ListBox1.Location = New System.Drawing.Point(8, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(72, 43)
        Me.ListBox1.TabIndex = 0
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOtvoriReport, Me.mnuListaReporta})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(149, 48)
        '
        'mnuOtvoriReport
        '
        Me.mnuOtvoriReport.Name = "mnuOtvoriReport"
        Me.mnuOtvoriReport.Size = New System.Drawing.Size(148, 22)
        Me.mnuOtvoriReport.Text = "&Otvori &report"
        '
        'mnuListaReporta
        '
        Me.mnuListaReporta.Name = "mnuListaReporta"
        Me.mnuListaReporta.Size = New System.Drawing.Size(148, 22)
        Me.mnuListaReporta.Text = "&Lista reporta"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblNSaldo)
        Me.GroupBox2.Controls.Add(Me.lblPSaldo)
        Me.GroupBox2.Location = New System.Drawing.Point(218, 555)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(236, 65)
        Me.GroupBox2.TabIndex = 165
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ukupno"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Nabavni saldo:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Prodajni saldo:"
        '
        'lblNSaldo
        '
        Me.lblNSaldo.ForeColor = System.Drawing.Color.Blue
        Me.lblNSaldo.Location = New System.Drawing.Point(96, 20)
        Me.lblNSaldo.Name = "lblNSaldo"
        Me.lblNSaldo.Size = New System.Drawing.Size(134, 13)
        Me.lblNSaldo.TabIndex = 14
        Me.lblNSaldo.Text = "lblNSaldo"
        Me.lblNSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPSaldo
        '
        Me.lblPSaldo.ForeColor = System.Drawing.Color.Blue
        Me.lblPSaldo.Location = New System.Drawing.Point(96, 40)
        Me.lblPSaldo.Name = "lblPSaldo"
        Me.lblPSaldo.Size = New System.Drawing.Size(134, 13)
        Me.lblPSaldo.TabIndex = 15
        Me.lblPSaldo.Text = "lblPSaldo"
        Me.lblPSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picOsmijeh
        '
        Me.picOsmijeh.BackColor = System.Drawing.Color.Transparent
        Me.picOsmijeh.Image = CType(resources.GetObject("picOsmijeh.Image"), System.Drawing.Image)
        Me.picOsmijeh.Location = New System.Drawing.Point(789, 553)
        Me.picOsmijeh.Name = "picOsmijeh"
        Me.picOsmijeh.Size = New System.Drawing.Size(75, 69)
        Me.picOsmijeh.TabIndex = 166
        Me.picOsmijeh.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1500
        '
        'txtAjoj
        '
        Me.txtAjoj.AutoSize = True
        Me.txtAjoj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAjoj.Location = New System.Drawing.Point(831, 565)
        Me.txtAjoj.Name = "txtAjoj"
        Me.txtAjoj.Size = New System.Drawing.Size(45, 13)
        Me.txtAjoj.TabIndex = 167
        Me.txtAjoj.Text = "AJOOJ"
        Me.txtAjoj.Visible = False
        '
        'btnUskladi
        '
        Me.btnUskladi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnUskladi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnUskladi.BorderHover = True
        Me.btnUskladi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnUskladi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnUskladi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnUskladi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnUskladi.DrawBorder = True
        Me.btnUskladi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Button_STANDARD
        Me.btnUskladi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnUskladi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnUskladi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUskladi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnUskladi.Location = New System.Drawing.Point(523, 559)
        Me.btnUskladi.Name = "btnUskladi"
        Me.btnUskladi.Size = New System.Drawing.Size(260, 21)
        Me.btnUskladi.TabIndex = 171
        Me.btnUskladi.Text = "Uskladi stanja na skladištu sa stanjima na karticama"
        Me.btnUskladi.Visible = False
        '
        'lblDodatak
        '
        Me.lblDodatak.AutoSize = True
        Me.lblDodatak.Location = New System.Drawing.Point(466, 564)
        Me.lblDodatak.Name = "lblDodatak"
        Me.lblDodatak.Size = New System.Drawing.Size(48, 13)
        Me.lblDodatak.TabIndex = 170
        Me.lblDodatak.Text = "Dodatak"
        '
        'dsKartica
        '
        Me.dsKartica.DataSetName = "dsKartica"
        Me.dsKartica.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(467, 608)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 12)
        Me.Label5.TabIndex = 172
        Me.Label5.Text = "Otvori karticu - Alt O"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(146, 59)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 173
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 174
        Me.Label6.Text = "Label6"
        Me.Label6.Visible = False
        '
        'frmRoba
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(995, 632)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnUskladi)
        Me.Controls.Add(Me.lblDodatak)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.txtAjoj)
        Me.Controls.Add(Me.picOsmijeh)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnIzlaz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRoba"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Skladište"
        CType(Me.dsRoba, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.picOsmijeh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
