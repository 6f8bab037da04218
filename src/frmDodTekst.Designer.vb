<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDodTekst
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDodTekst))
        Me.txtDodTekst = New System.Windows.Forms.TextBox
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.chkUvekIsti = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'txtDodTekst
        '
        Me.txtDodTekst.Location = New System.Drawing.Point(13, 12)
        Me.txtDodTekst.Multiline = True
        Me.txtDodTekst.Name = "txtDodTekst"
        Me.txtDodTekst.Size = New System.Drawing.Size(511, 133)
        Me.txtDodTekst.TabIndex = 0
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
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(388, 161)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'chkUvekIsti
        '
        Me.chkUvekIsti.AutoSize = True
        Me.chkUvekIsti.Location = New System.Drawing.Point(17, 165)
        Me.chkUvekIsti.Name = "chkUvekIsti"
        Me.chkUvekIsti.Size = New System.Drawing.Size(132, 17)
        Me.chkUvekIsti.TabIndex = 2
        Me.chkUvekIsti.Text = " &uvek isti dodatni tekst"
        Me.chkUvekIsti.UseVisualStyleBackColor = True
        Me.chkUvekIsti.Visible = False
        '
        'frmDodTekst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(538, 202)
        Me.Controls.Add(Me.chkUvekIsti)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtDodTekst)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDodTekst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dodatni tekst"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDodTekst As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents chkUvekIsti As System.Windows.Forms.CheckBox
End Class
