<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDnevnik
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDnevnik))
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style21 As C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style111 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style112 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Style21 = New C1.Win.C1TrueDBGrid.Style()
        Style3 = New C1.Win.C1TrueDBGrid.Style()
        Style4 = New C1.Win.C1TrueDBGrid.Style()
        Style5 = New C1.Win.C1TrueDBGrid.Style()
        Me.btnIzlaz = New BHBut.BouncingHoverButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblIzdvajanja = New System.Windows.Forms.Label()
        Me.btnIzdvajanja = New BHBut.BouncingHoverButton()
        Me.picOsmijeh = New System.Windows.Forms.PictureBox()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.btnPeriod = New BHBut.BouncingHoverButton()
        Me.dsDnevnik = New System.Data.DataSet()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnNaPrinter = New BHBut.BouncingHoverButton()
        Me.btnNaEkran = New BHBut.BouncingHoverButton()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblIspravke = New System.Windows.Forms.Label()
        Me.btnBrisi = New BHBut.BouncingHoverButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.pnlNC = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblZadNV = New System.Windows.Forms.Label()
        Me.lblRazdNV = New System.Windows.Forms.Label()
        Me.lblRazlNV = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlPC = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblRazlPV = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblZadPV = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblRazdPV = New System.Windows.Forms.Label()
        Me.btnSrediDatume = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.dsListe = New System.Data.DataSet()
        Me.btnProvjeriSifre = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picOsmijeh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDnevnik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlNC.SuspendLayout()
        Me.pnlPC.SuspendLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.btnIzlaz.Location = New System.Drawing.Point(787, 602)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(122, 23)
        Me.btnIzlaz.TabIndex = 143
        Me.btnIzlaz.Text = "Izlaz"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Location = New System.Drawing.Point(721, 7)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(188, 66)
        Me.GroupBox2.TabIndex = 140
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
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.AlternatingRows = True
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style11
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style1
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style6
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style7
        Me.C1TrueDBGrid1.FooterStyle = Style8
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style9
        Me.C1TrueDBGrid1.HeadingStyle = Style10
        Me.C1TrueDBGrid1.HighLightRowStyle = Style111
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style112
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(13, 85)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style21
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75.0R
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style3
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style4
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(896, 503)
        Me.C1TrueDBGrid1.Style = Style5
        Me.C1TrueDBGrid1.TabIndex = 141
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblIzdvajanja)
        Me.GroupBox1.Controls.Add(Me.btnIzdvajanja)
        Me.GroupBox1.Controls.Add(Me.picOsmijeh)
        Me.GroupBox1.Controls.Add(Me.lblPeriod)
        Me.GroupBox1.Controls.Add(Me.btnPeriod)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(702, 67)
        Me.GroupBox1.TabIndex = 142
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(492, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 27)
        Me.Button1.TabIndex = 170
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblIzdvajanja
        '
        Me.lblIzdvajanja.BackColor = System.Drawing.Color.Transparent
        Me.lblIzdvajanja.ForeColor = System.Drawing.Color.Blue
        Me.lblIzdvajanja.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblIzdvajanja.Location = New System.Drawing.Point(136, 40)
        Me.lblIzdvajanja.Name = "lblIzdvajanja"
        Me.lblIzdvajanja.Size = New System.Drawing.Size(493, 15)
        Me.lblIzdvajanja.TabIndex = 169
        Me.lblIzdvajanja.Text = "lblIzdvajanja"
        '
        'btnIzdvajanja
        '
        Me.btnIzdvajanja.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnIzdvajanja.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnIzdvajanja.BorderHover = True
        Me.btnIzdvajanja.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnIzdvajanja.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnIzdvajanja.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnIzdvajanja.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnIzdvajanja.DrawBorder = True
        Me.btnIzdvajanja.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnIzdvajanja.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzdvajanja.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzdvajanja.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzdvajanja.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzdvajanja.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzdvajanja.Location = New System.Drawing.Point(12, 36)
        Me.btnIzdvajanja.Name = "btnIzdvajanja"
        Me.btnIzdvajanja.Size = New System.Drawing.Size(118, 22)
        Me.btnIzdvajanja.TabIndex = 168
        Me.btnIzdvajanja.Text = "&Izdvajanja"
        Me.btnIzdvajanja.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picOsmijeh
        '
        Me.picOsmijeh.BackColor = System.Drawing.Color.Transparent
        Me.picOsmijeh.Image = CType(resources.GetObject("picOsmijeh.Image"), System.Drawing.Image)
        Me.picOsmijeh.Location = New System.Drawing.Point(635, 3)
        Me.picOsmijeh.Name = "picOsmijeh"
        Me.picOsmijeh.Size = New System.Drawing.Size(75, 69)
        Me.picOsmijeh.TabIndex = 167
        Me.picOsmijeh.TabStop = False
        '
        'lblPeriod
        '
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriod.Location = New System.Drawing.Point(136, 18)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(538, 15)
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
        Me.btnPeriod.Location = New System.Drawing.Point(12, 13)
        Me.btnPeriod.Name = "btnPeriod"
        Me.btnPeriod.Size = New System.Drawing.Size(118, 22)
        Me.btnPeriod.TabIndex = 139
        Me.btnPeriod.Text = "Period"
        Me.btnPeriod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dsDnevnik
        '
        Me.dsDnevnik.DataSetName = "dsDnevnik"
        Me.dsDnevnik.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 594)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 154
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
        'lblIspravke
        '
        Me.lblIspravke.AutoSize = True
        Me.lblIspravke.Location = New System.Drawing.Point(208, 604)
        Me.lblIspravke.Name = "lblIspravke"
        Me.lblIspravke.Size = New System.Drawing.Size(48, 13)
        Me.lblIspravke.TabIndex = 155
        Me.lblIspravke.Text = "Ispravke"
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
        Me.btnBrisi.Location = New System.Drawing.Point(195, 620)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 21)
        Me.btnBrisi.TabIndex = 156
        Me.btnBrisi.Text = "Briši redak"
        Me.btnBrisi.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.pnlNC)
        Me.GroupBox4.Controls.Add(Me.pnlPC)
        Me.GroupBox4.Location = New System.Drawing.Point(345, 590)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(428, 70)
        Me.GroupBox4.TabIndex = 157
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'pnlNC
        '
        Me.pnlNC.Controls.Add(Me.Label1)
        Me.pnlNC.Controls.Add(Me.Label2)
        Me.pnlNC.Controls.Add(Me.lblZadNV)
        Me.pnlNC.Controls.Add(Me.lblRazdNV)
        Me.pnlNC.Controls.Add(Me.lblRazlNV)
        Me.pnlNC.Controls.Add(Me.Label7)
        Me.pnlNC.Controls.Add(Me.Label12)
        Me.pnlNC.Location = New System.Drawing.Point(9, 17)
        Me.pnlNC.Name = "pnlNC"
        Me.pnlNC.Size = New System.Drawing.Size(203, 44)
        Me.pnlNC.TabIndex = 160
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Zaduženje (NV)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Razduženje (NV)"
        '
        'lblZadNV
        '
        Me.lblZadNV.ForeColor = System.Drawing.Color.Blue
        Me.lblZadNV.Location = New System.Drawing.Point(63, 0)
        Me.lblZadNV.Name = "lblZadNV"
        Me.lblZadNV.Size = New System.Drawing.Size(134, 13)
        Me.lblZadNV.TabIndex = 10
        Me.lblZadNV.Text = "lblZadNV"
        Me.lblZadNV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRazdNV
        '
        Me.lblRazdNV.ForeColor = System.Drawing.Color.Blue
        Me.lblRazdNV.Location = New System.Drawing.Point(63, 13)
        Me.lblRazdNV.Name = "lblRazdNV"
        Me.lblRazdNV.Size = New System.Drawing.Size(134, 13)
        Me.lblRazdNV.TabIndex = 11
        Me.lblRazdNV.Text = "lblRazdNV"
        Me.lblRazdNV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRazlNV
        '
        Me.lblRazlNV.ForeColor = System.Drawing.Color.Blue
        Me.lblRazlNV.Location = New System.Drawing.Point(63, 27)
        Me.lblRazlNV.Name = "lblRazlNV"
        Me.lblRazlNV.Size = New System.Drawing.Size(134, 13)
        Me.lblRazlNV.TabIndex = 24
        Me.lblRazlNV.Text = "lblRazlNV"
        Me.lblRazlNV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Silver
        Me.Label7.Location = New System.Drawing.Point(4, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(192, 1)
        Me.Label7.TabIndex = 22
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(2, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Razlika:"
        '
        'pnlPC
        '
        Me.pnlPC.Controls.Add(Me.Label5)
        Me.pnlPC.Controls.Add(Me.lblRazlPV)
        Me.pnlPC.Controls.Add(Me.Label6)
        Me.pnlPC.Controls.Add(Me.Label16)
        Me.pnlPC.Controls.Add(Me.lblZadPV)
        Me.pnlPC.Controls.Add(Me.Label17)
        Me.pnlPC.Controls.Add(Me.lblRazdPV)
        Me.pnlPC.Location = New System.Drawing.Point(224, 13)
        Me.pnlPC.Name = "pnlPC"
        Me.pnlPC.Size = New System.Drawing.Size(196, 49)
        Me.pnlPC.TabIndex = 159
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Zaduženje (PV)"
        '
        'lblRazlPV
        '
        Me.lblRazlPV.ForeColor = System.Drawing.Color.Blue
        Me.lblRazlPV.Location = New System.Drawing.Point(95, 31)
        Me.lblRazlPV.Name = "lblRazlPV"
        Me.lblRazlPV.Size = New System.Drawing.Size(91, 13)
        Me.lblRazlPV.TabIndex = 30
        Me.lblRazlPV.Text = "lblRazlPV"
        Me.lblRazlPV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Razduženje (PV)"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Razlika:"
        '
        'lblZadPV
        '
        Me.lblZadPV.ForeColor = System.Drawing.Color.Blue
        Me.lblZadPV.Location = New System.Drawing.Point(95, 4)
        Me.lblZadPV.Name = "lblZadPV"
        Me.lblZadPV.Size = New System.Drawing.Size(91, 13)
        Me.lblZadPV.TabIndex = 14
        Me.lblZadPV.Text = "lblZadPV"
        Me.lblZadPV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Silver
        Me.Label17.Location = New System.Drawing.Point(5, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(181, 1)
        Me.Label17.TabIndex = 28
        '
        'lblRazdPV
        '
        Me.lblRazdPV.ForeColor = System.Drawing.Color.Blue
        Me.lblRazdPV.Location = New System.Drawing.Point(95, 17)
        Me.lblRazdPV.Name = "lblRazdPV"
        Me.lblRazdPV.Size = New System.Drawing.Size(91, 13)
        Me.lblRazdPV.TabIndex = 15
        Me.lblRazdPV.Text = "lblRazdPV"
        Me.lblRazdPV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSrediDatume
        '
        Me.btnSrediDatume.Location = New System.Drawing.Point(195, 640)
        Me.btnSrediDatume.Name = "btnSrediDatume"
        Me.btnSrediDatume.Size = New System.Drawing.Size(120, 20)
        Me.btnSrediDatume.TabIndex = 172
        Me.btnSrediDatume.Text = "Sredi datume"
        Me.btnSrediDatume.UseVisualStyleBackColor = True
        Me.btnSrediDatume.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnProvjeriSifre
        '
        Me.btnProvjeriSifre.Location = New System.Drawing.Point(195, 657)
        Me.btnProvjeriSifre.Name = "btnProvjeriSifre"
        Me.btnProvjeriSifre.Size = New System.Drawing.Size(120, 20)
        Me.btnProvjeriSifre.TabIndex = 173
        Me.btnProvjeriSifre.Text = "Provjeri šifre"
        Me.btnProvjeriSifre.UseVisualStyleBackColor = True
        Me.btnProvjeriSifre.Visible = False
        '
        'frmDnevnik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 673)
        Me.Controls.Add(Me.btnProvjeriSifre)
        Me.Controls.Add(Me.btnSrediDatume)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.lblIspravke)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDnevnik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dnevnik"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.picOsmijeh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDnevnik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.pnlNC.ResumeLayout(False)
        Me.pnlNC.PerformLayout()
        Me.pnlPC.ResumeLayout(False)
        Me.pnlPC.PerformLayout()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dsDnevnik As System.Data.DataSet
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents lblIspravke As System.Windows.Forms.Label
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents btnPeriod As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlNC As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblZadNV As System.Windows.Forms.Label
    Friend WithEvents lblRazdNV As System.Windows.Forms.Label
    Friend WithEvents lblRazlNV As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents pnlPC As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblRazlPV As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblZadPV As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblRazdPV As System.Windows.Forms.Label
    Friend WithEvents btnSrediDatume As System.Windows.Forms.Button
    Friend WithEvents picOsmijeh As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblIzdvajanja As System.Windows.Forms.Label
    Friend WithEvents btnIzdvajanja As BHBut.BouncingHoverButton
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnProvjeriSifre As System.Windows.Forms.Button
End Class
