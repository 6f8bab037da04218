<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRentBlokada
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
        Me.lblSerBroj = New System.Windows.Forms.Label
        Me.lblMesto = New System.Windows.Forms.Label
        Me.lblIme = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblRentDatum = New System.Windows.Forms.Label
        Me.lblRentDatum2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblModul = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblBrojDana = New System.Windows.Forms.Label
        Me.btnProduži = New System.Windows.Forms.Button
        Me.btnNastavi = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dsAdInit = New System.Data.DataSet
        Me.btnIzlaz = New System.Windows.Forms.Button
        Me.lblDatum = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnObnovi = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtDatum = New System.Windows.Forms.DateTimePicker
        Me.txtCode2 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblIDBroj = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblSerijskiBrojHardDiska = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkStartDemo = New System.Windows.Forms.CheckBox
        Me.lblDemoRent = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.dsAdInit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSerBroj
        '
        Me.lblSerBroj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblSerBroj.ForeColor = System.Drawing.Color.Blue
        Me.lblSerBroj.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSerBroj.Location = New System.Drawing.Point(102, 47)
        Me.lblSerBroj.Name = "lblSerBroj"
        Me.lblSerBroj.Size = New System.Drawing.Size(328, 13)
        Me.lblSerBroj.TabIndex = 12
        Me.lblSerBroj.Text = "lblSerBroj"
        '
        'lblMesto
        '
        Me.lblMesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblMesto.ForeColor = System.Drawing.Color.Blue
        Me.lblMesto.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblMesto.Location = New System.Drawing.Point(102, 34)
        Me.lblMesto.Name = "lblMesto"
        Me.lblMesto.Size = New System.Drawing.Size(328, 13)
        Me.lblMesto.TabIndex = 11
        Me.lblMesto.Text = "lblMesto"
        '
        'lblIme
        '
        Me.lblIme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblIme.ForeColor = System.Drawing.Color.Blue
        Me.lblIme.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblIme.Location = New System.Drawing.Point(102, 21)
        Me.lblIme.Name = "lblIme"
        Me.lblIme.Size = New System.Drawing.Size(311, 13)
        Me.lblIme.TabIndex = 10
        Me.lblIme.Text = "lblIme"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(10, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Serijski broj:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(10, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Mjesto:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(10, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Naziv korisnika:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(12, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Početni datum perioda:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(12, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Krajnji datum perioda:"
        '
        'lblRentDatum
        '
        Me.lblRentDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRentDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblRentDatum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRentDatum.Location = New System.Drawing.Point(134, 101)
        Me.lblRentDatum.Name = "lblRentDatum"
        Me.lblRentDatum.Size = New System.Drawing.Size(311, 13)
        Me.lblRentDatum.TabIndex = 15
        Me.lblRentDatum.Text = "lblRentDatum"
        '
        'lblRentDatum2
        '
        Me.lblRentDatum2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblRentDatum2.ForeColor = System.Drawing.Color.Blue
        Me.lblRentDatum2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblRentDatum2.Location = New System.Drawing.Point(134, 116)
        Me.lblRentDatum2.Name = "lblRentDatum2"
        Me.lblRentDatum2.Size = New System.Drawing.Size(311, 13)
        Me.lblRentDatum2.TabIndex = 16
        Me.lblRentDatum2.Text = "lblRentDatum2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(10, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Naziv modula:"
        '
        'lblModul
        '
        Me.lblModul.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblModul.ForeColor = System.Drawing.Color.Blue
        Me.lblModul.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblModul.Location = New System.Drawing.Point(102, 5)
        Me.lblModul.Name = "lblModul"
        Me.lblModul.Size = New System.Drawing.Size(311, 13)
        Me.lblModul.TabIndex = 18
        Me.lblModul.Text = "lblModul"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(12, 131)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Preostali broj dana:"
        '
        'lblBrojDana
        '
        Me.lblBrojDana.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblBrojDana.ForeColor = System.Drawing.Color.Blue
        Me.lblBrojDana.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblBrojDana.Location = New System.Drawing.Point(134, 131)
        Me.lblBrojDana.Name = "lblBrojDana"
        Me.lblBrojDana.Size = New System.Drawing.Size(311, 13)
        Me.lblBrojDana.TabIndex = 20
        Me.lblBrojDana.Text = "lblBrojDana"
        '
        'btnProduži
        '
        Me.btnProduži.Location = New System.Drawing.Point(13, 159)
        Me.btnProduži.Name = "btnProduži"
        Me.btnProduži.Size = New System.Drawing.Size(201, 24)
        Me.btnProduži.TabIndex = 21
        Me.btnProduži.Text = "Produži period za još 180 dana"
        Me.btnProduži.UseVisualStyleBackColor = True
        '
        'btnNastavi
        '
        Me.btnNastavi.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnNastavi.Location = New System.Drawing.Point(316, 159)
        Me.btnNastavi.Name = "btnNastavi"
        Me.btnNastavi.Size = New System.Drawing.Size(114, 24)
        Me.btnNastavi.TabIndex = 0
        Me.btnNastavi.Text = "&Nastavi"
        Me.btnNastavi.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(5, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Upišite šifru:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(135, 37)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(72, 20)
        Me.txtCode.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(253, 26)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Zatražite od distributera šifru kojom se period iznajmljivanja produžava za dodat" & _
            "nih 180 dana:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtCode)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(10, 263)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(262, 64)
        Me.Panel1.TabIndex = 26
        Me.Panel1.Visible = False
        '
        'dsAdInit
        '
        Me.dsAdInit.DataSetName = "dsAdInit"
        Me.dsAdInit.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnIzlaz
        '
        Me.btnIzlaz.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnIzlaz.Location = New System.Drawing.Point(316, 185)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(114, 24)
        Me.btnIzlaz.TabIndex = 27
        Me.btnIzlaz.Text = "&Kraj"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        Me.btnIzlaz.Visible = False
        '
        'lblDatum
        '
        Me.lblDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblDatum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDatum.Location = New System.Drawing.Point(102, 73)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(291, 13)
        Me.lblDatum.TabIndex = 29
        Me.lblDatum.Text = "lblDatum"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(10, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Datum:"
        '
        'btnObnovi
        '
        Me.btnObnovi.Location = New System.Drawing.Point(13, 185)
        Me.btnObnovi.Name = "btnObnovi"
        Me.btnObnovi.Size = New System.Drawing.Size(201, 24)
        Me.btnObnovi.TabIndex = 30
        Me.btnObnovi.Text = "&Obnovi već plaćeni period"
        Me.btnObnovi.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.txtDatum)
        Me.Panel2.Controls.Add(Me.txtCode2)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Location = New System.Drawing.Point(10, 333)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(262, 64)
        Me.Panel2.TabIndex = 31
        Me.Panel2.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(6, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 16)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Datum:"
        '
        'txtDatum
        '
        Me.txtDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDatum.Location = New System.Drawing.Point(119, 11)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(88, 20)
        Me.txtDatum.TabIndex = 25
        '
        'txtCode2
        '
        Me.txtCode2.Location = New System.Drawing.Point(135, 37)
        Me.txtCode2.Name = "txtCode2"
        Me.txtCode2.Size = New System.Drawing.Size(72, 20)
        Me.txtCode2.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(5, 37)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Upišite šifru:"
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblCode.ForeColor = System.Drawing.Color.Black
        Me.lblCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCode.Location = New System.Drawing.Point(134, 234)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(229, 13)
        Me.lblCode.TabIndex = 33
        Me.lblCode.Text = "lblCode"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(13, 234)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Unlock code:"
        '
        'lblIDBroj
        '
        Me.lblIDBroj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblIDBroj.ForeColor = System.Drawing.Color.Blue
        Me.lblIDBroj.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblIDBroj.Location = New System.Drawing.Point(102, 60)
        Me.lblIDBroj.Name = "lblIDBroj"
        Me.lblIDBroj.Size = New System.Drawing.Size(328, 13)
        Me.lblIDBroj.TabIndex = 35
        Me.lblIDBroj.Text = "lblIDBroj"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(10, 60)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 13)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "ID broj:"
        '
        'lblSerijskiBrojHardDiska
        '
        Me.lblSerijskiBrojHardDiska.AutoSize = True
        Me.lblSerijskiBrojHardDiska.ForeColor = System.Drawing.Color.Blue
        Me.lblSerijskiBrojHardDiska.Location = New System.Drawing.Point(148, 403)
        Me.lblSerijskiBrojHardDiska.Name = "lblSerijskiBrojHardDiska"
        Me.lblSerijskiBrojHardDiska.Size = New System.Drawing.Size(118, 13)
        Me.lblSerijskiBrojHardDiska.TabIndex = 37
        Me.lblSerijskiBrojHardDiska.Text = "lblSerijskiBrojHardDiska"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 403)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 13)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Serijski broj C: hard diska:"
        '
        'chkStartDemo
        '
        Me.chkStartDemo.AutoSize = True
        Me.chkStartDemo.Location = New System.Drawing.Point(12, 248)
        Me.chkStartDemo.Name = "chkStartDemo"
        Me.chkStartDemo.Size = New System.Drawing.Size(130, 17)
        Me.chkStartDemo.TabIndex = 151
        Me.chkStartDemo.Text = "&Nastavi DEMO verziju"
        Me.chkStartDemo.UseVisualStyleBackColor = True
        Me.chkStartDemo.Visible = False
        '
        'lblDemoRent
        '
        Me.lblDemoRent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDemoRent.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDemoRent.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDemoRent.Location = New System.Drawing.Point(292, 234)
        Me.lblDemoRent.Name = "lblDemoRent"
        Me.lblDemoRent.Size = New System.Drawing.Size(145, 39)
        Me.lblDemoRent.TabIndex = 153
        Me.lblDemoRent.Text = "DEMO PROBNI PERIOD"
        '
        'frmRentBlokada
        '
        Me.AcceptButton = Me.btnNastavi
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnIzlaz
        Me.ClientSize = New System.Drawing.Size(444, 400)
        Me.Controls.Add(Me.lblDemoRent)
        Me.Controls.Add(Me.chkStartDemo)
        Me.Controls.Add(Me.lblSerijskiBrojHardDiska)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblIDBroj)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnObnovi)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnNastavi)
        Me.Controls.Add(Me.btnProduži)
        Me.Controls.Add(Me.lblBrojDana)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblModul)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblRentDatum2)
        Me.Controls.Add(Me.lblRentDatum)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSerBroj)
        Me.Controls.Add(Me.lblMesto)
        Me.Controls.Add(Me.lblIme)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRentBlokada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Period iznajmljivanja"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dsAdInit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSerBroj As System.Windows.Forms.Label
    Friend WithEvents lblMesto As System.Windows.Forms.Label
    Friend WithEvents lblIme As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblRentDatum As System.Windows.Forms.Label
    Friend WithEvents lblRentDatum2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblModul As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblBrojDana As System.Windows.Forms.Label
    Friend WithEvents btnProduži As System.Windows.Forms.Button
    Friend WithEvents btnNastavi As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dsAdInit As System.Data.DataSet
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnObnovi As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtCode2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblIDBroj As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblSerijskiBrojHardDiska As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkStartDemo As System.Windows.Forms.CheckBox
    Friend WithEvents lblDemoRent As System.Windows.Forms.Label
End Class
