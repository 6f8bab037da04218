<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNovaArhiva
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnNatrag = New System.Windows.Forms.Button()
        Me.btnArhiviraj = New System.Windows.Forms.Button()
        Me.btnIzlaz = New System.Windows.Forms.Button()
        Me.lblNaziv = New System.Windows.Forms.Label()
        Me.lblDirektorij = New System.Windows.Forms.Label()
        Me.btnLista = New System.Windows.Forms.Button()
        Me.dsNovaArhiva = New System.Data.DataSet()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.dsFirme = New System.Data.DataSet()
        Me.lblFajl = New System.Windows.Forms.Label()
        Me.lblBaza = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblGodina = New System.Windows.Forms.Label()
        Me.cmbModul = New System.Windows.Forms.ComboBox()
        Me.cmbFirma = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnGodina = New System.Windows.Forms.Button()
        Me.dsDataset = New System.Data.DataSet()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkXML = New System.Windows.Forms.CheckBox()
        Me.chkSQL = New System.Windows.Forms.CheckBox()
        CType(Me.dsNovaArhiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Naziv arhive:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Direktorij:"
        '
        'btnNatrag
        '
        Me.btnNatrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnNatrag.Location = New System.Drawing.Point(24, 176)
        Me.btnNatrag.Name = "btnNatrag"
        Me.btnNatrag.Size = New System.Drawing.Size(158, 25)
        Me.btnNatrag.TabIndex = 2
        Me.btnNatrag.Text = "<<   &Nazad"
        Me.btnNatrag.UseVisualStyleBackColor = True
        '
        'btnArhiviraj
        '
        Me.btnArhiviraj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnArhiviraj.Location = New System.Drawing.Point(197, 176)
        Me.btnArhiviraj.Name = "btnArhiviraj"
        Me.btnArhiviraj.Size = New System.Drawing.Size(156, 25)
        Me.btnArhiviraj.TabIndex = 3
        Me.btnArhiviraj.Text = "&Arhiviraj"
        Me.btnArhiviraj.UseVisualStyleBackColor = True
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnIzlaz.Location = New System.Drawing.Point(368, 176)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(156, 25)
        Me.btnIzlaz.TabIndex = 4
        Me.btnIzlaz.Text = "&Izlaz"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'lblNaziv
        '
        Me.lblNaziv.AutoSize = True
        Me.lblNaziv.ForeColor = System.Drawing.Color.Blue
        Me.lblNaziv.Location = New System.Drawing.Point(96, 115)
        Me.lblNaziv.Name = "lblNaziv"
        Me.lblNaziv.Size = New System.Drawing.Size(44, 13)
        Me.lblNaziv.TabIndex = 5
        Me.lblNaziv.Text = "lblNaziv"
        '
        'lblDirektorij
        '
        Me.lblDirektorij.AutoSize = True
        Me.lblDirektorij.ForeColor = System.Drawing.Color.Blue
        Me.lblDirektorij.Location = New System.Drawing.Point(96, 135)
        Me.lblDirektorij.Name = "lblDirektorij"
        Me.lblDirektorij.Size = New System.Drawing.Size(58, 13)
        Me.lblDirektorij.TabIndex = 6
        Me.lblDirektorij.Text = "lblDirektorij"
        '
        'btnLista
        '
        Me.btnLista.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnLista.Location = New System.Drawing.Point(494, 115)
        Me.btnLista.Name = "btnLista"
        Me.btnLista.Size = New System.Drawing.Size(28, 25)
        Me.btnLista.TabIndex = 7
        Me.btnLista.Text = "&A"
        Me.btnLista.UseVisualStyleBackColor = True
        '
        'dsNovaArhiva
        '
        Me.dsNovaArhiva.DataSetName = "dsNovaArhiva"
        Me.dsNovaArhiva.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Za dan:"
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblDatum.Location = New System.Drawing.Point(96, 152)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(48, 13)
        Me.lblDatum.TabIndex = 9
        Me.lblDatum.Text = "lblDatum"
        '
        'dsFirme
        '
        Me.dsFirme.DataSetName = "dsFirme"
        Me.dsFirme.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'lblFajl
        '
        Me.lblFajl.AutoSize = True
        Me.lblFajl.ForeColor = System.Drawing.Color.Blue
        Me.lblFajl.Location = New System.Drawing.Point(119, 258)
        Me.lblFajl.Name = "lblFajl"
        Me.lblFajl.Size = New System.Drawing.Size(33, 13)
        Me.lblFajl.TabIndex = 13
        Me.lblFajl.Text = "lblFajl"
        '
        'lblBaza
        '
        Me.lblBaza.AutoSize = True
        Me.lblBaza.ForeColor = System.Drawing.Color.Blue
        Me.lblBaza.Location = New System.Drawing.Point(119, 235)
        Me.lblBaza.Name = "lblBaza"
        Me.lblBaza.Size = New System.Drawing.Size(41, 13)
        Me.lblBaza.TabIndex = 12
        Me.lblBaza.Text = "lblBaza"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 258)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Odredišni fajl:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(39, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Baza podataka:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 212)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Naziv arhive:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label4.Location = New System.Drawing.Point(21, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label5.Location = New System.Drawing.Point(20, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(503, 1)
        Me.Label5.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(12, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Arhiviram podatke za: "
        '
        'lblGodina
        '
        Me.lblGodina.AutoSize = True
        Me.lblGodina.ForeColor = System.Drawing.Color.Blue
        Me.lblGodina.Location = New System.Drawing.Point(81, 26)
        Me.lblGodina.Name = "lblGodina"
        Me.lblGodina.Size = New System.Drawing.Size(51, 13)
        Me.lblGodina.TabIndex = 18
        Me.lblGodina.Text = "lblGodina"
        '
        'cmbModul
        '
        Me.cmbModul.FormattingEnabled = True
        Me.cmbModul.Location = New System.Drawing.Point(84, 77)
        Me.cmbModul.Name = "cmbModul"
        Me.cmbModul.Size = New System.Drawing.Size(339, 21)
        Me.cmbModul.TabIndex = 178
        '
        'cmbFirma
        '
        Me.cmbFirma.FormattingEnabled = True
        Me.cmbFirma.Location = New System.Drawing.Point(84, 49)
        Me.cmbFirma.Name = "cmbFirma"
        Me.cmbFirma.Size = New System.Drawing.Size(339, 21)
        Me.cmbFirma.TabIndex = 177
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 176
        Me.Label10.Text = "modul:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(24, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 175
        Me.Label11.Text = "firmu:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(24, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 179
        Me.Label12.Text = "godinu:"
        '
        'btnGodina
        '
        Me.btnGodina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnGodina.Location = New System.Drawing.Point(138, 22)
        Me.btnGodina.Name = "btnGodina"
        Me.btnGodina.Size = New System.Drawing.Size(22, 21)
        Me.btnGodina.TabIndex = 180
        Me.btnGodina.Text = "&G"
        Me.btnGodina.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnGodina.UseVisualStyleBackColor = True
        '
        'dsDataset
        '
        Me.dsDataset.DataSetName = "dsDataset"
        Me.dsDataset.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(461, 279)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 181
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'chkXML
        '
        Me.chkXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkXML.AutoSize = True
        Me.chkXML.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkXML.Location = New System.Drawing.Point(458, 25)
        Me.chkXML.Name = "chkXML"
        Me.chkXML.Size = New System.Drawing.Size(78, 17)
        Me.chkXML.TabIndex = 182
        Me.chkXML.Text = "XML fajlovi"
        Me.chkXML.UseVisualStyleBackColor = True
        '
        'chkSQL
        '
        Me.chkSQL.AutoSize = True
        Me.chkSQL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSQL.Location = New System.Drawing.Point(450, 6)
        Me.chkSQL.Name = "chkSQL"
        Me.chkSQL.Size = New System.Drawing.Size(86, 17)
        Me.chkSQL.TabIndex = 183
        Me.chkSQL.Text = "SQL backup"
        Me.chkSQL.UseVisualStyleBackColor = True
        '
        'frmNovaArhiva
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 304)
        Me.Controls.Add(Me.chkSQL)
        Me.Controls.Add(Me.chkXML)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnGodina)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbModul)
        Me.Controls.Add(Me.cmbFirma)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblGodina)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblFajl)
        Me.Controls.Add(Me.lblBaza)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnLista)
        Me.Controls.Add(Me.lblDirektorij)
        Me.Controls.Add(Me.lblNaziv)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.btnArhiviraj)
        Me.Controls.Add(Me.btnNatrag)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNovaArhiva"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Arhiviranje"
        CType(Me.dsNovaArhiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsFirme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnNatrag As System.Windows.Forms.Button
    Friend WithEvents btnArhiviraj As System.Windows.Forms.Button
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents lblDirektorij As System.Windows.Forms.Label
    Friend WithEvents btnLista As System.Windows.Forms.Button
    Friend WithEvents dsNovaArhiva As System.Data.DataSet
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents dsFirme As System.Data.DataSet
    Friend WithEvents lblFajl As System.Windows.Forms.Label
    Friend WithEvents lblBaza As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblGodina As System.Windows.Forms.Label
    Friend WithEvents cmbModul As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFirma As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnGodina As System.Windows.Forms.Button
    Friend WithEvents dsDataset As System.Data.DataSet
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chkXML As System.Windows.Forms.CheckBox
    Friend WithEvents chkSQL As System.Windows.Forms.CheckBox
End Class
