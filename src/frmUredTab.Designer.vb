<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUredTab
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
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUredTab))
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
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style25 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style26 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.C1TrueDBGrid2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.dsUredTab = New System.Data.DataSet
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblImeBaze = New System.Windows.Forms.Label
        Me.lblImeTable = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtSirina = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbtDesno = New System.Windows.Forms.RadioButton
        Me.rbtSredina = New System.Windows.Forms.RadioButton
        Me.rbtLijevo = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbtNevidljiva = New System.Windows.Forms.RadioButton
        Me.rbtVidljiva = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtNaslov = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsUredTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style11
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = Style12
        Me.C1TrueDBGrid1.EvenRowStyle = Style13
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.FilterBarStyle = Style14
        Me.C1TrueDBGrid1.FooterStyle = Style15
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style16
        Me.C1TrueDBGrid1.HeadingStyle = Style17
        Me.C1TrueDBGrid1.HighLightRowStyle = Style18
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = Style1
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(16, 358)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.DottedCellBorder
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
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style4
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(644, 80)
        Me.C1TrueDBGrid1.Style = Style5
        Me.C1TrueDBGrid1.TabIndex = 0
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'C1TrueDBGrid2
        '
        Me.C1TrueDBGrid2.AllowColMove = False
        Me.C1TrueDBGrid2.AllowColSelect = False
        Me.C1TrueDBGrid2.AllowFilter = False
        Me.C1TrueDBGrid2.AllowRowSelect = False
        Me.C1TrueDBGrid2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid2.AllowSort = False
        Me.C1TrueDBGrid2.AllowUpdate = False
        Me.C1TrueDBGrid2.CaptionHeight = 17
        Me.C1TrueDBGrid2.CaptionStyle = Style6
        Me.C1TrueDBGrid2.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.DataMember = "UredTab"
        Me.C1TrueDBGrid2.EditorStyle = Style7
        Me.C1TrueDBGrid2.EmptyRows = True
        Me.C1TrueDBGrid2.EvenRowStyle = Style8
        Me.C1TrueDBGrid2.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid2.ExtendRightColumn = True
        Me.C1TrueDBGrid2.FilterBarStyle = Style9
        Me.C1TrueDBGrid2.FooterStyle = Style10
        Me.C1TrueDBGrid2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid2.GroupStyle = Style19
        Me.C1TrueDBGrid2.HeadingStyle = Style20
        Me.C1TrueDBGrid2.HighLightRowStyle = Style21
        Me.C1TrueDBGrid2.Images.Add(CType(resources.GetObject("C1TrueDBGrid2.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid2.InactiveStyle = Style22
        Me.C1TrueDBGrid2.Location = New System.Drawing.Point(16, 16)
        Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.C1TrueDBGrid2.Name = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.OddRowStyle = Style23
        Me.C1TrueDBGrid2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid2.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid2.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid2.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid2.RecordSelectorStyle = Style24
        Me.C1TrueDBGrid2.RecordSelectorWidth = 17
        Me.C1TrueDBGrid2.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid2.RowHeight = 15
        Me.C1TrueDBGrid2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid2.SelectedStyle = Style25
        Me.C1TrueDBGrid2.Size = New System.Drawing.Size(512, 308)
        Me.C1TrueDBGrid2.Style = Style26
        Me.C1TrueDBGrid2.TabIndex = 1
        Me.C1TrueDBGrid2.Text = "C1TrueDBGrid2"
        Me.C1TrueDBGrid2.PropBag = resources.GetString("C1TrueDBGrid2.PropBag")
        '
        'dsUredTab
        '
        Me.dsUredTab.DataSetName = "dsUredTab"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(534, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Ime baze:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(534, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Ime table:"
        '
        'lblImeBaze
        '
        Me.lblImeBaze.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblImeBaze.ForeColor = System.Drawing.Color.Blue
        Me.lblImeBaze.Location = New System.Drawing.Point(593, 16)
        Me.lblImeBaze.Name = "lblImeBaze"
        Me.lblImeBaze.Size = New System.Drawing.Size(242, 16)
        Me.lblImeBaze.TabIndex = 4
        Me.lblImeBaze.Text = "lblImeBaze"
        '
        'lblImeTable
        '
        Me.lblImeTable.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblImeTable.ForeColor = System.Drawing.Color.Blue
        Me.lblImeTable.Location = New System.Drawing.Point(593, 38)
        Me.lblImeTable.Name = "lblImeTable"
        Me.lblImeTable.Size = New System.Drawing.Size(242, 16)
        Me.lblImeTable.TabIndex = 5
        Me.lblImeTable.Text = "lblImeTable"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSirina)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtNaslov)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(537, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 158)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Svojstva kolone"
        '
        'txtSirina
        '
        Me.txtSirina.Location = New System.Drawing.Point(221, 95)
        Me.txtSirina.Name = "txtSirina"
        Me.txtSirina.Size = New System.Drawing.Size(60, 20)
        Me.txtSirina.TabIndex = 7
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.rbtDesno)
        Me.Panel2.Controls.Add(Me.rbtSredina)
        Me.Panel2.Controls.Add(Me.rbtLijevo)
        Me.Panel2.Location = New System.Drawing.Point(81, 121)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 22)
        Me.Panel2.TabIndex = 6
        '
        'rbtDesno
        '
        Me.rbtDesno.AutoSize = True
        Me.rbtDesno.Location = New System.Drawing.Point(133, 1)
        Me.rbtDesno.Name = "rbtDesno"
        Me.rbtDesno.Size = New System.Drawing.Size(56, 17)
        Me.rbtDesno.TabIndex = 3
        Me.rbtDesno.TabStop = True
        Me.rbtDesno.Text = "&Desno"
        Me.rbtDesno.UseVisualStyleBackColor = True
        '
        'rbtSredina
        '
        Me.rbtSredina.AutoSize = True
        Me.rbtSredina.Location = New System.Drawing.Point(64, 1)
        Me.rbtSredina.Name = "rbtSredina"
        Me.rbtSredina.Size = New System.Drawing.Size(61, 17)
        Me.rbtSredina.TabIndex = 2
        Me.rbtSredina.TabStop = True
        Me.rbtSredina.Text = "&Sredina"
        Me.rbtSredina.UseVisualStyleBackColor = True
        '
        'rbtLijevo
        '
        Me.rbtLijevo.AutoSize = True
        Me.rbtLijevo.Location = New System.Drawing.Point(5, 1)
        Me.rbtLijevo.Name = "rbtLijevo"
        Me.rbtLijevo.Size = New System.Drawing.Size(53, 17)
        Me.rbtLijevo.TabIndex = 1
        Me.rbtLijevo.TabStop = True
        Me.rbtLijevo.Text = "&Lijevo"
        Me.rbtLijevo.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.rbtNevidljiva)
        Me.Panel1.Controls.Add(Me.rbtVidljiva)
        Me.Panel1.Location = New System.Drawing.Point(81, 68)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 21)
        Me.Panel1.TabIndex = 5
        '
        'rbtNevidljiva
        '
        Me.rbtNevidljiva.AutoSize = True
        Me.rbtNevidljiva.Location = New System.Drawing.Point(116, 0)
        Me.rbtNevidljiva.Name = "rbtNevidljiva"
        Me.rbtNevidljiva.Size = New System.Drawing.Size(71, 17)
        Me.rbtNevidljiva.TabIndex = 1
        Me.rbtNevidljiva.TabStop = True
        Me.rbtNevidljiva.Text = "Nevidljiva"
        Me.rbtNevidljiva.UseVisualStyleBackColor = True
        '
        'rbtVidljiva
        '
        Me.rbtVidljiva.AutoSize = True
        Me.rbtVidljiva.Location = New System.Drawing.Point(18, 0)
        Me.rbtVidljiva.Name = "rbtVidljiva"
        Me.rbtVidljiva.Size = New System.Drawing.Size(58, 17)
        Me.rbtVidljiva.TabIndex = 0
        Me.rbtVidljiva.TabStop = True
        Me.rbtVidljiva.Text = "Vidljiva"
        Me.rbtVidljiva.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Poravnanje:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Širina:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Vidljivost:"
        '
        'txtNaslov
        '
        Me.txtNaslov.Location = New System.Drawing.Point(31, 42)
        Me.txtNaslov.Name = "txtNaslov"
        Me.txtNaslov.Size = New System.Drawing.Size(250, 20)
        Me.txtNaslov.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tekst naslova kolone:"
        '
        'btnOK
        '
        Me.btnOK.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOK.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOK.BorderHover = True
        Me.btnOK.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOK.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOK.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(699, 299)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 135
        Me.btnOK.Text = "OK"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(699, 267)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'frmUredTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 336)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblImeTable)
        Me.Controls.Add(Me.lblImeBaze)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.C1TrueDBGrid2)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUredTab"
        Me.Text = "Uredi tablicu"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsUredTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents C1TrueDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsUredTab As System.Data.DataSet
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblImeBaze As System.Windows.Forms.Label
    Friend WithEvents lblImeTable As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNaslov As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSirina As System.Windows.Forms.TextBox
    Friend WithEvents rbtNevidljiva As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVidljiva As System.Windows.Forms.RadioButton
    Friend WithEvents rbtDesno As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSredina As System.Windows.Forms.RadioButton
    Friend WithEvents rbtLijevo As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
End Class
