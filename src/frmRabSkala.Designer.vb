<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRabSkala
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRabSkala))
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSifra = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.txtRabat1 = New System.Windows.Forms.TextBox
        Me.txtRabat2 = New System.Windows.Forms.TextBox
        Me.txtRabat3 = New System.Windows.Forms.TextBox
        Me.txtRabat4 = New System.Windows.Forms.TextBox
        Me.txtRabat5 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Naziv:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Šifra:"
        '
        'lblSifra
        '
        Me.lblSifra.AutoSize = True
        Me.lblSifra.ForeColor = System.Drawing.Color.Blue
        Me.lblSifra.Location = New System.Drawing.Point(43, 11)
        Me.lblSifra.Name = "lblSifra"
        Me.lblSifra.Size = New System.Drawing.Size(38, 13)
        Me.lblSifra.TabIndex = 7
        Me.lblSifra.Text = "lblSifra"
        '
        'lblNaziv
        '
        Me.lblNaziv.AutoSize = True
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(42, 32)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(44, 13)
        Me.lblNaziv.TabIndex = 8
        Me.lblNaziv.Text = "lblNaziv"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(81, 234)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(113, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'txtRabat1
        '
        Me.txtRabat1.Location = New System.Drawing.Point(116, 95)
        Me.txtRabat1.Name = "txtRabat1"
        Me.txtRabat1.Size = New System.Drawing.Size(77, 20)
        Me.txtRabat1.TabIndex = 0
        Me.txtRabat1.Text = " "
        Me.txtRabat1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabat2
        '
        Me.txtRabat2.Location = New System.Drawing.Point(116, 121)
        Me.txtRabat2.Name = "txtRabat2"
        Me.txtRabat2.Size = New System.Drawing.Size(77, 20)
        Me.txtRabat2.TabIndex = 1
        Me.txtRabat2.Text = "      "
        Me.txtRabat2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabat3
        '
        Me.txtRabat3.Location = New System.Drawing.Point(116, 147)
        Me.txtRabat3.Name = "txtRabat3"
        Me.txtRabat3.Size = New System.Drawing.Size(77, 20)
        Me.txtRabat3.TabIndex = 2
        Me.txtRabat3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabat4
        '
        Me.txtRabat4.Location = New System.Drawing.Point(116, 173)
        Me.txtRabat4.Name = "txtRabat4"
        Me.txtRabat4.Size = New System.Drawing.Size(77, 20)
        Me.txtRabat4.TabIndex = 3
        Me.txtRabat4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabat5
        '
        Me.txtRabat5.Location = New System.Drawing.Point(116, 199)
        Me.txtRabat5.Name = "txtRabat5"
        Me.txtRabat5.Size = New System.Drawing.Size(77, 20)
        Me.txtRabat5.TabIndex = 4
        Me.txtRabat5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Kategorija 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Kategorija 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Kategorija 3"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Kategorija 4"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 202)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Kategorija 5"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Kategorija"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(146, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Rabat %"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(10, 87)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(184, 4)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label10.Location = New System.Drawing.Point(85, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1, 152)
        Me.Label10.TabIndex = 41
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "kupca"
        '
        'frmRabSkala
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(205, 268)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRabat5)
        Me.Controls.Add(Me.txtRabat4)
        Me.Controls.Add(Me.txtRabat3)
        Me.Controls.Add(Me.txtRabat2)
        Me.Controls.Add(Me.txtRabat1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblNaziv)
        Me.Controls.Add(Me.lblSifra)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRabSkala"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Rabatna skala"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSifra As System.Windows.Forms.Label
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents txtRabat1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRabat2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRabat3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRabat4 As System.Windows.Forms.TextBox
    Friend WithEvents txtRabat5 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
