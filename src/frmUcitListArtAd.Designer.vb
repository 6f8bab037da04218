<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUcitListArtAd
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDir = New System.Windows.Forms.Label
        Me.btnPromeniDir = New System.Windows.Forms.Button
        Me.btnPrekopiraj = New System.Windows.Forms.Button
        Me.lblRB = New System.Windows.Forms.Label
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(416, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Baza podataka starog Nordaza programa (*.mdb):"
        '
        'lblDir
        '
        Me.lblDir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDir.Location = New System.Drawing.Point(12, 34)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(328, 20)
        Me.lblDir.TabIndex = 1
        Me.lblDir.Text = ""
        '
        'btnPromeniDir
        '
        Me.btnPromeniDir.Location = New System.Drawing.Point(346, 31)
        Me.btnPromeniDir.Name = "btnPromeniDir"
        Me.btnPromeniDir.Size = New System.Drawing.Size(82, 26)
        Me.btnPromeniDir.TabIndex = 2
        Me.btnPromeniDir.Text = "&Promijeni dir"
        Me.btnPromeniDir.UseVisualStyleBackColor = True
        '
        'btnPrekopiraj
        '
        Me.btnPrekopiraj.Location = New System.Drawing.Point(12, 90)
        Me.btnPrekopiraj.Name = "btnPrekopiraj"
        Me.btnPrekopiraj.Size = New System.Drawing.Size(100, 26)
        Me.btnPrekopiraj.TabIndex = 3
        Me.btnPrekopiraj.Text = "P&rekopiraj"
        Me.btnPrekopiraj.UseVisualStyleBackColor = True
        '
        'lblRB
        '
        Me.lblRB.Location = New System.Drawing.Point(124, 96)
        Me.lblRB.Name = "lblRB"
        Me.lblRB.Size = New System.Drawing.Size(190, 16)
        Me.lblRB.TabIndex = 4
        Me.lblRB.Text = ""
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Location = New System.Drawing.Point(328, 90)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(100, 26)
        Me.btnIzlaz.TabIndex = 5
        Me.btnIzlaz.Text = "&Izlaz"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'frmUcitListArtAd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(440, 128)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.lblRB)
        Me.Controls.Add(Me.btnPrekopiraj)
        Me.Controls.Add(Me.btnPromeniDir)
        Me.Controls.Add(Me.lblDir)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUcitListArtAd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Učitavanje liste artikala iz starog Nordaza programa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents btnPromeniDir As System.Windows.Forms.Button
    Friend WithEvents btnPrekopiraj As System.Windows.Forms.Button
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
End Class
