<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrisiFirmu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrisiFirmu))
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
        Me.rbtCitavo = New System.Windows.Forms.RadioButton
        Me.rbtPojedinacno = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdBrisiOzn = New BHBut.BouncingHoverButton
        Me.cmdOznSve = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.dsFirme = New System.Data.DataSet
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFirma = New System.Windows.Forms.Label
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnNastavi = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtCitavo
        '
        Me.rbtCitavo.AutoSize = True
        Me.rbtCitavo.Checked = True
        Me.rbtCitavo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtCitavo.Location = New System.Drawing.Point(17, 31)
        Me.rbtCitavo.Name = "rbtCitavo"
        Me.rbtCitavo.Size = New System.Drawing.Size(139, 17)
        Me.rbtCitavo.TabIndex = 0
        Me.rbtCitavo.TabStop = True
        Me.rbtCitavo.Text = "&brisanje čitave firme"
        Me.rbtCitavo.UseVisualStyleBackColor = True
        '
        'rbtPojedinacno
        '
        Me.rbtPojedinacno.AutoSize = True
        Me.rbtPojedinacno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.rbtPojedinacno.Location = New System.Drawing.Point(17, 49)
        Me.rbtPojedinacno.Name = "rbtPojedinacno"
        Me.rbtPojedinacno.Size = New System.Drawing.Size(142, 17)
        Me.rbtPojedinacno.TabIndex = 1
        Me.rbtPojedinacno.Text = "pojedinačno brisanje"
        Me.rbtPojedinacno.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmdBrisiOzn)
        Me.GroupBox1.Controls.Add(Me.cmdOznSve)
        Me.GroupBox1.Controls.Add(Me.C1TrueDBGrid2)
        Me.GroupBox1.Location = New System.Drawing.Point(381, 73)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 373)
        Me.GroupBox1.TabIndex = 136
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lista baza podataka za firmu ..."
        Me.GroupBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 346)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Označite retke koje želite obrisati i kliknite 'Briši'"
        '
        'cmdBrisiOzn
        '
        Me.cmdBrisiOzn.BackColor1 = System.Drawing.SystemColors.Control
        Me.cmdBrisiOzn.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.cmdBrisiOzn.BorderHover = True
        Me.cmdBrisiOzn.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrisiOzn.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.cmdBrisiOzn.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.cmdBrisiOzn.ClickColor2 = System.Drawing.SystemColors.Window
        Me.cmdBrisiOzn.DrawBorder = True
        Me.cmdBrisiOzn.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat
        Me.cmdBrisiOzn.HoverColor1 = System.Drawing.SystemColors.Window
        Me.cmdBrisiOzn.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.cmdBrisiOzn.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrisiOzn.Image = CType(resources.GetObject("cmdBrisiOzn.Image"), System.Drawing.Image)
        Me.cmdBrisiOzn.Location = New System.Drawing.Point(310, 342)
        Me.cmdBrisiOzn.Name = "cmdBrisiOzn"
        Me.cmdBrisiOzn.Size = New System.Drawing.Size(18, 18)
        Me.cmdBrisiOzn.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.cmdBrisiOzn, "Briši oznake")
        '
        'cmdOznSve
        '
        Me.cmdOznSve.BackColor1 = System.Drawing.SystemColors.Control
        Me.cmdOznSve.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.cmdOznSve.BorderHover = True
        Me.cmdOznSve.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.cmdOznSve.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.cmdOznSve.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.cmdOznSve.ClickColor2 = System.Drawing.SystemColors.Window
        Me.cmdOznSve.DrawBorder = True
        Me.cmdOznSve.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat
        Me.cmdOznSve.HoverColor1 = System.Drawing.SystemColors.Window
        Me.cmdOznSve.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.cmdOznSve.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOznSve.Image = CType(resources.GetObject("cmdOznSve.Image"), System.Drawing.Image)
        Me.cmdOznSve.Location = New System.Drawing.Point(287, 342)
        Me.cmdOznSve.Name = "cmdOznSve"
        Me.cmdOznSve.Size = New System.Drawing.Size(18, 18)
        Me.cmdOznSve.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.cmdOznSve, "Označi sve")
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowColMove = False
        Me.C1TrueDBGrid2.AllowColSelect = False
        Me.C1TrueDBGrid2.AllowRowSelect = False
        Me.C1TrueDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid2.AllowSort = False
        Me.C1TrueDBGrid2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.C1TrueDBGrid2.CaptionHeight = 17
        Me.C1TrueDBGrid2.CaptionStyle = Style1
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.EditorStyle = Style2
        Me.C1TrueDBGrid2.EmptyRows = True
        Me.C1TrueDBGrid2.EvenRowStyle = Style3
        Me.C1TrueDBGrid2.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ExtendRightColumn = True
        Me.C1TrueDBGrid2.FilterBarStyle = Style4
        Me.C1TrueDBGrid2.FooterStyle = Style5
        Me.C1TrueDBGrid2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid2.GroupStyle = Style6
        Me.C1TrueDBGrid2.HeadingStyle = Style7
        Me.C1TrueDBGrid2.HighLightRowStyle = Style8
        Me.C1TrueDBGrid2.Images.Add(CType(resources.GetObject("C1TrueDBGrid2.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid2.InactiveStyle = Style9
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(13, 25)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.OddRowStyle = Style10
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid2.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid2.RecordSelectorStyle = Style11
        Me.C1TrueDBGrid2.RecordSelectorWidth = 17
        Me.C1TrueDBGrid2.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style12
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(322, 309)
        Me.C1TrueDBGrid2.Style = Style13
        Me.C1TrueDBGrid2.TabIndex = 2
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'dsFirme
        '
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(20, 479)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 20)
        Me.Button1.TabIndex = 139
        Me.Button1.Text = "detach"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(167, 479)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 20)
        Me.Button2.TabIndex = 140
        Me.Button2.Text = "attach"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "Ime firme:"
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.ForeColor = System.Drawing.Color.Blue
        Me.lblFirma.Location = New System.Drawing.Point(72, 12)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(42, 13)
        Me.lblFirma.TabIndex = 142
        Me.lblFirma.Text = "lblFirma"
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat2
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(226, 393)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(136, 24)
        Me.btnBrisi.TabIndex = 137
        Me.btnBrisi.Text = "Briši"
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat2
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(226, 423)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 24)
        Me.btnIzlaz.TabIndex = 138
        Me.btnIzlaz.Text = "Izlaz"
        '
        'btnNastavi
        '
        Me.btnNastavi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNastavi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNastavi.BorderHover = True
        Me.btnNastavi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNastavi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNastavi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNastavi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNastavi.DrawBorder = True
        Me.btnNastavi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat2
        Me.btnNastavi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNastavi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNastavi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnNastavi.Image = CType(resources.GetObject("btnNastavi.Image"), System.Drawing.Image)
        Me.btnNastavi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNastavi.Location = New System.Drawing.Point(225, 73)
        Me.btnNastavi.Name = "btnNastavi"
        Me.btnNastavi.Size = New System.Drawing.Size(136, 23)
        Me.btnNastavi.TabIndex = 135
        Me.btnNastavi.Text = "&Nastavi"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.flat2
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(225, 102)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(384, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(349, 41)
        Me.Panel1.TabIndex = 143
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "OPREZ!"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(304, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Brisanje svih modula i svih proknjiženih godina za zadanu firmu."
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(307, 478)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(150, 21)
        Me.Button3.TabIndex = 135
        Me.Button3.Text = "Fiskaliziraj poslovni prostor"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.UseVisualStyleBackColor = True
        '
        'frmBrisiFirmu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 512)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnNastavi)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.rbtPojedinacno)
        Me.Controls.Add(Me.rbtCitavo)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrisiFirmu"
        Me.Text = "Briši firmu"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtCitavo As System.Windows.Forms.RadioButton
    Friend WithEvents rbtPojedinacno As System.Windows.Forms.RadioButton
    Friend WithEvents btnNastavi As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents dsFirme As System.Data.DataSet
    Friend WithEvents C1TrueDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents cmdBrisiOzn As BHBut.BouncingHoverButton
    Friend WithEvents cmdOznSve As BHBut.BouncingHoverButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
