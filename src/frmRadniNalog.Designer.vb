Partial Class frmRadniNalog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRadniNalog))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style27 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style28 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style29 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style30 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style31 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style32 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style33 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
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
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.btnBrisiretke = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.Button7 = New System.Windows.Forms.Button
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Table3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblProsCijena = New System.Windows.Forms.Label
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
        Me.dsListe = New System.Data.DataSet
        Me.dsRadniNalog = New System.Data.DataSet
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DodajRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BrišisveretkeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblOdst = New System.Windows.Forms.Label
        Me.lblIzdNormVr = New System.Windows.Forms.Label
        Me.lblVr = New System.Windows.Forms.Label
        Me.lblNormVr = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDodTekst = New System.Windows.Forms.Button
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRadniNalog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBrisiretke
        '
        Me.btnBrisiretke.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrisiretke.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrisiretke.BorderHover = True
        Me.btnBrisiretke.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiretke.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBrisiretke.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrisiretke.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrisiretke.DrawBorder = True
        Me.btnBrisiretke.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
        Me.btnBrisiretke.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisiretke.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisiretke.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiretke.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisiretke.Location = New System.Drawing.Point(133, 585)
        Me.btnBrisiretke.Name = "btnBrisiretke"
        Me.btnBrisiretke.Size = New System.Drawing.Size(118, 23)
        Me.btnBrisiretke.TabIndex = 171
        Me.btnBrisiretke.Text = "Briši sve retke"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(858, 585)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(113, 23)
        Me.btnOK.TabIndex = 169
        Me.btnOK.Text = "OK"
        '
        'Button7
        '
        Me.Button7.Image = CType(resources.GetObject("Button7.Image"), System.Drawing.Image)
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.Location = New System.Drawing.Point(734, 585)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(118, 23)
        Me.Button7.TabIndex = 170
        Me.Button7.Text = "Sačuvaj"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(858, 557)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(113, 23)
        Me.btnOdustani.TabIndex = 168
        Me.btnOdustani.Text = "Odustani"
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(7, 585)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 167
        Me.btnBrisi.Text = "Briši redak"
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(6, 558)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 23)
        Me.btnDodaj.TabIndex = 166
        Me.btnDodaj.Text = "Dodaj redak"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(259, 542)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 165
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Empty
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
        Me.GroupBox4.Location = New System.Drawing.Point(9, 127)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(966, 407)
        Me.GroupBox4.TabIndex = 164
        Me.GroupBox4.TabStop = False
        '
        'Table3
        '
        Me.Table3.AllowColSelect = False
        Me.Table3.AllowRowSelect = False
        Me.Table3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.Table3.AllowUpdate = False
        Me.Table3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Table3.CaptionHeight = 17
        Me.Table3.CaptionStyle = Style1
        Me.Table3.CollapseColor = System.Drawing.Color.Black
        Me.Table3.ColumnHeaders = False
        Me.Table3.DataMember = "KonPlan"
        Me.Table3.EditorStyle = Style27
        Me.Table3.EmptyRows = True
        Me.Table3.EvenRowStyle = Style28
        Me.Table3.ExpandColor = System.Drawing.Color.Black
        Me.Table3.ExtendRightColumn = True
        Me.Table3.FilterBarStyle = Style29
        Me.Table3.FooterStyle = Style30
        Me.Table3.GroupByCaption = "Drag a column header here to group by that column"
        Me.Table3.GroupStyle = Style31
        Me.Table3.HeadingStyle = Style32
        Me.Table3.HighLightRowStyle = Style33
        Me.Table3.Images.Add(CType(resources.GetObject("Table3.Images"), System.Drawing.Image))
        Me.Table3.InactiveStyle = Style2
        Me.Table3.Location = New System.Drawing.Point(870, 75)
        Me.Table3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.Table3.Name = "Table3"
        Me.Table3.OddRowStyle = Style3
        Me.Table3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.Table3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.Table3.PreviewInfo.ZoomFactor = 75
        Me.Table3.PrintInfo.PageSettings = CType(resources.GetObject("Table3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.Table3.PrintInfo.ShowOptionsDialog = False
        Me.Table3.RecordSelectors = False
        Me.Table3.RecordSelectorStyle = Style4
        Me.Table3.RecordSelectorWidth = 17
        Me.Table3.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.Table3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.Table3.RowHeight = 15
        Me.Table3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.Table3.SelectedStyle = Style5
        Me.Table3.Size = New System.Drawing.Size(592, 192)
        Me.Table3.Style = Style6
        Me.Table3.TabIndex = 150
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
        Me.C1TrueDBGrid1.CaptionStyle = Style7
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style8
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style9
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style10
        Me.C1TrueDBGrid1.FooterStyle = Style11
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style12
        Me.C1TrueDBGrid1.HeadingStyle = Style13
        Me.C1TrueDBGrid1.HighLightRowStyle = Style14
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style15
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(16, 19)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style16
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style17
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style18
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(933, 377)
        Me.C1TrueDBGrid1.Style = Style19
        Me.C1TrueDBGrid1.TabIndex = 3
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblProsCijena)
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
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(966, 115)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'lblProsCijena
        '
        Me.lblProsCijena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProsCijena.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProsCijena.ForeColor = System.Drawing.Color.Blue
        Me.lblProsCijena.Location = New System.Drawing.Point(698, 74)
        Me.lblProsCijena.Name = "lblProsCijena"
        Me.lblProsCijena.Size = New System.Drawing.Size(65, 17)
        Me.lblProsCijena.TabIndex = 165
        Me.lblProsCijena.Text = "lblProsCijena"
        Me.lblProsCijena.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOmogIzm.Location = New System.Drawing.Point(846, 67)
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
        Me.Label18.Location = New System.Drawing.Point(832, 92)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 16)
        Me.Label18.TabIndex = 176
        Me.Label18.Text = "Status:"
        '
        'chkZavrsen
        '
        Me.chkZavrsen.AutoSize = True
        Me.chkZavrsen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkZavrsen.Location = New System.Drawing.Point(885, 91)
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
        Me.btnBrojKomada.Location = New System.Drawing.Point(768, 16)
        Me.btnBrojKomada.Name = "btnBrojKomada"
        Me.btnBrojKomada.Size = New System.Drawing.Size(18, 18)
        Me.btnBrojKomada.TabIndex = 174
        Me.ToolTip1.SetToolTip(Me.btnBrojKomada, "Израчунај")
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(483, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(178, 13)
        Me.Label15.TabIndex = 173
        Me.Label15.Text = "Broj komada iz narudžbe:"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(483, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(154, 16)
        Me.Label14.TabIndex = 172
        Me.Label14.Text = "Predano na skladište komada."
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(483, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(227, 16)
        Me.Label13.TabIndex = 171
        Me.Label13.Text = "Prosječna cijena po izdanom kom. po norm.:"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(483, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(198, 16)
        Me.Label11.TabIndex = 170
        Me.Label11.Text = "Prosječna cijena po izdanom komadu:"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(483, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(167, 16)
        Me.Label7.TabIndex = 167
        Me.Label7.Text = "Izdano materijala za komada:"
        '
        'lblProsCenaIzd
        '
        Me.lblProsCenaIzd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblProsCenaIzd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblProsCenaIzd.ForeColor = System.Drawing.Color.Blue
        Me.lblProsCenaIzd.Location = New System.Drawing.Point(698, 91)
        Me.lblProsCenaIzd.Name = "lblProsCenaIzd"
        Me.lblProsCenaIzd.Size = New System.Drawing.Size(65, 17)
        Me.lblProsCenaIzd.TabIndex = 166
        Me.lblProsCenaIzd.Text = "lblProsCenaIzd"
        Me.lblProsCenaIzd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBrKomSkl
        '
        Me.lblBrKomSkl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBrKomSkl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBrKomSkl.ForeColor = System.Drawing.Color.Blue
        Me.lblBrKomSkl.Location = New System.Drawing.Point(698, 55)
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
        Me.lblBrKomIzd.Location = New System.Drawing.Point(699, 38)
        Me.lblBrKomIzd.Name = "lblBrKomIzd"
        Me.lblBrKomIzd.Size = New System.Drawing.Size(65, 17)
        Me.lblBrKomIzd.TabIndex = 163
        Me.lblBrKomIzd.Text = "lblBrKomIzd"
        Me.lblBrKomIzd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBrojKomada
        '
        Me.txtBrojKomada.Location = New System.Drawing.Point(698, 16)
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
        Me.btnProizvod.Location = New System.Drawing.Point(358, 55)
        Me.btnProizvod.Name = "btnProizvod"
        Me.btnProizvod.Size = New System.Drawing.Size(20, 20)
        Me.btnProizvod.TabIndex = 161
        Me.ToolTip1.SetToolTip(Me.btnProizvod, "Листа производа")
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(14, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 11)
        Me.Label5.TabIndex = 160
        Me.Label5.Text = "Naziv"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(13, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 16)
        Me.Label4.TabIndex = 159
        Me.Label4.Text = "proizvoda"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(13, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "proizvoda"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(13, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 12)
        Me.Label2.TabIndex = 157
        Me.Label2.Text = "Šifra"
        '
        'txtNazivProizvoda
        '
        Me.txtNazivProizvoda.Location = New System.Drawing.Point(84, 81)
        Me.txtNazivProizvoda.MaxLength = 100
        Me.txtNazivProizvoda.Name = "txtNazivProizvoda"
        Me.txtNazivProizvoda.Size = New System.Drawing.Size(294, 20)
        Me.txtNazivProizvoda.TabIndex = 0
        '
        'txtSifraProizvoda
        '
        Me.txtSifraProizvoda.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSifraProizvoda.Location = New System.Drawing.Point(86, 55)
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
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DodajRedToolStripMenuItem, Me.BrišiRedToolStripMenuItem, Me.ToolStripMenuItem1, Me.BrišisveretkeToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(153, 76)
        '
        'DodajRedToolStripMenuItem
        '
        Me.DodajRedToolStripMenuItem.Name = "DodajRedToolStripMenuItem"
        Me.DodajRedToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DodajRedToolStripMenuItem.Text = "&Dodaj redak"
        '
        'BrišiRedToolStripMenuItem
        '
        Me.BrišiRedToolStripMenuItem.Name = "BrišiRedToolStripMenuItem"
        Me.BrišiRedToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BrišiRedToolStripMenuItem.Text = "&Briši redak"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'BrišisveretkeToolStripMenuItem
        '
        Me.BrišisveretkeToolStripMenuItem.Name = "BrišisveretkeToolStripMenuItem"
        Me.BrišisveretkeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BrišisveretkeToolStripMenuItem.Text = "Briši &sve retke"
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
        Me.GroupBox2.Location = New System.Drawing.Point(444, 540)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(283, 68)
        Me.GroupBox2.TabIndex = 172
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
        'btnDodTekst
        '
        Me.btnDodTekst.Location = New System.Drawing.Point(132, 558)
        Me.btnDodTekst.Name = "btnDodTekst"
        Me.btnDodTekst.Size = New System.Drawing.Size(119, 23)
        Me.btnDodTekst.TabIndex = 195
        Me.btnDodTekst.Text = "&Dodatni tekst"
        Me.btnDodTekst.UseVisualStyleBackColor = True
        '
        'frmRadniNalog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(987, 625)
        Me.Controls.Add(Me.btnDodTekst)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnBrisiretke)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRadniNalog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Radni nalog"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRadniNalog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
