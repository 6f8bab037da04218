<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpremiUXML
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
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnNapred = New System.Windows.Forms.Button()
        Me.btnNazad = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblLokacija = New System.Windows.Forms.Label()
        Me.lblFajl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblLokacija2 = New System.Windows.Forms.Label()
        Me.lblFajl2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.dsDataset = New System.Data.DataSet()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkProvjeriBaze = New System.Windows.Forms.CheckBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.lblBaza = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox0 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnUcitaj = New System.Windows.Forms.Button()
        Me.chkBrisi = New System.Windows.Forms.CheckBox()
        Me.chkIzSheme = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox0.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(26, 37)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(201, 56)
        Me.ListBox1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ListBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 104)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(281, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Izaberite koju od ponuđenih baza podataka želite spremiti:"
        '
        'btnNapred
        '
        Me.btnNapred.Location = New System.Drawing.Point(175, 141)
        Me.btnNapred.Name = "btnNapred"
        Me.btnNapred.Size = New System.Drawing.Size(141, 27)
        Me.btnNapred.TabIndex = 3
        Me.btnNapred.Text = "&Naprijed      >>"
        Me.btnNapred.UseVisualStyleBackColor = True
        '
        'btnNazad
        '
        Me.btnNazad.Location = New System.Drawing.Point(15, 141)
        Me.btnNazad.Name = "btnNazad"
        Me.btnNazad.Size = New System.Drawing.Size(138, 28)
        Me.btnNazad.TabIndex = 4
        Me.btnNazad.Text = " <<          &Nazad"
        Me.btnNazad.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.lblLokacija)
        Me.GroupBox3.Controls.Add(Me.lblFajl)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 295)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(304, 104)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(276, 61)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 21)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "&L"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblLokacija
        '
        Me.lblLokacija.ForeColor = System.Drawing.Color.Blue
        Me.lblLokacija.Location = New System.Drawing.Point(6, 63)
        Me.lblLokacija.Name = "lblLokacija"
        Me.lblLokacija.Size = New System.Drawing.Size(269, 38)
        Me.lblLokacija.TabIndex = 5
        Me.lblLokacija.Text = "lblLokacija"
        '
        'lblFajl
        '
        Me.lblFajl.AutoSize = True
        Me.lblFajl.ForeColor = System.Drawing.Color.Blue
        Me.lblFajl.Location = New System.Drawing.Point(71, 16)
        Me.lblFajl.Name = "lblFajl"
        Me.lblFajl.Size = New System.Drawing.Size(33, 13)
        Me.lblFajl.TabIndex = 4
        Me.lblFajl.Text = "lblFajl"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Naziv fajla:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(201, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Izaberite lokaciju u koju želte smjestiti fajl:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.lblLokacija2)
        Me.GroupBox4.Controls.Add(Me.lblFajl2)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 405)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(304, 104)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(271, 34)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Kliknite 'Spremi' da biste spremili zadanu bazu u fajl na odabranu lokaciju."
        '
        'lblLokacija2
        '
        Me.lblLokacija2.ForeColor = System.Drawing.Color.Blue
        Me.lblLokacija2.Location = New System.Drawing.Point(71, 40)
        Me.lblLokacija2.Name = "lblLokacija2"
        Me.lblLokacija2.Size = New System.Drawing.Size(227, 27)
        Me.lblLokacija2.TabIndex = 7
        Me.lblLokacija2.Text = "lblLokacija2"
        '
        'lblFajl2
        '
        Me.lblFajl2.AutoSize = True
        Me.lblFajl2.ForeColor = System.Drawing.Color.Blue
        Me.lblFajl2.Location = New System.Drawing.Point(71, 16)
        Me.lblFajl2.Name = "lblFajl2"
        Me.lblFajl2.Size = New System.Drawing.Size(39, 13)
        Me.lblFajl2.TabIndex = 4
        Me.lblFajl2.Text = "lblFajl2"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Naziv fajla:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Lokacija:"
        '
        'dsDataset
        '
        Me.dsDataset.DataSetName = "dsDataset"
        Me.dsDataset.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkProvjeriBaze)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.lblBaza)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 185)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(304, 104)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'chkProvjeriBaze
        '
        Me.chkProvjeriBaze.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProvjeriBaze.Checked = True
        Me.chkProvjeriBaze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvjeriBaze.Location = New System.Drawing.Point(201, 9)
        Me.chkProvjeriBaze.Name = "chkProvjeriBaze"
        Me.chkProvjeriBaze.Size = New System.Drawing.Size(94, 36)
        Me.chkProvjeriBaze.TabIndex = 159
        Me.chkProvjeriBaze.Text = "&Provjeri baze podataka"
        Me.chkProvjeriBaze.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(28, 74)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(165, 17)
        Me.RadioButton2.TabIndex = 6
        Me.RadioButton2.Text = "XML dataset  (podaci iz baze)"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(28, 58)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(176, 17)
        Me.RadioButton1.TabIndex = 5
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "XML schema (samo forma baze)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lblBaza
        '
        Me.lblBaza.AutoSize = True
        Me.lblBaza.ForeColor = System.Drawing.Color.Blue
        Me.lblBaza.Location = New System.Drawing.Point(94, 16)
        Me.lblBaza.Name = "lblBaza"
        Me.lblBaza.Size = New System.Drawing.Size(41, 13)
        Me.lblBaza.TabIndex = 4
        Me.lblBaza.Text = "lblBaza"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Baza podataka:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Izaberite tip fajla u koji snimate:"
        '
        'GroupBox0
        '
        Me.GroupBox0.Controls.Add(Me.RadioButton3)
        Me.GroupBox0.Controls.Add(Me.RadioButton4)
        Me.GroupBox0.Controls.Add(Me.Label11)
        Me.GroupBox0.Location = New System.Drawing.Point(388, 12)
        Me.GroupBox0.Name = "GroupBox0"
        Me.GroupBox0.Size = New System.Drawing.Size(304, 104)
        Me.GroupBox0.TabIndex = 9
        Me.GroupBox0.TabStop = False
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(28, 66)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(184, 17)
        Me.RadioButton3.TabIndex = 6
        Me.RadioButton3.Text = "Učitavanje podataka iz  XML fajla"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Checked = True
        Me.RadioButton4.Location = New System.Drawing.Point(28, 43)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(173, 17)
        Me.RadioButton4.TabIndex = 5
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Spremanje podataka u XML fajl" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(122, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Izaberite vrstu operacije:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnUcitaj
        '
        Me.btnUcitaj.Location = New System.Drawing.Point(388, 142)
        Me.btnUcitaj.Name = "btnUcitaj"
        Me.btnUcitaj.Size = New System.Drawing.Size(141, 27)
        Me.btnUcitaj.TabIndex = 10
        Me.btnUcitaj.Text = "&Učitaj"
        Me.btnUcitaj.UseVisualStyleBackColor = True
        '
        'chkBrisi
        '
        Me.chkBrisi.AutoSize = True
        Me.chkBrisi.Checked = True
        Me.chkBrisi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBrisi.Location = New System.Drawing.Point(15, 121)
        Me.chkBrisi.Name = "chkBrisi"
        Me.chkBrisi.Size = New System.Drawing.Size(144, 17)
        Me.chkBrisi.TabIndex = 11
        Me.chkBrisi.Text = "obriši bazu i formiraj novu"
        Me.chkBrisi.UseVisualStyleBackColor = True
        Me.chkBrisi.Visible = False
        '
        'chkIzSheme
        '
        Me.chkIzSheme.AutoSize = True
        Me.chkIzSheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIzSheme.Location = New System.Drawing.Point(243, 122)
        Me.chkIzSheme.Name = "chkIzSheme"
        Me.chkIzSheme.Size = New System.Drawing.Size(73, 17)
        Me.chkIzSheme.TabIndex = 12
        Me.chkIzSheme.Text = "iz scheme"
        Me.chkIzSheme.UseVisualStyleBackColor = True
        Me.chkIzSheme.Visible = False
        '
        'frmSpremiUXML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 560)
        Me.Controls.Add(Me.chkIzSheme)
        Me.Controls.Add(Me.chkBrisi)
        Me.Controls.Add(Me.btnUcitaj)
        Me.Controls.Add(Me.GroupBox0)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnNazad)
        Me.Controls.Add(Me.btnNapred)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpremiUXML"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XML oblik baze podataka"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox0.ResumeLayout(False)
        Me.GroupBox0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnNapred As System.Windows.Forms.Button
    Friend WithEvents btnNazad As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFajl As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblLokacija As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLokacija2 As System.Windows.Forms.Label
    Friend WithEvents lblFajl2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dsDataset As System.Data.DataSet
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblBaza As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox0 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnUcitaj As System.Windows.Forms.Button
    Friend WithEvents chkProvjeriBaze As System.Windows.Forms.CheckBox
    Friend WithEvents chkBrisi As System.Windows.Forms.CheckBox
    Friend WithEvents chkIzSheme As System.Windows.Forms.CheckBox
End Class
