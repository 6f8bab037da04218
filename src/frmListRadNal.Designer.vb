<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListRadNal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListRadNal))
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
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnNova = New BHBut.BouncingHoverButton
        Me.btnOtvori = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtGodina = New System.Windows.Forms.TextBox
        Me.pnlGodina = New System.Windows.Forms.Panel
        Me.pnlUredi = New System.Windows.Forms.Panel
        Me.lblUbaci = New System.Windows.Forms.Label
        Me.lblBriši = New System.Windows.Forms.Label
        Me.lblDodaj = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuDodaj = New System.Windows.Forms.MenuItem
        Me.mnuBrisi = New System.Windows.Forms.MenuItem
        Me.mnuUbaci = New System.Windows.Forms.MenuItem
        Me.dsListRadNal = New System.Data.DataSet
        Me.Timer2 = New System.Timers.Timer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblProizvod = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.btnProizvod = New BHBut.BouncingHoverButton
        Me.btnPeriod = New BHBut.BouncingHoverButton
        Me.rbtNezavrsene = New System.Windows.Forms.RadioButton
        Me.rbtZavrsene = New System.Windows.Forms.RadioButton
        Me.rbtSve = New System.Windows.Forms.RadioButton
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblNormVr = New System.Windows.Forms.Label
        Me.lblVr = New System.Windows.Forms.Label
        Me.lblOdst = New System.Windows.Forms.Label
        Me.lblIzdNormVr = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.pnlGodina.SuspendLayout()
        Me.pnlUredi.SuspendLayout()
        CType(Me.dsListRadNal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 89)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 187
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
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(602, 446)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(136, 22)
        Me.btnPreslikaj.TabIndex = 188
        Me.btnPreslikaj.Text = "Preslikaj"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(15, 422)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 13)
        Me.Label3.TabIndex = 186
        Me.Label3.Text = "Upravljanje recima"
        '
        'btnNova
        '
        Me.btnNova.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNova.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNova.BorderHover = True
        Me.btnNova.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNova.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNova.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNova.DrawBorder = True
        Me.btnNova.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnNova.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNova.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNova.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.Image = CType(resources.GetObject("btnNova.Image"), System.Drawing.Image)
        Me.btnNova.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNova.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNova.Location = New System.Drawing.Point(744, 446)
        Me.btnNova.Name = "btnNova"
        Me.btnNova.Size = New System.Drawing.Size(136, 23)
        Me.btnNova.TabIndex = 185
        Me.btnNova.Text = "Novi"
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
        Me.btnOtvori.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnOtvori.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOtvori.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOtvori.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.Image = CType(resources.GetObject("btnOtvori.Image"), System.Drawing.Image)
        Me.btnOtvori.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOtvori.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOtvori.Location = New System.Drawing.Point(744, 417)
        Me.btnOtvori.Name = "btnOtvori"
        Me.btnOtvori.Size = New System.Drawing.Size(136, 23)
        Me.btnOtvori.TabIndex = 184
        Me.btnOtvori.Text = "Otvori"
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(744, 473)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
        Me.btnIzlaz.TabIndex = 183
        Me.btnIzlaz.Text = "Izlaz"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 179
        Me.Label1.Text = "Godina:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(117, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 21)
        Me.Button1.TabIndex = 180
        Me.Button1.Text = "&G"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtGodina
        '
        Me.txtGodina.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txtGodina.Location = New System.Drawing.Point(59, 3)
        Me.txtGodina.MaxLength = 4
        Me.txtGodina.Name = "txtGodina"
        Me.txtGodina.Size = New System.Drawing.Size(53, 20)
        Me.txtGodina.TabIndex = 178
        Me.txtGodina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlGodina
        '
        Me.pnlGodina.BackColor = System.Drawing.Color.Transparent
        Me.pnlGodina.Controls.Add(Me.txtGodina)
        Me.pnlGodina.Controls.Add(Me.Button1)
        Me.pnlGodina.Controls.Add(Me.Label1)
        Me.pnlGodina.Location = New System.Drawing.Point(907, 55)
        Me.pnlGodina.Name = "pnlGodina"
        Me.pnlGodina.Size = New System.Drawing.Size(146, 25)
        Me.pnlGodina.TabIndex = 189
        Me.pnlGodina.Visible = False
        '
        'pnlUredi
        '
        Me.pnlUredi.Controls.Add(Me.lblUbaci)
        Me.pnlUredi.Controls.Add(Me.lblBriši)
        Me.pnlUredi.Controls.Add(Me.lblDodaj)
        Me.pnlUredi.Location = New System.Drawing.Point(919, 407)
        Me.pnlUredi.Name = "pnlUredi"
        Me.pnlUredi.Size = New System.Drawing.Size(106, 89)
        Me.pnlUredi.TabIndex = 190
        '
        'lblUbaci
        '
        Me.lblUbaci.AutoSize = True
        Me.lblUbaci.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblUbaci.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUbaci.Location = New System.Drawing.Point(3, 66)
        Me.lblUbaci.Name = "lblUbaci"
        Me.lblUbaci.Size = New System.Drawing.Size(65, 13)
        Me.lblUbaci.TabIndex = 3
        Me.lblUbaci.Text = "Ubaci redak"
        '
        'lblBriši
        '
        Me.lblBriši.AutoSize = True
        Me.lblBriši.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblBriši.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBriši.Location = New System.Drawing.Point(3, 39)
        Me.lblBriši.Name = "lblBriši"
        Me.lblBriši.Size = New System.Drawing.Size(29, 13)
        Me.lblBriši.TabIndex = 2
        Me.lblBriši.Text = "Briši "
        '
        'lblDodaj
        '
        Me.lblDodaj.AutoSize = True
        Me.lblDodaj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDodaj.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDodaj.Location = New System.Drawing.Point(3, 10)
        Me.lblDodaj.Name = "lblDodaj"
        Me.lblDodaj.Size = New System.Drawing.Size(65, 13)
        Me.lblDodaj.TabIndex = 1
        Me.lblDodaj.Text = "Dodaj redak"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDodaj, Me.mnuBrisi, Me.mnuUbaci})
        '
        'mnuDodaj
        '
        Me.mnuDodaj.Index = 0
        Me.mnuDodaj.Text = "&Dodaj redak"
        '
        'mnuBrisi
        '
        Me.mnuBrisi.Index = 1
        Me.mnuBrisi.Text = "&Briši"
        '
        'mnuUbaci
        '
        Me.mnuUbaci.Index = 2
        Me.mnuUbaci.Text = "&Ubaci redak"
        '
        'dsListRadNal
        '
        Me.dsListRadNal.DataSetName = "dsListRadNal"
        Me.dsListRadNal.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblProizvod)
        Me.GroupBox1.Controls.Add(Me.lblPeriod)
        Me.GroupBox1.Controls.Add(Me.btnProizvod)
        Me.GroupBox1.Controls.Add(Me.btnPeriod)
        Me.GroupBox1.Controls.Add(Me.rbtNezavrsene)
        Me.GroupBox1.Controls.Add(Me.rbtZavrsene)
        Me.GroupBox1.Controls.Add(Me.rbtSve)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblNormVr)
        Me.GroupBox1.Controls.Add(Me.lblVr)
        Me.GroupBox1.Controls.Add(Me.lblOdst)
        Me.GroupBox1.Controls.Add(Me.lblIzdNormVr)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(872, 76)
        Me.GroupBox1.TabIndex = 191
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Izdvoji"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Silver
        Me.Label5.Location = New System.Drawing.Point(160, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1, 55)
        Me.Label5.TabIndex = 187
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(579, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 55)
        Me.Label4.TabIndex = 186
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(363, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 55)
        Me.Label2.TabIndex = 185
        '
        'lblProizvod
        '
        Me.lblProizvod.BackColor = System.Drawing.Color.Transparent
        Me.lblProizvod.ForeColor = System.Drawing.Color.Blue
        Me.lblProizvod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblProizvod.Location = New System.Drawing.Point(376, 41)
        Me.lblProizvod.Name = "lblProizvod"
        Me.lblProizvod.Size = New System.Drawing.Size(172, 29)
        Me.lblProizvod.TabIndex = 184
        Me.lblProizvod.Text = "lblProizvod"
        '
        'lblPeriod
        '
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriod.Location = New System.Drawing.Point(173, 37)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(148, 33)
        Me.lblPeriod.TabIndex = 183
        Me.lblPeriod.Text = "lblPeriod"
        '
        'btnProizvod
        '
        Me.btnProizvod.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnProizvod.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnProizvod.BorderHover = True
        Me.btnProizvod.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnProizvod.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnProizvod.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnProizvod.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnProizvod.DrawBorder = True
        Me.btnProizvod.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnProizvod.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnProizvod.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnProizvod.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProizvod.Image = CType(resources.GetObject("btnProizvod.Image"), System.Drawing.Image)
        Me.btnProizvod.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProizvod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnProizvod.Location = New System.Drawing.Point(379, 11)
        Me.btnProizvod.Name = "btnProizvod"
        Me.btnProizvod.Size = New System.Drawing.Size(96, 23)
        Me.btnProizvod.TabIndex = 182
        Me.btnProizvod.Text = "    Proizvod"
        Me.btnProizvod.TextAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.btnPeriod.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnPeriod.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPeriod.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPeriod.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPeriod.Image = CType(resources.GetObject("btnPeriod.Image"), System.Drawing.Image)
        Me.btnPeriod.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPeriod.Location = New System.Drawing.Point(176, 11)
        Me.btnPeriod.Name = "btnPeriod"
        Me.btnPeriod.Size = New System.Drawing.Size(96, 23)
        Me.btnPeriod.TabIndex = 181
        Me.btnPeriod.Text = "Period    "
        Me.btnPeriod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rbtNezavrsene
        '
        Me.rbtNezavrsene.AutoSize = True
        Me.rbtNezavrsene.Location = New System.Drawing.Point(20, 51)
        Me.rbtNezavrsene.Name = "rbtNezavrsene"
        Me.rbtNezavrsene.Size = New System.Drawing.Size(108, 17)
        Me.rbtNezavrsene.TabIndex = 180
        Me.rbtNezavrsene.Text = "samo &nezavršene"
        Me.rbtNezavrsene.UseVisualStyleBackColor = True
        '
        'rbtZavrsene
        '
        Me.rbtZavrsene.AutoSize = True
        Me.rbtZavrsene.Location = New System.Drawing.Point(20, 34)
        Me.rbtZavrsene.Name = "rbtZavrsene"
        Me.rbtZavrsene.Size = New System.Drawing.Size(96, 17)
        Me.rbtZavrsene.TabIndex = 179
        Me.rbtZavrsene.Text = "samo &završene"
        Me.rbtZavrsene.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rbtZavrsene.UseVisualStyleBackColor = True
        '
        'rbtSve
        '
        Me.rbtSve.AutoSize = True
        Me.rbtSve.Location = New System.Drawing.Point(20, 17)
        Me.rbtSve.Name = "rbtSve"
        Me.rbtSve.Size = New System.Drawing.Size(42, 17)
        Me.rbtSve.TabIndex = 178
        Me.rbtSve.Text = "&sve"
        Me.rbtSve.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(590, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(178, 13)
        Me.Label17.TabIndex = 177
        Me.Label17.Text = "Odstupanje:"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(590, 41)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(178, 13)
        Me.Label16.TabIndex = 176
        Me.Label16.Text = "Ukupno izdana vrijednost:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(590, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(178, 13)
        Me.Label9.TabIndex = 174
        Me.Label9.Text = "Ukupno normirana vrijednost:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(590, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(178, 13)
        Me.Label10.TabIndex = 175
        Me.Label10.Text = "Ukupno izdana vrijedn. po norm.:"
        '
        'lblNormVr
        '
        Me.lblNormVr.ForeColor = System.Drawing.Color.Blue
        Me.lblNormVr.Location = New System.Drawing.Point(750, 15)
        Me.lblNormVr.Name = "lblNormVr"
        Me.lblNormVr.Size = New System.Drawing.Size(109, 13)
        Me.lblNormVr.TabIndex = 0
        Me.lblNormVr.Text = "lblNormVr"
        Me.lblNormVr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVr
        '
        Me.lblVr.ForeColor = System.Drawing.Color.Blue
        Me.lblVr.Location = New System.Drawing.Point(750, 41)
        Me.lblVr.Name = "lblVr"
        Me.lblVr.Size = New System.Drawing.Size(109, 13)
        Me.lblVr.TabIndex = 1
        Me.lblVr.Text = "lblVr"
        Me.lblVr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOdst
        '
        Me.lblOdst.ForeColor = System.Drawing.Color.Blue
        Me.lblOdst.Location = New System.Drawing.Point(750, 54)
        Me.lblOdst.Name = "lblOdst"
        Me.lblOdst.Size = New System.Drawing.Size(109, 13)
        Me.lblOdst.TabIndex = 3
        Me.lblOdst.Text = "lblOdst"
        Me.lblOdst.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIzdNormVr
        '
        Me.lblIzdNormVr.ForeColor = System.Drawing.Color.Blue
        Me.lblIzdNormVr.Location = New System.Drawing.Point(750, 28)
        Me.lblIzdNormVr.Name = "lblIzdNormVr"
        Me.lblIzdNormVr.Size = New System.Drawing.Size(109, 13)
        Me.lblIzdNormVr.TabIndex = 2
        Me.lblIzdNormVr.Text = "lblIzdNormVr"
        Me.lblIzdNormVr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(417, 409)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox3.TabIndex = 192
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
        Me.btnNaPrinter.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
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
        Me.btnNaEkran.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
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
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.Control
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(13, 109)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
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
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(873, 293)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 193
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'frmListRadNal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(898, 508)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnlUredi)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.pnlGodina)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnNova)
        Me.Controls.Add(Me.btnOtvori)
        Me.Controls.Add(Me.btnIzlaz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListRadNal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista radnih naloga"
        Me.pnlGodina.ResumeLayout(False)
        Me.pnlGodina.PerformLayout()
        Me.pnlUredi.ResumeLayout(False)
        Me.pnlUredi.PerformLayout()
        CType(Me.dsListRadNal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNova As BHBut.BouncingHoverButton
    Friend WithEvents btnOtvori As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtGodina As System.Windows.Forms.TextBox
    Friend WithEvents pnlGodina As System.Windows.Forms.Panel
    Friend WithEvents pnlUredi As System.Windows.Forms.Panel
    Friend WithEvents lblUbaci As System.Windows.Forms.Label
    Friend WithEvents lblBriši As System.Windows.Forms.Label
    Friend WithEvents lblDodaj As System.Windows.Forms.Label
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDodaj As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBrisi As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUbaci As System.Windows.Forms.MenuItem
    Friend WithEvents dsListRadNal As System.Data.DataSet
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNormVr As System.Windows.Forms.Label
    Friend WithEvents lblVr As System.Windows.Forms.Label
    Friend WithEvents lblOdst As System.Windows.Forms.Label
    Friend WithEvents lblIzdNormVr As System.Windows.Forms.Label
    Friend WithEvents rbtNezavrsene As System.Windows.Forms.RadioButton
    Friend WithEvents rbtZavrsene As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSve As System.Windows.Forms.RadioButton
    Friend WithEvents lblProizvod As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents btnProizvod As BHBut.BouncingHoverButton
    Friend WithEvents btnPeriod As BHBut.BouncingHoverButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
