<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIzbArt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIzbArt))
        Dim CaptionStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim InactiveStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim OddRowStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim EvenRowStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim FilterBarStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim FooterStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim GroupStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim HeadingStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim HighLightRowStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim EditorStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim RecordSelectorStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim SelectedStyle1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Me.dsIzbArt = New System.Data.DataSet
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.Timer2 = New System.Timers.Timer
        Me.btnPrikazi = New BHBut.BouncingHoverButton
        Me.button4 = New BHBut.BouncingHoverButton
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.grpIspis = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.btnNaPrinter = New BHBut.BouncingHoverButton
        Me.btnNaEkran = New BHBut.BouncingHoverButton
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.dsKartica = New System.Data.DataSet
        Me.btnIzdvajanje = New System.Windows.Forms.Button
        CType(Me.dsIzbArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpIspis.SuspendLayout()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dsIzbArt
        '
        Me.dsIzbArt.DataSetName = "dsIzbArt"
        Me.dsIzbArt.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.BackColor = System.Drawing.Color.White
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = CaptionStyle1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = EditorStyle1
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = EvenRowStyle1
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = FilterBarStyle1
        Me.C1TrueDBGrid1.FooterStyle = FooterStyle1
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = GroupStyle1
        Me.C1TrueDBGrid1.HeadingStyle = HeadingStyle1
        Me.C1TrueDBGrid1.HighLightRowStyle = HighLightRowStyle1
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = InactiveStyle1
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(16, 57)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = OddRowStyle1
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = RecordSelectorStyle1
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = SelectedStyle1
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(648, 445)
        Me.C1TrueDBGrid1.Style = Style1
        Me.C1TrueDBGrid1.TabIndex = 2
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 500
        Me.Timer2.SynchronizingObject = Me
        '
        'btnPrikazi
        '
        Me.btnPrikazi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPrikazi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPrikazi.BorderHover = True
        Me.btnPrikazi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPrikazi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPrikazi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPrikazi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPrikazi.DrawBorder = True
        Me.btnPrikazi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnPrikazi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPrikazi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPrikazi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrikazi.Image = CType(resources.GetObject("btnPrikazi.Image"), System.Drawing.Image)
        Me.btnPrikazi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrikazi.Location = New System.Drawing.Point(534, 517)
        Me.btnPrikazi.Name = "btnPrikazi"
        Me.btnPrikazi.Size = New System.Drawing.Size(130, 23)
        Me.btnPrikazi.TabIndex = 25
        Me.btnPrikazi.Text = "Prikaži"
        '
        'button4
        '
        Me.button4.BackColor1 = System.Drawing.SystemColors.Control
        Me.button4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.button4.BorderHover = True
        Me.button4.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.button4.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.button4.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.button4.ClickColor2 = System.Drawing.SystemColors.Window
        Me.button4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.button4.DrawBorder = True
        Me.button4.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.button4.HoverColor1 = System.Drawing.SystemColors.Window
        Me.button4.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.button4.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.button4.Image = CType(resources.GetObject("button4.Image"), System.Drawing.Image)
        Me.button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.button4.Location = New System.Drawing.Point(534, 546)
        Me.button4.Name = "button4"
        Me.button4.Size = New System.Drawing.Size(130, 23)
        Me.button4.TabIndex = 24
        Me.button4.Text = "Izlaz"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 161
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
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(398, 517)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(130, 23)
        Me.btnPreslikaj.TabIndex = 162
        Me.btnPreslikaj.Text = "&Preslikaj"
        '
        'grpIspis
        '
        Me.grpIspis.Controls.Add(Me.Label1)
        Me.grpIspis.Controls.Add(Me.RadioButton3)
        Me.grpIspis.Controls.Add(Me.RadioButton2)
        Me.grpIspis.Controls.Add(Me.RadioButton1)
        Me.grpIspis.Controls.Add(Me.btnNaPrinter)
        Me.grpIspis.Controls.Add(Me.btnNaEkran)
        Me.grpIspis.Controls.Add(Me.ListBox1)
        Me.grpIspis.Location = New System.Drawing.Point(16, 508)
        Me.grpIspis.Name = "grpIspis"
        Me.grpIspis.Size = New System.Drawing.Size(286, 66)
        Me.grpIspis.TabIndex = 163
        Me.grpIspis.TabStop = False
        Me.grpIspis.Text = "Ispis"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(168, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1, 45)
        Me.Label1.TabIndex = 134
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(179, 44)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(98, 17)
        Me.RadioButton3.TabIndex = 133
        Me.RadioButton3.Text = "&Prodajne cijene"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(179, 29)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton2.TabIndex = 132
        Me.RadioButton2.Text = "&Nabavne cijene"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(179, 14)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(44, 17)
        Me.RadioButton1.TabIndex = 131
        Me.RadioButton1.Text = "&Sve"
        Me.RadioButton1.UseVisualStyleBackColor = True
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
        Me.btnNaPrinter.Location = New System.Drawing.Point(82, 40)
        Me.btnNaPrinter.Name = "btnNaPrinter"
        Me.btnNaPrinter.Size = New System.Drawing.Size(77, 20)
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
        Me.btnNaEkran.Location = New System.Drawing.Point(82, 16)
        Me.btnNaEkran.Name = "btnNaEkran"
        Me.btnNaEkran.Size = New System.Drawing.Size(77, 20)
        Me.btnNaEkran.TabIndex = 129
        Me.btnNaEkran.Text = "  Na ekran"
        Me.btnNaEkran.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 16)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(67, 43)
        Me.ListBox1.TabIndex = 0
        '
        'dsKartica
        '
        Me.dsKartica.DataSetName = "dsKartica"
        Me.dsKartica.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnIzdvajanje
        '
        Me.btnIzdvajanje.Location = New System.Drawing.Point(534, 7)
        Me.btnIzdvajanje.Name = "btnIzdvajanje"
        Me.btnIzdvajanje.Size = New System.Drawing.Size(121, 21)
        Me.btnIzdvajanje.TabIndex = 164
        Me.btnIzdvajanje.Text = "Izdvajanje"
        Me.btnIzdvajanje.UseVisualStyleBackColor = True
        '
        'frmIzbArt
        '
        Me.AcceptButton = Me.btnPrikazi
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 587)
        Me.Controls.Add(Me.btnIzdvajanje)
        Me.Controls.Add(Me.grpIspis)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnPrikazi)
        Me.Controls.Add(Me.button4)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIzbArt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Izaberite artikl"
        CType(Me.dsIzbArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpIspis.ResumeLayout(False)
        Me.grpIspis.PerformLayout()
        CType(Me.dsKartica, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dsIzbArt As System.Data.DataSet
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents btnPrikazi As BHBut.BouncingHoverButton
    Friend WithEvents button4 As BHBut.BouncingHoverButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents grpIspis As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents dsKartica As System.Data.DataSet
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnIzdvajanje As System.Windows.Forms.Button
End Class
