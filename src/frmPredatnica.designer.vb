Partial Class frmPredatnica
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPredatnica))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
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
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style27 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Table3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnListaRN = New BHBut.BouncingHoverButton
        Me.chkOmogIzm = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDokument = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtImeSkl2 = New System.Windows.Forms.TextBox
        Me.lblIDB = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblRB = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDatum = New System.Windows.Forms.DateTimePicker
        Me.btnBrisiretke = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DodajRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BrišisveretkeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dsPredatnice = New System.Data.DataSet
        Me.dsPrimka = New System.Data.DataSet
        Me.dsListe = New System.Data.DataSet
        Me.chkObrNiv = New System.Windows.Forms.CheckBox
        Me.GroupBox3.SuspendLayout()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dsPredatnice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsPrimka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(265, 437)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 172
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
        Me.ListBox1.Location = New System.Drawing.Point(8, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(72, 43)
        Me.ListBox1.TabIndex = 0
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
        Me.Table3.EditorStyle = Style3
        Me.Table3.EmptyRows = True
        Me.Table3.EvenRowStyle = Style4
        Me.Table3.ExpandColor = System.Drawing.Color.Black
        Me.Table3.ExtendRightColumn = True
        Me.Table3.FilterBarStyle = Style5
        Me.Table3.FooterStyle = Style6
        Me.Table3.GroupByCaption = "Drag a column header here to group by that column"
        Me.Table3.GroupStyle = Style7
        Me.Table3.HeadingStyle = Style8
        Me.Table3.HighLightRowStyle = Style9
        Me.Table3.Images.Add(CType(resources.GetObject("Table3.Images"), System.Drawing.Image))
        Me.Table3.InactiveStyle = Style10
        Me.Table3.Location = New System.Drawing.Point(783, 177)
        Me.Table3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.Table3.Name = "Table3"
        Me.Table3.OddRowStyle = Style11
        Me.Table3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.Table3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.Table3.PreviewInfo.ZoomFactor = 75
        Me.Table3.PrintInfo.PageSettings = CType(resources.GetObject("Table3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.Table3.PrintInfo.ShowOptionsDialog = False
        Me.Table3.RecordSelectors = False
        Me.Table3.RecordSelectorStyle = Style12
        Me.Table3.RecordSelectorWidth = 17
        Me.Table3.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.Table3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.Table3.RowHeight = 15
        Me.Table3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.Table3.SelectedStyle = Style13
        Me.Table3.Size = New System.Drawing.Size(592, 192)
        Me.Table3.Style = Style14
        Me.Table3.TabIndex = 171
        Me.Table3.Text = "C1TrueDBGrid2"
        Me.Table3.Visible = False
        Me.Table3.PropBag = resources.GetString("Table3.PropBag")
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowAddNew = True
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style15
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style16
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style17
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style18
        Me.C1TrueDBGrid1.FooterStyle = Style19
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style20
        Me.C1TrueDBGrid1.HeadingStyle = Style21
        Me.C1TrueDBGrid1.HighLightRowStyle = Style22
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style23
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(11, 127)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style24
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style25
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style26
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(829, 309)
        Me.C1TrueDBGrid1.Style = Style27
        Me.C1TrueDBGrid1.TabIndex = 0
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnListaRN)
        Me.GroupBox1.Controls.Add(Me.chkOmogIzm)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDokument)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtImeSkl2)
        Me.GroupBox1.Controls.Add(Me.lblIDB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblRB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtDatum)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(829, 110)
        Me.GroupBox1.TabIndex = 166
        Me.GroupBox1.TabStop = False
        '
        'btnListaRN
        '
        Me.btnListaRN.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnListaRN.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnListaRN.BorderHover = True
        Me.btnListaRN.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnListaRN.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnListaRN.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnListaRN.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnListaRN.DrawBorder = True
        Me.btnListaRN.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnListaRN.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnListaRN.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnListaRN.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnListaRN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnListaRN.Location = New System.Drawing.Point(654, 77)
        Me.btnListaRN.Name = "btnListaRN"
        Me.btnListaRN.Size = New System.Drawing.Size(158, 23)
        Me.btnListaRN.TabIndex = 171
        Me.btnListaRN.Text = "Preslikaj radni nalog >>"
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOmogIzm.Location = New System.Drawing.Point(702, 45)
        Me.chkOmogIzm.Name = "chkOmogIzm"
        Me.chkOmogIzm.Size = New System.Drawing.Size(110, 18)
        Me.chkOmogIzm.TabIndex = 158
        Me.chkOmogIzm.TabStop = False
        Me.chkOmogIzm.Text = "&Omogući izmjene"
        Me.chkOmogIzm.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(15, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 16)
        Me.Label5.TabIndex = 151
        Me.Label5.Text = "Dokument:"
        '
        'txtDokument
        '
        Me.txtDokument.Location = New System.Drawing.Point(96, 52)
        Me.txtDokument.MaxLength = 30
        Me.txtDokument.Name = "txtDokument"
        Me.txtDokument.Size = New System.Drawing.Size(304, 20)
        Me.txtDokument.TabIndex = 150
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(406, 77)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 22)
        Me.Button1.TabIndex = 149
        Me.Button1.Text = "&S"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(15, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 16)
        Me.Label3.TabIndex = 148
        Me.Label3.Text = "Na skladište:"
        '
        'txtImeSkl2
        '
        Me.txtImeSkl2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtImeSkl2.Location = New System.Drawing.Point(96, 78)
        Me.txtImeSkl2.MaxLength = 30
        Me.txtImeSkl2.Name = "txtImeSkl2"
        Me.txtImeSkl2.Size = New System.Drawing.Size(304, 20)
        Me.txtImeSkl2.TabIndex = 147
        '
        'lblIDB
        '
        Me.lblIDB.BackColor = System.Drawing.Color.Transparent
        Me.lblIDB.ForeColor = System.Drawing.Color.DimGray
        Me.lblIDB.Location = New System.Drawing.Point(81, 32)
        Me.lblIDB.Name = "lblIDB"
        Me.lblIDB.Size = New System.Drawing.Size(65, 16)
        Me.lblIDB.TabIndex = 143
        Me.lblIDB.Text = "lblIDB"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(15, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "ID broj:"
        '
        'lblRB
        '
        Me.lblRB.BackColor = System.Drawing.Color.Transparent
        Me.lblRB.ForeColor = System.Drawing.Color.Blue
        Me.lblRB.Location = New System.Drawing.Point(81, 16)
        Me.lblRB.Name = "lblRB"
        Me.lblRB.Size = New System.Drawing.Size(65, 16)
        Me.lblRB.TabIndex = 9
        Me.lblRB.Text = "lblRB"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(15, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Redni broj:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(622, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Datum knjiženja:"
        '
        'txtDatum
        '
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(724, 19)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.RightToLeftLayout = True
        Me.txtDatum.Size = New System.Drawing.Size(88, 20)
        Me.txtDatum.TabIndex = 6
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
        Me.btnBrisiretke.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnBrisiretke.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisiretke.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisiretke.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiretke.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisiretke.Location = New System.Drawing.Point(137, 479)
        Me.btnBrisiretke.Name = "btnBrisiretke"
        Me.btnBrisiretke.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisiretke.TabIndex = 169
        Me.btnBrisiretke.Text = "Briši sve retke"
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
        Me.btnBrisi.Location = New System.Drawing.Point(11, 479)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 168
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(11, 452)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 23)
        Me.btnDodaj.TabIndex = 167
        Me.btnDodaj.Text = "Dodaj redak"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(704, 479)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 165
        Me.btnOK.Text = "OK"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(704, 452)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 164
        Me.btnOdustani.Text = "Odustani"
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
        'dsPredatnice
        '
        Me.dsPredatnice.DataSetName = "dsPredatnice"
        Me.dsPredatnice.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsPrimka
        '
        Me.dsPrimka.DataSetName = "dsPrimka"
        Me.dsPrimka.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'chkObrNiv
        '
        Me.chkObrNiv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkObrNiv.Checked = True
        Me.chkObrNiv.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkObrNiv.Location = New System.Drawing.Point(453, 483)
        Me.chkObrNiv.Name = "chkObrNiv"
        Me.chkObrNiv.Size = New System.Drawing.Size(245, 17)
        Me.chkObrNiv.TabIndex = 173
        Me.chkObrNiv.Text = "Obračunaj i nivelacije na odredišnom skladištu"
        Me.chkObrNiv.UseVisualStyleBackColor = True
        '
        'frmPredatnica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 512)
        Me.Controls.Add(Me.chkObrNiv)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Table3)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBrisiretke)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPredatnica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Predatnica"
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dsPredatnice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsPrimka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
