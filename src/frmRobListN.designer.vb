Partial Class frmRobListN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRobListN))
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.grpListaUsl = New System.Windows.Forms.GroupBox
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.chkOmogIzmj = New System.Windows.Forms.CheckBox
        Me.BouncingHoverButton1 = New BHBut.BouncingHoverButton
        Me.BouncingHoverButton2 = New BHBut.BouncingHoverButton
        Me.BouncingHoverButton3 = New BHBut.BouncingHoverButton
        Me.BouncingHoverButton4 = New BHBut.BouncingHoverButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblSaldo = New System.Windows.Forms.Label
        Me.lblStanje = New System.Windows.Forms.Label
        Me.lblSifra = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblListaUsl = New System.Windows.Forms.Label
        Me.lblListArt = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlPretrazi = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlIzdvoji = New System.Windows.Forms.Panel
        Me.grpIzdvoji = New System.Windows.Forms.GroupBox
        Me.lblNormIzb = New System.Windows.Forms.Label
        Me.btnNormIzb = New BHBut.BouncingHoverButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblRobUsl = New System.Windows.Forms.Label
        Me.btnRobUsl = New BHBut.BouncingHoverButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlUredi = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnTraziUDrugom = New System.Windows.Forms.Button
        Me.chkOmogIzm = New System.Windows.Forms.CheckBox
        Me.chkSpremiSort = New System.Windows.Forms.CheckBox
        Me.btnSlikaArtikla = New System.Windows.Forms.Button
        Me.btnPreracun = New System.Windows.Forms.Button
        Me.btnUcitaj = New System.Windows.Forms.Button
        Me.btnSacuvaj = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbPretrazi = New System.Windows.Forms.RadioButton
        Me.rbIzdvoji = New System.Windows.Forms.RadioButton
        Me.rbUredi = New System.Windows.Forms.RadioButton
        Me.btnNovi = New BHBut.BouncingHoverButton
        Me.btnOtvori = New BHBut.BouncingHoverButton
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuUrediTablicu = New System.Windows.Forms.MenuItem
        Me.mnuSortNum = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuDodaj = New System.Windows.Forms.MenuItem
        Me.mnuBrisi = New System.Windows.Forms.MenuItem
        Me.mnuOznSve = New System.Windows.Forms.MenuItem
        Me.mnuUbaci = New System.Windows.Forms.MenuItem
        Me.mnuRabSkala = New System.Windows.Forms.MenuItem
        Me.mnuOpis = New System.Windows.Forms.MenuItem
        Me.mnuSlika = New System.Windows.Forms.MenuItem
        Me.mnuVlasnici = New System.Windows.Forms.MenuItem
        Me.dsRobList = New System.Data.DataSet
        Me.Timer2 = New System.Timers.Timer
        Me.dsListe = New System.Data.DataSet
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem
        Me.Button4 = New System.Windows.Forms.Button
        Me.btnNormativ = New BHBut.BouncingHoverButton
        Me.btnAmbalaza = New BHBut.BouncingHoverButton
        Me.btnEtikete = New BHBut.BouncingHoverButton
        Me.dsListaModela = New System.Data.DataSet
        Me.btnLayout = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnZebra = New System.Windows.Forms.Button
        Me.btnEtiketeZebra = New BHBut.BouncingHoverButton
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.dsKartica = New System.Data.DataSet
        Me.grpListaUsl.SuspendLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlPretrazi.SuspendLayout()
        Me.pnlIzdvoji.SuspendLayout()
        Me.grpIzdvoji.SuspendLayout()
        Me.pnlUredi.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.dsListaModela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpListaUsl
        '
        Me.grpListaUsl.Controls.Add(Me.C1TrueDBGrid2)
        Me.grpListaUsl.Controls.Add(Me.chkOmogIzmj)
        Me.grpListaUsl.Controls.Add(Me.BouncingHoverButton1)
        Me.grpListaUsl.Controls.Add(Me.BouncingHoverButton2)
        Me.grpListaUsl.Controls.Add(Me.BouncingHoverButton3)
        Me.grpListaUsl.Controls.Add(Me.BouncingHoverButton4)
        Me.grpListaUsl.Location = New System.Drawing.Point(911, 194)
        Me.grpListaUsl.Name = "grpListaUsl"
        Me.grpListaUsl.Size = New System.Drawing.Size(894, 601)
        Me.grpListaUsl.TabIndex = 147
        Me.grpListaUsl.TabStop = False
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowAddNew = True
        Me.C1TrueDBGrid2.AllowColMove = False
        Me.C1TrueDBGrid2.AllowColSelect = False
        Me.C1TrueDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid2.AllowSort = False
        Me.C1TrueDBGrid2.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid2.CaptionHeight = 17
        Me.C1TrueDBGrid2.CaptionStyle = Style1
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.EditorStyle = Style2
        Me.C1TrueDBGrid2.EmptyRows = True
        Me.C1TrueDBGrid2.EvenRowStyle = Style3
        Me.C1TrueDBGrid2.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ExtendRightColumn = True
        Me.C1TrueDBGrid2.FilterBarStyle = Style4
        Me.C1TrueDBGrid2.FooterStyle = Style5
        Me.C1TrueDBGrid2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid2.GroupStyle = Style6
        Me.C1TrueDBGrid2.HeadingStyle = Style7
        Me.C1TrueDBGrid2.HighLightRowStyle = Style8
        Me.C1TrueDBGrid2.Images.Add(CType(resources.GetObject("C1TrueDBGrid2.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid2.InactiveStyle = Style9
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(20, 17)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.OddRowStyle = Style10
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid2.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid2.RecordSelectorStyle = Style11
        Me.C1TrueDBGrid2.RecordSelectorWidth = 17
        Me.C1TrueDBGrid2.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style12
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(855, 507)
        Me.C1TrueDBGrid2.Style = Style13
        Me.C1TrueDBGrid2.TabIndex = 35
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'chkOmogIzmj
        '
        Me.chkOmogIzmj.AutoSize = True
        Me.chkOmogIzmj.Location = New System.Drawing.Point(175, 569)
        Me.chkOmogIzmj.Name = "chkOmogIzmj"
        Me.chkOmogIzmj.Size = New System.Drawing.Size(106, 17)
        Me.chkOmogIzmj.TabIndex = 40
        Me.chkOmogIzmj.Text = "Omogući izmjene"
        Me.chkOmogIzmj.UseVisualStyleBackColor = True
        '
        'BouncingHoverButton1
        '
        Me.BouncingHoverButton1.BackColor1 = System.Drawing.SystemColors.Control
        Me.BouncingHoverButton1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.BouncingHoverButton1.BorderHover = True
        Me.BouncingHoverButton1.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton1.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.BouncingHoverButton1.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.BouncingHoverButton1.ClickColor2 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton1.DrawBorder = True
        Me.BouncingHoverButton1.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.BouncingHoverButton1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton1.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton1.Image = CType(resources.GetObject("BouncingHoverButton1.Image"), System.Drawing.Image)
        Me.BouncingHoverButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton1.Location = New System.Drawing.Point(739, 534)
        Me.BouncingHoverButton1.Name = "BouncingHoverButton1"
        Me.BouncingHoverButton1.Size = New System.Drawing.Size(134, 24)
        Me.BouncingHoverButton1.TabIndex = 39
        Me.BouncingHoverButton1.Text = "Preslikaj"
        '
        'BouncingHoverButton2
        '
        Me.BouncingHoverButton2.BackColor1 = System.Drawing.SystemColors.Control
        Me.BouncingHoverButton2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.BouncingHoverButton2.BorderHover = True
        Me.BouncingHoverButton2.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton2.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.BouncingHoverButton2.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.BouncingHoverButton2.ClickColor2 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BouncingHoverButton2.DrawBorder = True
        Me.BouncingHoverButton2.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.BouncingHoverButton2.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton2.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton2.Image = CType(resources.GetObject("BouncingHoverButton2.Image"), System.Drawing.Image)
        Me.BouncingHoverButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton2.Location = New System.Drawing.Point(739, 564)
        Me.BouncingHoverButton2.Name = "BouncingHoverButton2"
        Me.BouncingHoverButton2.Size = New System.Drawing.Size(134, 24)
        Me.BouncingHoverButton2.TabIndex = 38
        Me.BouncingHoverButton2.Text = "Izlaz"
        '
        'BouncingHoverButton3
        '
        Me.BouncingHoverButton3.BackColor1 = System.Drawing.SystemColors.Control
        Me.BouncingHoverButton3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.BouncingHoverButton3.BorderHover = True
        Me.BouncingHoverButton3.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton3.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.BouncingHoverButton3.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.BouncingHoverButton3.ClickColor2 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton3.DrawBorder = True
        Me.BouncingHoverButton3.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.BouncingHoverButton3.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton3.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton3.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton3.Image = CType(resources.GetObject("BouncingHoverButton3.Image"), System.Drawing.Image)
        Me.BouncingHoverButton3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton3.Location = New System.Drawing.Point(20, 562)
        Me.BouncingHoverButton3.Name = "BouncingHoverButton3"
        Me.BouncingHoverButton3.Size = New System.Drawing.Size(134, 24)
        Me.BouncingHoverButton3.TabIndex = 37
        Me.BouncingHoverButton3.Text = "Briši redak"
        '
        'BouncingHoverButton4
        '
        Me.BouncingHoverButton4.BackColor1 = System.Drawing.SystemColors.Control
        Me.BouncingHoverButton4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.BouncingHoverButton4.BorderHover = True
        Me.BouncingHoverButton4.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton4.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.BouncingHoverButton4.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.BouncingHoverButton4.ClickColor2 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton4.DrawBorder = True
        Me.BouncingHoverButton4.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.BouncingHoverButton4.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton4.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton4.Image = CType(resources.GetObject("BouncingHoverButton4.Image"), System.Drawing.Image)
        Me.BouncingHoverButton4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton4.Location = New System.Drawing.Point(20, 530)
        Me.BouncingHoverButton4.Name = "BouncingHoverButton4"
        Me.BouncingHoverButton4.Size = New System.Drawing.Size(134, 24)
        Me.BouncingHoverButton4.TabIndex = 36
        Me.BouncingHoverButton4.Text = "Dodaj"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(131, 572)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 13)
        Me.Label8.TabIndex = 151
        Me.Label8.Text = "Stanje i saldo"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.lblSaldo)
        Me.GroupBox2.Controls.Add(Me.lblStanje)
        Me.GroupBox2.Controls.Add(Me.lblSifra)
        Me.GroupBox2.Controls.Add(Me.lblNaziv)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(106, 618)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(365, 65)
        Me.GroupBox2.TabIndex = 150
        Me.GroupBox2.TabStop = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(347, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "X"
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblSaldo.ForeColor = System.Drawing.Color.Blue
        Me.lblSaldo.Location = New System.Drawing.Point(119, 48)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(44, 13)
        Me.lblSaldo.TabIndex = 7
        Me.lblSaldo.Text = "lblSaldo"
        '
        'lblStanje
        '
        Me.lblStanje.AutoSize = True
        Me.lblStanje.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblStanje.ForeColor = System.Drawing.Color.Blue
        Me.lblStanje.Location = New System.Drawing.Point(119, 35)
        Me.lblStanje.Name = "lblStanje"
        Me.lblStanje.Size = New System.Drawing.Size(47, 13)
        Me.lblStanje.TabIndex = 6
        Me.lblStanje.Text = "lblStanje"
        '
        'lblSifra
        '
        Me.lblSifra.AutoSize = True
        Me.lblSifra.ForeColor = System.Drawing.Color.Blue
        Me.lblSifra.Location = New System.Drawing.Point(119, 9)
        Me.lblSifra.Name = "lblSifra"
        Me.lblSifra.Size = New System.Drawing.Size(38, 13)
        Me.lblSifra.TabIndex = 5
        Me.lblSifra.Text = "lblSifra"
        '
        'lblNaziv
        '
        Me.lblNaziv.AutoSize = True
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(119, 22)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(44, 13)
        Me.lblNaziv.TabIndex = 4
        Me.lblNaziv.Text = "lblNaziv"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Prodajni saldo:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Stanje:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Naziv:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Šifra:"
        '
        'lblListaUsl
        '
        Me.lblListaUsl.AutoSize = True
        Me.lblListaUsl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListaUsl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblListaUsl.Location = New System.Drawing.Point(148, 4)
        Me.lblListaUsl.Name = "lblListaUsl"
        Me.lblListaUsl.Size = New System.Drawing.Size(77, 15)
        Me.lblListaUsl.TabIndex = 149
        Me.lblListaUsl.Text = "Lista usluga"
        '
        'lblListArt
        '
        Me.lblListArt.AutoSize = True
        Me.lblListArt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblListArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblListArt.Location = New System.Drawing.Point(10, 4)
        Me.lblListArt.Name = "lblListArt"
        Me.lblListArt.Size = New System.Drawing.Size(130, 15)
        Me.lblListArt.TabIndex = 148
        Me.lblListArt.Text = "Lista artikala i usluga"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(43, 120)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 146
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pnlPretrazi)
        Me.GroupBox1.Controls.Add(Me.pnlIzdvoji)
        Me.GroupBox1.Controls.Add(Me.pnlUredi)
        Me.GroupBox1.Controls.Add(Me.rbPretrazi)
        Me.GroupBox1.Controls.Add(Me.rbIzdvoji)
        Me.GroupBox1.Controls.Add(Me.rbUredi)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(895, 96)
        Me.GroupBox1.TabIndex = 138
        Me.GroupBox1.TabStop = False
        '
        'pnlPretrazi
        '
        Me.pnlPretrazi.Controls.Add(Me.Label2)
        Me.pnlPretrazi.Location = New System.Drawing.Point(111, 207)
        Me.pnlPretrazi.Name = "pnlPretrazi"
        Me.pnlPretrazi.Size = New System.Drawing.Size(560, 72)
        Me.pnlPretrazi.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Izdvoji"
        '
        'pnlIzdvoji
        '
        Me.pnlIzdvoji.Controls.Add(Me.grpIzdvoji)
        Me.pnlIzdvoji.Location = New System.Drawing.Point(111, 115)
        Me.pnlIzdvoji.Name = "pnlIzdvoji"
        Me.pnlIzdvoji.Size = New System.Drawing.Size(778, 83)
        Me.pnlIzdvoji.TabIndex = 7
        '
        'grpIzdvoji
        '
        Me.grpIzdvoji.Controls.Add(Me.lblNormIzb)
        Me.grpIzdvoji.Controls.Add(Me.btnNormIzb)
        Me.grpIzdvoji.Controls.Add(Me.Label11)
        Me.grpIzdvoji.Controls.Add(Me.Label10)
        Me.grpIzdvoji.Controls.Add(Me.lblRobUsl)
        Me.grpIzdvoji.Controls.Add(Me.btnRobUsl)
        Me.grpIzdvoji.Controls.Add(Me.Label3)
        Me.grpIzdvoji.Location = New System.Drawing.Point(3, 2)
        Me.grpIzdvoji.Name = "grpIzdvoji"
        Me.grpIzdvoji.Size = New System.Drawing.Size(760, 78)
        Me.grpIzdvoji.TabIndex = 147
        Me.grpIzdvoji.TabStop = False
        Me.grpIzdvoji.Text = "Izdvoji"
        '
        'lblNormIzb
        '
        Me.lblNormIzb.BackColor = System.Drawing.Color.Transparent
        Me.lblNormIzb.ForeColor = System.Drawing.Color.Blue
        Me.lblNormIzb.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblNormIzb.Location = New System.Drawing.Point(192, 49)
        Me.lblNormIzb.Name = "lblNormIzb"
        Me.lblNormIzb.Size = New System.Drawing.Size(149, 16)
        Me.lblNormIzb.TabIndex = 153
        Me.lblNormIzb.Text = "lblNormIzb"
        '
        'btnNormIzb
        '
        Me.btnNormIzb.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNormIzb.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNormIzb.BorderHover = True
        Me.btnNormIzb.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNormIzb.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNormIzb.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNormIzb.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNormIzb.DrawBorder = True
        Me.btnNormIzb.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnNormIzb.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNormIzb.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNormIzb.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNormIzb.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNormIzb.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNormIzb.Location = New System.Drawing.Point(10, 44)
        Me.btnNormIzb.Name = "btnNormIzb"
        Me.btnNormIzb.Size = New System.Drawing.Size(176, 21)
        Me.btnNormIzb.TabIndex = 152
        Me.btnNormIzb.Text = "&Tip artikla (jednostavni/složeni)"
        Me.btnNormIzb.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(376, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(1, 55)
        Me.Label11.TabIndex = 151
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.DarkGray
        Me.Label10.Location = New System.Drawing.Point(375, 14)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1, 55)
        Me.Label10.TabIndex = 150
        '
        'lblRobUsl
        '
        Me.lblRobUsl.BackColor = System.Drawing.Color.Transparent
        Me.lblRobUsl.ForeColor = System.Drawing.Color.Blue
        Me.lblRobUsl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRobUsl.Location = New System.Drawing.Point(565, 20)
        Me.lblRobUsl.Name = "lblRobUsl"
        Me.lblRobUsl.Size = New System.Drawing.Size(189, 16)
        Me.lblRobUsl.TabIndex = 149
        Me.lblRobUsl.Text = "lblRobUsl"
        '
        'btnRobUsl
        '
        Me.btnRobUsl.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnRobUsl.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnRobUsl.BorderHover = True
        Me.btnRobUsl.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnRobUsl.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnRobUsl.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnRobUsl.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnRobUsl.DrawBorder = True
        Me.btnRobUsl.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnRobUsl.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnRobUsl.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnRobUsl.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRobUsl.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRobUsl.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRobUsl.Location = New System.Drawing.Point(383, 17)
        Me.btnRobUsl.Name = "btnRobUsl"
        Me.btnRobUsl.Size = New System.Drawing.Size(176, 21)
        Me.btnRobUsl.TabIndex = 148
        Me.btnRobUsl.Text = "&Tip artikla (roba/usluge)"
        Me.btnRobUsl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(712, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Pretraži"
        '
        'pnlUredi
        '
        Me.pnlUredi.Controls.Add(Me.Label12)
        Me.pnlUredi.Controls.Add(Me.Button1)
        Me.pnlUredi.Controls.Add(Me.btnTraziUDrugom)
        Me.pnlUredi.Controls.Add(Me.chkOmogIzm)
        Me.pnlUredi.Controls.Add(Me.chkSpremiSort)
        Me.pnlUredi.Controls.Add(Me.btnSlikaArtikla)
        Me.pnlUredi.Controls.Add(Me.btnPreracun)
        Me.pnlUredi.Controls.Add(Me.btnUcitaj)
        Me.pnlUredi.Controls.Add(Me.btnSacuvaj)
        Me.pnlUredi.Controls.Add(Me.Label1)
        Me.pnlUredi.Location = New System.Drawing.Point(111, 14)
        Me.pnlUredi.Name = "pnlUredi"
        Me.pnlUredi.Size = New System.Drawing.Size(778, 81)
        Me.pnlUredi.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(297, 55)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 164
        Me.Label12.Text = "Label12"
        Me.Label12.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(170, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 25)
        Me.Button1.TabIndex = 163
        Me.Button1.Text = "spremi kao text"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btnTraziUDrugom
        '
        Me.btnTraziUDrugom.Location = New System.Drawing.Point(417, 37)
        Me.btnTraziUDrugom.Name = "btnTraziUDrugom"
        Me.btnTraziUDrugom.Size = New System.Drawing.Size(170, 22)
        Me.btnTraziUDrugom.TabIndex = 162
        Me.btnTraziUDrugom.Text = "&Traži u drugom skladištu"
        Me.btnTraziUDrugom.UseVisualStyleBackColor = True
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.Location = New System.Drawing.Point(13, 55)
        Me.chkOmogIzm.Name = "chkOmogIzm"
        Me.chkOmogIzm.Size = New System.Drawing.Size(110, 18)
        Me.chkOmogIzm.TabIndex = 161
        Me.chkOmogIzm.TabStop = False
        Me.chkOmogIzm.Text = "&Omogući izmjene"
        Me.chkOmogIzm.UseVisualStyleBackColor = False
        '
        'chkSpremiSort
        '
        Me.chkSpremiSort.AutoSize = True
        Me.chkSpremiSort.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSpremiSort.Location = New System.Drawing.Point(678, 63)
        Me.chkSpremiSort.Name = "chkSpremiSort"
        Me.chkSpremiSort.Size = New System.Drawing.Size(84, 17)
        Me.chkSpremiSort.TabIndex = 11
        Me.chkSpremiSort.Text = "Spremaj sort"
        Me.chkSpremiSort.UseVisualStyleBackColor = True
        '
        'btnSlikaArtikla
        '
        Me.btnSlikaArtikla.Location = New System.Drawing.Point(297, 13)
        Me.btnSlikaArtikla.Name = "btnSlikaArtikla"
        Me.btnSlikaArtikla.Size = New System.Drawing.Size(83, 22)
        Me.btnSlikaArtikla.TabIndex = 10
        Me.btnSlikaArtikla.Text = "&Slika artikla"
        Me.btnSlikaArtikla.UseVisualStyleBackColor = True
        Me.btnSlikaArtikla.Visible = False
        '
        'btnPreracun
        '
        Me.btnPreracun.Location = New System.Drawing.Point(417, 13)
        Me.btnPreracun.Name = "btnPreracun"
        Me.btnPreracun.Size = New System.Drawing.Size(170, 22)
        Me.btnPreracun.TabIndex = 9
        Me.btnPreracun.Text = "&Preračun cijena po tečaju valute"
        Me.btnPreracun.UseVisualStyleBackColor = True
        '
        'btnUcitaj
        '
        Me.btnUcitaj.Location = New System.Drawing.Point(593, 37)
        Me.btnUcitaj.Name = "btnUcitaj"
        Me.btnUcitaj.Size = New System.Drawing.Size(170, 22)
        Me.btnUcitaj.TabIndex = 8
        Me.btnUcitaj.Text = "&Učitaj listu artikala i usluga"
        Me.btnUcitaj.UseVisualStyleBackColor = True
        '
        'btnSacuvaj
        '
        Me.btnSacuvaj.Location = New System.Drawing.Point(593, 13)
        Me.btnSacuvaj.Name = "btnSacuvaj"
        Me.btnSacuvaj.Size = New System.Drawing.Size(170, 21)
        Me.btnSacuvaj.TabIndex = 7
        Me.btnSacuvaj.Text = "&Snimi listu artikala i usluga"
        Me.btnSacuvaj.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Uredi"
        '
        'rbPretrazi
        '
        Me.rbPretrazi.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbPretrazi.BackColor = System.Drawing.Color.Gainsboro
        Me.rbPretrazi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbPretrazi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbPretrazi.Location = New System.Drawing.Point(9, 69)
        Me.rbPretrazi.Name = "rbPretrazi"
        Me.rbPretrazi.Size = New System.Drawing.Size(88, 21)
        Me.rbPretrazi.TabIndex = 5
        Me.rbPretrazi.Text = "&Izdvajanje"
        Me.rbPretrazi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbPretrazi.UseVisualStyleBackColor = False
        '
        'rbIzdvoji
        '
        Me.rbIzdvoji.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbIzdvoji.BackColor = System.Drawing.Color.Gainsboro
        Me.rbIzdvoji.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbIzdvoji.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbIzdvoji.Location = New System.Drawing.Point(9, 42)
        Me.rbIzdvoji.Name = "rbIzdvoji"
        Me.rbIzdvoji.Size = New System.Drawing.Size(88, 21)
        Me.rbIzdvoji.TabIndex = 4
        Me.rbIzdvoji.Text = "&Pretraživanje"
        Me.rbIzdvoji.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rbIzdvoji.UseVisualStyleBackColor = False
        '
        'rbUredi
        '
        Me.rbUredi.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbUredi.BackColor = System.Drawing.Color.Gainsboro
        Me.rbUredi.Checked = True
        Me.rbUredi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbUredi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbUredi.Location = New System.Drawing.Point(9, 14)
        Me.rbUredi.Name = "rbUredi"
        Me.rbUredi.Size = New System.Drawing.Size(88, 21)
        Me.rbUredi.TabIndex = 3
        Me.rbUredi.TabStop = True
        Me.rbUredi.Text = "&Uređivanje"
        Me.rbUredi.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.rbUredi.UseVisualStyleBackColor = False
        '
        'btnNovi
        '
        Me.btnNovi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNovi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNovi.BorderHover = True
        Me.btnNovi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNovi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNovi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNovi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNovi.DrawBorder = True
        Me.btnNovi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnNovi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNovi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNovi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNovi.Image = CType(resources.GetObject("btnNovi.Image"), System.Drawing.Image)
        Me.btnNovi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNovi.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNovi.Location = New System.Drawing.Point(690, 595)
        Me.btnNovi.Name = "btnNovi"
        Me.btnNovi.Size = New System.Drawing.Size(110, 23)
        Me.btnNovi.TabIndex = 145
        Me.btnNovi.Text = "&Novi"
        '
        'btnOtvori
        '
        Me.btnOtvori.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOtvori.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOtvori.BorderHover = True
        Me.btnOtvori.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOtvori.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOtvori.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOtvori.DrawBorder = True
        Me.btnOtvori.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOtvori.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOtvori.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOtvori.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.Image = CType(resources.GetObject("btnOtvori.Image"), System.Drawing.Image)
        Me.btnOtvori.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOtvori.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOtvori.Location = New System.Drawing.Point(690, 568)
        Me.btnOtvori.Name = "btnOtvori"
        Me.btnOtvori.Size = New System.Drawing.Size(110, 22)
        Me.btnOtvori.TabIndex = 144
        Me.btnOtvori.Text = "&Otvori"
        '
        'btnPreslikaj
        '
        Me.btnPreslikaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPreslikaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPreslikaj.BorderHover = True
        Me.btnPreslikaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPreslikaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPreslikaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.DrawBorder = True
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(806, 568)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(99, 22)
        Me.btnPreslikaj.TabIndex = 143
        Me.btnPreslikaj.Text = "&Preslikaj"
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(806, 596)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(99, 22)
        Me.btnIzlaz.TabIndex = 142
        Me.btnIzlaz.Text = "&Izlaz"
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(11, 596)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(113, 22)
        Me.btnBrisi.TabIndex = 141
        Me.btnBrisi.Text = "&Briši"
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(10, 568)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(114, 22)
        Me.btnDodaj.TabIndex = 140
        Me.btnDodaj.Text = "&Dodaj redak"
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowAddNew = True
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.White
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style14
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ContextMenu = Me.ContextMenu1
        Me.C1TrueDBGrid1.EditorStyle = Style15
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style16
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style17
        Me.C1TrueDBGrid1.FooterStyle = Style18
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style19
        Me.C1TrueDBGrid1.HeadingStyle = Style20
        Me.C1TrueDBGrid1.HighLightRowStyle = Style21
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style22
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(11, 140)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style23
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style24
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style25
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(894, 411)
        Me.C1TrueDBGrid1.Style = Style26
        Me.C1TrueDBGrid1.TabIndex = 139
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUrediTablicu, Me.mnuSortNum, Me.MenuItem2, Me.mnuDodaj, Me.mnuBrisi, Me.mnuOznSve, Me.mnuUbaci, Me.mnuRabSkala, Me.mnuOpis, Me.mnuSlika, Me.mnuVlasnici})
        '
        'mnuUrediTablicu
        '
        Me.mnuUrediTablicu.Index = 0
        Me.mnuUrediTablicu.Text = "&Uredi tablicu"
        '
        'mnuSortNum
        '
        Me.mnuSortNum.Index = 1
        Me.mnuSortNum.Text = "&Specijalna soriranja"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'mnuDodaj
        '
        Me.mnuDodaj.Index = 3
        Me.mnuDodaj.Text = "&Dodaj redak"
        '
        'mnuBrisi
        '
        Me.mnuBrisi.Index = 4
        Me.mnuBrisi.Text = "&Briši"
        '
        'mnuOznSve
        '
        Me.mnuOznSve.Index = 5
        Me.mnuOznSve.Text = "O&znači sve"
        '
        'mnuUbaci
        '
        Me.mnuUbaci.Index = 6
        Me.mnuUbaci.Text = "-"
        '
        'mnuRabSkala
        '
        Me.mnuRabSkala.Index = 7
        Me.mnuRabSkala.Text = "&Rabatna skala"
        '
        'mnuOpis
        '
        Me.mnuOpis.Index = 8
        Me.mnuOpis.Text = "&Opis"
        '
        'mnuSlika
        '
        Me.mnuSlika.Index = 9
        Me.mnuSlika.Text = "Slika"
        '
        'mnuVlasnici
        '
        Me.mnuVlasnici.Index = 10
        Me.mnuVlasnici.Text = "&Vlasnici"
        '
        'dsRobList
        '
        Me.dsRobList.DataSetName = "dsRobList"
        Me.dsRobList.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500.0R
        Me.Timer2.SynchronizingObject = Me
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(507, 555)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 152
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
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
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(143, 48)
        '
        'mnuOtvoriReport
        '
        Me.mnuOtvoriReport.Name = "mnuOtvoriReport"
        Me.mnuOtvoriReport.Size = New System.Drawing.Size(142, 22)
        Me.mnuOtvoriReport.Text = "&Otvori &report"
        '
        'mnuListaReporta
        '
        Me.mnuListaReporta.Name = "mnuListaReporta"
        Me.mnuListaReporta.Size = New System.Drawing.Size(142, 22)
        Me.mnuListaReporta.Text = "&Lista reporta"
        '
        'Button4
        '
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(335, 595)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(157, 23)
        Me.Button4.TabIndex = 170
        Me.Button4.Text = "Spremi"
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
        Me.btnNormativ.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnNormativ.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNormativ.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNormativ.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNormativ.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNormativ.Location = New System.Drawing.Point(335, 567)
        Me.btnNormativ.Name = "btnNormativ"
        Me.btnNormativ.Size = New System.Drawing.Size(157, 23)
        Me.btnNormativ.TabIndex = 171
        Me.btnNormativ.Text = "Složeni artikl / Normativ"
        '
        'btnAmbalaza
        '
        Me.btnAmbalaza.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnAmbalaza.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnAmbalaza.BorderHover = True
        Me.btnAmbalaza.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnAmbalaza.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnAmbalaza.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnAmbalaza.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnAmbalaza.DrawBorder = True
        Me.btnAmbalaza.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnAmbalaza.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnAmbalaza.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnAmbalaza.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAmbalaza.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAmbalaza.Location = New System.Drawing.Point(228, 567)
        Me.btnAmbalaza.Name = "btnAmbalaza"
        Me.btnAmbalaza.Size = New System.Drawing.Size(101, 23)
        Me.btnAmbalaza.TabIndex = 172
        Me.btnAmbalaza.Text = "&Ambalaža"
        '
        'btnEtikete
        '
        Me.btnEtikete.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnEtikete.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnEtikete.BorderHover = True
        Me.btnEtikete.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnEtikete.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnEtikete.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnEtikete.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnEtikete.DrawBorder = True
        Me.btnEtikete.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnEtikete.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnEtikete.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnEtikete.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEtikete.Image = CType(resources.GetObject("btnEtikete.Image"), System.Drawing.Image)
        Me.btnEtikete.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEtikete.Location = New System.Drawing.Point(228, 595)
        Me.btnEtikete.Name = "btnEtikete"
        Me.btnEtikete.Size = New System.Drawing.Size(101, 23)
        Me.btnEtikete.TabIndex = 173
        Me.btnEtikete.Text = "&Etikete"
        '
        'dsListaModela
        '
        Me.dsListaModela.DataSetName = "dsListaModela"
        Me.dsListaModela.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnLayout
        '
        Me.btnLayout.Location = New System.Drawing.Point(905, 140)
        Me.btnLayout.Name = "btnLayout"
        Me.btnLayout.Size = New System.Drawing.Size(14, 19)
        Me.btnLayout.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnLayout, "Izgled tablice")
        Me.btnLayout.UseVisualStyleBackColor = True
        '
        'btnZebra
        '
        Me.btnZebra.Location = New System.Drawing.Point(313, 691)
        Me.btnZebra.Name = "btnZebra"
        Me.btnZebra.Size = New System.Drawing.Size(16, 22)
        Me.btnZebra.TabIndex = 181
        Me.btnZebra.Text = "Z"
        Me.btnZebra.UseVisualStyleBackColor = True
        '
        'btnEtiketeZebra
        '
        Me.btnEtiketeZebra.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnEtiketeZebra.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnEtiketeZebra.BorderHover = True
        Me.btnEtiketeZebra.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnEtiketeZebra.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnEtiketeZebra.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnEtiketeZebra.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnEtiketeZebra.DrawBorder = True
        Me.btnEtiketeZebra.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnEtiketeZebra.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnEtiketeZebra.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnEtiketeZebra.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEtiketeZebra.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEtiketeZebra.Location = New System.Drawing.Point(228, 690)
        Me.btnEtiketeZebra.Name = "btnEtiketeZebra"
        Me.btnEtiketeZebra.Size = New System.Drawing.Size(85, 23)
        Me.btnEtiketeZebra.TabIndex = 180
        Me.btnEtiketeZebra.Text = "&Etikete zebra"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(492, 653)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(420, 56)
        Me.RichTextBox1.TabIndex = 182
        Me.RichTextBox1.Text = ""
        '
        'dsKartica
        '
        Me.dsKartica.DataSetName = "dsKartica"
        Me.dsKartica.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmRobListN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 718)
        Me.Controls.Add(Me.grpListaUsl)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btnZebra)
        Me.Controls.Add(Me.btnEtiketeZebra)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnLayout)
        Me.Controls.Add(Me.btnEtikete)
        Me.Controls.Add(Me.btnAmbalaza)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.btnNormativ)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblListaUsl)
        Me.Controls.Add(Me.lblListArt)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnNovi)
        Me.Controls.Add(Me.btnOtvori)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRobListN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista artikala i usluga"
        Me.grpListaUsl.ResumeLayout(False)
        Me.grpListaUsl.PerformLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlPretrazi.ResumeLayout(False)
        Me.pnlPretrazi.PerformLayout()
        Me.pnlIzdvoji.ResumeLayout(False)
        Me.grpIzdvoji.ResumeLayout(False)
        Me.grpIzdvoji.PerformLayout()
        Me.pnlUredi.ResumeLayout(False)
        Me.pnlUredi.PerformLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.dsListaModela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
