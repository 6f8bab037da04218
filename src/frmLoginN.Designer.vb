<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginN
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
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.rbtWindows = New System.Windows.Forms.RadioButton
        Me.rbtLozinka = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLoginID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLozinka = New System.Windows.Forms.TextBox
        Me.btnLogiraj = New System.Windows.Forms.Button
        Me.btnOdustani = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Ime servera ili IP adresa:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(160, 12)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(188, 20)
        Me.txtServer.TabIndex = 1
        '
        'rbtWindows
        '
        Me.rbtWindows.Location = New System.Drawing.Point(12, 40)
        Me.rbtWindows.Name = "rbtWindows"
        Me.rbtWindows.Size = New System.Drawing.Size(300, 20)
        Me.rbtWindows.TabIndex = 2
        Me.rbtWindows.Text = "&Integrirana Windows prijava"
        Me.rbtWindows.UseVisualStyleBackColor = True
        '
        'rbtLozinka
        '
        Me.rbtLozinka.Location = New System.Drawing.Point(12, 62)
        Me.rbtLozinka.Name = "rbtLozinka"
        Me.rbtLozinka.Size = New System.Drawing.Size(300, 20)
        Me.rbtLozinka.TabIndex = 3
        Me.rbtLozinka.Text = "&Zaštićena lozinka"
        Me.rbtLozinka.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(30, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Naziv (Login ID):"
        '
        'txtLoginID
        '
        Me.txtLoginID.Location = New System.Drawing.Point(160, 90)
        Me.txtLoginID.Name = "txtLoginID"
        Me.txtLoginID.Size = New System.Drawing.Size(188, 20)
        Me.txtLoginID.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Lozinka (Password):"
        '
        'txtLozinka
        '
        Me.txtLozinka.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtLozinka.Location = New System.Drawing.Point(160, 116)
        Me.txtLozinka.Name = "txtLozinka"
        Me.txtLozinka.Size = New System.Drawing.Size(188, 20)
        Me.txtLozinka.TabIndex = 7
        '
        'btnLogiraj
        '
        Me.btnLogiraj.Location = New System.Drawing.Point(136, 160)
        Me.btnLogiraj.Name = "btnLogiraj"
        Me.btnLogiraj.Size = New System.Drawing.Size(100, 26)
        Me.btnLogiraj.TabIndex = 8
        Me.btnLogiraj.Text = "&Logiraj"
        Me.btnLogiraj.UseVisualStyleBackColor = True
        '
        'btnOdustani
        '
        Me.btnOdustani.Location = New System.Drawing.Point(248, 160)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(100, 26)
        Me.btnOdustani.TabIndex = 9
        Me.btnOdustani.Text = "&Odustani"
        Me.btnOdustani.UseVisualStyleBackColor = True
        '
        'frmLoginN
        '
        Me.AcceptButton = Me.btnLogiraj
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(360, 200)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnLogiraj)
        Me.Controls.Add(Me.txtLozinka)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtLoginID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbtLozinka)
        Me.Controls.Add(Me.rbtWindows)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoginN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Login"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents rbtWindows As System.Windows.Forms.RadioButton
    Friend WithEvents rbtLozinka As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLoginID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLozinka As System.Windows.Forms.TextBox
    Friend WithEvents btnLogiraj As System.Windows.Forms.Button
    Friend WithEvents btnOdustani As System.Windows.Forms.Button
End Class
