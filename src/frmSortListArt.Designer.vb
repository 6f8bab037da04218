<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortListArt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSortListArt))
        Me.btnPoništi = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.btnPoništi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Regular
        Me.btnPoništi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPoništi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPoništi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPoništi.Image = CType(resources.GetObject("btnPoništi.Image"), System.Drawing.Image)
        Me.btnPoništi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPoništi.Location = New System.Drawing.Point(162, 158)
        Me.btnPoništi.Name = "btnPoništi"
        Me.btnPoništi.Size = New System.Drawing.Size(79, 20)
        Me.btnPoništi.TabIndex = 158
        Me.btnPoništi.Text = "&Poništi"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Regular
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(162, 136)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(79, 20)
        Me.btnOK.TabIndex = 157
        Me.btnOK.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton7)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 126)
        Me.GroupBox1.TabIndex = 159
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sortirano"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(11, 93)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(99, 17)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "Po gr&upa + šifra"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(11, 78)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(139, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Po &grupa + naziv + artikl"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(11, 48)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(94, 17)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Po &artikl + šifra"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(11, 63)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(106, 17)
        Me.RadioButton4.TabIndex = 2
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Po &nazivu + artikl"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(11, 32)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(110, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Po ši&fri (numerički)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(11, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Po ši&fri"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(11, 108)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "Po gr&upa + gramaža"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'frmSortListArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(253, 188)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnPoništi)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSortListArt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Specijalna soriranja"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPoništi As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
End Class
