<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDokumentiDnevnik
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDokumentiDnevnik))
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.chkPocStanje = New System.Windows.Forms.CheckBox
        Me.chkPrimke = New System.Windows.Forms.CheckBox
        Me.chkPOVRATNICEPROD = New System.Windows.Forms.CheckBox
        Me.chkInvPlus = New System.Windows.Forms.CheckBox
        Me.chkOtpremnice = New System.Windows.Forms.CheckBox
        Me.chkOtpisi = New System.Windows.Forms.CheckBox
        Me.chkInvMinus = New System.Windows.Forms.CheckBox
        Me.chkPovNab = New System.Windows.Forms.CheckBox
        Me.chkMedjuskladisnice = New System.Windows.Forms.CheckBox
        Me.chkIzdat = New System.Windows.Forms.CheckBox
        Me.chkNivelacije = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnPreslikaj
        '
        Me.btnPreslikaj.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnPreslikaj.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnPreslikaj.BorderHover = True
        Me.btnPreslikaj.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPreslikaj.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnPreslikaj.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.DrawBorder = True
        Me.btnPreslikaj.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnPreslikaj.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnPreslikaj.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnPreslikaj.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPreslikaj.Image = CType(resources.GetObject("btnPreslikaj.Image"), System.Drawing.Image)
        Me.btnPreslikaj.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreslikaj.Location = New System.Drawing.Point(167, 310)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(96, 23)
        Me.btnPreslikaj.TabIndex = 35
        Me.btnPreslikaj.Text = "Preslikaj"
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.Location = New System.Drawing.Point(167, 338)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(96, 23)
        Me.btnIzlaz.TabIndex = 34
        Me.btnIzlaz.Text = "Izlaz"
        '
        'chkPocStanje
        '
        Me.chkPocStanje.AutoSize = True
        Me.chkPocStanje.Location = New System.Drawing.Point(9, 16)
        Me.chkPocStanje.Name = "chkPocStanje"
        Me.chkPocStanje.Size = New System.Drawing.Size(96, 17)
        Me.chkPocStanje.TabIndex = 36
        Me.chkPocStanje.Text = "početno stanje"
        Me.chkPocStanje.UseVisualStyleBackColor = True
        '
        'chkPrimke
        '
        Me.chkPrimke.AutoSize = True
        Me.chkPrimke.Location = New System.Drawing.Point(9, 39)
        Me.chkPrimke.Name = "chkPrimke"
        Me.chkPrimke.Size = New System.Drawing.Size(57, 17)
        Me.chkPrimke.TabIndex = 37
        Me.chkPrimke.Text = "primke"
        Me.chkPrimke.UseVisualStyleBackColor = True
        '
        'chkPOVRATNICEPROD
        '
        Me.chkPOVRATNICEPROD.AutoSize = True
        Me.chkPOVRATNICEPROD.Location = New System.Drawing.Point(9, 62)
        Me.chkPOVRATNICEPROD.Name = "chkPOVRATNICEPROD"
        Me.chkPOVRATNICEPROD.Size = New System.Drawing.Size(142, 17)
        Me.chkPOVRATNICEPROD.TabIndex = 38
        Me.chkPOVRATNICEPROD.Text = "povratnice prodane robe"
        Me.chkPOVRATNICEPROD.UseVisualStyleBackColor = True
        '
        'chkInvPlus
        '
        Me.chkInvPlus.AutoSize = True
        Me.chkInvPlus.Location = New System.Drawing.Point(9, 85)
        Me.chkInvPlus.Name = "chkInvPlus"
        Me.chkInvPlus.Size = New System.Drawing.Size(101, 17)
        Me.chkInvPlus.TabIndex = 39
        Me.chkInvPlus.Text = "inventure u plus"
        Me.chkInvPlus.UseVisualStyleBackColor = True
        '
        'chkOtpremnice
        '
        Me.chkOtpremnice.AutoSize = True
        Me.chkOtpremnice.Location = New System.Drawing.Point(9, 118)
        Me.chkOtpremnice.Name = "chkOtpremnice"
        Me.chkOtpremnice.Size = New System.Drawing.Size(78, 17)
        Me.chkOtpremnice.TabIndex = 40
        Me.chkOtpremnice.Text = "otpremnice"
        Me.chkOtpremnice.UseVisualStyleBackColor = True
        '
        'chkOtpisi
        '
        Me.chkOtpisi.AutoSize = True
        Me.chkOtpisi.Location = New System.Drawing.Point(9, 141)
        Me.chkOtpisi.Name = "chkOtpisi"
        Me.chkOtpisi.Size = New System.Drawing.Size(50, 17)
        Me.chkOtpisi.TabIndex = 41
        Me.chkOtpisi.Text = "otpisi"
        Me.chkOtpisi.UseVisualStyleBackColor = True
        '
        'chkInvMinus
        '
        Me.chkInvMinus.AutoSize = True
        Me.chkInvMinus.Location = New System.Drawing.Point(9, 233)
        Me.chkInvMinus.Name = "chkInvMinus"
        Me.chkInvMinus.Size = New System.Drawing.Size(109, 17)
        Me.chkInvMinus.TabIndex = 42
        Me.chkInvMinus.Text = "inventure u minus"
        Me.chkInvMinus.UseVisualStyleBackColor = True
        '
        'chkPovNab
        '
        Me.chkPovNab.AutoSize = True
        Me.chkPovNab.Location = New System.Drawing.Point(9, 164)
        Me.chkPovNab.Name = "chkPovNab"
        Me.chkPovNab.Size = New System.Drawing.Size(155, 17)
        Me.chkPovNab.TabIndex = 43
        Me.chkPovNab.Text = "povratnice nabavljene robe"
        Me.chkPovNab.UseVisualStyleBackColor = True
        '
        'chkMedjuskladisnice
        '
        Me.chkMedjuskladisnice.AutoSize = True
        Me.chkMedjuskladisnice.Location = New System.Drawing.Point(9, 187)
        Me.chkMedjuskladisnice.Name = "chkMedjuskladisnice"
        Me.chkMedjuskladisnice.Size = New System.Drawing.Size(105, 17)
        Me.chkMedjuskladisnice.TabIndex = 44
        Me.chkMedjuskladisnice.Text = "međuskladišnice"
        Me.chkMedjuskladisnice.UseVisualStyleBackColor = True
        '
        'chkIzdat
        '
        Me.chkIzdat.AutoSize = True
        Me.chkIzdat.Location = New System.Drawing.Point(9, 210)
        Me.chkIzdat.Name = "chkIzdat"
        Me.chkIzdat.Size = New System.Drawing.Size(68, 17)
        Me.chkIzdat.TabIndex = 45
        Me.chkIzdat.Text = "izdatnice"
        Me.chkIzdat.UseVisualStyleBackColor = True
        '
        'chkNivelacije
        '
        Me.chkNivelacije.AutoSize = True
        Me.chkNivelacije.Location = New System.Drawing.Point(9, 267)
        Me.chkNivelacije.Name = "chkNivelacije"
        Me.chkNivelacije.Size = New System.Drawing.Size(70, 17)
        Me.chkNivelacije.TabIndex = 46
        Me.chkNivelacije.Text = "nivelacije"
        Me.chkNivelacije.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(9, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(254, 1)
        Me.Label1.TabIndex = 47
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(10, 257)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 1)
        Me.Label2.TabIndex = 48
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Silver
        Me.Label3.Location = New System.Drawing.Point(10, 294)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(254, 1)
        Me.Label3.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Silver
        Me.Label4.Location = New System.Drawing.Point(10, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(254, 1)
        Me.Label4.TabIndex = 50
        '
        'frmDokumentiDnevnik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(275, 376)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkNivelacije)
        Me.Controls.Add(Me.chkIzdat)
        Me.Controls.Add(Me.chkMedjuskladisnice)
        Me.Controls.Add(Me.chkPovNab)
        Me.Controls.Add(Me.chkInvMinus)
        Me.Controls.Add(Me.chkOtpisi)
        Me.Controls.Add(Me.chkOtpremnice)
        Me.Controls.Add(Me.chkInvPlus)
        Me.Controls.Add(Me.chkPOVRATNICEPROD)
        Me.Controls.Add(Me.chkPrimke)
        Me.Controls.Add(Me.chkPocStanje)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDokumentiDnevnik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dokumenti"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents chkPocStanje As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrimke As System.Windows.Forms.CheckBox
    Friend WithEvents chkPOVRATNICEPROD As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvPlus As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtpremnice As System.Windows.Forms.CheckBox
    Friend WithEvents chkOtpisi As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvMinus As System.Windows.Forms.CheckBox
    Friend WithEvents chkPovNab As System.Windows.Forms.CheckBox
    Friend WithEvents chkMedjuskladisnice As System.Windows.Forms.CheckBox
    Friend WithEvents chkIzdat As System.Windows.Forms.CheckBox
    Friend WithEvents chkNivelacije As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
