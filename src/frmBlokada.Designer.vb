<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlokada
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
        Me.lblPoruka = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPodaci = New System.Windows.Forms.Label
        Me.btnNastavi = New System.Windows.Forms.Button
        Me.btnKraj = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPoruka
        '
        Me.lblPoruka.ForeColor = System.Drawing.Color.Red
        Me.lblPoruka.Location = New System.Drawing.Point(12, 12)
        Me.lblPoruka.Name = "lblPoruka"
        Me.lblPoruka.Size = New System.Drawing.Size(396, 48)
        Me.lblPoruka.TabIndex = 0
        Me.lblPoruka.Text = "lblPoruka"
        '
        'Label1
        '
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Location = New System.Drawing.Point(12, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 64)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Naziv korisnika:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Serijski broj:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Datum blokade:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Preostali broj dana:"
        '
        'lblPodaci
        '
        Me.lblPodaci.Location = New System.Drawing.Point(150, 70)
        Me.lblPodaci.Name = "lblPodaci"
        Me.lblPodaci.Size = New System.Drawing.Size(258, 64)
        Me.lblPodaci.TabIndex = 2
        Me.lblPodaci.Text = "lblPodaci"
        '
        'btnNastavi
        '
        Me.btnNastavi.Location = New System.Drawing.Point(196, 160)
        Me.btnNastavi.Name = "btnNastavi"
        Me.btnNastavi.Size = New System.Drawing.Size(100, 26)
        Me.btnNastavi.TabIndex = 3
        Me.btnNastavi.Text = "&Nastavi"
        Me.btnNastavi.UseVisualStyleBackColor = True
        '
        'btnKraj
        '
        Me.btnKraj.Location = New System.Drawing.Point(308, 160)
        Me.btnKraj.Name = "btnKraj"
        Me.btnKraj.Size = New System.Drawing.Size(100, 26)
        Me.btnKraj.TabIndex = 4
        Me.btnKraj.Text = "&Kraj"
        Me.btnKraj.UseVisualStyleBackColor = True
        '
        'frmBlokada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnKraj
        Me.ClientSize = New System.Drawing.Size(420, 200)
        Me.Controls.Add(Me.btnKraj)
        Me.Controls.Add(Me.btnNastavi)
        Me.Controls.Add(Me.lblPodaci)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPoruka)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBlokada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blokada programa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPoruka As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPodaci As System.Windows.Forms.Label
    Friend WithEvents btnNastavi As System.Windows.Forms.Button
    Friend WithEvents btnKraj As System.Windows.Forms.Button
End Class
