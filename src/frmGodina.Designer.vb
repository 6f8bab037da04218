<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGodina
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtGodina2 As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtGodina2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.txtGodina = New System.Windows.Forms.NumericUpDown
        Me.Button1 = New System.Windows.Forms.Button
        Me.chkProvjeriBaze = New System.Windows.Forms.CheckBox
        CType(Me.txtGodina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtGodina2
        '
        Me.txtGodina2.Location = New System.Drawing.Point(136, 183)
        Me.txtGodina2.MaxLength = 4
        Me.txtGodina2.Name = "txtGodina2"
        Me.txtGodina2.Size = New System.Drawing.Size(80, 20)
        Me.txtGodina2.TabIndex = 0
        Me.txtGodina2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tekuća godina:"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button2.Location = New System.Drawing.Point(120, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 24)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "&OK"
        '
        'txtGodina
        '
        Me.txtGodina.Location = New System.Drawing.Point(133, 22)
        Me.txtGodina.Maximum = New Decimal(New Integer() {2600, 0, 0, 0})
        Me.txtGodina.Name = "txtGodina"
        Me.txtGodina.Size = New System.Drawing.Size(83, 20)
        Me.txtGodina.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(150, 131)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 30)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkProvjeriBaze
        '
        Me.chkProvjeriBaze.AutoSize = True
        Me.chkProvjeriBaze.Checked = True
        Me.chkProvjeriBaze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvjeriBaze.Location = New System.Drawing.Point(12, 96)
        Me.chkProvjeriBaze.Name = "chkProvjeriBaze"
        Me.chkProvjeriBaze.Size = New System.Drawing.Size(135, 17)
        Me.chkProvjeriBaze.TabIndex = 157
        Me.chkProvjeriBaze.Text = "&Provjeri baze podataka"
        Me.chkProvjeriBaze.UseVisualStyleBackColor = True
        '
        'frmGodina
        '
        Me.AcceptButton = Me.Button2
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(234, 120)
        Me.Controls.Add(Me.chkProvjeriBaze)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtGodina)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGodina2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGodina"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Godina"
        CType(Me.txtGodina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtGodina As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkProvjeriBaze As System.Windows.Forms.CheckBox
End Class
