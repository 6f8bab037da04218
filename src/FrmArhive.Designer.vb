<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArhive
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
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArhive))
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.dsArhive = New System.Data.DataSet
        Me.lblDirektorij = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblTip = New System.Windows.Forms.Label
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnGodina = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblGodina = New System.Windows.Forms.Label
        Me.cmbModul = New System.Windows.Forms.ComboBox
        Me.cmbFirma = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dsFirme = New System.Data.DataSet
        Me.btnNatrag = New BHBut.BouncingHoverButton
        Me.btnRestauriraj = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.grpArhive = New System.Windows.Forms.GroupBox
        Me.btnLista = New System.Windows.Forms.Button
        CType(Me.dsArhive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpArhive.SuspendLayout()
        Me.SuspendLayout()
        '
        'dsArhive
        '
        Me.dsArhive.DataSetName = "dsArhive"
        Me.dsArhive.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'lblDirektorij
        '
        Me.lblDirektorij.AutoSize = True
        Me.lblDirektorij.ForeColor = System.Drawing.Color.Blue
        Me.lblDirektorij.Location = New System.Drawing.Point(91, 37)
        Me.lblDirektorij.Name = "lblDirektorij"
        Me.lblDirektorij.Size = New System.Drawing.Size(58, 13)
        Me.lblDirektorij.TabIndex = 172
        Me.lblDirektorij.Text = "lblDirektorij"
        '
        'lblNaziv
        '
        Me.lblNaziv.AutoSize = True
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(91, 19)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(44, 13)
        Me.lblNaziv.TabIndex = 171
        Me.lblNaziv.Text = "lblNaziv"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 170
        Me.Label2.Text = "Direktorij:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 169
        Me.Label1.Text = "Naziv arhive:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 173
        Me.Label3.Text = "Tip arhive:"
        '
        'lblTip
        '
        Me.lblTip.AutoSize = True
        Me.lblTip.ForeColor = System.Drawing.Color.Blue
        Me.lblTip.Location = New System.Drawing.Point(91, 56)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(32, 13)
        Me.lblTip.TabIndex = 174
        Me.lblTip.Text = "lblTip"
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style9
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style10
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style11
        Me.C1TrueDBGrid1.FooterStyle = Style12
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style13
        Me.C1TrueDBGrid1.HeadingStyle = Style14
        Me.C1TrueDBGrid1.HighLightRowStyle = Style15
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style2
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(15, 111)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style3
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style4
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style5
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(885, 326)
        Me.C1TrueDBGrid1.Style = Style6
        Me.C1TrueDBGrid1.TabIndex = 175
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnGodina)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.lblGodina)
        Me.GroupBox1.Controls.Add(Me.cmbModul)
        Me.GroupBox1.Controls.Add(Me.cmbFirma)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(474, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 91)
        Me.GroupBox1.TabIndex = 176
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Izdvoji"
        '
        'btnGodina
        '
        Me.btnGodina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnGodina.Location = New System.Drawing.Point(124, 15)
        Me.btnGodina.Name = "btnGodina"
        Me.btnGodina.Size = New System.Drawing.Size(22, 21)
        Me.btnGodina.TabIndex = 183
        Me.btnGodina.Text = "&G"
        Me.btnGodina.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnGodina.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 182
        Me.Label12.Text = "Godinu:"
        '
        'lblGodina
        '
        Me.lblGodina.AutoSize = True
        Me.lblGodina.ForeColor = System.Drawing.Color.Blue
        Me.lblGodina.Location = New System.Drawing.Point(67, 19)
        Me.lblGodina.Name = "lblGodina"
        Me.lblGodina.Size = New System.Drawing.Size(51, 13)
        Me.lblGodina.TabIndex = 181
        Me.lblGodina.Text = "lblGodina"
        '
        'cmbModul
        '
        Me.cmbModul.FormattingEnabled = True
        Me.cmbModul.Location = New System.Drawing.Point(68, 64)
        Me.cmbModul.Name = "cmbModul"
        Me.cmbModul.Size = New System.Drawing.Size(339, 21)
        Me.cmbModul.TabIndex = 174
        '
        'cmbFirma
        '
        Me.cmbFirma.FormattingEnabled = True
        Me.cmbFirma.Location = New System.Drawing.Point(68, 39)
        Me.cmbFirma.Name = "cmbFirma"
        Me.cmbFirma.Size = New System.Drawing.Size(339, 21)
        Me.cmbFirma.TabIndex = 173
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 70)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 172
        Me.Label4.Text = "Modul:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "Firma:"
        '
        'dsFirme
        '
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnNatrag
        '
        Me.btnNatrag.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNatrag.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNatrag.BorderHover = True
        Me.btnNatrag.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNatrag.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNatrag.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNatrag.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNatrag.DrawBorder = True
        Me.btnNatrag.FlatStyle = BHBut.BouncingHoverButton.FltStyle.STANDARD
        Me.btnNatrag.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNatrag.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNatrag.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNatrag.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNatrag.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNatrag.Location = New System.Drawing.Point(20, 481)
        Me.btnNatrag.Name = "btnNatrag"
        Me.btnNatrag.Size = New System.Drawing.Size(125, 23)
        Me.btnNatrag.TabIndex = 180
        Me.btnNatrag.Text = " <<   Nazad"
        '
        'btnRestauriraj
        '
        Me.btnRestauriraj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnRestauriraj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnRestauriraj.BorderHover = True
        Me.btnRestauriraj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnRestauriraj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnRestauriraj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnRestauriraj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnRestauriraj.DrawBorder = True
        Me.btnRestauriraj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.STANDARD
        Me.btnRestauriraj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnRestauriraj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnRestauriraj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRestauriraj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRestauriraj.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRestauriraj.Location = New System.Drawing.Point(775, 452)
        Me.btnRestauriraj.Name = "btnRestauriraj"
        Me.btnRestauriraj.Size = New System.Drawing.Size(125, 23)
        Me.btnRestauriraj.TabIndex = 179
        Me.btnRestauriraj.Text = "Restauriraj"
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.STANDARD
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(775, 481)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(125, 23)
        Me.btnIzlaz.TabIndex = 177
        Me.btnIzlaz.Text = "Izlaz"
        '
        'grpArhive
        '
        Me.grpArhive.Controls.Add(Me.btnLista)
        Me.grpArhive.Controls.Add(Me.Label1)
        Me.grpArhive.Controls.Add(Me.Label2)
        Me.grpArhive.Controls.Add(Me.lblNaziv)
        Me.grpArhive.Controls.Add(Me.lblDirektorij)
        Me.grpArhive.Controls.Add(Me.Label3)
        Me.grpArhive.Controls.Add(Me.lblTip)
        Me.grpArhive.Location = New System.Drawing.Point(15, 2)
        Me.grpArhive.Name = "grpArhive"
        Me.grpArhive.Size = New System.Drawing.Size(453, 91)
        Me.grpArhive.TabIndex = 181
        Me.grpArhive.TabStop = False
        Me.grpArhive.Text = "Arhive"
        '
        'btnLista
        '
        Me.btnLista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnLista.Location = New System.Drawing.Point(417, 19)
        Me.btnLista.Name = "btnLista"
        Me.btnLista.Size = New System.Drawing.Size(25, 22)
        Me.btnLista.TabIndex = 175
        Me.btnLista.Text = "&A"
        Me.btnLista.UseVisualStyleBackColor = True
        '
        'frmArhive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(915, 517)
        Me.Controls.Add(Me.grpArhive)
        Me.Controls.Add(Me.btnNatrag)
        Me.Controls.Add(Me.btnRestauriraj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArhive"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Arhive"
        CType(Me.dsArhive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpArhive.ResumeLayout(False)
        Me.grpArhive.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dsArhive As System.Data.DataSet
    Friend WithEvents lblDirektorij As System.Windows.Forms.Label
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTip As System.Windows.Forms.Label
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbModul As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFirma As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dsFirme As System.Data.DataSet
    Friend WithEvents btnNatrag As BHBut.BouncingHoverButton
    Friend WithEvents btnRestauriraj As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnGodina As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblGodina As System.Windows.Forms.Label
    Friend WithEvents grpArhive As System.Windows.Forms.GroupBox
    Friend WithEvents btnLista As System.Windows.Forms.Button
End Class
