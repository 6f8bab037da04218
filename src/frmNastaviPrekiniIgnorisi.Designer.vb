<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNastaviPrekiniIgnorisi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNastaviPrekiniIgnorisi))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnNastavi = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.btnIgnorisi = New BHBut.BouncingHoverButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(340, 60)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'btnNastavi
        '
        Me.btnNastavi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNastavi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNastavi.BorderHover = True
        Me.btnNastavi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNastavi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNastavi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNastavi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNastavi.DrawBorder = True
        Me.btnNastavi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnNastavi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNastavi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNastavi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnNastavi.Image = CType(resources.GetObject("btnNastavi.Image"), System.Drawing.Image)
        Me.btnNastavi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNastavi.Location = New System.Drawing.Point(246, 99)
        Me.btnNastavi.Name = "btnNastavi"
        Me.btnNastavi.Size = New System.Drawing.Size(105, 23)
        Me.btnNastavi.TabIndex = 144
        Me.btnNastavi.Text = "&Nastavi"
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
        Me.btnOdustani.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(12, 99)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(112, 23)
        Me.btnOdustani.TabIndex = 143
        Me.btnOdustani.Text = "Odustani"
        '
        'btnIgnorisi
        '
        Me.btnIgnorisi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnIgnorisi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnIgnorisi.BorderHover = True
        Me.btnIgnorisi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnIgnorisi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnIgnorisi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnIgnorisi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnIgnorisi.DrawBorder = True
        Me.btnIgnorisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnIgnorisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIgnorisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIgnorisi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnIgnorisi.Image = CType(resources.GetObject("btnIgnorisi.Image"), System.Drawing.Image)
        Me.btnIgnorisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIgnorisi.Location = New System.Drawing.Point(130, 99)
        Me.btnIgnorisi.Name = "btnIgnorisi"
        Me.btnIgnorisi.Size = New System.Drawing.Size(110, 23)
        Me.btnIgnorisi.TabIndex = 145
        Me.btnIgnorisi.Text = "&Ignoriši"
        '
        'frmNastaviPrekiniIgnorisi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(363, 135)
        Me.Controls.Add(Me.btnIgnorisi)
        Me.Controls.Add(Me.btnNastavi)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNastaviPrekiniIgnorisi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kontrola"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNastavi As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnIgnorisi As BHBut.BouncingHoverButton
End Class
