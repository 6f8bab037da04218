<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNoviPDV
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStopaPPdv = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtStopaPdv = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtStopaPPdvN = New System.Windows.Forms.TextBox()
        Me.txtStopaPdvN = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnOdustani = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkVel = New System.Windows.Forms.CheckBox()
        Me.chkMal = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(267, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Preračun cijena za sve artikle na novu stopu PDV-a."
        '
        'txtStopaPPdv
        '
        Me.txtStopaPPdv.Location = New System.Drawing.Point(127, 85)
        Me.txtStopaPPdv.Name = "txtStopaPPdv"
        Me.txtStopaPPdv.Size = New System.Drawing.Size(56, 20)
        Me.txtStopaPPdv.TabIndex = 3
        Me.txtStopaPPdv.Text = "0"
        Me.txtStopaPPdv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(14, 85)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 32
        Me.Label20.Text = "Stopa PDV-a 2:"
        '
        'txtStopaPdv
        '
        Me.txtStopaPdv.Location = New System.Drawing.Point(127, 59)
        Me.txtStopaPdv.Name = "txtStopaPdv"
        Me.txtStopaPdv.Size = New System.Drawing.Size(56, 20)
        Me.txtStopaPdv.TabIndex = 1
        Me.txtStopaPdv.Text = "0"
        Me.txtStopaPdv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 62)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(81, 13)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Stopa PDV-a 1:"
        '
        'txtStopaPPdvN
        '
        Me.txtStopaPPdvN.Location = New System.Drawing.Point(202, 85)
        Me.txtStopaPPdvN.Name = "txtStopaPPdvN"
        Me.txtStopaPPdvN.Size = New System.Drawing.Size(56, 20)
        Me.txtStopaPPdvN.TabIndex = 4
        Me.txtStopaPPdvN.Text = "0"
        Me.txtStopaPPdvN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStopaPdvN
        '
        Me.txtStopaPdvN.Location = New System.Drawing.Point(202, 59)
        Me.txtStopaPdvN.Name = "txtStopaPdvN"
        Me.txtStopaPdvN.Size = New System.Drawing.Size(56, 20)
        Me.txtStopaPdvN.TabIndex = 2
        Me.txtStopaPdvN.Text = "0"
        Me.txtStopaPdvN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(201, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Nova"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(126, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Stara"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(166, 171)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(92, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnOdustani
        '
        Me.btnOdustani.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOdustani.Location = New System.Drawing.Point(166, 201)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(92, 23)
        Me.btnOdustani.TabIndex = 40
        Me.btnOdustani.Text = "Od&ustani"
        Me.btnOdustani.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(14, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(243, 1)
        Me.Label4.TabIndex = 41
        '
        'chkVel
        '
        Me.chkVel.AutoSize = True
        Me.chkVel.Checked = True
        Me.chkVel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVel.Location = New System.Drawing.Point(14, 120)
        Me.chkVel.Name = "chkVel"
        Me.chkVel.Size = New System.Drawing.Size(104, 17)
        Me.chkVel.TabIndex = 42
        Me.chkVel.Text = "veleprodajne PC"
        Me.chkVel.UseVisualStyleBackColor = True
        '
        'chkMal
        '
        Me.chkMal.AutoSize = True
        Me.chkMal.Checked = True
        Me.chkMal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMal.Location = New System.Drawing.Point(14, 137)
        Me.chkMal.Name = "chkMal"
        Me.chkMal.Size = New System.Drawing.Size(106, 17)
        Me.chkMal.TabIndex = 43
        Me.chkMal.Text = "maloprodajne PC"
        Me.chkMal.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Silver
        Me.Label5.Location = New System.Drawing.Point(16, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(243, 1)
        Me.Label5.TabIndex = 44
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Silver
        Me.Label6.Location = New System.Drawing.Point(16, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(243, 1)
        Me.Label6.TabIndex = 45
        '
        'frmNoviPDV
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(275, 240)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkMal)
        Me.Controls.Add(Me.chkVel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStopaPPdvN)
        Me.Controls.Add(Me.txtStopaPdvN)
        Me.Controls.Add(Me.txtStopaPPdv)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtStopaPdv)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNoviPDV"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Novi PDV"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtStopaPPdv As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtStopaPdv As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtStopaPPdvN As System.Windows.Forms.TextBox
    Friend WithEvents txtStopaPdvN As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnOdustani As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkVel As System.Windows.Forms.CheckBox
    Friend WithEvents chkMal As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
