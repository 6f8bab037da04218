Partial Class frmListaFirmi
    Inherits System.Windows.Forms.Form

    'Obrazac je nadjačao dispose da bi se čistile komponente.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Zahtjeva Windows Form dizajner
    Private components As System.ComponentModel.IContainer

    Friend WithEvents C1TrueDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OtvoriToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NovaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dsFirme As System.Data.DataSet
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnOtvori As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnNova As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents dsKnjUfaIfaFin As System.Data.DataSet
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BouncingHoverButton1 As BHBut.BouncingHoverButton
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton

    'NAPOMENA: Sljedeća procedura je potrebna dizajneru Windows obrazaca
    'Može se promijeniti koristeći dizajner Windows obrazaca.  
    'Nemojte ga mijenjati koristeći uređivač kôda.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaFirmi))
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
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OtvoriToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BrišiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NovaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.dsFirme = New System.Data.DataSet
        Me.Button1 = New System.Windows.Forms.Button
        Me.Timer2 = New System.Timers.Timer
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnOtvori = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnNova = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.dsListe = New System.Data.DataSet
        Me.dsKnjUfaIfaFin = New System.Data.DataSet
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.BouncingHoverButton1 = New BHBut.BouncingHoverButton
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKnjUfaIfaFin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowColMove = False
        Me.C1TrueDBGrid2.AllowColSelect = False
        Me.C1TrueDBGrid2.AllowRowSelect = False
        Me.C1TrueDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid2.AllowSort = False
        Me.C1TrueDBGrid2.AllowUpdate = False
        Me.C1TrueDBGrid2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.C1TrueDBGrid2.CaptionHeight = 17
        Me.C1TrueDBGrid2.CaptionStyle = Style1
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ContextMenuStrip = Me.ContextMenuStrip1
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
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(12, 21)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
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
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style12
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(392, 377)
        Me.C1TrueDBGrid2.Style = Style13
        Me.C1TrueDBGrid2.TabIndex = 1
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OtvoriToolStripMenuItem, Me.BrišiToolStripMenuItem, Me.NovaToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(116, 70)
        '
        'OtvoriToolStripMenuItem
        '
        Me.OtvoriToolStripMenuItem.Name = "OtvoriToolStripMenuItem"
        Me.OtvoriToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.OtvoriToolStripMenuItem.Text = "&Otvori"
        '
        'BrišiToolStripMenuItem
        '
        Me.BrišiToolStripMenuItem.Name = "BrišiToolStripMenuItem"
        Me.BrišiToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.BrišiToolStripMenuItem.Text = "&Briši"
        '
        'NovaToolStripMenuItem
        '
        Me.NovaToolStripMenuItem.Name = "NovaToolStripMenuItem"
        Me.NovaToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.NovaToolStripMenuItem.Text = "&Nova"
        '
        'dsFirme
        '
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(440, 120)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 24)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Button1"
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(163, 488)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(88, 24)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "&FindRow"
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
        Me.btnOtvori.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOtvori.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOtvori.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOtvori.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.Image = CType(resources.GetObject("btnOtvori.Image"), System.Drawing.Image)
        Me.btnOtvori.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOtvori.Location = New System.Drawing.Point(279, 412)
        Me.btnOtvori.Name = "btnOtvori"
        Me.btnOtvori.Size = New System.Drawing.Size(125, 24)
        Me.btnOtvori.TabIndex = 17
        Me.btnOtvori.Text = "Otvori"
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
        Me.btnBrisi.Location = New System.Drawing.Point(12, 412)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(123, 24)
        Me.btnBrisi.TabIndex = 18
        Me.btnBrisi.Text = "Briši"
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
        Me.btnNova.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnNova.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNova.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNova.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.Image = CType(resources.GetObject("btnNova.Image"), System.Drawing.Image)
        Me.btnNova.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNova.Location = New System.Drawing.Point(279, 445)
        Me.btnNova.Name = "btnNova"
        Me.btnNova.Size = New System.Drawing.Size(125, 24)
        Me.btnNova.TabIndex = 19
        Me.btnNova.Text = "Nova"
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
        Me.btnIzlaz.Location = New System.Drawing.Point(12, 445)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(123, 24)
        Me.btnIzlaz.TabIndex = 20
        Me.btnIzlaz.Text = "Izlaz"
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsKnjUfaIfaFin
        '
        Me.dsKnjUfaIfaFin.DataSetName = "dsKnjUfaIfaFin"
        Me.dsKnjUfaIfaFin.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(456, 316)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(106, 27)
        Me.Button3.TabIndex = 21
        Me.Button3.Text = "Dodaj"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(459, 360)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(102, 26)
        Me.Button4.TabIndex = 22
        Me.Button4.Text = "Briši"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(16, 521)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(116, 23)
        Me.Button5.TabIndex = 23
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(153, 530)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Label3"
        '
        'Button8
        '
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(142, 447)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(125, 22)
        Me.Button8.TabIndex = 175
        Me.Button8.Text = "&Pomoć"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnPreslikaj)
        Me.Panel1.Controls.Add(Me.BouncingHoverButton1)
        Me.Panel1.Location = New System.Drawing.Point(438, 404)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(392, 65)
        Me.Panel1.TabIndex = 176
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
        Me.BouncingHoverButton1.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.BouncingHoverButton1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.BouncingHoverButton1.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.BouncingHoverButton1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.BouncingHoverButton1.Image = CType(resources.GetObject("BouncingHoverButton1.Image"), System.Drawing.Image)
        Me.BouncingHoverButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BouncingHoverButton1.Location = New System.Drawing.Point(269, 38)
        Me.BouncingHoverButton1.Name = "BouncingHoverButton1"
        Me.BouncingHoverButton1.Size = New System.Drawing.Size(123, 24)
        Me.BouncingHoverButton1.TabIndex = 21
        Me.BouncingHoverButton1.Text = "Izlaz"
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
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(269, 9)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(120, 23)
        Me.btnPreslikaj.TabIndex = 144
        Me.btnPreslikaj.Text = "&Preslikaj"
        '
        'frmListaFirmi
        '
        Me.AcceptButton = Me.btnOtvori
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(418, 481)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.btnOtvori)
        Me.Controls.Add(Me.btnNova)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.C1TrueDBGrid2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaFirmi"
        Me.Text = "Lista firmi"
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKnjUfaIfaFin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
