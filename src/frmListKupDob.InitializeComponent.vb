Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing


Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListKupDob))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Style2 = New C1.Win.C1TrueDBGrid.Style
        Style3 = New C1.Win.C1TrueDBGrid.Style
        Style4 = New C1.Win.C1TrueDBGrid.Style
        Style5 = New C1.Win.C1TrueDBGrid.Style
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbtSvi = New System.Windows.Forms.RadioButton
        Me.rbtKupDob = New System.Windows.Forms.RadioButton
        Me.btnUcitaj = New System.Windows.Forms.Button
        Me.btnSacuvaj = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.rdbDob = New System.Windows.Forms.RadioButton
        Me.rdbKup = New System.Windows.Forms.RadioButton
        Me.dsPartneri = New System.Data.DataSet
        Me.Timer2 = New System.Timers.Timer
        Me.Button9 = New System.Windows.Forms.Button
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.btnPrikazi = New BHBut.BouncingHoverButton
        Me.button4 = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnVlasnik = New System.Windows.Forms.Button
        Me.dsVlasnik = New System.Data.DataSet
        Me.lblVlasnici = New System.Windows.Forms.Label
        Me.lblUpisiVlasnike = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dsPartneri, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsVlasnik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button8
        '
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(145, 604)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(106, 22)
        Me.Button8.TabIndex = 189
        Me.Button8.Text = "&Pomoć"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(389, 604)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(57, 22)
        Me.Button7.TabIndex = 188
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox2.Controls.Add(Me.btnNaEkran)
        Me.GroupBox2.Controls.Add(Me.ListBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(627, 535)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox2.TabIndex = 187
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ispis"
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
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
        Me.ListBox1.Size = New System.Drawing.Size(67, 43)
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
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(165, 108)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(224, 20)
        Me.TextBox1.TabIndex = 186
        '
        'CheckBox1
        '
        Me.CheckBox1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox1.Location = New System.Drawing.Point(703, 612)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox1.TabIndex = 185
        Me.CheckBox1.Text = "Omogući i&zmjene"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(903, 540)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(48, 24)
        Me.Button3.TabIndex = 179
        Me.Button3.Text = "<<<"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(335, 540)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 24)
        Me.Button2.TabIndex = 178
        Me.Button2.Text = ">>>"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button10)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rbtSvi)
        Me.GroupBox1.Controls.Add(Me.rbtKupDob)
        Me.GroupBox1.Controls.Add(Me.btnUcitaj)
        Me.GroupBox1.Controls.Add(Me.btnSacuvaj)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.rdbDob)
        Me.GroupBox1.Controls.Add(Me.rdbKup)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(936, 94)
        Me.GroupBox1.TabIndex = 177
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Izdvoji"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(418, 54)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(100, 23)
        Me.Button10.TabIndex = 164
        Me.Button10.Text = "spremi kao text"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkGray
        Me.Label1.Location = New System.Drawing.Point(16, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 1)
        Me.Label1.TabIndex = 9
        '
        'rbtSvi
        '
        Me.rbtSvi.Location = New System.Drawing.Point(16, 19)
        Me.rbtSvi.Name = "rbtSvi"
        Me.rbtSvi.Size = New System.Drawing.Size(228, 16)
        Me.rbtSvi.TabIndex = 8
        Me.rbtSvi.Text = "&Svi"
        '
        'rbtKupDob
        '
        Me.rbtKupDob.Location = New System.Drawing.Point(16, 72)
        Me.rbtKupDob.Name = "rbtKupDob"
        Me.rbtKupDob.Size = New System.Drawing.Size(336, 16)
        Me.rbtKupDob.TabIndex = 7
        Me.rbtKupDob.Text = "&Kupci+dobavljači"
        '
        'btnUcitaj
        '
        Me.btnUcitaj.Location = New System.Drawing.Point(699, 37)
        Me.btnUcitaj.Name = "btnUcitaj"
        Me.btnUcitaj.Size = New System.Drawing.Size(223, 20)
        Me.btnUcitaj.TabIndex = 6
        Me.btnUcitaj.Text = "&Učitaj listu kupaca i dobavljača"
        Me.btnUcitaj.UseVisualStyleBackColor = True
        '
        'btnSacuvaj
        '
        Me.btnSacuvaj.Location = New System.Drawing.Point(699, 13)
        Me.btnSacuvaj.Name = "btnSacuvaj"
        Me.btnSacuvaj.Size = New System.Drawing.Size(223, 20)
        Me.btnSacuvaj.TabIndex = 5
        Me.btnSacuvaj.Text = "&Spremi listu kupaca i dobavljača"
        Me.btnSacuvaj.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(264, 24)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(120, 24)
        Me.Button6.TabIndex = 4
        Me.Button6.Text = "Eroor in rows"
        Me.Button6.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(524, 24)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 24)
        Me.Button5.TabIndex = 3
        Me.Button5.Text = "Index of Tel"
        Me.Button5.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(390, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.Visible = False
        '
        'rdbDob
        '
        Me.rdbDob.Location = New System.Drawing.Point(16, 57)
        Me.rdbDob.Name = "rdbDob"
        Me.rdbDob.Size = New System.Drawing.Size(282, 16)
        Me.rdbDob.TabIndex = 1
        Me.rdbDob.Text = "&Dobavljači"
        '
        'rdbKup
        '
        Me.rdbKup.Location = New System.Drawing.Point(16, 41)
        Me.rdbKup.Name = "rdbKup"
        Me.rdbKup.Size = New System.Drawing.Size(336, 16)
        Me.rdbKup.TabIndex = 0
        Me.rdbKup.Text = "&Kupci"
        '
        'dsPartneri
        '
        Me.dsPartneri.DataSetName = "dsPartneri"
        Me.dsPartneri.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
        '
        'Button9
        '
        Me.Button9.Image = CType(resources.GetObject("Button9.Image"), System.Drawing.Image)
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button9.Location = New System.Drawing.Point(464, 540)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(148, 22)
        Me.Button9.TabIndex = 190
        Me.Button9.Text = "Spremi"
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
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(279, 572)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(104, 23)
        Me.btnPreslikaj.TabIndex = 184
        Me.btnPreslikaj.Text = "Preslikaj"
        '
        'btnPrikazi
        '
        Me.btnPrikazi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPrikazi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPrikazi.BorderHover = True
        Me.btnPrikazi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPrikazi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPrikazi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPrikazi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPrikazi.DrawBorder = True
        Me.btnPrikazi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
        Me.btnPrikazi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPrikazi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPrikazi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrikazi.Image = CType(resources.GetObject("btnPrikazi.Image"), System.Drawing.Image)
        Me.btnPrikazi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrikazi.Location = New System.Drawing.Point(15, 604)
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.Size = New System.Drawing.Size(104, 23)
        Me.btnPrikazi.TabIndex = 183
        Me.btnPrikazi.Text = "Prikaži"
        '
        'button4
        '
        Me.button4.BackColor1 = System.Drawing.SystemColors.Control
        Me.button4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.button4.BorderHover = True
        Me.button4.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.button4.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.button4.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.button4.ClickColor2 = System.Drawing.SystemColors.Window
        Me.button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.button4.DrawBorder = True
        Me.button4.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
        Me.button4.HoverColor1 = System.Drawing.SystemColors.Window
        Me.button4.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.button4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.button4.Image = CType(resources.GetObject("button4.Image"), System.Drawing.Image)
        Me.button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.button4.Location = New System.Drawing.Point(279, 604)
        Me.button4.Name = "button4"
        Me.button4.Size = New System.Drawing.Size(104, 23)
        Me.button4.TabIndex = 182
        Me.button4.Text = "Izlaz"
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(15, 572)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(104, 23)
        Me.btnBrisi.TabIndex = 181
        Me.btnBrisi.Text = "Briši"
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnlyText
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(15, 540)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(104, 23)
        Me.btnDodaj.TabIndex = 180
        Me.btnDodaj.Text = "Dodaj"
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.Gainsboro
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style6
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style7
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style8
        Me.C1TrueDBGrid1.FooterStyle = Style9
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style10
        Me.C1TrueDBGrid1.HeadingStyle = Style11
        Me.C1TrueDBGrid1.HighLightRowStyle = Style12
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style13
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(15, 128)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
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
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style4
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(936, 395)
        Me.C1TrueDBGrid1.Style = Style5
        Me.C1TrueDBGrid1.TabIndex = 176
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'btnVlasnik
        '
        Me.btnVlasnik.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVlasnik.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnVlasnik.Location = New System.Drawing.Point(464, 572)
        Me.btnVlasnik.Name = "btnVlasnik"
        Me.btnVlasnik.Size = New System.Drawing.Size(148, 22)
        Me.btnVlasnik.TabIndex = 191
        Me.btnVlasnik.Text = "&Vlasnik je ovih artikala .."
        '
        'dsVlasnik
        '
        Me.dsVlasnik.DataSetName = "dsVlasnik"
        Me.dsVlasnik.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'lblVlasnici
        '
        Me.lblVlasnici.AutoSize = True
        Me.lblVlasnici.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblVlasnici.Location = New System.Drawing.Point(461, 597)
        Me.lblVlasnici.Name = "lblVlasnici"
        Me.lblVlasnici.Size = New System.Drawing.Size(43, 13)
        Me.lblVlasnici.TabIndex = 192
        Me.lblVlasnici.Tag = "lblVlasnici"
        Me.lblVlasnici.Text = "Vlasnici"
        '
        'lblUpisiVlasnike
        '
        Me.lblUpisiVlasnike.AutoSize = True
        Me.lblUpisiVlasnike.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblUpisiVlasnike.Location = New System.Drawing.Point(461, 613)
        Me.lblUpisiVlasnike.Name = "lblUpisiVlasnike"
        Me.lblUpisiVlasnike.Size = New System.Drawing.Size(72, 13)
        Me.lblUpisiVlasnike.TabIndex = 193
        Me.lblUpisiVlasnike.Tag = "lblVlasnici"
        Me.lblUpisiVlasnike.Text = "Upiši vlasnike"
        '
        'frmListKupDob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(968, 641)
        Me.Controls.Add(Me.lblUpisiVlasnike)
        Me.Controls.Add(Me.lblVlasnici)
        Me.Controls.Add(Me.btnVlasnik)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.btnPrikazi)
        Me.Controls.Add(Me.button4)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListKupDob"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista kupaca i dobavljača"
        Me.GroupBox2.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dsPartneri, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsVlasnik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
