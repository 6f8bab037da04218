<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKupDobKonta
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKupDobKonta))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKonto1 = New System.Windows.Forms.TextBox()
        Me.txtKonto2 = New System.Windows.Forms.TextBox()
        Me.btnNe = New System.Windows.Forms.Button()
        Me.btnOK = New BHBut.BouncingHoverButton()
        Me.btnOdustani = New BHBut.BouncingHoverButton()
        Me.lblKonto1 = New System.Windows.Forms.Label()
        Me.lblKonto2 = New System.Windows.Forms.Label()
        Me.chkKonto1 = New System.Windows.Forms.CheckBox()
        Me.chkKonto2 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(249, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Želite li pridodati i pripadajuća konta u kontni okvir?"
        '
        'txtKonto1
        '
        Me.txtKonto1.BackColor = System.Drawing.Color.Gainsboro
        Me.txtKonto1.Location = New System.Drawing.Point(250, 49)
        Me.txtKonto1.Name = "txtKonto1"
        Me.txtKonto1.Size = New System.Drawing.Size(101, 20)
        Me.txtKonto1.TabIndex = 1
        Me.txtKonto1.Text = "txtKonto1"
        '
        'txtKonto2
        '
        Me.txtKonto2.BackColor = System.Drawing.Color.Gainsboro
        Me.txtKonto2.Location = New System.Drawing.Point(250, 75)
        Me.txtKonto2.Name = "txtKonto2"
        Me.txtKonto2.Size = New System.Drawing.Size(101, 20)
        Me.txtKonto2.TabIndex = 2
        Me.txtKonto2.Text = "txtKonto2"
        '
        'btnNe
        '
        Me.btnNe.Location = New System.Drawing.Point(250, 148)
        Me.btnNe.Name = "btnNe"
        Me.btnNe.Size = New System.Drawing.Size(126, 23)
        Me.btnNe.TabIndex = 3
        Me.btnNe.Text = "&Ne pridodaj"
        Me.btnNe.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOK.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOK.BorderHover = True
        Me.btnOK.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOK.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOK.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(250, 119)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(126, 23)
        Me.btnOK.TabIndex = 135
        Me.btnOK.Text = "Pridodaj"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(250, 177)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(126, 23)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'lblKonto1
        '
        Me.lblKonto1.AutoSize = True
        Me.lblKonto1.Location = New System.Drawing.Point(12, 52)
        Me.lblKonto1.Name = "lblKonto1"
        Me.lblKonto1.Size = New System.Drawing.Size(51, 13)
        Me.lblKonto1.TabIndex = 136
        Me.lblKonto1.Text = "lblKonto1"
        '
        'lblKonto2
        '
        Me.lblKonto2.AutoSize = True
        Me.lblKonto2.Location = New System.Drawing.Point(12, 78)
        Me.lblKonto2.Name = "lblKonto2"
        Me.lblKonto2.Size = New System.Drawing.Size(51, 13)
        Me.lblKonto2.TabIndex = 137
        Me.lblKonto2.Text = "lblKonto2"
        '
        'chkKonto1
        '
        Me.chkKonto1.AutoSize = True
        Me.chkKonto1.Location = New System.Drawing.Point(357, 51)
        Me.chkKonto1.Name = "chkKonto1"
        Me.chkKonto1.Size = New System.Drawing.Size(15, 14)
        Me.chkKonto1.TabIndex = 138
        Me.chkKonto1.UseVisualStyleBackColor = True
        '
        'chkKonto2
        '
        Me.chkKonto2.AutoSize = True
        Me.chkKonto2.Location = New System.Drawing.Point(357, 78)
        Me.chkKonto2.Name = "chkKonto2"
        Me.chkKonto2.Size = New System.Drawing.Size(15, 14)
        Me.chkKonto2.TabIndex = 139
        Me.chkKonto2.UseVisualStyleBackColor = True
        '
        'frmKupDobKonta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 213)
        Me.Controls.Add(Me.chkKonto2)
        Me.Controls.Add(Me.chkKonto1)
        Me.Controls.Add(Me.lblKonto2)
        Me.Controls.Add(Me.lblKonto1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnNe)
        Me.Controls.Add(Me.txtKonto2)
        Me.Controls.Add(Me.txtKonto1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKupDobKonta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Konta u kontnom okviru"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKonto1 As System.Windows.Forms.TextBox
    Friend WithEvents txtKonto2 As System.Windows.Forms.TextBox
    Friend WithEvents btnNe As System.Windows.Forms.Button
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents lblKonto1 As System.Windows.Forms.Label
    Friend WithEvents lblKonto2 As System.Windows.Forms.Label
    Friend WithEvents chkKonto1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkKonto2 As System.Windows.Forms.CheckBox
End Class
