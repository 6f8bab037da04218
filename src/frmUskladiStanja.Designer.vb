<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUskladiStanja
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
        Me.btnIspravi = New System.Windows.Forms.Button
        Me.btnPreskoci = New System.Windows.Forms.Button
        Me.btnIspraviSve = New System.Windows.Forms.Button
        Me.btnPrekini = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPoruka
        '
        Me.lblPoruka.Location = New System.Drawing.Point(12, 12)
        Me.lblPoruka.Name = "lblPoruka"
        Me.lblPoruka.Size = New System.Drawing.Size(416, 86)
        Me.lblPoruka.TabIndex = 0
        Me.lblPoruka.Text = "lblPoruka"
        '
        'btnIspravi
        '
        Me.btnIspravi.Location = New System.Drawing.Point(12, 112)
        Me.btnIspravi.Name = "btnIspravi"
        Me.btnIspravi.Size = New System.Drawing.Size(98, 26)
        Me.btnIspravi.TabIndex = 1
        Me.btnIspravi.Text = "&Ispravi"
        Me.btnIspravi.UseVisualStyleBackColor = True
        '
        'btnPreskoci
        '
        Me.btnPreskoci.Location = New System.Drawing.Point(118, 112)
        Me.btnPreskoci.Name = "btnPreskoci"
        Me.btnPreskoci.Size = New System.Drawing.Size(98, 26)
        Me.btnPreskoci.TabIndex = 2
        Me.btnPreskoci.Text = "&Preskoči"
        Me.btnPreskoci.UseVisualStyleBackColor = True
        '
        'btnIspraviSve
        '
        Me.btnIspraviSve.Location = New System.Drawing.Point(224, 112)
        Me.btnIspraviSve.Name = "btnIspraviSve"
        Me.btnIspraviSve.Size = New System.Drawing.Size(98, 26)
        Me.btnIspraviSve.TabIndex = 3
        Me.btnIspraviSve.Text = "Ispravi &sve"
        Me.btnIspraviSve.UseVisualStyleBackColor = True
        '
        'btnPrekini
        '
        Me.btnPrekini.Location = New System.Drawing.Point(330, 112)
        Me.btnPrekini.Name = "btnPrekini"
        Me.btnPrekini.Size = New System.Drawing.Size(98, 26)
        Me.btnPrekini.TabIndex = 4
        Me.btnPrekini.Text = "Pre&kini"
        Me.btnPrekini.UseVisualStyleBackColor = True
        '
        'frmUskladiStanja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnPrekini
        Me.ClientSize = New System.Drawing.Size(440, 150)
        Me.Controls.Add(Me.btnPrekini)
        Me.Controls.Add(Me.btnIspraviSve)
        Me.Controls.Add(Me.btnPreskoci)
        Me.Controls.Add(Me.btnIspravi)
        Me.Controls.Add(Me.lblPoruka)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUskladiStanja"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Usklađivanje stanja"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPoruka As System.Windows.Forms.Label
    Friend WithEvents btnIspravi As System.Windows.Forms.Button
    Friend WithEvents btnPreskoci As System.Windows.Forms.Button
    Friend WithEvents btnIspraviSve As System.Windows.Forms.Button
    Friend WithEvents btnPrekini As System.Windows.Forms.Button
End Class
