<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPohranaFajla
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPohranaFajla))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btnSmesti = New System.Windows.Forms.Button
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(425, 43)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(425, 37)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Taj fajl možete spremiti na neki vanjski medij za čuvanje i prijenos podataka (ek" & _
            "sterni hard disk, USB memoriju, disketu, ZIP disketu, CD, DVD itd.)"
        '
        'btnSmesti
        '
        Me.btnSmesti.Location = New System.Drawing.Point(301, 109)
        Me.btnSmesti.Name = "btnSmesti"
        Me.btnSmesti.Size = New System.Drawing.Size(136, 25)
        Me.btnSmesti.TabIndex = 2
        Me.btnSmesti.Text = "&Spremi fajl "
        Me.btnSmesti.UseVisualStyleBackColor = True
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
        Me.btnOdustani.Location = New System.Drawing.Point(301, 140)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 24)
        Me.btnOdustani.TabIndex = 20
        Me.btnOdustani.Text = "Odustani"
        '
        'frmPohranaFajla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(450, 176)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnSmesti)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPohranaFajla"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spremanje fajla"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnSmesti As System.Windows.Forms.Button
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
End Class
