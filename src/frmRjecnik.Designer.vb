<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRjecnik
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRjecnik))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.btnBrisi = New BHBut.BouncingHoverButton()
        Me.btnDodaj = New BHBut.BouncingHoverButton()
        Me.btnOK = New BHBut.BouncingHoverButton()
        Me.dsRjecnikT = New System.Data.DataSet()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnSaveXML1 = New System.Windows.Forms.Label()
        Me.btnReadXML2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnSaveXMLSchema = New System.Windows.Forms.Label()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRjecnikT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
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
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 27)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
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
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(851, 374)
        Me.C1TrueDBGrid1.Style = Style13
        Me.C1TrueDBGrid1.TabIndex = 153
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(12, 437)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 155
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
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(12, 410)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(120, 23)
        Me.btnDodaj.TabIndex = 154
        Me.btnDodaj.Text = "Dodaj redak"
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
        Me.btnOK.Location = New System.Drawing.Point(727, 410)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 156
        Me.btnOK.Text = "OK"
        '
        'dsRjecnikT
        '
        Me.dsRjecnikT.DataSetName = "dsRjecnikT"
        Me.dsRjecnikT.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 7)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 163
        '
        'btnSaveXML1
        '
        Me.btnSaveXML1.Location = New System.Drawing.Point(736, 438)
        Me.btnSaveXML1.Name = "btnSaveXML1"
        Me.btnSaveXML1.Size = New System.Drawing.Size(115, 13)
        Me.btnSaveXML1.TabIndex = 166
        Me.btnSaveXML1.Text = "Save as XML file"
        Me.btnSaveXML1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnReadXML2
        '
        Me.btnReadXML2.Location = New System.Drawing.Point(753, 453)
        Me.btnReadXML2.Name = "btnReadXML2"
        Me.btnReadXML2.Size = New System.Drawing.Size(112, 13)
        Me.btnReadXML2.TabIndex = 167
        Me.btnReadXML2.Text = "Read from XML file"
        Me.btnReadXML2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(850, 435)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(14, 18)
        Me.Button1.TabIndex = 168
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnSaveXMLSchema
        '
        Me.btnSaveXMLSchema.Location = New System.Drawing.Point(138, 447)
        Me.btnSaveXMLSchema.Name = "btnSaveXMLSchema"
        Me.btnSaveXMLSchema.Size = New System.Drawing.Size(115, 13)
        Me.btnSaveXMLSchema.TabIndex = 169
        Me.btnSaveXMLSchema.Text = "Save XML schema"
        Me.btnSaveXMLSchema.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmRjecnik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(877, 471)
        Me.Controls.Add(Me.btnSaveXMLSchema)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnReadXML2)
        Me.Controls.Add(Me.btnSaveXML1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRjecnik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rječnik"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRjecnikT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents dsRjecnikT As System.Data.DataSet
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveXML1 As System.Windows.Forms.Label
    Friend WithEvents btnReadXML2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSaveXMLSchema As System.Windows.Forms.Label
End Class
