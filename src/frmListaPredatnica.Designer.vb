<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaPredatnica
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
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaPredatnica))
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.btnNova = New BHBut.BouncingHoverButton()
        Me.btnOtvori = New BHBut.BouncingHoverButton()
        Me.btnIzlaz = New BHBut.BouncingHoverButton()
        Me.Timer2 = New System.Timers.Timer()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.mnuDodaj = New System.Windows.Forms.MenuItem()
        Me.mnuBrisi = New System.Windows.Forms.MenuItem()
        Me.mnuUbaci = New System.Windows.Forms.MenuItem()
        Me.dsListaPredatnica = New System.Data.DataSet()
        Me.dsListaPrimki = New System.Data.DataSet()
        Me.dsListe = New System.Data.DataSet()
        Me.pnlUredi = New System.Windows.Forms.Panel()
        Me.lblUbaci = New System.Windows.Forms.Label()
        Me.lblBriši = New System.Windows.Forms.Label()
        Me.lblDodaj = New System.Windows.Forms.Label()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListaPredatnica, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListaPrimki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUredi.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 10)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 182
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(12, 377)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 181
        Me.Label3.Text = "Upravljanje recima"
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 30)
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
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(417, 326)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 177
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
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
        Me.btnNova.FlatStyle = BHBut.BouncingHoverButton.FltStyle.XPStyle
        Me.btnNova.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNova.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNova.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.Image = CType(resources.GetObject("btnNova.Image"), System.Drawing.Image)
        Me.btnNova.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNova.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNova.Location = New System.Drawing.Point(293, 401)
        Me.btnNova.Name = "btnNova"
        Me.btnNova.Size = New System.Drawing.Size(136, 23)
        Me.btnNova.TabIndex = 180
        Me.btnNova.Text = "Nova"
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
        Me.btnOtvori.FlatStyle = BHBut.BouncingHoverButton.FltStyle.XPStyle
        Me.btnOtvori.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOtvori.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOtvori.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.Image = CType(resources.GetObject("btnOtvori.Image"), System.Drawing.Image)
        Me.btnOtvori.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOtvori.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOtvori.Location = New System.Drawing.Point(293, 372)
        Me.btnOtvori.Name = "btnOtvori"
        Me.btnOtvori.Size = New System.Drawing.Size(136, 23)
        Me.btnOtvori.TabIndex = 179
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.XPStyle
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(293, 428)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
        Me.btnIzlaz.TabIndex = 178
        Me.btnIzlaz.Text = "Izlaz"
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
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
        'dsListaPredatnica
        '
        Me.dsListaPredatnica.DataSetName = "dsListaPredatnica"
        Me.dsListaPredatnica.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsListaPrimki
        '
        Me.dsListaPrimki.DataSetName = "dsListaPrimki"
        Me.dsListaPrimki.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsListe
        '
        Me.dsListe.DataSetName = "dsListe"
        Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'pnlUredi
        '
        Me.pnlUredi.Controls.Add(Me.lblUbaci)
        Me.pnlUredi.Controls.Add(Me.lblBriši)
        Me.pnlUredi.Controls.Add(Me.lblDodaj)
        Me.pnlUredi.Location = New System.Drawing.Point(582, 364)
        Me.pnlUredi.Name = "pnlUredi"
        Me.pnlUredi.Size = New System.Drawing.Size(106, 89)
        Me.pnlUredi.TabIndex = 183
        '
        'lblUbaci
        '
        Me.lblUbaci.AutoSize = True
        Me.lblUbaci.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblUbaci.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUbaci.Location = New System.Drawing.Point(3, 66)
        Me.lblUbaci.Name = "lblUbaci"
        Me.lblUbaci.Size = New System.Drawing.Size(53, 13)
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
        Me.lblDodaj.Size = New System.Drawing.Size(53, 13)
        Me.lblDodaj.TabIndex = 1
        Me.lblDodaj.Text = "Dodaj redak"
        '
        'frmListaPredatnica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 461)
        Me.Controls.Add(Me.pnlUredi)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.btnNova)
        Me.Controls.Add(Me.btnOtvori)
        Me.Controls.Add(Me.btnIzlaz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaPredatnica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista predatnica"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListaPredatnica, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListaPrimki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUredi.ResumeLayout(False)
        Me.pnlUredi.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnNova As BHBut.BouncingHoverButton
    Friend WithEvents btnOtvori As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuDodaj As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBrisi As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUbaci As System.Windows.Forms.MenuItem
    Friend WithEvents dsListaPredatnica As System.Data.DataSet
    Friend WithEvents dsListaPrimki As System.Data.DataSet
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents pnlUredi As System.Windows.Forms.Panel
    Friend WithEvents lblUbaci As System.Windows.Forms.Label
    Friend WithEvents lblBriši As System.Windows.Forms.Label
    Friend WithEvents lblDodaj As System.Windows.Forms.Label
End Class
