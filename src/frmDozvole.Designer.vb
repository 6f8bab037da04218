<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDozvole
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDozvole))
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblSifra = New System.Windows.Forms.Label
        Me.lblIme = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbtOdabDozv = New System.Windows.Forms.RadioButton
        Me.rbtSamoPregled = New System.Windows.Forms.RadioButton
        Me.rbtNadzPos = New System.Windows.Forms.RadioButton
        Me.rbtNadzornik = New System.Windows.Forms.RadioButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkZabrIzmjene = New System.Windows.Forms.CheckBox
        Me.dsDozvole = New System.Data.DataSet
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dsDozvole, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblSifra)
        Me.GroupBox1.Controls.Add(Me.lblIme)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(419, 54)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(318, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(82, 22)
        Me.Button1.TabIndex = 143
        Me.Button1.Text = "Briši sve"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblSifra
        '
        Me.lblSifra.BackColor = System.Drawing.Color.Transparent
        Me.lblSifra.ForeColor = System.Drawing.Color.Blue
        Me.lblSifra.Location = New System.Drawing.Point(96, 30)
        Me.lblSifra.Name = "lblSifra"
        Me.lblSifra.Size = New System.Drawing.Size(81, 16)
        Me.lblSifra.TabIndex = 142
        Me.lblSifra.Text = "lblSifra"
        '
        'lblIme
        '
        Me.lblIme.BackColor = System.Drawing.Color.Transparent
        Me.lblIme.ForeColor = System.Drawing.Color.Blue
        Me.lblIme.Location = New System.Drawing.Point(96, 12)
        Me.lblIme.Name = "lblIme"
        Me.lblIme.Size = New System.Drawing.Size(81, 16)
        Me.lblIme.TabIndex = 141
        Me.lblIme.Text = "lblIme"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Šifra zaposlenog:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ime zaposlenog:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtOdabDozv)
        Me.GroupBox2.Controls.Add(Me.rbtSamoPregled)
        Me.GroupBox2.Controls.Add(Me.rbtNadzPos)
        Me.GroupBox2.Controls.Add(Me.rbtNadzornik)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 59)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(417, 90)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Status"
        '
        'rbtOdabDozv
        '
        Me.rbtOdabDozv.AutoSize = True
        Me.rbtOdabDozv.Location = New System.Drawing.Point(9, 65)
        Me.rbtOdabDozv.Name = "rbtOdabDozv"
        Me.rbtOdabDozv.Size = New System.Drawing.Size(110, 17)
        Me.rbtOdabDozv.TabIndex = 3
        Me.rbtOdabDozv.TabStop = True
        Me.rbtOdabDozv.Text = "&odabrane dozvole"
        Me.rbtOdabDozv.UseVisualStyleBackColor = True
        '
        'rbtSamoPregled
        '
        Me.rbtSamoPregled.AutoSize = True
        Me.rbtSamoPregled.Location = New System.Drawing.Point(9, 50)
        Me.rbtSamoPregled.Name = "rbtSamoPregled"
        Me.rbtSamoPregled.Size = New System.Drawing.Size(88, 17)
        Me.rbtSamoPregled.TabIndex = 2
        Me.rbtSamoPregled.TabStop = True
        Me.rbtSamoPregled.Text = "samo &pregled"
        Me.rbtSamoPregled.UseVisualStyleBackColor = True
        '
        'rbtNadzPos
        '
        Me.rbtNadzPos.AutoSize = True
        Me.rbtNadzPos.Location = New System.Drawing.Point(9, 35)
        Me.rbtNadzPos.Name = "rbtNadzPos"
        Me.rbtNadzPos.Size = New System.Drawing.Size(181, 17)
        Me.rbtNadzPos.TabIndex = 1
        Me.rbtNadzPos.TabStop = True
        Me.rbtNadzPos.Text = "nad&zornik s posebnim dozvolama"
        Me.rbtNadzPos.UseVisualStyleBackColor = True
        '
        'rbtNadzornik
        '
        Me.rbtNadzornik.AutoSize = True
        Me.rbtNadzornik.Location = New System.Drawing.Point(9, 19)
        Me.rbtNadzornik.Name = "rbtNadzornik"
        Me.rbtNadzornik.Size = New System.Drawing.Size(71, 17)
        Me.rbtNadzornik.TabIndex = 0
        Me.rbtNadzornik.TabStop = True
        Me.rbtNadzornik.Text = "nad&zornik"
        Me.rbtNadzornik.UseVisualStyleBackColor = True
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
        Me.btnIzlaz.FlatStyle = CType(0, BHBut.BouncingHoverButton.FltStyle)
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(291, 159)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
        Me.btnIzlaz.TabIndex = 165
        Me.btnIzlaz.Text = "OK"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(15, 165)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(416, 344)
        Me.TabControl1.TabIndex = 166
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.C1TrueDBGrid1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(408, 318)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Menu opcije"
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColMove = False
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(5, 5)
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
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(396, 309)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 2
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.chkZabrIzmjene)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(408, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ostale dozvole"
        '
        'chkZabrIzmjene
        '
        Me.chkZabrIzmjene.AutoSize = True
        Me.chkZabrIzmjene.Location = New System.Drawing.Point(16, 15)
        Me.chkZabrIzmjene.Name = "chkZabrIzmjene"
        Me.chkZabrIzmjene.Size = New System.Drawing.Size(263, 17)
        Me.chkZabrIzmjene.TabIndex = 1
        Me.chkZabrIzmjene.Text = "&zabrani mijenjanje proknjiženih i obračunatih stavki"
        Me.chkZabrIzmjene.UseVisualStyleBackColor = True
        '
        'dsDozvole
        '
        Me.dsDozvole.DataSetName = "dsDozvole"
        Me.dsDozvole.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmDozvole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 553)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDozvole"
        Me.Text = "Dozvole"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dsDozvole, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSifra As System.Windows.Forms.Label
    Friend WithEvents lblIme As System.Windows.Forms.Label
    Friend WithEvents rbtOdabDozv As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSamoPregled As System.Windows.Forms.RadioButton
    Friend WithEvents rbtNadzPos As System.Windows.Forms.RadioButton
    Friend WithEvents rbtNadzornik As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsDozvole As System.Data.DataSet
    Friend WithEvents chkZabrIzmjene As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
