<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKopija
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKopija))
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(165, 227)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(103, 23)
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(12, 132)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(112, 24)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(135, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 24)
        Me.Button1.TabIndex = 136
        Me.Button1.Text = "Original"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(135, 133)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(144, 23)
        Me.Button2.TabIndex = 137
        Me.Button2.Text = "Kopiraj"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(263, 111)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Label1"
        '
        'frmKopija
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 199)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKopija"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kopija"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
