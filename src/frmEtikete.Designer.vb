<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEtikete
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
        Dim C1TrueDBGrid1_Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEtikete))
        Dim C1TrueDBGrid1_Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim C1TrueDBGrid1_Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.dsRobList = New System.Data.DataSet
        Me.dsKnjig = New System.Data.DataSet
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuOtvoriReport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuListaReporta = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDimenzije = New System.Windows.Forms.Label
        Me.lblPocni = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtBroj = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKnjig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColMove = False
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = C1TrueDBGrid1_Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = C1TrueDBGrid1_Style2
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = C1TrueDBGrid1_Style3
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = C1TrueDBGrid1_Style4
        Me.C1TrueDBGrid1.FooterStyle = C1TrueDBGrid1_Style5
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = C1TrueDBGrid1_Style6
        Me.C1TrueDBGrid1.HeadingStyle = C1TrueDBGrid1_Style7
        Me.C1TrueDBGrid1.HighLightRowStyle = C1TrueDBGrid1_Style8
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = C1TrueDBGrid1_Style9
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 12)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = C1TrueDBGrid1_Style10
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = C1TrueDBGrid1_Style11
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = C1TrueDBGrid1_Style12
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(781, 326)
        Me.C1TrueDBGrid1.Style = C1TrueDBGrid1_Style13
        Me.C1TrueDBGrid1.TabIndex = 38
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'dsRobList
        '
        Me.dsRobList.DataSetName = "dsRobList"
        Me.dsRobList.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsKnjig
        '
        Me.dsKnjig.DataSetName = "dsKnjig"
        Me.dsKnjig.Locale = New System.Globalization.CultureInfo("hr-HR")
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(12, 390)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 178
        Me.btnBrisi.Text = "Briši redak"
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(12, 361)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 23)
        Me.btnDodaj.TabIndex = 177
        Me.btnDodaj.Text = "Dodaj redak"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.Location = New System.Drawing.Point(697, 390)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 24)
        Me.Button2.TabIndex = 179
        Me.Button2.Text = "&OK"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnNaPrinter)
        Me.GroupBox4.Controls.Add(Me.btnNaEkran)
        Me.GroupBox4.Controls.Add(Me.ListBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(150, 349)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(176, 66)
        Me.GroupBox4.TabIndex = 180
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ispis"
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
        Me.btnNaPrinter.Location = New System.Drawing.Point(88, 39)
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
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(149, 48)
        '
        'mnuOtvoriReport
        '
        Me.mnuOtvoriReport.Name = "mnuOtvoriReport"
        Me.mnuOtvoriReport.Size = New System.Drawing.Size(148, 22)
        Me.mnuOtvoriReport.Text = "&Otvori &report"
        '
        'mnuListaReporta
        '
        Me.mnuListaReporta.Name = "mnuListaReporta"
        Me.mnuListaReporta.Size = New System.Drawing.Size(148, 22)
        Me.mnuListaReporta.Text = "&Lista reporta"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(343, 357)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 181
        Me.Label1.Text = "Dimenzije"
        '
        'lblDimenzije
        '
        Me.lblDimenzije.Location = New System.Drawing.Point(343, 372)
        Me.lblDimenzije.Name = "lblDimenzije"
        Me.lblDimenzije.Size = New System.Drawing.Size(348, 65)
        Me.lblDimenzije.TabIndex = 182
        Me.lblDimenzije.Text = resources.GetString("lblDimenzije.Text")
        Me.lblDimenzije.Visible = False
        '
        'lblPocni
        '
        Me.lblPocni.AutoSize = True
        Me.lblPocni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPocni.Location = New System.Drawing.Point(13, 426)
        Me.lblPocni.Name = "lblPocni"
        Me.lblPocni.Size = New System.Drawing.Size(73, 13)
        Me.lblPocni.TabIndex = 183
        Me.lblPocni.Text = "Počni od ..."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.txtBroj)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(104, 419)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 27)
        Me.Panel1.TabIndex = 184
        Me.Panel1.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button1.Location = New System.Drawing.Point(213, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(15, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = ">>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtBroj
        '
        Me.txtBroj.Location = New System.Drawing.Point(114, 4)
        Me.txtBroj.Name = "txtBroj"
        Me.txtBroj.Size = New System.Drawing.Size(48, 20)
        Me.txtBroj.TabIndex = 1
        Me.txtBroj.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ubaci praznih ispred:"
        '
        'frmEtikete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(806, 451)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblPocni)
        Me.Controls.Add(Me.lblDimenzije)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEtikete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Etikete"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKnjig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsRobList As System.Data.DataSet
    Friend WithEvents dsKnjig As System.Data.DataSet
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDimenzije As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPocni As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtBroj As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
