<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaKupDobKonta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaKupDobKonta))
        Dim CaptionStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim EditorStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim EvenRowStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim FilterBarStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim FooterStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim GroupStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim HeadingStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim HighLightRowStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim InactiveStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim OddRowStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim RecordSelectorStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim SelectedStyle As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblIDPartn = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblBroj = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkOmogIzmj = New System.Windows.Forms.CheckBox
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnDodaj = New BHBut.BouncingHoverButton
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.dsListaKupDobKonta = New System.Data.DataSet
        Me.lblRB = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsListaKupDobKonta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(13, 41)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(40, 16)
        Me.Label29.TabIndex = 202
        Me.Label29.Text = "IDPartn:"
        '
        'lblIDPartn
        '
        Me.lblIDPartn.BackColor = System.Drawing.Color.Transparent
        Me.lblIDPartn.ForeColor = System.Drawing.Color.Blue
        Me.lblIDPartn.Location = New System.Drawing.Point(85, 41)
        Me.lblIDPartn.Name = "lblIDPartn"
        Me.lblIDPartn.Size = New System.Drawing.Size(56, 18)
        Me.lblIDPartn.TabIndex = 201
        Me.lblIDPartn.Text = "lblIDPartn"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 199
        Me.Label2.Text = "Broj:"
        '
        'lblBroj
        '
        Me.lblBroj.BackColor = System.Drawing.Color.Transparent
        Me.lblBroj.ForeColor = System.Drawing.Color.Blue
        Me.lblBroj.Location = New System.Drawing.Point(85, 57)
        Me.lblBroj.Name = "lblBroj"
        Me.lblBroj.Size = New System.Drawing.Size(56, 18)
        Me.lblBroj.TabIndex = 203
        Me.lblBroj.Text = "lblBroj"
        '
        'lblNaziv
        '
        Me.lblNaziv.BackColor = System.Drawing.Color.Transparent
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(85, 8)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(56, 18)
        Me.lblNaziv.TabIndex = 205
        Me.lblNaziv.Text = "lblNaziv"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(13, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 204
        Me.Label4.Text = "Naziv:"
        '
        'chkOmogIzmj
        '
        Me.chkOmogIzmj.AutoSize = True
        Me.chkOmogIzmj.Location = New System.Drawing.Point(133, 297)
        Me.chkOmogIzmj.Name = "chkOmogIzmj"
        Me.chkOmogIzmj.Size = New System.Drawing.Size(104, 17)
        Me.chkOmogIzmj.TabIndex = 211
        Me.chkOmogIzmj.Text = "Omogući izmjene"
        Me.chkOmogIzmj.UseVisualStyleBackColor = True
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
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.IntenseEffect
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(583, 259)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(96, 23)
        Me.btnPreslikaj.TabIndex = 210
        Me.btnPreslikaj.Text = "Preslikaj"
        Me.btnPreslikaj.Visible = False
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.IntenseEffect
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(583, 291)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(96, 23)
        Me.btnIzlaz.TabIndex = 209
        Me.btnIzlaz.Text = "Izlaz"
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
        Me.btnBrisi.Enabled = False
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.IntenseEffect
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(15, 291)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(96, 23)
        Me.btnBrisi.TabIndex = 208
        Me.btnBrisi.Text = "Briši"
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
        Me.btnDodaj.Enabled = False
        Me.btnDodaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.IntenseEffect
        Me.btnDodaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDodaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDodaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDodaj.Image = CType(resources.GetObject("btnDodaj.Image"), System.Drawing.Image)
        Me.btnDodaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDodaj.Location = New System.Drawing.Point(15, 259)
        Me.btnDodaj.Name = "btnDodaj"
        Me.btnDodaj.Size = New System.Drawing.Size(96, 23)
        Me.btnDodaj.TabIndex = 207
        Me.btnDodaj.Text = "Dodaj"
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = CaptionStyle
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = EditorStyle
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = EvenRowStyle
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = FilterBarStyle
        Me.C1TrueDBGrid1.FooterStyle = FooterStyle
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = GroupStyle
        Me.C1TrueDBGrid1.HeadingStyle = HeadingStyle
        Me.C1TrueDBGrid1.HighLightRowStyle = HighLightRowStyle
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = InactiveStyle
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(15, 88)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = OddRowStyle
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = RecordSelectorStyle
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = SelectedStyle
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(664, 156)
        Me.C1TrueDBGrid1.Style = Style1
        Me.C1TrueDBGrid1.TabIndex = 206
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'dsListaKupDobKonta
        '
        Me.dsListaKupDobKonta.DataSetName = "dsListaKupDobKonta"
        Me.dsListaKupDobKonta.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'lblRB
        '
        Me.lblRB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblRB.ForeColor = System.Drawing.Color.Blue
        Me.lblRB.Location = New System.Drawing.Point(85, 25)
        Me.lblRB.Name = "lblRB"
        Me.lblRB.Size = New System.Drawing.Size(64, 16)
        Me.lblRB.TabIndex = 200
        Me.lblRB.Text = "lblRB"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 197
        Me.Label1.Text = "Redni broj:"
        '
        'frmListaKupDobKonta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(693, 328)
        Me.Controls.Add(Me.chkOmogIzmj)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnDodaj)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.Controls.Add(Me.lblNaziv)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblBroj)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.lblIDPartn)
        Me.Controls.Add(Me.lblRB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaKupDobKonta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista konta za kupca/dobavljača"
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsListaKupDobKonta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblIDPartn As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblBroj As System.Windows.Forms.Label
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkOmogIzmj As System.Windows.Forms.CheckBox
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsListaKupDobKonta As System.Data.DataSet
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
