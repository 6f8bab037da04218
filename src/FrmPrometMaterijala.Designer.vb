<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrometMaterijala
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrometMaterijala))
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnIzracunaj = New BHBut.BouncingHoverButton
        Me.lblGrupa = New System.Windows.Forms.Label
        Me.btnGrupa = New BHBut.BouncingHoverButton
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.btnPeriod = New BHBut.BouncingHoverButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblUkPotrazuje = New System.Windows.Forms.Label
        Me.lblUkDuguje = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.BouncingHoverButton1 = New BHBut.BouncingHoverButton
        Me.dsPrometMaterijala = New System.Data.DataSet
        Me.dsListe = New System.Data.DataSet
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsPrometMaterijala, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnIzlaz)
        Me.GroupBox1.Controls.Add(Me.btnIzracunaj)
        Me.GroupBox1.Controls.Add(Me.lblGrupa)
        Me.GroupBox1.Controls.Add(Me.btnGrupa)
        Me.GroupBox1.Controls.Add(Me.lblPeriod)
        Me.GroupBox1.Controls.Add(Me.btnPeriod)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(911, 87)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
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
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(755, 50)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(139, 23)
        Me.btnIzlaz.TabIndex = 167
        Me.btnIzlaz.Text = "Izlaz"
        '
        'btnIzracunaj
        '
        Me.btnIzracunaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnIzracunaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnIzracunaj.BorderHover = True
        Me.btnIzracunaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnIzracunaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnIzracunaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnIzracunaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnIzracunaj.DrawBorder = True
        Me.btnIzracunaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnIzracunaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzracunaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzracunaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzracunaj.Image = CType(resources.GetObject("btnIzracunaj.Image"), System.Drawing.Image)
        Me.btnIzracunaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzracunaj.Location = New System.Drawing.Point(755, 18)
        Me.btnIzracunaj.Name = "btnIzracunaj"
        Me.btnIzracunaj.Size = New System.Drawing.Size(139, 24)
        Me.btnIzracunaj.TabIndex = 166
        Me.btnIzracunaj.Text = "&Izračunaj"
        '
        'lblGrupa
        '
        Me.lblGrupa.BackColor = System.Drawing.Color.Transparent
        Me.lblGrupa.ForeColor = System.Drawing.Color.Blue
        Me.lblGrupa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblGrupa.Location = New System.Drawing.Point(140, 47)
        Me.lblGrupa.Name = "lblGrupa"
        Me.lblGrupa.Size = New System.Drawing.Size(280, 15)
        Me.lblGrupa.TabIndex = 146
        Me.lblGrupa.Text = "lblGrupa"
        '
        'btnGrupa
        '
        Me.btnGrupa.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnGrupa.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnGrupa.BorderHover = True
        Me.btnGrupa.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnGrupa.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnGrupa.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnGrupa.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnGrupa.DrawBorder = True
        Me.btnGrupa.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnGrupa.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnGrupa.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnGrupa.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGrupa.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGrupa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnGrupa.Location = New System.Drawing.Point(16, 45)
        Me.btnGrupa.Name = "btnGrupa"
        Me.btnGrupa.Size = New System.Drawing.Size(118, 20)
        Me.btnGrupa.TabIndex = 145
        Me.btnGrupa.Text = "&Grupa"
        Me.btnGrupa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPeriod
        '
        Me.lblPeriod.BackColor = System.Drawing.Color.Transparent
        Me.lblPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPeriod.Location = New System.Drawing.Point(140, 22)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(280, 15)
        Me.lblPeriod.TabIndex = 143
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
        Me.btnPeriod.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnPeriod.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPeriod.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPeriod.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPeriod.Image = CType(resources.GetObject("btnPeriod.Image"), System.Drawing.Image)
        Me.btnPeriod.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPeriod.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPeriod.Location = New System.Drawing.Point(16, 19)
        Me.btnPeriod.Name = "btnPeriod"
        Me.btnPeriod.Size = New System.Drawing.Size(118, 20)
        Me.btnPeriod.TabIndex = 142
        Me.btnPeriod.Text = "Period"
        Me.btnPeriod.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblUkPotrazuje)
        Me.GroupBox2.Controls.Add(Me.lblUkDuguje)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(194, 482)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(271, 70)
        Me.GroupBox2.TabIndex = 177
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ukupno"
        '
        'lblUkPotrazuje
        '
        Me.lblUkPotrazuje.BackColor = System.Drawing.Color.Transparent
        Me.lblUkPotrazuje.ForeColor = System.Drawing.Color.Blue
        Me.lblUkPotrazuje.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUkPotrazuje.Location = New System.Drawing.Point(106, 43)
        Me.lblUkPotrazuje.Name = "lblUkPotrazuje"
        Me.lblUkPotrazuje.Size = New System.Drawing.Size(146, 12)
        Me.lblUkPotrazuje.TabIndex = 137
        Me.lblUkPotrazuje.Text = "lblUkPotrazuje"
        Me.lblUkPotrazuje.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUkDuguje
        '
        Me.lblUkDuguje.BackColor = System.Drawing.Color.Transparent
        Me.lblUkDuguje.ForeColor = System.Drawing.Color.Blue
        Me.lblUkDuguje.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUkDuguje.Location = New System.Drawing.Point(103, 22)
        Me.lblUkDuguje.Name = "lblUkDuguje"
        Me.lblUkDuguje.Size = New System.Drawing.Size(149, 12)
        Me.lblUkDuguje.TabIndex = 136
        Me.lblUkDuguje.Text = "lblUkDuguje"
        Me.lblUkDuguje.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Potražuje:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Duguje:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 105)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(911, 14)
        Me.ProgressBar1.TabIndex = 176
        Me.ProgressBar1.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox3.Controls.Add(Me.btnNaEkran)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 482)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 72)
        Me.GroupBox3.TabIndex = 175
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
        Me.btnNaPrinter.ImeMode = System.Windows.Forms.ImeMode.NoControl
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
        Me.btnNaEkran.ImeMode = System.Windows.Forms.ImeMode.NoControl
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
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AlternatingRows = True
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.White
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 110)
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
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(911, 366)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 174
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.Visible = False
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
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
        Me.BouncingHoverButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BouncingHoverButton1.DrawBorder = True
        Me.BouncingHoverButton1.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.BouncingHoverButton1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton1.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton1.Image = CType(resources.GetObject("BouncingHoverButton1.Image"), System.Drawing.Image)
        Me.BouncingHoverButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BouncingHoverButton1.Location = New System.Drawing.Point(784, 485)
        Me.BouncingHoverButton1.Name = "BouncingHoverButton1"
        Me.BouncingHoverButton1.Size = New System.Drawing.Size(139, 23)
        Me.BouncingHoverButton1.TabIndex = 178
        Me.BouncingHoverButton1.Text = "Izlaz"
        '
        'dsPrometMaterijala
        '
        Me.dsPrometMaterijala.DataSetName = "dsPrometMaterijala"
        Me.dsPrometMaterijala.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmPrometMaterijala
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 567)
        Me.Controls.Add(Me.BouncingHoverButton1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrometMaterijala"
        Me.Text = "Promet materijala"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsPrometMaterijala, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnIzracunaj As BHBut.BouncingHoverButton
    Friend WithEvents lblGrupa As System.Windows.Forms.Label
    Friend WithEvents btnGrupa As BHBut.BouncingHoverButton
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents btnPeriod As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUkPotrazuje As System.Windows.Forms.Label
    Friend WithEvents lblUkDuguje As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents BouncingHoverButton1 As BHBut.BouncingHoverButton
    Friend WithEvents dsPrometMaterijala As System.Data.DataSet
    Friend WithEvents dsListe As System.Data.DataSet
End Class
