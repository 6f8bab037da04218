<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIPAdrese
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblRacunalo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstAdrese = New System.Windows.Forms.ListBox
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ime računala:"
        '
        'lblRacunalo
        '
        Me.lblRacunalo.Location = New System.Drawing.Point(110, 12)
        Me.lblRacunalo.Name = "lblRacunalo"
        Me.lblRacunalo.Size = New System.Drawing.Size(178, 16)
        Me.lblRacunalo.TabIndex = 1
        Me.lblRacunalo.Text = "lblRacunalo"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "IP adrese ovog računala:"
        '
        'lstAdrese
        '
        Me.lstAdrese.FormattingEnabled = True
        Me.lstAdrese.Location = New System.Drawing.Point(12, 56)
        Me.lstAdrese.Name = "lstAdrese"
        Me.lstAdrese.Size = New System.Drawing.Size(276, 121)
        Me.lstAdrese.TabIndex = 3
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Location = New System.Drawing.Point(188, 186)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(100, 26)
        Me.btnIzlaz.TabIndex = 4
        Me.btnIzlaz.Text = "&Izlaz"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'frmIPAdrese
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(300, 220)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.lstAdrese)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRacunalo)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIPAdrese"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IP adrese"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRacunalo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstAdrese As System.Windows.Forms.ListBox
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
End Class
