<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIzborArhive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIzborArhive))
        Me.btnSpremi = New System.Windows.Forms.Button()
        Me.btnUzmiArhivu = New System.Windows.Forms.Button()
        Me.btnIzlaz = New BHBut.BouncingHoverButton()
        Me.btnUzmiArhivuN = New System.Windows.Forms.Button()
        Me.btnSpremiN = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnSpremi
        '
        Me.btnSpremi.Location = New System.Drawing.Point(309, 12)
        Me.btnSpremi.Name = "btnSpremi"
        Me.btnSpremi.Size = New System.Drawing.Size(251, 25)
        Me.btnSpremi.TabIndex = 0
        Me.btnSpremi.Text = "&Spremi u arhivu"
        Me.btnSpremi.UseVisualStyleBackColor = True
        '
        'btnUzmiArhivu
        '
        Me.btnUzmiArhivu.Location = New System.Drawing.Point(309, 43)
        Me.btnUzmiArhivu.Name = "btnUzmiArhivu"
        Me.btnUzmiArhivu.Size = New System.Drawing.Size(251, 25)
        Me.btnUzmiArhivu.TabIndex = 1
        Me.btnUzmiArhivu.Text = "&Restauriraj iz arhive"
        Me.btnUzmiArhivu.UseVisualStyleBackColor = True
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
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(127, 84)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
        Me.btnIzlaz.TabIndex = 32
        Me.btnIzlaz.Text = "Izlaz"
        '
        'btnUzmiArhivuN
        '
        Me.btnUzmiArhivuN.Location = New System.Drawing.Point(12, 43)
        Me.btnUzmiArhivuN.Name = "btnUzmiArhivuN"
        Me.btnUzmiArhivuN.Size = New System.Drawing.Size(251, 25)
        Me.btnUzmiArhivuN.TabIndex = 34
        Me.btnUzmiArhivuN.Text = "&Restauriraj iz arhive"
        Me.btnUzmiArhivuN.UseVisualStyleBackColor = True
        '
        'btnSpremiN
        '
        Me.btnSpremiN.Location = New System.Drawing.Point(12, 12)
        Me.btnSpremiN.Name = "btnSpremiN"
        Me.btnSpremiN.Size = New System.Drawing.Size(251, 25)
        Me.btnSpremiN.TabIndex = 33
        Me.btnSpremiN.Text = "&Spremi u arhivu"
        Me.btnSpremiN.UseVisualStyleBackColor = True
        '
        'frmIzborArhive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(277, 122)
        Me.Controls.Add(Me.btnUzmiArhivuN)
        Me.Controls.Add(Me.btnSpremiN)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnUzmiArhivu)
        Me.Controls.Add(Me.btnSpremi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIzborArhive"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Izbor"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSpremi As System.Windows.Forms.Button
    Friend WithEvents btnUzmiArhivu As System.Windows.Forms.Button
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnUzmiArhivuN As System.Windows.Forms.Button
    Friend WithEvents btnSpremiN As System.Windows.Forms.Button
End Class
