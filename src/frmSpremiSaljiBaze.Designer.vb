<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpremiSaljiBaze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpremiSaljiBaze))
        Me.btnNazad = New System.Windows.Forms.Button
        Me.btnNapred = New System.Windows.Forms.Button
        Me.grp1 = New System.Windows.Forms.GroupBox
        Me.btnZapakuj = New System.Windows.Forms.Button
        Me.lblDir = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.dsDataset = New System.Data.DataSet
        Me.grpSacekaj = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.grp3 = New System.Windows.Forms.GroupBox
        Me.btnSmesti = New System.Windows.Forms.Button
        Me.lblDir2 = New System.Windows.Forms.Label
        Me.btnPosalji = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.grp00 = New System.Windows.Forms.GroupBox
        Me.rbtUcitavanje = New System.Windows.Forms.RadioButton
        Me.rbtSpremanje = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.grp0 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnPretvori = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnNapred2 = New System.Windows.Forms.Button
        Me.btnNazad2 = New System.Windows.Forms.Button
        Me.grpUc0 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.lblLokacija = New System.Windows.Forms.Label
        Me.lblFajl = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.grpUc1 = New System.Windows.Forms.GroupBox
        Me.chkProvjeriBaze = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblGodina = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblDatum = New System.Windows.Forms.Label
        Me.lblBRF = New System.Windows.Forms.Label
        Me.lblModul = New System.Windows.Forms.Label
        Me.lblFirma = New System.Windows.Forms.Label
        Me.lblDir3 = New System.Windows.Forms.Label
        Me.btnUcitaj = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.dsFirme = New System.Data.DataSet
        Me.Button5 = New System.Windows.Forms.Button
        Me.btnSalji = New BHBut.BouncingHoverButton
        Me.grp1.SuspendLayout()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSacekaj.SuspendLayout()
        Me.grp3.SuspendLayout()
        Me.grp00.SuspendLayout()
        Me.grp0.SuspendLayout()
        Me.grpUc0.SuspendLayout()
        Me.grpUc1.SuspendLayout()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNazad
        '
        Me.btnNazad.Location = New System.Drawing.Point(260, 153)
        Me.btnNazad.Name = "btnNazad"
        Me.btnNazad.Size = New System.Drawing.Size(138, 24)
        Me.btnNazad.TabIndex = 6
        Me.btnNazad.Text = " <<          &Nazad"
        Me.btnNazad.UseVisualStyleBackColor = True
        Me.btnNazad.Visible = False
        '
        'btnNapred
        '
        Me.btnNapred.Enabled = False
        Me.btnNapred.Location = New System.Drawing.Point(415, 153)
        Me.btnNapred.Name = "btnNapred"
        Me.btnNapred.Size = New System.Drawing.Size(141, 23)
        Me.btnNapred.TabIndex = 5
        Me.btnNapred.Text = "&Naprijed      >>"
        Me.btnNapred.UseVisualStyleBackColor = True
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.btnZapakuj)
        Me.grp1.Controls.Add(Me.lblDir)
        Me.grp1.Controls.Add(Me.Label7)
        Me.grp1.Controls.Add(Me.Label5)
        Me.grp1.Location = New System.Drawing.Point(12, 228)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(386, 131)
        Me.grp1.TabIndex = 11
        Me.grp1.TabStop = False
        Me.grp1.Visible = False
        '
        'btnZapakuj
        '
        Me.btnZapakuj.Location = New System.Drawing.Point(224, 89)
        Me.btnZapakuj.Name = "btnZapakuj"
        Me.btnZapakuj.Size = New System.Drawing.Size(141, 23)
        Me.btnZapakuj.TabIndex = 16
        Me.btnZapakuj.Text = "&Zapakiraj"
        Me.btnZapakuj.UseVisualStyleBackColor = True
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.Location = New System.Drawing.Point(13, 36)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(30, 13)
        Me.lblDir.TabIndex = 15
        Me.lblDir.Text = "lblDir"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(272, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Baze su pretvorene u XML fajlove i snimljene u direktorij:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(268, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Kliknite ""Zapakiraj"" da biste najprije komprimirali fajlove."
        '
        'dsDataset
        '
        Me.dsDataset.DataSetName = "dsDataset"
        Me.dsDataset.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'grpSacekaj
        '
        Me.grpSacekaj.Controls.Add(Me.Label8)
        Me.grpSacekaj.Location = New System.Drawing.Point(406, 12)
        Me.grpSacekaj.Name = "grpSacekaj"
        Me.grpSacekaj.Size = New System.Drawing.Size(386, 131)
        Me.grpSacekaj.TabIndex = 15
        Me.grpSacekaj.TabStop = False
        Me.grpSacekaj.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Pričekajte ..."
        '
        'grp3
        '
        Me.grp3.Controls.Add(Me.btnSalji)
        Me.grp3.Controls.Add(Me.btnSmesti)
        Me.grp3.Controls.Add(Me.lblDir2)
        Me.grp3.Controls.Add(Me.btnPosalji)
        Me.grp3.Controls.Add(Me.Label10)
        Me.grp3.Controls.Add(Me.Label11)
        Me.grp3.Location = New System.Drawing.Point(404, 228)
        Me.grp3.Name = "grp3"
        Me.grp3.Size = New System.Drawing.Size(386, 131)
        Me.grp3.TabIndex = 16
        Me.grp3.TabStop = False
        Me.grp3.Visible = False
        '
        'btnSmesti
        '
        Me.btnSmesti.Location = New System.Drawing.Point(15, 93)
        Me.btnSmesti.Name = "btnSmesti"
        Me.btnSmesti.Size = New System.Drawing.Size(151, 23)
        Me.btnSmesti.TabIndex = 20
        Me.btnSmesti.Text = "&Spremi i smjesti"
        Me.btnSmesti.UseVisualStyleBackColor = True
        '
        'lblDir2
        '
        Me.lblDir2.AutoSize = True
        Me.lblDir2.Location = New System.Drawing.Point(25, 33)
        Me.lblDir2.Name = "lblDir2"
        Me.lblDir2.Size = New System.Drawing.Size(36, 13)
        Me.lblDir2.TabIndex = 19
        Me.lblDir2.Text = "lblDir2"
        '
        'btnPosalji
        '
        Me.btnPosalji.Location = New System.Drawing.Point(220, 110)
        Me.btnPosalji.Name = "btnPosalji"
        Me.btnPosalji.Size = New System.Drawing.Size(151, 23)
        Me.btnPosalji.TabIndex = 18
        Me.btnPosalji.Text = "&Pošalji outlook express-om"
        Me.btnPosalji.UseVisualStyleBackColor = True
        Me.btnPosalji.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(154, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Fajlovi su zipani i snimljeni u faj:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(220, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(141, 42)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Dugmetom ""Pošalji"" možete ovaj fajl poslati  mailom kao attachment."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(108, 212)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 21)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(207, 212)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(113, 20)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(18, 212)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(94, 21)
        Me.Button3.TabIndex = 19
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'grp00
        '
        Me.grp00.Controls.Add(Me.rbtUcitavanje)
        Me.grp00.Controls.Add(Me.rbtSpremanje)
        Me.grp00.Controls.Add(Me.Label15)
        Me.grp00.Location = New System.Drawing.Point(12, 365)
        Me.grp00.Name = "grp00"
        Me.grp00.Size = New System.Drawing.Size(386, 131)
        Me.grp00.TabIndex = 20
        Me.grp00.TabStop = False
        Me.grp00.Visible = False
        '
        'rbtUcitavanje
        '
        Me.rbtUcitavanje.AutoSize = True
        Me.rbtUcitavanje.Location = New System.Drawing.Point(36, 75)
        Me.rbtUcitavanje.Name = "rbtUcitavanje"
        Me.rbtUcitavanje.Size = New System.Drawing.Size(222, 17)
        Me.rbtUcitavanje.TabIndex = 9
        Me.rbtUcitavanje.Text = "Učitavanje baza podataka iz zipanog fajla"
        Me.rbtUcitavanje.UseVisualStyleBackColor = True
        '
        'rbtSpremanje
        '
        Me.rbtSpremanje.AutoSize = True
        Me.rbtSpremanje.Checked = True
        Me.rbtSpremanje.Location = New System.Drawing.Point(36, 52)
        Me.rbtSpremanje.Name = "rbtSpremanje"
        Me.rbtSpremanje.Size = New System.Drawing.Size(229, 17)
        Me.rbtSpremanje.TabIndex = 8
        Me.rbtSpremanje.TabStop = True
        Me.rbtSpremanje.Text = "Spremanje svih baza podataka u zipani fajl "
        Me.rbtSpremanje.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(23, 25)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(122, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "Izaberite vrstu operacije:"
        '
        'grp0
        '
        Me.grp0.Controls.Add(Me.Label6)
        Me.grp0.Controls.Add(Me.btnPretvori)
        Me.grp0.Controls.Add(Me.Label4)
        Me.grp0.Controls.Add(Me.Label3)
        Me.grp0.Controls.Add(Me.Label2)
        Me.grp0.Controls.Add(Me.Label1)
        Me.grp0.Controls.Add(Me.Label23)
        Me.grp0.Location = New System.Drawing.Point(406, 365)
        Me.grp0.Name = "grp0"
        Me.grp0.Size = New System.Drawing.Size(386, 131)
        Me.grp0.TabIndex = 21
        Me.grp0.TabStop = False
        Me.grp0.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(242, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(138, 47)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Kliknite ""Pretvori"" da biste najprije baze pretvorili u xml fajlove."
        '
        'btnPretvori
        '
        Me.btnPretvori.Location = New System.Drawing.Point(239, 102)
        Me.btnPretvori.Name = "btnPretvori"
        Me.btnPretvori.Size = New System.Drawing.Size(141, 23)
        Me.btnPretvori.TabIndex = 20
        Me.btnPretvori.Text = "&Pretvori"
        Me.btnPretvori.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(365, 32)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Ovim ćete spremiti slijedeće baze podataka u zapakirani (zipani) fajl koji možete " & _
            "negdje čuvati ili  poslati na e-mail adresu koju odaberete."
        '
        'btnNapred2
        '
        Me.btnNapred2.Enabled = False
        Me.btnNapred2.Location = New System.Drawing.Point(260, 183)
        Me.btnNapred2.Name = "btnNapred2"
        Me.btnNapred2.Size = New System.Drawing.Size(138, 23)
        Me.btnNapred2.TabIndex = 22
        Me.btnNapred2.Text = "&Naprijed      >>>"
        Me.btnNapred2.UseVisualStyleBackColor = True
        Me.btnNapred2.Visible = False
        '
        'btnNazad2
        '
        Me.btnNazad2.Location = New System.Drawing.Point(12, 182)
        Me.btnNazad2.Name = "btnNazad2"
        Me.btnNazad2.Size = New System.Drawing.Size(138, 24)
        Me.btnNazad2.TabIndex = 23
        Me.btnNazad2.Text = " <<<        &Nazad"
        Me.btnNazad2.UseVisualStyleBackColor = True
        Me.btnNazad2.Visible = False
        '
        'grpUc0
        '
        Me.grpUc0.Controls.Add(Me.Label14)
        Me.grpUc0.Controls.Add(Me.Button4)
        Me.grpUc0.Controls.Add(Me.lblLokacija)
        Me.grpUc0.Controls.Add(Me.lblFajl)
        Me.grpUc0.Controls.Add(Me.Label12)
        Me.grpUc0.Controls.Add(Me.Label13)
        Me.grpUc0.Location = New System.Drawing.Point(592, 126)
        Me.grpUc0.Name = "grpUc0"
        Me.grpUc0.Size = New System.Drawing.Size(386, 131)
        Me.grpUc0.TabIndex = 24
        Me.grpUc0.TabStop = False
        Me.grpUc0.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(13, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(352, 29)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Ovim možete učitati baze podataka iz spremljenih fajlova komprimiranih u ZIP fajl" & _
            "."
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(346, 85)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(23, 22)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "&L"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lblLokacija
        '
        Me.lblLokacija.ForeColor = System.Drawing.Color.Blue
        Me.lblLokacija.Location = New System.Drawing.Point(13, 89)
        Me.lblLokacija.Name = "lblLokacija"
        Me.lblLokacija.Size = New System.Drawing.Size(327, 38)
        Me.lblLokacija.TabIndex = 10
        Me.lblLokacija.Text = "lblLokacija"
        '
        'lblFajl
        '
        Me.lblFajl.AutoSize = True
        Me.lblFajl.ForeColor = System.Drawing.Color.Blue
        Me.lblFajl.Location = New System.Drawing.Point(78, 47)
        Me.lblFajl.Name = "lblFajl"
        Me.lblFajl.Size = New System.Drawing.Size(33, 13)
        Me.lblFajl.TabIndex = 9
        Me.lblFajl.Text = "lblFajl"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Naziv fajla:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 65)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(241, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Izaberite lokaciju u kojoj se nalazi snimljeni zip fajl:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'grpUc1
        '
        Me.grpUc1.Controls.Add(Me.chkProvjeriBaze)
        Me.grpUc1.Controls.Add(Me.Label22)
        Me.grpUc1.Controls.Add(Me.lblGodina)
        Me.grpUc1.Controls.Add(Me.Label21)
        Me.grpUc1.Controls.Add(Me.Label20)
        Me.grpUc1.Controls.Add(Me.Label19)
        Me.grpUc1.Controls.Add(Me.Label18)
        Me.grpUc1.Controls.Add(Me.Label17)
        Me.grpUc1.Controls.Add(Me.lblDatum)
        Me.grpUc1.Controls.Add(Me.lblBRF)
        Me.grpUc1.Controls.Add(Me.lblModul)
        Me.grpUc1.Controls.Add(Me.lblFirma)
        Me.grpUc1.Controls.Add(Me.lblDir3)
        Me.grpUc1.Controls.Add(Me.btnUcitaj)
        Me.grpUc1.Controls.Add(Me.Label16)
        Me.grpUc1.Location = New System.Drawing.Point(12, 12)
        Me.grpUc1.Name = "grpUc1"
        Me.grpUc1.Size = New System.Drawing.Size(386, 131)
        Me.grpUc1.TabIndex = 25
        Me.grpUc1.TabStop = False
        Me.grpUc1.Visible = False
        '
        'chkProvjeriBaze
        '
        Me.chkProvjeriBaze.AutoSize = True
        Me.chkProvjeriBaze.Checked = True
        Me.chkProvjeriBaze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvjeriBaze.Location = New System.Drawing.Point(242, 77)
        Me.chkProvjeriBaze.Name = "chkProvjeriBaze"
        Me.chkProvjeriBaze.Size = New System.Drawing.Size(135, 17)
        Me.chkProvjeriBaze.TabIndex = 157
        Me.chkProvjeriBaze.Text = "&Provjeri baze podataka"
        Me.chkProvjeriBaze.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 13)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "Godina:"
        '
        'lblGodina
        '
        Me.lblGodina.AutoSize = True
        Me.lblGodina.ForeColor = System.Drawing.Color.Blue
        Me.lblGodina.Location = New System.Drawing.Point(63, 96)
        Me.lblGodina.Name = "lblGodina"
        Me.lblGodina.Size = New System.Drawing.Size(51, 13)
        Me.lblGodina.TabIndex = 27
        Me.lblGodina.Text = "lblGodina"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(16, 83)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Modul:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 109)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 13)
        Me.Label20.TabIndex = 25
        Me.Label20.Text = "Datum:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label19.Location = New System.Drawing.Point(13, 42)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(115, 13)
        Me.Label19.TabIndex = 24
        Me.Label19.Text = "Raspakirani podaci su:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "Broj firme:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 57)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 13)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "Firma:"
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblDatum.Location = New System.Drawing.Point(63, 109)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(48, 13)
        Me.lblDatum.TabIndex = 21
        Me.lblDatum.Text = "lblDatum"
        '
        'lblBRF
        '
        Me.lblBRF.AutoSize = True
        Me.lblBRF.ForeColor = System.Drawing.Color.Blue
        Me.lblBRF.Location = New System.Drawing.Point(65, 70)
        Me.lblBRF.Name = "lblBRF"
        Me.lblBRF.Size = New System.Drawing.Size(38, 13)
        Me.lblBRF.TabIndex = 20
        Me.lblBRF.Text = "lblBRF"
        '
        'lblModul
        '
        Me.lblModul.AutoSize = True
        Me.lblModul.ForeColor = System.Drawing.Color.Blue
        Me.lblModul.Location = New System.Drawing.Point(65, 83)
        Me.lblModul.Name = "lblModul"
        Me.lblModul.Size = New System.Drawing.Size(46, 13)
        Me.lblModul.TabIndex = 19
        Me.lblModul.Text = "lblModul"
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.ForeColor = System.Drawing.Color.Blue
        Me.lblFirma.Location = New System.Drawing.Point(65, 57)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(42, 13)
        Me.lblFirma.TabIndex = 18
        Me.lblFirma.Text = "lblFirma"
        '
        'lblDir3
        '
        Me.lblDir3.AutoSize = True
        Me.lblDir3.ForeColor = System.Drawing.Color.Blue
        Me.lblDir3.Location = New System.Drawing.Point(23, 26)
        Me.lblDir3.Name = "lblDir3"
        Me.lblDir3.Size = New System.Drawing.Size(36, 13)
        Me.lblDir3.TabIndex = 17
        Me.lblDir3.Text = "lblDir3"
        '
        'btnUcitaj
        '
        Me.btnUcitaj.Location = New System.Drawing.Point(234, 100)
        Me.btnUcitaj.Name = "btnUcitaj"
        Me.btnUcitaj.Size = New System.Drawing.Size(141, 22)
        Me.btnUcitaj.TabIndex = 16
        Me.btnUcitaj.Text = "&Učitaj"
        Me.btnUcitaj.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(280, 13)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Baze su raspakirane u XML fajlove i smještene u direktorij:"
        '
        'dsFirme
        '
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(156, 184)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 20)
        Me.Button5.TabIndex = 26
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'btnSalji
        '
        Me.btnSalji.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnSalji.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnSalji.BorderHover = True
        Me.btnSalji.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnSalji.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnSalji.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnSalji.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnSalji.DrawBorder = True
        Me.btnSalji.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnSalji.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnSalji.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnSalji.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSalji.Image = CType(resources.GetObject("btnSalji.Image"), System.Drawing.Image)
        Me.btnSalji.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalji.Location = New System.Drawing.Point(220, 94)
        Me.btnSalji.Name = "btnSalji"
        Me.btnSalji.Size = New System.Drawing.Size(136, 22)
        Me.btnSalji.TabIndex = 28
        Me.btnSalji.Text = "Pošalji e-mail"
        '
        'frmSpremiSaljiBaze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(997, 512)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.grpUc1)
        Me.Controls.Add(Me.grpUc0)
        Me.Controls.Add(Me.btnNazad2)
        Me.Controls.Add(Me.btnNapred2)
        Me.Controls.Add(Me.grp0)
        Me.Controls.Add(Me.grp00)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.grp3)
        Me.Controls.Add(Me.grpSacekaj)
        Me.Controls.Add(Me.grp1)
        Me.Controls.Add(Me.btnNazad)
        Me.Controls.Add(Me.btnNapred)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpremiSaljiBaze"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spremi, zapakiraj i pošalji baze podataka"
        Me.grp1.ResumeLayout(False)
        Me.grp1.PerformLayout()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSacekaj.ResumeLayout(False)
        Me.grpSacekaj.PerformLayout()
        Me.grp3.ResumeLayout(False)
        Me.grp3.PerformLayout()
        Me.grp00.ResumeLayout(False)
        Me.grp00.PerformLayout()
        Me.grp0.ResumeLayout(False)
        Me.grp0.PerformLayout()
        Me.grpUc0.ResumeLayout(False)
        Me.grpUc0.PerformLayout()
        Me.grpUc1.ResumeLayout(False)
        Me.grpUc1.PerformLayout()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnNazad As System.Windows.Forms.Button
    Friend WithEvents btnNapred As System.Windows.Forms.Button
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dsDataset As System.Data.DataSet
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnZapakuj As System.Windows.Forms.Button
    Friend WithEvents grpSacekaj As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grp3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnPosalji As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents lblDir2 As System.Windows.Forms.Label
    Friend WithEvents grp00 As System.Windows.Forms.GroupBox
    Friend WithEvents grp0 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnPretvori As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents rbtUcitavanje As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSpremanje As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnNapred2 As System.Windows.Forms.Button
    Friend WithEvents btnNazad2 As System.Windows.Forms.Button
    Friend WithEvents grpUc0 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lblLokacija As System.Windows.Forms.Label
    Friend WithEvents lblFajl As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents grpUc1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnUcitaj As System.Windows.Forms.Button
    Friend WithEvents dsFirme As System.Data.DataSet
    Friend WithEvents lblDir3 As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblBRF As System.Windows.Forms.Label
    Friend WithEvents lblModul As System.Windows.Forms.Label
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblGodina As System.Windows.Forms.Label
    Friend WithEvents btnSmesti As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents chkProvjeriBaze As System.Windows.Forms.CheckBox
    Friend WithEvents btnSalji As BHBut.BouncingHoverButton
End Class
