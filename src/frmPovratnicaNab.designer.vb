Partial Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPovratnicaNab))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style
        Dim Style18 As C1.Win.C1TrueDBGrid.Style
        Dim Style19 As C1.Win.C1TrueDBGrid.Style
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Style2 = New C1.Win.C1TrueDBGrid.Style
        Style3 = New C1.Win.C1TrueDBGrid.Style
        Style4 = New C1.Win.C1TrueDBGrid.Style
        Style5 = New C1.Win.C1TrueDBGrid.Style
        Style6 = New C1.Win.C1TrueDBGrid.Style
        Style7 = New C1.Win.C1TrueDBGrid.Style
        Style8 = New C1.Win.C1TrueDBGrid.Style
        Style9 = New C1.Win.C1TrueDBGrid.Style
        Style10 = New C1.Win.C1TrueDBGrid.Style
        Style11 = New C1.Win.C1TrueDBGrid.Style
        Style13 = New C1.Win.C1TrueDBGrid.Style
        Style14 = New C1.Win.C1TrueDBGrid.Style
        Style15 = New C1.Win.C1TrueDBGrid.Style
        Style16 = New C1.Win.C1TrueDBGrid.Style
        Style17 = New C1.Win.C1TrueDBGrid.Style
        Style18 = New C1.Win.C1TrueDBGrid.Style
        Style19 = New C1.Win.C1TrueDBGrid.Style
        Me.btnBrisiretke = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkOmogIzm = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblIdbVezni = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblIDB = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDokument = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblIDPartn = New System.Windows.Forms.Label
        Me.btnDobavljac = New BHBut.BouncingHoverButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDobavljac = New System.Windows.Forms.TextBox
        Me.lblRB = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDatum = New System.Windows.Forms.DateTimePicker
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DodajRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BrišisveretkeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dsListe = New System.Data.DataSet
        Me.dsPovratnicaNab = New System.Data.DataSet
        Me.Table3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.lblUkNV = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsPovratnicaNab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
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
        Me.btnBrisiretke.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnBrisiretke.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisiretke.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisiretke.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiretke.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisiretke.Location = New System.Drawing.Point(144, 478)
        Me.btnBrisiretke.Name = "btnBrisiretke"
        Me.btnBrisiretke.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisiretke.TabIndex = 150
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(18, 478)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 148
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(18, 451)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 23)
        Me.btnDodaj.TabIndex = 147
        Me.btnDodaj.Text = "Dodaj redak"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOmogIzm)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblIdbVezni)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblIDB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.lblRB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDatum)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(851, 131)
        Me.GroupBox1.TabIndex = 146
        Me.GroupBox1.TabStop = False
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOmogIzm.Location = New System.Drawing.Point(725, 45)
        Me.chkOmogIzm.Name = "chkOmogIzm"
        Me.chkOmogIzm.Size = New System.Drawing.Size(110, 18)
        Me.chkOmogIzm.TabIndex = 158
        Me.chkOmogIzm.TabStop = False
        Me.chkOmogIzm.Text = "&Omogući izmjene"
        Me.chkOmogIzm.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(701, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 16)
        Me.Label6.TabIndex = 146
        Me.Label6.Text = "Datum:"
        '
        'lblIdbVezni
        '
        Me.lblIdbVezni.BackColor = System.Drawing.Color.Transparent
        Me.lblIdbVezni.ForeColor = System.Drawing.Color.DimGray
        Me.lblIdbVezni.Location = New System.Drawing.Point(330, 16)
        Me.lblIdbVezni.Name = "lblIdbVezni"
        Me.lblIdbVezni.Size = New System.Drawing.Size(93, 16)
        Me.lblIdbVezni.TabIndex = 145
        Me.lblIdbVezni.Text = "lblIdbVezni"
        Me.lblIdbVezni.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(195, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 16)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "ID broj vezne prjemnice:"
        Me.Label3.Visible = False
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtDokument)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.lblIDPartn)
        Me.GroupBox2.Controls.Add(Me.btnDobavljac)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtDobavljac)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(18, 50)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(421, 71)
        Me.GroupBox2.TabIndex = 138
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 16)
        Me.Label2.TabIndex = 144
        Me.Label2.Text = "Dokument:"
        '
        'txtDokument
        '
        Me.txtDokument.Location = New System.Drawing.Point(75, 19)
        Me.txtDokument.MaxLength = 30
        Me.txtDokument.Name = "txtDokument"
        Me.txtDokument.Size = New System.Drawing.Size(304, 20)
        Me.txtDokument.TabIndex = 143
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.Color.Gray
        Me.Label29.Location = New System.Drawing.Point(439, 31)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 16)
        Me.Label29.TabIndex = 140
        Me.Label29.Text = "IDPartn:"
        '
        'lblIDPartn
        '
        Me.lblIDPartn.BackColor = System.Drawing.Color.Transparent
        Me.lblIDPartn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIDPartn.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblIDPartn.Location = New System.Drawing.Point(493, 31)
        Me.lblIDPartn.Name = "lblIDPartn"
        Me.lblIDPartn.Size = New System.Drawing.Size(56, 18)
        Me.lblIDPartn.TabIndex = 139
        Me.lblIDPartn.Text = "lblIDPartn"
        '
        'btnDobavljac
        '
        Me.btnDobavljac.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnDobavljac.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnDobavljac.BorderHover = True
        Me.btnDobavljac.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnDobavljac.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.btnDobavljac.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnDobavljac.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnDobavljac.DrawBorder = True
        Me.btnDobavljac.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnDobavljac.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDobavljac.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDobavljac.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDobavljac.Image = CType(resources.GetObject("btnDobavljac.Image"), System.Drawing.Image)
        Me.btnDobavljac.Location = New System.Drawing.Point(385, 44)
        Me.btnDobavljac.Name = "btnDobavljac"
        Me.btnDobavljac.Size = New System.Drawing.Size(20, 20)
        Me.btnDobavljac.TabIndex = 138
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(6, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 16)
        Me.Label9.TabIndex = 137
        Me.Label9.Text = "Dobavljač:"
        '
        'txtDobavljac
        '
        Me.txtDobavljac.Location = New System.Drawing.Point(75, 45)
        Me.txtDobavljac.MaxLength = 100
        Me.txtDobavljac.Name = "txtDobavljac"
        Me.txtDobavljac.Size = New System.Drawing.Size(304, 20)
        Me.txtDobavljac.TabIndex = 136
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
        'txtDatum
        '
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(747, 19)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.RightToLeftLayout = True
        Me.txtDatum.Size = New System.Drawing.Size(88, 20)
        Me.txtDatum.TabIndex = 6
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowAddNew = True
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style12
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style20
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style21
        Me.C1TrueDBGrid1.FooterStyle = Style22
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style23
        Me.C1TrueDBGrid1.HeadingStyle = Style24
        Me.C1TrueDBGrid1.HighLightRowStyle = Style25
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style26
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(18, 150)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style2
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style3
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style4
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(851, 277)
        Me.C1TrueDBGrid1.Style = Style5
        Me.C1TrueDBGrid1.TabIndex = 145
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(732, 452)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 143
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(732, 479)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 144
        Me.btnOK.Text = "OK"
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
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsPovratnicaNab
        '
        Me.dsPovratnicaNab.DataSetName = "dsPovratnicaNab"
        Me.dsPovratnicaNab.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Table3
        '
        Me.Table3.AllowColSelect = False
        Me.Table3.AllowRowSelect = False
        Me.Table3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.Table3.AllowUpdate = False
        Me.Table3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Table3.CaptionHeight = 17
        Me.Table3.CaptionStyle = Style6
        Me.Table3.CollapseColor = System.Drawing.Color.Black
        Me.Table3.ColumnHeaders = False
        Me.Table3.DataMember = "KonPlan"
        Me.Table3.EditorStyle = Style7
        Me.Table3.EmptyRows = True
        Me.Table3.EvenRowStyle = Style8
        Me.Table3.ExpandColor = System.Drawing.Color.Black
        Me.Table3.ExtendRightColumn = True
        Me.Table3.FilterBarStyle = Style9
        Me.Table3.FooterStyle = Style10
        Me.Table3.GroupByCaption = "Drag a column header here to group by that column"
        Me.Table3.GroupStyle = Style11
        Me.Table3.HeadingStyle = Style13
        Me.Table3.HighLightRowStyle = Style14
        Me.Table3.Images.Add(CType(resources.GetObject("Table3.Images"), System.Drawing.Image))
        Me.Table3.InactiveStyle = Style15
        Me.Table3.Location = New System.Drawing.Point(874, 185)
        Me.Table3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.Table3.Name = "Table3"
        Me.Table3.OddRowStyle = Style16
        Me.Table3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.Table3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.Table3.PreviewInfo.ZoomFactor = 75
        Me.Table3.PrintInfo.PageSettings = CType(resources.GetObject("Table3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.Table3.PrintInfo.ShowOptionsDialog = False
        Me.Table3.RecordSelectors = False
        Me.Table3.RecordSelectorStyle = Style17
        Me.Table3.RecordSelectorWidth = 17
        Me.Table3.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.Table3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.Table3.RowHeight = 15
        Me.Table3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.Table3.SelectedStyle = Style18
        Me.Table3.Size = New System.Drawing.Size(592, 192)
        Me.Table3.Style = Style19
        Me.Table3.TabIndex = 151
        Me.Table3.Text = "C1TrueDBGrid2"
        Me.Table3.Visible = False
        Me.Table3.PropBag = resources.GetString("Table3.PropBag")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(281, 436)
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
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
        'lblUkNV
        '
        Me.lblUkNV.ForeColor = System.Drawing.Color.Blue
        Me.lblUkNV.Location = New System.Drawing.Point(744, 430)
        Me.lblUkNV.Name = "lblUkNV"
        Me.lblUkNV.Size = New System.Drawing.Size(124, 15)
        Me.lblUkNV.TabIndex = 156
        Me.lblUkNV.Text = "lblUkNV"
        Me.lblUkNV.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPovratnicaNab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 512)
        Me.Controls.Add(Me.lblUkNV)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnBrisiretke)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.Table3)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPovratnicaNab"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Povratnica primljenog materijala"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsPovratnicaNab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
