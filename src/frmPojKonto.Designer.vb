<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPojKonto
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPojKonto))
        Me.txtKonto = New System.Windows.Forms.TextBox
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.dsKonPlan = New System.Data.DataSet
        Me.txtBilj = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.Button3 = New System.Windows.Forms.Button
        Me.dsGlk = New System.Data.DataSet
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.btnDobavljac = New BHBut.BouncingHoverButton
        Me.lblOIB = New System.Windows.Forms.Label
        Me.lblSediste = New System.Windows.Forms.Label
        Me.lblAdresa = New System.Windows.Forms.Label
        Me.lblPostBroj = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblIDPartn = New System.Windows.Forms.Label
        Me.lblImePartnera = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnKupDob = New System.Windows.Forms.Button
        CType(Me.dsKonPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsGlk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtKonto
        '
        Me.txtKonto.Location = New System.Drawing.Point(96, 16)
        Me.txtKonto.MaxLength = 30
        Me.txtKonto.Name = "txtKonto"
        Me.txtKonto.Size = New System.Drawing.Size(216, 20)
        Me.txtKonto.TabIndex = 0
        '
        'txtOpis
        '
        Me.txtOpis.Location = New System.Drawing.Point(96, 40)
        Me.txtOpis.MaxLength = 100
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.Size = New System.Drawing.Size(560, 20)
        Me.txtOpis.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "Konto:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Opis konta:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(24, 288)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 24)
        Me.Button1.TabIndex = 124
        Me.Button1.Text = "Button1"
        '
        'dsKonPlan
        '
        Me.dsKonPlan.DataSetName = "dsKonPlan"
        Me.dsKonPlan.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'txtBilj
        '
        Me.txtBilj.Location = New System.Drawing.Point(16, 80)
        Me.txtBilj.MaxLength = 500
        Me.txtBilj.Multiline = True
        Me.txtBilj.Name = "txtBilj"
        Me.txtBilj.Size = New System.Drawing.Size(640, 64)
        Me.txtBilj.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 126
        Me.Label3.Text = "Bilješka:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(216, 257)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 24)
        Me.Button2.TabIndex = 127
        Me.Button2.Text = "Hello world"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(520, 192)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 133
        Me.btnOK.Text = "OK"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Normal
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(520, 160)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 132
        Me.btnOdustani.Text = "Odustani"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(555, 261)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 20)
        Me.Button3.TabIndex = 134
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'dsGlk
        '
        Me.dsGlk.DataSetName = "dsGlk"
        Me.dsGlk.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.btnDobavljac)
        Me.GroupBox1.Controls.Add(Me.lblOIB)
        Me.GroupBox1.Controls.Add(Me.lblSediste)
        Me.GroupBox1.Controls.Add(Me.lblAdresa)
        Me.GroupBox1.Controls.Add(Me.lblPostBroj)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.lblIDPartn)
        Me.GroupBox1.Controls.Add(Me.lblImePartnera)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 142)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(498, 78)
        Me.GroupBox1.TabIndex = 136
        Me.GroupBox1.TabStop = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(470, 52)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(18, 20)
        Me.Button4.TabIndex = 158
        Me.Button4.Text = "#"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnDobavljac
        '
        Me.btnDobavljac.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnDobavljac.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnDobavljac.BorderHover = True
        Me.btnDobavljac.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnDobavljac.BorderNormalColor = System.Drawing.Color.DarkGray
        Me.btnDobavljac.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnDobavljac.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnDobavljac.DrawBorder = True
        Me.btnDobavljac.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnDobavljac.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnDobavljac.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnDobavljac.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDobavljac.Image = CType(resources.GetObject("btnDobavljac.Image"), System.Drawing.Image)
        Me.btnDobavljac.Location = New System.Drawing.Point(467, 14)
        Me.btnDobavljac.Name = "btnDobavljac"
        Me.btnDobavljac.Size = New System.Drawing.Size(20, 20)
        Me.btnDobavljac.TabIndex = 157
        '
        'lblOIB
        '
        Me.lblOIB.AutoSize = True
        Me.lblOIB.ForeColor = System.Drawing.Color.Blue
        Me.lblOIB.Location = New System.Drawing.Point(132, 59)
        Me.lblOIB.Name = "lblOIB"
        Me.lblOIB.Size = New System.Drawing.Size(35, 13)
        Me.lblOIB.TabIndex = 156
        Me.lblOIB.Text = "lblOIB"
        '
        'lblSediste
        '
        Me.lblSediste.AutoSize = True
        Me.lblSediste.ForeColor = System.Drawing.Color.Blue
        Me.lblSediste.Location = New System.Drawing.Point(213, 34)
        Me.lblSediste.Name = "lblSediste"
        Me.lblSediste.Size = New System.Drawing.Size(52, 13)
        Me.lblSediste.TabIndex = 155
        Me.lblSediste.Text = "lblSediste"
        '
        'lblAdresa
        '
        Me.lblAdresa.AutoSize = True
        Me.lblAdresa.ForeColor = System.Drawing.Color.Blue
        Me.lblAdresa.Location = New System.Drawing.Point(132, 47)
        Me.lblAdresa.Name = "lblAdresa"
        Me.lblAdresa.Size = New System.Drawing.Size(50, 13)
        Me.lblAdresa.TabIndex = 154
        Me.lblAdresa.Text = "lblAdresa"
        '
        'lblPostBroj
        '
        Me.lblPostBroj.AutoSize = True
        Me.lblPostBroj.ForeColor = System.Drawing.Color.Blue
        Me.lblPostBroj.Location = New System.Drawing.Point(132, 34)
        Me.lblPostBroj.Name = "lblPostBroj"
        Me.lblPostBroj.Size = New System.Drawing.Size(56, 13)
        Me.lblPostBroj.TabIndex = 153
        Me.lblPostBroj.Text = "lblPostBroj"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.Color.Gray
        Me.Label29.Location = New System.Drawing.Point(248, 59)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(47, 14)
        Me.Label29.TabIndex = 152
        Me.Label29.Text = "IDPartn:"
        '
        'lblIDPartn
        '
        Me.lblIDPartn.BackColor = System.Drawing.Color.Transparent
        Me.lblIDPartn.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblIDPartn.Location = New System.Drawing.Point(297, 59)
        Me.lblIDPartn.Name = "lblIDPartn"
        Me.lblIDPartn.Size = New System.Drawing.Size(56, 14)
        Me.lblIDPartn.TabIndex = 151
        Me.lblIDPartn.Text = "lblIDPartn"
        '
        'lblImePartnera
        '
        Me.lblImePartnera.AutoSize = True
        Me.lblImePartnera.ForeColor = System.Drawing.Color.Blue
        Me.lblImePartnera.Location = New System.Drawing.Point(132, 21)
        Me.lblImePartnera.Name = "lblImePartnera"
        Me.lblImePartnera.Size = New System.Drawing.Size(74, 13)
        Me.lblImePartnera.TabIndex = 150
        Me.lblImePartnera.Text = "lblImePartnera"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 16)
        Me.Label8.TabIndex = 149
        Me.Label8.Text = "OIB:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 148
        Me.Label7.Text = "Adresa:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 147
        Me.Label6.Text = "Sjedište:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 146
        Me.Label5.Text = "Naziv:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Kupac/dobavljač:"
        '
        'btnKupDob
        '
        Me.btnKupDob.Location = New System.Drawing.Point(14, 157)
        Me.btnKupDob.Name = "btnKupDob"
        Me.btnKupDob.Size = New System.Drawing.Size(141, 21)
        Me.btnKupDob.TabIndex = 137
        Me.btnKupDob.Text = "Kupac/dobavljač"
        Me.btnKupDob.UseVisualStyleBackColor = True
        '
        'frmPojKonto
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(672, 228)
        Me.Controls.Add(Me.btnKupDob)
        Me.Controls.Add(Me.txtBilj)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOpis)
        Me.Controls.Add(Me.txtKonto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPojKonto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PojKonto"
        CType(Me.dsKonPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsGlk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtKonto As System.Windows.Forms.TextBox
    Friend WithEvents txtOpis As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dsKonPlan As System.Data.DataSet
    Friend WithEvents txtBilj As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents dsGlk As System.Data.DataSet
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDobavljac As BHBut.BouncingHoverButton
    Friend WithEvents lblOIB As System.Windows.Forms.Label
    Friend WithEvents lblSediste As System.Windows.Forms.Label
    Friend WithEvents lblAdresa As System.Windows.Forms.Label
    Friend WithEvents lblPostBroj As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblIDPartn As System.Windows.Forms.Label
    Friend WithEvents lblImePartnera As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnKupDob As System.Windows.Forms.Button
End Class
