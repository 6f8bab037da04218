Partial Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTrebovanjeVise))
        Dim Style31 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style30 As C1.Win.C1TrueDBGrid.Style
        Dim Style45 As C1.Win.C1TrueDBGrid.Style
        Dim Style46 As C1.Win.C1TrueDBGrid.Style
        Dim Style47 As C1.Win.C1TrueDBGrid.Style
        Dim Style48 As C1.Win.C1TrueDBGrid.Style
        Dim Style49 As C1.Win.C1TrueDBGrid.Style
        Dim Style50 As C1.Win.C1TrueDBGrid.Style
        Dim Style51 As C1.Win.C1TrueDBGrid.Style
        Dim Style52 As C1.Win.C1TrueDBGrid.Style
        Dim Style53 As C1.Win.C1TrueDBGrid.Style
        Dim Style32 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style54 As C1.Win.C1TrueDBGrid.Style
        Dim Style55 As C1.Win.C1TrueDBGrid.Style
        Dim Style56 As C1.Win.C1TrueDBGrid.Style
        Dim Style37 As C1.Win.C1TrueDBGrid.Style
        Dim Style57 As C1.Win.C1TrueDBGrid.Style
        Dim Style58 As C1.Win.C1TrueDBGrid.Style
        Dim Style59 As C1.Win.C1TrueDBGrid.Style
        Dim Style60 As C1.Win.C1TrueDBGrid.Style
        Dim Style61 As C1.Win.C1TrueDBGrid.Style
        Dim Style62 As C1.Win.C1TrueDBGrid.Style
        Dim Style38 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style63 As C1.Win.C1TrueDBGrid.Style
        Dim Style64 As C1.Win.C1TrueDBGrid.Style
        Dim Style65 As C1.Win.C1TrueDBGrid.Style
        Dim Style66 As C1.Win.C1TrueDBGrid.Style
        Dim Style67 As C1.Win.C1TrueDBGrid.Style
        Dim Style68 As C1.Win.C1TrueDBGrid.Style
        Dim Style36 As C1.Win.C1TrueDBGrid.Style
        Dim Style69 As C1.Win.C1TrueDBGrid.Style
        Dim Style70 As C1.Win.C1TrueDBGrid.Style
        Dim Style1 As C1.Win.C1TrueDBGrid.Style
        Dim Style39 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style40 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style41 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style42 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style43 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style44 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Style30 = New C1.Win.C1TrueDBGrid.Style
        Style45 = New C1.Win.C1TrueDBGrid.Style
        Style46 = New C1.Win.C1TrueDBGrid.Style
        Style47 = New C1.Win.C1TrueDBGrid.Style
        Style48 = New C1.Win.C1TrueDBGrid.Style
        Style49 = New C1.Win.C1TrueDBGrid.Style
        Style50 = New C1.Win.C1TrueDBGrid.Style
        Style51 = New C1.Win.C1TrueDBGrid.Style
        Style52 = New C1.Win.C1TrueDBGrid.Style
        Style53 = New C1.Win.C1TrueDBGrid.Style
        Style54 = New C1.Win.C1TrueDBGrid.Style
        Style55 = New C1.Win.C1TrueDBGrid.Style
        Style56 = New C1.Win.C1TrueDBGrid.Style
        Style37 = New C1.Win.C1TrueDBGrid.Style
        Style57 = New C1.Win.C1TrueDBGrid.Style
        Style58 = New C1.Win.C1TrueDBGrid.Style
        Style59 = New C1.Win.C1TrueDBGrid.Style
        Style60 = New C1.Win.C1TrueDBGrid.Style
        Style61 = New C1.Win.C1TrueDBGrid.Style
        Style62 = New C1.Win.C1TrueDBGrid.Style
        Style63 = New C1.Win.C1TrueDBGrid.Style
        Style64 = New C1.Win.C1TrueDBGrid.Style
        Style65 = New C1.Win.C1TrueDBGrid.Style
        Style66 = New C1.Win.C1TrueDBGrid.Style
        Style67 = New C1.Win.C1TrueDBGrid.Style
        Style68 = New C1.Win.C1TrueDBGrid.Style
        Style36 = New C1.Win.C1TrueDBGrid.Style
        Style69 = New C1.Win.C1TrueDBGrid.Style
        Style70 = New C1.Win.C1TrueDBGrid.Style
        Style1 = New C1.Win.C1TrueDBGrid.Style
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkOmogIzm = New System.Windows.Forms.CheckBox
        Me.grpProizvod = New System.Windows.Forms.GroupBox
        Me.lblIzdBrKom = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblNarBrKom = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblNazivProizvoda = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSifraProizvoda = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDokument = New System.Windows.Forms.TextBox
        Me.lblIDB = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblRB = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDatum = New System.Windows.Forms.DateTimePicker
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btnBrisProizv = New BHBut.BouncingHoverButton
        Me.btnDodProizv = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.grpMaterijali = New System.Windows.Forms.GroupBox
        Me.Table3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.btnListaNormativa = New System.Windows.Forms.Button
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnBrisiRedove = New BHBut.BouncingHoverButton
        Me.btnListRn = New System.Windows.Forms.Button
        Me.btnPovezi = New BHBut.BouncingHoverButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DodajRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiRedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.BrišisveRedoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dsListe = New System.Data.DataSet
        Me.dsTrebovanje = New System.Data.DataSet
        Me.GroupBox1.SuspendLayout()
        Me.grpProizvod.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMaterijali.SuspendLayout()
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsTrebovanje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOmogIzm)
        Me.GroupBox1.Controls.Add(Me.grpProizvod)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtDokument)
        Me.GroupBox1.Controls.Add(Me.lblIDB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblRB)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtDatum)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(941, 79)
        Me.GroupBox1.TabIndex = 201
        Me.GroupBox1.TabStop = False
        '
        'chkOmogIzm
        '
        Me.chkOmogIzm.BackColor = System.Drawing.Color.Transparent
        Me.chkOmogIzm.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOmogIzm.Location = New System.Drawing.Point(816, 53)
        Me.chkOmogIzm.Name = "chkOmogIzm"
        Me.chkOmogIzm.Size = New System.Drawing.Size(110, 18)
        Me.chkOmogIzm.TabIndex = 158
        Me.chkOmogIzm.TabStop = False
        Me.chkOmogIzm.Text = "&Omogući izmjene"
        Me.chkOmogIzm.UseVisualStyleBackColor = False
        '
        'grpProizvod
        '
        Me.grpProizvod.Controls.Add(Me.lblIzdBrKom)
        Me.grpProizvod.Controls.Add(Me.Label12)
        Me.grpProizvod.Controls.Add(Me.lblNarBrKom)
        Me.grpProizvod.Controls.Add(Me.Label10)
        Me.grpProizvod.Controls.Add(Me.lblNazivProizvoda)
        Me.grpProizvod.Controls.Add(Me.Label8)
        Me.grpProizvod.Controls.Add(Me.lblSifraProizvoda)
        Me.grpProizvod.Controls.Add(Me.Label5)
        Me.grpProizvod.Location = New System.Drawing.Point(388, 118)
        Me.grpProizvod.Name = "grpProizvod"
        Me.grpProizvod.Size = New System.Drawing.Size(299, 73)
        Me.grpProizvod.TabIndex = 147
        Me.grpProizvod.TabStop = False
        Me.grpProizvod.Text = "Proizvod"
        '
        'lblIzdBrKom
        '
        Me.lblIzdBrKom.BackColor = System.Drawing.Color.Transparent
        Me.lblIzdBrKom.ForeColor = System.Drawing.Color.Blue
        Me.lblIzdBrKom.Location = New System.Drawing.Point(139, 56)
        Me.lblIzdBrKom.Name = "lblIzdBrKom"
        Me.lblIzdBrKom.Size = New System.Drawing.Size(65, 16)
        Me.lblIzdBrKom.TabIndex = 17
        Me.lblIzdBrKom.Text = "lblIzdBrKom"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(10, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(105, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Izdat broj komada:"
        '
        'lblNarBrKom
        '
        Me.lblNarBrKom.BackColor = System.Drawing.Color.Transparent
        Me.lblNarBrKom.ForeColor = System.Drawing.Color.Blue
        Me.lblNarBrKom.Location = New System.Drawing.Point(139, 43)
        Me.lblNarBrKom.Name = "lblNarBrKom"
        Me.lblNarBrKom.Size = New System.Drawing.Size(65, 13)
        Me.lblNarBrKom.TabIndex = 15
        Me.lblNarBrKom.Text = "lblNarBrKom"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(10, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(136, 16)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Naručen broj komada:"
        '
        'lblNazivProizvoda
        '
        Me.lblNazivProizvoda.BackColor = System.Drawing.Color.Transparent
        Me.lblNazivProizvoda.ForeColor = System.Drawing.Color.Blue
        Me.lblNazivProizvoda.Location = New System.Drawing.Point(50, 29)
        Me.lblNazivProizvoda.Name = "lblNazivProizvoda"
        Me.lblNazivProizvoda.Size = New System.Drawing.Size(243, 13)
        Me.lblNazivProizvoda.TabIndex = 13
        Me.lblNazivProizvoda.Text = "lblNazivProizvoda"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(10, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Šifra:"
        '
        'lblSifraProizvoda
        '
        Me.lblSifraProizvoda.BackColor = System.Drawing.Color.Transparent
        Me.lblSifraProizvoda.ForeColor = System.Drawing.Color.Blue
        Me.lblSifraProizvoda.Location = New System.Drawing.Point(50, 15)
        Me.lblSifraProizvoda.Name = "lblSifraProizvoda"
        Me.lblSifraProizvoda.Size = New System.Drawing.Size(243, 16)
        Me.lblSifraProizvoda.TabIndex = 11
        Me.lblSifraProizvoda.Text = "lblSifraProizvoda"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(10, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Naziv:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(15, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 16)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "Dokument:"
        '
        'txtDokument
        '
        Me.txtDokument.Location = New System.Drawing.Point(84, 51)
        Me.txtDokument.MaxLength = 30
        Me.txtDokument.Name = "txtDokument"
        Me.txtDokument.Size = New System.Drawing.Size(280, 20)
        Me.txtDokument.TabIndex = 145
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
        Me.Label6.Location = New System.Drawing.Point(744, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Datum knjiženja:"
        '
        'txtDatum
        '
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(838, 17)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.RightToLeftLayout = True
        Me.txtDatum.Size = New System.Drawing.Size(88, 20)
        Me.txtDatum.TabIndex = 6
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnBrisProizv)
        Me.GroupBox5.Controls.Add(Me.btnDodProizv)
        Me.GroupBox5.Controls.Add(Me.C1TrueDBGrid2)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 94)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(940, 175)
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
        Me.btnBrisProizv.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnBrisProizv.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisProizv.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisProizv.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisProizv.Image = CType(resources.GetObject("btnBrisProizv.Image"), System.Drawing.Image)
        Me.btnBrisProizv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisProizv.Location = New System.Drawing.Point(120, 148)
        Me.btnBrisProizv.Name = "btnBrisProizv"
        Me.btnBrisProizv.Size = New System.Drawing.Size(103, 21)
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
        Me.btnDodProizv.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnDodProizv.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodProizv.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodProizv.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodProizv.Image = CType(resources.GetObject("btnDodProizv.Image"), System.Drawing.Image)
        Me.btnDodProizv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodProizv.Location = New System.Drawing.Point(12, 147)
        Me.btnDodProizv.Name = "btnDodProizv"
        Me.btnDodProizv.Size = New System.Drawing.Size(103, 21)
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
        Me.C1TrueDBGrid2.CaptionStyle = Style31
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.EditorStyle = Style32
        Me.C1TrueDBGrid2.EmptyRows = True
        Me.C1TrueDBGrid2.EvenRowStyle = Style38
        Me.C1TrueDBGrid2.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ExtendRightColumn = True
        Me.C1TrueDBGrid2.FilterBarStyle = Style39
        Me.C1TrueDBGrid2.FooterStyle = Style40
        Me.C1TrueDBGrid2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid2.GroupStyle = Style41
        Me.C1TrueDBGrid2.HeadingStyle = Style42
        Me.C1TrueDBGrid2.HighLightRowStyle = Style43
        Me.C1TrueDBGrid2.Images.Add(CType(resources.GetObject("C1TrueDBGrid2.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid2.InactiveStyle = Style44
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(12, 19)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.OddRowStyle = Style30
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid2.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid2.RecordSelectorStyle = Style45
        Me.C1TrueDBGrid2.RecordSelectorWidth = 17
        Me.C1TrueDBGrid2.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style46
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(913, 123)
        Me.C1TrueDBGrid2.Style = Style47
        Me.C1TrueDBGrid2.TabIndex = 183
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'grpMaterijali
        '
        Me.grpMaterijali.Controls.Add(Me.Table3)
        Me.grpMaterijali.Controls.Add(Me.C1TrueDBGrid1)
        Me.grpMaterijali.Controls.Add(Me.btnDodaj)
        Me.grpMaterijali.Controls.Add(Me.btnListaNormativa)
        Me.grpMaterijali.Controls.Add(Me.btnBrisi)
        Me.grpMaterijali.Controls.Add(Me.btnBrisiRedove)
        Me.grpMaterijali.Location = New System.Drawing.Point(13, 274)
        Me.grpMaterijali.Name = "grpMaterijali"
        Me.grpMaterijali.Size = New System.Drawing.Size(940, 253)
        Me.grpMaterijali.TabIndex = 206
        Me.grpMaterijali.TabStop = False
        Me.grpMaterijali.Text = "Materijali"
        '
        'Table3
        '
        Me.Table3.AllowColSelect = False
        Me.Table3.AllowRowSelect = False
        Me.Table3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.Table3.AllowUpdate = False
        Me.Table3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.Table3.CaptionHeight = 17
        Me.Table3.CaptionStyle = Style48
        Me.Table3.CollapseColor = System.Drawing.Color.Black
        Me.Table3.ColumnHeaders = False
        Me.Table3.DataMember = "KonPlan"
        Me.Table3.EditorStyle = Style49
        Me.Table3.EmptyRows = True
        Me.Table3.EvenRowStyle = Style50
        Me.Table3.ExpandColor = System.Drawing.Color.Black
        Me.Table3.ExtendRightColumn = True
        Me.Table3.FilterBarStyle = Style51
        Me.Table3.FooterStyle = Style52
        Me.Table3.GroupByCaption = "Drag a column header here to group by that column"
        Me.Table3.GroupStyle = Style53
        Me.Table3.HeadingStyle = Style54
        Me.Table3.HighLightRowStyle = Style55
        Me.Table3.Images.Add(CType(resources.GetObject("Table3.Images"), System.Drawing.Image))
        Me.Table3.InactiveStyle = Style56
        Me.Table3.Location = New System.Drawing.Point(836, 65)
        Me.Table3.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.Table3.Name = "Table3"
        Me.Table3.OddRowStyle = Style37
        Me.Table3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.Table3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.Table3.PreviewInfo.ZoomFactor = 75
        Me.Table3.PrintInfo.PageSettings = CType(resources.GetObject("Table3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.Table3.PrintInfo.ShowOptionsDialog = False
        Me.Table3.RecordSelectors = False
        Me.Table3.RecordSelectorStyle = Style57
        Me.Table3.RecordSelectorWidth = 17
        Me.Table3.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.Table3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.Table3.RowHeight = 15
        Me.Table3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.Table3.SelectedStyle = Style58
        Me.Table3.Size = New System.Drawing.Size(573, 192)
        Me.Table3.Style = Style59
        Me.Table3.TabIndex = 164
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
        Me.C1TrueDBGrid1.CaptionStyle = Style60
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style61
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style62
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style63
        Me.C1TrueDBGrid1.FooterStyle = Style64
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style65
        Me.C1TrueDBGrid1.HeadingStyle = Style66
        Me.C1TrueDBGrid1.HighLightRowStyle = Style67
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style68
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(11, 20)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style36
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style69
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style70
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(917, 194)
        Me.C1TrueDBGrid1.Style = Style1
        Me.C1TrueDBGrid1.TabIndex = 163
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(11, 220)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(103, 21)
        Me.btnDodaj.TabIndex = 157
        Me.btnDodaj.Text = "Dodaj redak"
        '
        'btnListaNormativa
        '
        Me.btnListaNormativa.Location = New System.Drawing.Point(356, 220)
        Me.btnListaNormativa.Name = "btnListaNormativa"
        Me.btnListaNormativa.Size = New System.Drawing.Size(165, 21)
        Me.btnListaNormativa.TabIndex = 165
        Me.btnListaNormativa.Text = "<<   Lista &normativa - proizvoda"
        Me.btnListaNormativa.UseVisualStyleBackColor = True
        Me.btnListaNormativa.Visible = False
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(119, 220)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(103, 21)
        Me.btnBrisi.TabIndex = 158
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
        Me.btnBrisiRedove.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnBrisiRedove.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisiRedove.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisiRedove.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisiRedove.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisiRedove.Location = New System.Drawing.Point(228, 220)
        Me.btnBrisiRedove.Name = "btnBrisiRedove"
        Me.btnBrisiRedove.Size = New System.Drawing.Size(113, 21)
        Me.btnBrisiRedove.TabIndex = 160
        Me.btnBrisiRedove.Text = "Briši sve retke"
        '
        'btnListRn
        '
        Me.btnListRn.Location = New System.Drawing.Point(13, 547)
        Me.btnListRn.Name = "btnListRn"
        Me.btnListRn.Size = New System.Drawing.Size(120, 23)
        Me.btnListRn.TabIndex = 204
        Me.btnListRn.Text = "<< Lista radnih naloga"
        Me.btnListRn.UseVisualStyleBackColor = True
        '
        'btnPovezi
        '
        Me.btnPovezi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPovezi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPovezi.BorderHover = True
        Me.btnPovezi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPovezi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPovezi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPovezi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPovezi.DrawBorder = True
        Me.btnPovezi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnPovezi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPovezi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPovezi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPovezi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPovezi.Location = New System.Drawing.Point(14, 574)
        Me.btnPovezi.Name = "btnPovezi"
        Me.btnPovezi.Size = New System.Drawing.Size(293, 23)
        Me.btnPovezi.TabIndex = 203
        Me.btnPovezi.Text = "&Poveži izdatnicu s pripadajućim radni nalogom >>"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(322, 531)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 202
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(817, 574)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 200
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(817, 547)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 199
        Me.btnOdustani.Text = "Odustani"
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
        'dsTrebovanje
        '
        Me.dsTrebovanje.DataSetName = "dsTrebovanje"
        Me.dsTrebovanje.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmTrebovanjeVise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 608)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.grpMaterijali)
        Me.Controls.Add(Me.btnListRn)
        Me.Controls.Add(Me.btnPovezi)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrebovanjeVise"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Izdatnica - više proizvoda"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpProizvod.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMaterijali.ResumeLayout(False)
        CType(Me.Table3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsTrebovanje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
