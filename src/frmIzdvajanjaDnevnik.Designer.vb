<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIzdvajanjaDnevnik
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIzdvajanjaDnevnik))
        Me.btnPreslikaj = New BHBut.BouncingHoverButton
        Me.btnIzlaz = New BHBut.BouncingHoverButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblKupDob = New System.Windows.Forms.Label
        Me.btnKupDob = New BHBut.BouncingHoverButton
        Me.lblGrupa = New System.Windows.Forms.Label
        Me.btnGrupa = New BHBut.BouncingHoverButton
        Me.lblArtikli = New System.Windows.Forms.Label
        Me.btnArtikli = New BHBut.BouncingHoverButton
        Me.lblDokumenti = New System.Windows.Forms.Label
        Me.btnDokumenti = New BHBut.BouncingHoverButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.btnPreslikaj.Location = New System.Drawing.Point(402, 159)
        Me.btnPreslikaj.Name = "btnPreslikaj"
        Me.btnPreslikaj.Size = New System.Drawing.Size(96, 23)
        Me.btnPreslikaj.TabIndex = 172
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
        Me.btnIzlaz.Location = New System.Drawing.Point(402, 188)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(96, 23)
        Me.btnIzlaz.TabIndex = 171
        Me.btnIzlaz.Text = "Izlaz"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblKupDob)
        Me.Panel1.Controls.Add(Me.btnKupDob)
        Me.Panel1.Controls.Add(Me.lblGrupa)
        Me.Panel1.Controls.Add(Me.btnGrupa)
        Me.Panel1.Controls.Add(Me.lblArtikli)
        Me.Panel1.Controls.Add(Me.btnArtikli)
        Me.Panel1.Controls.Add(Me.lblDokumenti)
        Me.Panel1.Controls.Add(Me.btnDokumenti)
        Me.Panel1.Location = New System.Drawing.Point(9, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 133)
        Me.Panel1.TabIndex = 179
        '
        'lblKupDob
        '
        Me.lblKupDob.BackColor = System.Drawing.Color.Transparent
        Me.lblKupDob.ForeColor = System.Drawing.Color.Blue
        Me.lblKupDob.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblKupDob.Location = New System.Drawing.Point(132, 103)
        Me.lblKupDob.Name = "lblKupDob"
        Me.lblKupDob.Size = New System.Drawing.Size(280, 15)
        Me.lblKupDob.TabIndex = 186
        Me.lblKupDob.Text = "lblKupDob"
        '
        'btnKupDob
        '
        Me.btnKupDob.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnKupDob.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnKupDob.BorderHover = True
        Me.btnKupDob.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnKupDob.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnKupDob.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnKupDob.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnKupDob.DrawBorder = True
        Me.btnKupDob.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnKupDob.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnKupDob.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnKupDob.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKupDob.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKupDob.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnKupDob.Location = New System.Drawing.Point(8, 99)
        Me.btnKupDob.Name = "btnKupDob"
        Me.btnKupDob.Size = New System.Drawing.Size(118, 22)
        Me.btnKupDob.TabIndex = 185
        Me.btnKupDob.Text = "&Kupac/Dobavljač"
        Me.btnKupDob.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblGrupa
        '
        Me.lblGrupa.BackColor = System.Drawing.Color.Transparent
        Me.lblGrupa.ForeColor = System.Drawing.Color.Blue
        Me.lblGrupa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblGrupa.Location = New System.Drawing.Point(132, 72)
        Me.lblGrupa.Name = "lblGrupa"
        Me.lblGrupa.Size = New System.Drawing.Size(280, 15)
        Me.lblGrupa.TabIndex = 184
        Me.lblGrupa.Text = "lblGrupa"
        '
        'btnGrupa
        '
        Me.btnGrupa.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnGrupa.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnGrupa.BorderHover = True
        Me.btnGrupa.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnGrupa.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnGrupa.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnGrupa.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnGrupa.DrawBorder = True
        Me.btnGrupa.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnGrupa.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnGrupa.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnGrupa.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGrupa.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnGrupa.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnGrupa.Location = New System.Drawing.Point(8, 68)
        Me.btnGrupa.Name = "btnGrupa"
        Me.btnGrupa.Size = New System.Drawing.Size(118, 22)
        Me.btnGrupa.TabIndex = 183
        Me.btnGrupa.Text = "&Grupa"
        Me.btnGrupa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblArtikli
        '
        Me.lblArtikli.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikli.ForeColor = System.Drawing.Color.Blue
        Me.lblArtikli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblArtikli.Location = New System.Drawing.Point(132, 41)
        Me.lblArtikli.Name = "lblArtikli"
        Me.lblArtikli.Size = New System.Drawing.Size(345, 28)
        Me.lblArtikli.TabIndex = 182
        Me.lblArtikli.Text = "lblArtikli"
        '
        'btnArtikli
        '
        Me.btnArtikli.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnArtikli.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnArtikli.BorderHover = True
        Me.btnArtikli.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnArtikli.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnArtikli.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnArtikli.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnArtikli.DrawBorder = True
        Me.btnArtikli.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnArtikli.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnArtikli.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnArtikli.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnArtikli.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnArtikli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnArtikli.Location = New System.Drawing.Point(8, 38)
        Me.btnArtikli.Name = "btnArtikli"
        Me.btnArtikli.Size = New System.Drawing.Size(118, 22)
        Me.btnArtikli.TabIndex = 181
        Me.btnArtikli.Text = "&Artikli"
        Me.btnArtikli.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDokumenti
        '
        Me.lblDokumenti.BackColor = System.Drawing.Color.Transparent
        Me.lblDokumenti.ForeColor = System.Drawing.Color.Blue
        Me.lblDokumenti.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDokumenti.Location = New System.Drawing.Point(132, 10)
        Me.lblDokumenti.Name = "lblDokumenti"
        Me.lblDokumenti.Size = New System.Drawing.Size(345, 28)
        Me.lblDokumenti.TabIndex = 180
        Me.lblDokumenti.Text = "lblDokumenti"
        '
        'btnDokumenti
        '
        Me.btnDokumenti.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnDokumenti.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnDokumenti.BorderHover = True
        Me.btnDokumenti.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnDokumenti.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnDokumenti.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnDokumenti.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnDokumenti.DrawBorder = True
        Me.btnDokumenti.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnDokumenti.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDokumenti.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDokumenti.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDokumenti.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDokumenti.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnDokumenti.Location = New System.Drawing.Point(8, 7)
        Me.btnDokumenti.Name = "btnDokumenti"
        Me.btnDokumenti.Size = New System.Drawing.Size(118, 22)
        Me.btnDokumenti.TabIndex = 179
        Me.btnDokumenti.Text = "&Dokumenti"
        Me.btnDokumenti.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 149)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 50)
        Me.GroupBox1.TabIndex = 181
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 202
        Me.Label2.Text = "ID broj:"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(121, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(57, 20)
        Me.TextBox1.TabIndex = 201
        '
        'frmIzdvajanjaDnevnik
        '
        Me.ClientSize = New System.Drawing.Size(509, 226)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnPreslikaj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIzdvajanjaDnevnik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Izdvajanja "
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblKupDob As System.Windows.Forms.Label
    Friend WithEvents btnKupDob As BHBut.BouncingHoverButton
    Friend WithEvents lblGrupa As System.Windows.Forms.Label
    Friend WithEvents btnGrupa As BHBut.BouncingHoverButton
    Friend WithEvents lblArtikli As System.Windows.Forms.Label
    Friend WithEvents btnArtikli As BHBut.BouncingHoverButton
    Friend WithEvents lblDokumenti As System.Windows.Forms.Label
    Friend WithEvents btnDokumenti As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
