<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKartica
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKartica))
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
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.dsKartica = New System.Data.DataSet
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.btnPeriod = New BHBut.BouncingHoverButton
        Me.lblSifra = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblArtikl = New System.Windows.Forms.Label
        Me.lblSpec = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.lblIspravke = New System.Windows.Forms.Label
        Me.btnObracunaj = New BHBut.BouncingHoverButton
        Me.grpUkNC = New System.Windows.Forms.GroupBox
        Me.lblUkRazduzenjeNV = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblukZaduzenjeNV = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblukIzlaz = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblukUlaz = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpPeriod = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblNoviSld = New System.Windows.Forms.Label
        Me.lblPrometSld = New System.Windows.Forms.Label
        Me.lblPretSld = New System.Windows.Forms.Label
        Me.lblNovoSt = New System.Windows.Forms.Label
        Me.lblPrometSt = New System.Windows.Forms.Label
        Me.lblPretSt = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.grpUkNC.SuspendLayout()
        Me.grpPeriod.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.AlternatingRows = True
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 80)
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
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style12
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(896, 501)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 0
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'dsKartica
        '
        Me.dsKartica.DataSetName = "dsKartica"
        Me.dsKartica.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblPeriod)
        Me.GroupBox1.Controls.Add(Me.btnPeriod)
        Me.GroupBox1.Controls.Add(Me.lblSifra)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblArtikl)
        Me.GroupBox1.Controls.Add(Me.lblSpec)
        Me.GroupBox1.Controls.Add(Me.lblNaziv)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(696, 67)
        Me.GroupBox1.TabIndex = 138
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(546, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 50)
        Me.Label4.TabIndex = 141
        '
        'lblPeriod
        '
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriod.Location = New System.Drawing.Point(557, 36)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(133, 26)
        Me.lblPeriod.TabIndex = 140
        Me.lblPeriod.Text = "lblPeriod"
        '
        'btnPeriod
        '
        Me.btnPeriod.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPeriod.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPeriod.BorderHover = True
        Me.btnPeriod.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPeriod.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPeriod.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPeriod.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPeriod.DrawBorder = True
        Me.btnPeriod.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnPeriod.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPeriod.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPeriod.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPeriod.Image = CType(resources.GetObject("btnPeriod.Image"), System.Drawing.Image)
        Me.btnPeriod.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPeriod.Location = New System.Drawing.Point(560, 11)
        Me.btnPeriod.Name = "btnPeriod"
        Me.btnPeriod.Size = New System.Drawing.Size(118, 22)
        Me.btnPeriod.TabIndex = 139
        Me.btnPeriod.Text = "Period"
        Me.btnPeriod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSifra
        '
        Me.lblSifra.AutoSize = True
        Me.lblSifra.ForeColor = System.Drawing.Color.Blue
        Me.lblSifra.Location = New System.Drawing.Point(84, 9)
        Me.lblSifra.Name = "lblSifra"
        Me.lblSifra.Size = New System.Drawing.Size(38, 13)
        Me.lblSifra.TabIndex = 7
        Me.lblSifra.Text = "lblSifra"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Šifra:"
        '
        'lblArtikl
        '
        Me.lblArtikl.AutoSize = True
        Me.lblArtikl.ForeColor = System.Drawing.Color.Blue
        Me.lblArtikl.Location = New System.Drawing.Point(84, 35)
        Me.lblArtikl.Name = "lblArtikl"
        Me.lblArtikl.Size = New System.Drawing.Size(40, 13)
        Me.lblArtikl.TabIndex = 5
        Me.lblArtikl.Text = "lblArtikl"
        '
        'lblSpec
        '
        Me.lblSpec.AutoSize = True
        Me.lblSpec.ForeColor = System.Drawing.Color.Blue
        Me.lblSpec.Location = New System.Drawing.Point(84, 48)
        Me.lblSpec.Name = "lblSpec"
        Me.lblSpec.Size = New System.Drawing.Size(42, 13)
        Me.lblSpec.TabIndex = 4
        Me.lblSpec.Text = "lblSpec"
        '
        'lblNaziv
        '
        Me.lblNaziv.AutoSize = True
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(84, 22)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(44, 13)
        Me.lblNaziv.TabIndex = 3
        Me.lblNaziv.Text = "lblNaziv"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Specifikacija:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Artikl:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Naziv:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Location = New System.Drawing.Point(720, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(188, 66)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Prikaz"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(14, 43)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "&Prodajne cijene"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(14, 28)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "&Nabavne cijene"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(14, 13)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(44, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "&Sve"
        Me.RadioButton1.UseVisualStyleBackColor = True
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(806, 599)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(102, 23)
        Me.btnIzlaz.TabIndex = 139
        Me.btnIzlaz.Text = "Izlaz"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 587)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 155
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
        Me.btnBrisi.Location = New System.Drawing.Point(327, 599)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 21)
        Me.btnBrisi.TabIndex = 158
        Me.btnBrisi.Text = "Briši redak"
        Me.btnBrisi.Visible = False
        '
        'lblIspravke
        '
        Me.lblIspravke.AutoSize = True
        Me.lblIspravke.Location = New System.Drawing.Point(213, 601)
        Me.lblIspravke.Name = "lblIspravke"
        Me.lblIspravke.Size = New System.Drawing.Size(48, 13)
        Me.lblIspravke.TabIndex = 157
        Me.lblIspravke.Text = "Ispravke"
        '
        'btnObracunaj
        '
        Me.btnObracunaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnObracunaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnObracunaj.BorderHover = True
        Me.btnObracunaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnObracunaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnObracunaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnObracunaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnObracunaj.DrawBorder = True
        Me.btnObracunaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnObracunaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnObracunaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnObracunaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnObracunaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnObracunaj.Location = New System.Drawing.Point(327, 625)
        Me.btnObracunaj.Name = "btnObracunaj"
        Me.btnObracunaj.Size = New System.Drawing.Size(120, 21)
        Me.btnObracunaj.TabIndex = 159
        Me.btnObracunaj.Text = "Obračunaj ispočetka"
        Me.btnObracunaj.Visible = False
        '
        'grpUkNC
        '
        Me.grpUkNC.Controls.Add(Me.lblUkRazduzenjeNV)
        Me.grpUkNC.Controls.Add(Me.Label12)
        Me.grpUkNC.Controls.Add(Me.lblukZaduzenjeNV)
        Me.grpUkNC.Controls.Add(Me.Label10)
        Me.grpUkNC.Controls.Add(Me.lblukIzlaz)
        Me.grpUkNC.Controls.Add(Me.Label8)
        Me.grpUkNC.Controls.Add(Me.lblukUlaz)
        Me.grpUkNC.Controls.Add(Me.Label6)
        Me.grpUkNC.Location = New System.Drawing.Point(547, 587)
        Me.grpUkNC.Name = "grpUkNC"
        Me.grpUkNC.Size = New System.Drawing.Size(248, 66)
        Me.grpUkNC.TabIndex = 161
        Me.grpUkNC.TabStop = False
        '
        'lblUkRazduzenjeNV
        '
        Me.lblUkRazduzenjeNV.ForeColor = System.Drawing.Color.Blue
        Me.lblUkRazduzenjeNV.Location = New System.Drawing.Point(140, 50)
        Me.lblUkRazduzenjeNV.Name = "lblUkRazduzenjeNV"
        Me.lblUkRazduzenjeNV.Size = New System.Drawing.Size(101, 13)
        Me.lblUkRazduzenjeNV.TabIndex = 15
        Me.lblUkRazduzenjeNV.Text = "lblUkRazduzenjeNV"
        Me.lblUkRazduzenjeNV.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Razduženje NV:"
        '
        'lblukZaduzenjeNV
        '
        Me.lblukZaduzenjeNV.ForeColor = System.Drawing.Color.Blue
        Me.lblukZaduzenjeNV.Location = New System.Drawing.Point(140, 38)
        Me.lblukZaduzenjeNV.Name = "lblukZaduzenjeNV"
        Me.lblukZaduzenjeNV.Size = New System.Drawing.Size(101, 13)
        Me.lblukZaduzenjeNV.TabIndex = 13
        Me.lblukZaduzenjeNV.Text = "lblukZaduzenjeNV"
        Me.lblukZaduzenjeNV.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Zaduženje NV:"
        '
        'lblukIzlaz
        '
        Me.lblukIzlaz.AutoEllipsis = True
        Me.lblukIzlaz.ForeColor = System.Drawing.Color.Blue
        Me.lblukIzlaz.Location = New System.Drawing.Point(140, 25)
        Me.lblukIzlaz.Name = "lblukIzlaz"
        Me.lblukIzlaz.Size = New System.Drawing.Size(101, 13)
        Me.lblukIzlaz.TabIndex = 11
        Me.lblukIzlaz.Text = "lblukIzlaz"
        Me.lblukIzlaz.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Izlaz:"
        '
        'lblukUlaz
        '
        Me.lblukUlaz.ForeColor = System.Drawing.Color.Blue
        Me.lblukUlaz.Location = New System.Drawing.Point(140, 12)
        Me.lblukUlaz.Name = "lblukUlaz"
        Me.lblukUlaz.Size = New System.Drawing.Size(101, 13)
        Me.lblukUlaz.TabIndex = 9
        Me.lblukUlaz.Text = "lblukUlaz"
        Me.lblukUlaz.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Ulaz:"
        '
        'grpPeriod
        '
        Me.grpPeriod.Controls.Add(Me.Label15)
        Me.grpPeriod.Controls.Add(Me.Label13)
        Me.grpPeriod.Controls.Add(Me.Label11)
        Me.grpPeriod.Controls.Add(Me.lblNoviSld)
        Me.grpPeriod.Controls.Add(Me.lblPrometSld)
        Me.grpPeriod.Controls.Add(Me.lblPretSld)
        Me.grpPeriod.Controls.Add(Me.lblNovoSt)
        Me.grpPeriod.Controls.Add(Me.lblPrometSt)
        Me.grpPeriod.Controls.Add(Me.lblPretSt)
        Me.grpPeriod.Controls.Add(Me.Label14)
        Me.grpPeriod.Controls.Add(Me.Label9)
        Me.grpPeriod.Controls.Add(Me.Label7)
        Me.grpPeriod.Location = New System.Drawing.Point(260, 348)
        Me.grpPeriod.Name = "grpPeriod"
        Me.grpPeriod.Size = New System.Drawing.Size(342, 66)
        Me.grpPeriod.TabIndex = 162
        Me.grpPeriod.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(172, 42)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Novi saldo:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(172, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Preth.saldo:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Novo stanje:"
        '
        'lblNoviSld
        '
        Me.lblNoviSld.ForeColor = System.Drawing.Color.Blue
        Me.lblNoviSld.Location = New System.Drawing.Point(226, 42)
        Me.lblNoviSld.Name = "lblNoviSld"
        Me.lblNoviSld.Size = New System.Drawing.Size(101, 13)
        Me.lblNoviSld.TabIndex = 20
        Me.lblNoviSld.Text = "lblNoviSld"
        Me.lblNoviSld.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrometSld
        '
        Me.lblPrometSld.ForeColor = System.Drawing.Color.Blue
        Me.lblPrometSld.Location = New System.Drawing.Point(226, 29)
        Me.lblPrometSld.Name = "lblPrometSld"
        Me.lblPrometSld.Size = New System.Drawing.Size(101, 13)
        Me.lblPrometSld.TabIndex = 19
        Me.lblPrometSld.Text = "lblPrometSld"
        Me.lblPrometSld.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPretSld
        '
        Me.lblPretSld.ForeColor = System.Drawing.Color.Blue
        Me.lblPretSld.Location = New System.Drawing.Point(226, 16)
        Me.lblPretSld.Name = "lblPretSld"
        Me.lblPretSld.Size = New System.Drawing.Size(101, 13)
        Me.lblPretSld.TabIndex = 18
        Me.lblPretSld.Text = "lblPretSld"
        Me.lblPretSld.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNovoSt
        '
        Me.lblNovoSt.ForeColor = System.Drawing.Color.Blue
        Me.lblNovoSt.Location = New System.Drawing.Point(64, 42)
        Me.lblNovoSt.Name = "lblNovoSt"
        Me.lblNovoSt.Size = New System.Drawing.Size(101, 13)
        Me.lblNovoSt.TabIndex = 17
        Me.lblNovoSt.Text = "lblNovoSt"
        Me.lblNovoSt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrometSt
        '
        Me.lblPrometSt.ForeColor = System.Drawing.Color.Blue
        Me.lblPrometSt.Location = New System.Drawing.Point(64, 29)
        Me.lblPrometSt.Name = "lblPrometSt"
        Me.lblPrometSt.Size = New System.Drawing.Size(101, 13)
        Me.lblPrometSt.TabIndex = 16
        Me.lblPrometSt.Text = "lblPrometSt"
        Me.lblPrometSt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPretSt
        '
        Me.lblPretSt.ForeColor = System.Drawing.Color.Blue
        Me.lblPretSt.Location = New System.Drawing.Point(65, 16)
        Me.lblPretSt.Name = "lblPretSt"
        Me.lblPretSt.Size = New System.Drawing.Size(101, 13)
        Me.lblPretSt.TabIndex = 15
        Me.lblPretSt.Text = "lblPretSt"
        Me.lblPretSt.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(172, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Promet:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Promet:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Preth.stanje:"
        '
        'frmKartica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(920, 665)
        Me.Controls.Add(Me.grpPeriod)
        Me.Controls.Add(Me.grpUkNC)
        Me.Controls.Add(Me.btnObracunaj)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.lblIspravke)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKartica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kartica robe"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.grpUkNC.ResumeLayout(False)
        Me.grpUkNC.PerformLayout()
        Me.grpPeriod.ResumeLayout(False)
        Me.grpPeriod.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsKartica As System.Data.DataSet
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblArtikl As System.Windows.Forms.Label
    Friend WithEvents lblSpec As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents lblIspravke As System.Windows.Forms.Label
    Friend WithEvents btnObracunaj As BHBut.BouncingHoverButton
    Friend WithEvents lblSifra As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpUkNC As System.Windows.Forms.GroupBox
    Friend WithEvents lblUkRazduzenjeNV As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblukZaduzenjeNV As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblukIzlaz As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblukUlaz As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents btnPeriod As BHBut.BouncingHoverButton
    Friend WithEvents grpPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoviSld As System.Windows.Forms.Label
    Friend WithEvents lblPrometSld As System.Windows.Forms.Label
    Friend WithEvents lblPretSld As System.Windows.Forms.Label
    Friend WithEvents lblNovoSt As System.Windows.Forms.Label
    Friend WithEvents lblPrometSt As System.Windows.Forms.Label
    Friend WithEvents lblPretSt As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
End Class
