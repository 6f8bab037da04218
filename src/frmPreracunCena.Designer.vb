<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreracunCena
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreracunCena))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbtVelepr = New System.Windows.Forms.RadioButton
        Me.rbtMalopr = New System.Windows.Forms.RadioButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.btnPreracunaj = New BHBut.BouncingHoverButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTecaj = New System.Windows.Forms.TextBox
        Me.txtVal = New System.Windows.Forms.TextBox
        Me.btnNapred = New BHBut.BouncingHoverButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbtUDin = New System.Windows.Forms.RadioButton
        Me.rbtUVal = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpGrupa = New System.Windows.Forms.GroupBox
        Me.lblGrupa = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnPoništi = New BHBut.BouncingHoverButton
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpGrupa.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(327, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ovim možete promijeniti sve cijene u cjeniku prema zadanom tečaju."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(372, 108)
        Me.Panel1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtVelepr)
        Me.GroupBox1.Controls.Add(Me.rbtMalopr)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 69)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Izaberite tip cijena"
        '
        'rbtVelepr
        '
        Me.rbtVelepr.AutoSize = True
        Me.rbtVelepr.Checked = True
        Me.rbtVelepr.Location = New System.Drawing.Point(28, 19)
        Me.rbtVelepr.Name = "rbtVelepr"
        Me.rbtVelepr.Size = New System.Drawing.Size(117, 17)
        Me.rbtVelepr.TabIndex = 1
        Me.rbtVelepr.TabStop = True
        Me.rbtVelepr.Text = "&veleprodajne cijene"
        Me.rbtVelepr.UseVisualStyleBackColor = True
        '
        'rbtMalopr
        '
        Me.rbtMalopr.AutoSize = True
        Me.rbtMalopr.Location = New System.Drawing.Point(28, 42)
        Me.rbtMalopr.Name = "rbtMalopr"
        Me.rbtMalopr.Size = New System.Drawing.Size(119, 17)
        Me.rbtMalopr.TabIndex = 0
        Me.rbtMalopr.Text = "&maloprodajne cijene"
        Me.rbtMalopr.UseVisualStyleBackColor = True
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
        Me.btnIzlaz.Location = New System.Drawing.Point(263, 143)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(99, 22)
        Me.btnIzlaz.TabIndex = 143
        Me.btnIzlaz.Text = "&Izlaz"
        '
        'btnPreracunaj
        '
        Me.btnPreracunaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPreracunaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPreracunaj.BorderHover = True
        Me.btnPreracunaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPreracunaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPreracunaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPreracunaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPreracunaj.DrawBorder = True
        Me.btnPreracunaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnPreracunaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreracunaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreracunaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreracunaj.Image = CType(resources.GetObject("btnPreracunaj.Image"), System.Drawing.Image)
        Me.btnPreracunaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreracunaj.Location = New System.Drawing.Point(129, 115)
        Me.btnPreracunaj.Name = "btnPreracunaj"
        Me.btnPreracunaj.Size = New System.Drawing.Size(99, 22)
        Me.btnPreracunaj.TabIndex = 144
        Me.btnPreracunaj.Text = "&Preračunaj"
        Me.btnPreracunaj.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.txtTecaj)
        Me.Panel2.Controls.Add(Me.txtVal)
        Me.Panel2.Location = New System.Drawing.Point(1, 205)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(372, 108)
        Me.Panel2.TabIndex = 145
        Me.Panel2.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.DarkGray
        Me.Label4.Location = New System.Drawing.Point(14, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(347, 1)
        Me.Label4.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button1.Location = New System.Drawing.Point(227, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 21)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "&V"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Tečaj:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Valuta:"
        '
        'txtTecaj
        '
        Me.txtTecaj.Location = New System.Drawing.Point(128, 45)
        Me.txtTecaj.Name = "txtTecaj"
        Me.txtTecaj.Size = New System.Drawing.Size(91, 20)
        Me.txtTecaj.TabIndex = 1
        Me.txtTecaj.Text = "1"
        '
        'txtVal
        '
        Me.txtVal.Location = New System.Drawing.Point(128, 19)
        Me.txtVal.Name = "txtVal"
        Me.txtVal.Size = New System.Drawing.Size(91, 20)
        Me.txtVal.TabIndex = 0
        Me.txtVal.Text = "Kn"
        '
        'btnNapred
        '
        Me.btnNapred.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNapred.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNapred.BorderHover = True
        Me.btnNapred.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNapred.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNapred.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNapred.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNapred.DrawBorder = True
        Me.btnNapred.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnNapred.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNapred.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNapred.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNapred.Image = CType(resources.GetObject("btnNapred.Image"), System.Drawing.Image)
        Me.btnNapred.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNapred.Location = New System.Drawing.Point(263, 115)
        Me.btnNapred.Name = "btnNapred"
        Me.btnNapred.Size = New System.Drawing.Size(99, 22)
        Me.btnNapred.TabIndex = 146
        Me.btnNapred.Text = "&Naprijed"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(1, 339)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(372, 108)
        Me.Panel3.TabIndex = 147
        Me.Panel3.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtUDin)
        Me.GroupBox2.Controls.Add(Me.rbtUVal)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(352, 69)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Izaberite"
        '
        'rbtUDin
        '
        Me.rbtUDin.AutoSize = True
        Me.rbtUDin.Checked = True
        Me.rbtUDin.Location = New System.Drawing.Point(28, 19)
        Me.rbtUDin.Name = "rbtUDin"
        Me.rbtUDin.Size = New System.Drawing.Size(72, 17)
        Me.rbtUDin.TabIndex = 1
        Me.rbtUDin.TabStop = True
        Me.rbtUDin.Text = "u &kunama"
        Me.rbtUDin.UseVisualStyleBackColor = True
        '
        'rbtUVal
        '
        Me.rbtUVal.AutoSize = True
        Me.rbtUVal.Location = New System.Drawing.Point(28, 42)
        Me.rbtUVal.Name = "rbtUVal"
        Me.rbtUVal.Size = New System.Drawing.Size(59, 17)
        Me.rbtUVal.TabIndex = 0
        Me.rbtUVal.Text = "u &valuti"
        Me.rbtUVal.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(122, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Fiksna cijena zadana u :"
        '
        'grpGrupa
        '
        Me.grpGrupa.Controls.Add(Me.lblGrupa)
        Me.grpGrupa.Controls.Add(Me.Button2)
        Me.grpGrupa.Controls.Add(Me.Label6)
        Me.grpGrupa.Location = New System.Drawing.Point(368, 110)
        Me.grpGrupa.Name = "grpGrupa"
        Me.grpGrupa.Size = New System.Drawing.Size(247, 55)
        Me.grpGrupa.TabIndex = 148
        Me.grpGrupa.TabStop = False
        '
        'lblGrupa
        '
        Me.lblGrupa.ForeColor = System.Drawing.Color.Blue
        Me.lblGrupa.Location = New System.Drawing.Point(17, 30)
        Me.lblGrupa.Name = "lblGrupa"
        Me.lblGrupa.Size = New System.Drawing.Size(194, 15)
        Me.lblGrupa.TabIndex = 6
        Me.lblGrupa.Text = "Sve"
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button2.Location = New System.Drawing.Point(215, 26)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(23, 21)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "&G"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Grupa:"
        '
        'btnPoništi
        '
        Me.btnPoništi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPoništi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPoništi.BorderHover = True
        Me.btnPoništi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPoništi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPoništi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPoništi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPoništi.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPoništi.DrawBorder = True
        Me.btnPoništi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnPoništi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPoništi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPoništi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPoništi.Image = CType(resources.GetObject("btnPoništi.Image"), System.Drawing.Image)
        Me.btnPoništi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPoništi.Location = New System.Drawing.Point(10, 143)
        Me.btnPoništi.Name = "btnPoništi"
        Me.btnPoništi.Size = New System.Drawing.Size(100, 22)
        Me.btnPoništi.TabIndex = 157
        Me.btnPoništi.Text = "&Poništi"
        '
        'frmPreracunCena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(695, 459)
        Me.Controls.Add(Me.btnPoništi)
        Me.Controls.Add(Me.grpGrupa)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.btnNapred)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnPreracunaj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPreracunCena"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preračun cijena"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpGrupa.ResumeLayout(False)
        Me.grpGrupa.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtVelepr As System.Windows.Forms.RadioButton
    Friend WithEvents rbtMalopr As System.Windows.Forms.RadioButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnPreracunaj As BHBut.BouncingHoverButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTecaj As System.Windows.Forms.TextBox
    Friend WithEvents txtVal As System.Windows.Forms.TextBox
    Friend WithEvents btnNapred As BHBut.BouncingHoverButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtUDin As System.Windows.Forms.RadioButton
    Friend WithEvents rbtUVal As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpGrupa As System.Windows.Forms.GroupBox
    Friend WithEvents lblGrupa As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnPoništi As BHBut.BouncingHoverButton
End Class
