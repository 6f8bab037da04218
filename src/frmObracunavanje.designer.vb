<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObracunavanje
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObracunavanje))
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
        Me.dsObracunavanje = New System.Data.DataSet
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnObracunajRed = New System.Windows.Forms.Button
        Me.dsListe = New System.Data.DataSet
        Me.btnSrediNivRed = New System.Windows.Forms.Button
        Me.btnObracunajSve = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.btnObracunaRBTK = New System.Windows.Forms.Button
        Me.btnBrisiNivelacije = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnBrisiNivelacijeIzKartica = New System.Windows.Forms.Button
        CType(Me.dsObracunavanje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dsObracunavanje
        '
        Me.dsObracunavanje.DataSetName = "dsObracunavanje"
        Me.dsObracunavanje.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 14)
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
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style12
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(424, 411)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 36
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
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
        Me.btnIzlaz.Location = New System.Drawing.Point(300, 489)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
        Me.btnIzlaz.TabIndex = 173
        Me.btnIzlaz.Text = "Izlaz"
        '
        'btnObracunajRed
        '
        Me.btnObracunajRed.Location = New System.Drawing.Point(15, 489)
        Me.btnObracunajRed.Name = "btnObracunajRed"
        Me.btnObracunajRed.Size = New System.Drawing.Size(112, 23)
        Me.btnObracunajRed.TabIndex = 174
        Me.btnObracunajRed.Text = "Obračunaj red"
        Me.btnObracunajRed.UseVisualStyleBackColor = True
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnSrediNivRed
        '
        Me.btnSrediNivRed.Location = New System.Drawing.Point(133, 460)
        Me.btnSrediNivRed.Name = "btnSrediNivRed"
        Me.btnSrediNivRed.Size = New System.Drawing.Size(161, 23)
        Me.btnSrediNivRed.TabIndex = 175
        Me.btnSrediNivRed.Text = "Obračunaj nivelacije"
        Me.btnSrediNivRed.UseVisualStyleBackColor = True
        '
        'btnObracunajSve
        '
        Me.btnObracunajSve.Location = New System.Drawing.Point(15, 460)
        Me.btnObracunajSve.Name = "btnObracunajSve"
        Me.btnObracunajSve.Size = New System.Drawing.Size(112, 23)
        Me.btnObracunajSve.TabIndex = 176
        Me.btnObracunajSve.Text = "Obračunaj sve"
        Me.btnObracunajSve.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 436)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(424, 14)
        Me.ProgressBar1.TabIndex = 177
        Me.ProgressBar1.Visible = False
        '
        'btnObracunaRBTK
        '
        Me.btnObracunaRBTK.Location = New System.Drawing.Point(300, 460)
        Me.btnObracunaRBTK.Name = "btnObracunaRBTK"
        Me.btnObracunaRBTK.Size = New System.Drawing.Size(136, 23)
        Me.btnObracunaRBTK.TabIndex = 178
        Me.btnObracunaRBTK.Text = "Obračunaj sve RBTK"
        Me.btnObracunaRBTK.UseVisualStyleBackColor = True
        '
        'btnBrisiNivelacije
        '
        Me.btnBrisiNivelacije.Location = New System.Drawing.Point(33, 550)
        Me.btnBrisiNivelacije.Name = "btnBrisiNivelacije"
        Me.btnBrisiNivelacije.Size = New System.Drawing.Size(163, 22)
        Me.btnBrisiNivelacije.TabIndex = 179
        Me.btnBrisiNivelacije.Text = "Briši nivelacije"
        Me.btnBrisiNivelacije.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(457, 430)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(41, 19)
        Me.Button2.TabIndex = 180
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 515)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(426, 16)
        Me.Label1.TabIndex = 181
        Me.Label1.Text = "Label1"
        '
        'btnBrisiNivelacijeIzKartica
        '
        Me.btnBrisiNivelacijeIzKartica.Location = New System.Drawing.Point(227, 550)
        Me.btnBrisiNivelacijeIzKartica.Name = "btnBrisiNivelacijeIzKartica"
        Me.btnBrisiNivelacijeIzKartica.Size = New System.Drawing.Size(209, 22)
        Me.btnBrisiNivelacijeIzKartica.TabIndex = 182
        Me.btnBrisiNivelacijeIzKartica.Text = "BrisiNivelacijeIzKartica"
        Me.btnBrisiNivelacijeIzKartica.UseVisualStyleBackColor = True
        '
        'frmObracunavanje
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 536)
        Me.Controls.Add(Me.btnBrisiNivelacijeIzKartica)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnBrisiNivelacije)
        Me.Controls.Add(Me.btnObracunaRBTK)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnObracunajSve)
        Me.Controls.Add(Me.btnSrediNivRed)
        Me.Controls.Add(Me.btnObracunajRed)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmObracunavanje"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Obračunavanje prometa"
        CType(Me.dsObracunavanje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dsObracunavanje As System.Data.DataSet
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnObracunajRed As System.Windows.Forms.Button
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents btnSrediNivRed As System.Windows.Forms.Button
    Friend WithEvents btnObracunajSve As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnObracunaRBTK As System.Windows.Forms.Button
    Friend WithEvents btnBrisiNivelacije As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrisiNivelacijeIzKartica As System.Windows.Forms.Button

End Class
