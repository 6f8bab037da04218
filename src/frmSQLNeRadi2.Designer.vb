<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLNeRadi2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLNeRadi2))
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(583, 21)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Prvi prozor koji se ne početku svakog modula otvara je prozor s naslovom Početak."
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(15, 33)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(263, 143)
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(293, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(369, 18)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "U tekst liniji Server bi trebalo pisati ime vašeg servera ili tekst (local)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(293, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 18)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "U tekst liniji Ulazna šifra upišite početnu šifru: 121212"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 206)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(369, 18)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Kliknite dugme"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(92, 204)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 18)
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 188)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(699, 18)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Ako ste provjerili da SQL Server radi, a program nakon Nastavi i dalje javlja da " & _
            "ne može pronaći SQL Server postupite ovako."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 231)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(699, 18)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Otvara se prozor Login za spajanje na SQL Server:"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(15, 252)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(222, 213)
        Me.PictureBox3.TabIndex = 20
        Me.PictureBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(252, 254)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(364, 16)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "U tekst liniju Ime servera ili IP adresa upišite ime vašeg servera."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(252, 274)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(364, 53)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Ovdje umjesto MOJSERVER obavezno treba upisati isti naziv servera koji vam piše i u " & _
            "prozoru SQL Server Service Manager kojim ste pokrenuli SQL Server."
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(252, 324)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(364, 16)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Stavite kvačicu na opciono dugme Zaštićena lozinka."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(252, 343)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 16)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Upišite:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(266, 359)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 16)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Naziv (Login ID):"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(266, 375)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 16)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Lozinka (Password): "
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(387, 359)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 16)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "sa"
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(387, 375)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "sa"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(252, 400)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(364, 16)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "i klknite dugme Logiraj."
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(252, 426)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(364, 16)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Nakon toga bi se morala pojaviti poruka: Uspješno spajanje na SQL Server."
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Location = New System.Drawing.Point(485, 564)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(131, 23)
        Me.btnIzlaz.TabIndex = 31
        Me.btnIzlaz.Text = "Izlaz >>"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.DarkGray
        Me.Label22.Location = New System.Drawing.Point(16, 481)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(591, 1)
        Me.Label22.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(15, 489)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(590, 31)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(12, 520)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(588, 41)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(252, 450)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(364, 27)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "(Prilikom slijedećeg startanja programa možete se pokušati spojiti na SQL Server i" & _
            " sa imenom servera (local) i Authentication Inregrir.windows)"
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(413, 375)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(114, 16)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "(za SQL Server 2012:"
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(521, 374)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 16)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "sa12"
        '
        'Label23
        '
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(550, 374)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(21, 16)
        Me.Label23.TabIndex = 38
        Me.Label23.Text = ")"
        '
        'frmSQLNeRadi2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(628, 599)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLNeRadi2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pokretanje programa"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
End Class
