<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPorZast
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPorZast))
        Me.txtOIBPorZast = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtAdresaPorZast = New System.Windows.Forms.TextBox
        Me.txtMjestPorZast = New System.Windows.Forms.TextBox
        Me.txtNazivPorZast = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblNaziv = New System.Windows.Forms.Label
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.SuspendLayout()
        '
        'txtOIBPorZast
        '
        Me.txtOIBPorZast.Location = New System.Drawing.Point(97, 80)
        Me.txtOIBPorZast.MaxLength = 30
        Me.txtOIBPorZast.Name = "txtOIBPorZast"
        Me.txtOIBPorZast.Size = New System.Drawing.Size(345, 20)
        Me.txtOIBPorZast.TabIndex = 4
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(6, 80)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(34, 23)
        Me.Label23.TabIndex = 134
        Me.Label23.Text = "OIB:"
        '
        'txtAdresaPorZast
        '
        Me.txtAdresaPorZast.Location = New System.Drawing.Point(97, 56)
        Me.txtAdresaPorZast.MaxLength = 100
        Me.txtAdresaPorZast.Name = "txtAdresaPorZast"
        Me.txtAdresaPorZast.Size = New System.Drawing.Size(345, 20)
        Me.txtAdresaPorZast.TabIndex = 3
        '
        'txtMjestPorZast
        '
        Me.txtMjestPorZast.Location = New System.Drawing.Point(97, 32)
        Me.txtMjestPorZast.MaxLength = 40
        Me.txtMjestPorZast.Name = "txtMjestPorZast"
        Me.txtMjestPorZast.Size = New System.Drawing.Size(344, 20)
        Me.txtMjestPorZast.TabIndex = 2
        '
        'txtNazivPorZast
        '
        Me.txtNazivPorZast.Location = New System.Drawing.Point(97, 9)
        Me.txtNazivPorZast.MaxLength = 80
        Me.txtNazivPorZast.Name = "txtNazivPorZast"
        Me.txtNazivPorZast.Size = New System.Drawing.Size(344, 20)
        Me.txtNazivPorZast.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "Adresa:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Mjesto:"
        '
        'lblNaziv
        '
        Me.lblNaziv.BackColor = System.Drawing.Color.Transparent
        Me.lblNaziv.Location = New System.Drawing.Point(6, 13)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(97, 20)
        Me.lblNaziv.TabIndex = 131
        Me.lblNaziv.Text = "Naziv"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.StandardFlat
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(338, 112)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(103, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.StandardFlat
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(338, 137)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(103, 23)
        Me.btnOdustani.TabIndex = 136
        Me.btnOdustani.Text = "Po&ništi"
        '
        'frmPorZast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 168)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.txtOIBPorZast)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtAdresaPorZast)
        Me.Controls.Add(Me.txtMjestPorZast)
        Me.Controls.Add(Me.txtNazivPorZast)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNaziv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPorZast"
        Me.Text = "Porezni zastupnik"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOIBPorZast As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtAdresaPorZast As System.Windows.Forms.TextBox
    Friend WithEvents txtMjestPorZast As System.Windows.Forms.TextBox
    Friend WithEvents txtNazivPorZast As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
End Class
