<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWServerPeriod
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblBrojDana = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblDemoPrefiks = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDatumPrvePrijave = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDatumZadnjeUplate = New System.Windows.Forms.Label()
        Me.lblDatumIsteka = New System.Windows.Forms.Label()
        Me.lblLicenca = New System.Windows.Forms.Label()
        Me.btnIzlaz = New System.Windows.Forms.Button()
        Me.dsKorisnici = New System.Data.DataSet()
        CType(Me.dsKorisnici, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEmail
        '
        Me.lblEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblEmail.ForeColor = System.Drawing.Color.Blue
        Me.lblEmail.Location = New System.Drawing.Point(137, 33)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(222, 16)
        Me.lblEmail.TabIndex = 16
        Me.lblEmail.Text = "lblEmail"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 16)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Email:"
        '
        'lblBrojDana
        '
        Me.lblBrojDana.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblBrojDana.ForeColor = System.Drawing.Color.Blue
        Me.lblBrojDana.Location = New System.Drawing.Point(137, 66)
        Me.lblBrojDana.Name = "lblBrojDana"
        Me.lblBrojDana.Size = New System.Drawing.Size(222, 16)
        Me.lblBrojDana.TabIndex = 14
        Me.lblBrojDana.Text = "lblBrojDana"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 16)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Preostalo vrijeme;"
        '
        'lblDemoPrefiks
        '
        Me.lblDemoPrefiks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDemoPrefiks.ForeColor = System.Drawing.Color.Blue
        Me.lblDemoPrefiks.Location = New System.Drawing.Point(137, 50)
        Me.lblDemoPrefiks.Name = "lblDemoPrefiks"
        Me.lblDemoPrefiks.Size = New System.Drawing.Size(222, 16)
        Me.lblDemoPrefiks.TabIndex = 12
        Me.lblDemoPrefiks.Text = "lblDemoPrefiks"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Prefiks:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Licenca:"
        '
        'lblDatumPrvePrijave
        '
        Me.lblDatumPrvePrijave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatumPrvePrijave.ForeColor = System.Drawing.Color.Blue
        Me.lblDatumPrvePrijave.Location = New System.Drawing.Point(134, 93)
        Me.lblDatumPrvePrijave.Name = "lblDatumPrvePrijave"
        Me.lblDatumPrvePrijave.Size = New System.Drawing.Size(195, 16)
        Me.lblDatumPrvePrijave.TabIndex = 19
        Me.lblDatumPrvePrijave.Text = "lblDatumPrvePrijave"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Datum prve prijave:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 16)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Datum zadnje uplate:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 16)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Datum isteka:"
        '
        'lblDatumZadnjeUplate
        '
        Me.lblDatumZadnjeUplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatumZadnjeUplate.ForeColor = System.Drawing.Color.Blue
        Me.lblDatumZadnjeUplate.Location = New System.Drawing.Point(134, 109)
        Me.lblDatumZadnjeUplate.Name = "lblDatumZadnjeUplate"
        Me.lblDatumZadnjeUplate.Size = New System.Drawing.Size(195, 16)
        Me.lblDatumZadnjeUplate.TabIndex = 22
        Me.lblDatumZadnjeUplate.Text = "lblDatumZadnjeUplate"
        '
        'lblDatumIsteka
        '
        Me.lblDatumIsteka.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatumIsteka.ForeColor = System.Drawing.Color.Blue
        Me.lblDatumIsteka.Location = New System.Drawing.Point(134, 125)
        Me.lblDatumIsteka.Name = "lblDatumIsteka"
        Me.lblDatumIsteka.Size = New System.Drawing.Size(195, 16)
        Me.lblDatumIsteka.TabIndex = 23
        Me.lblDatumIsteka.Text = "lblDatumIsteka"
        '
        'lblLicenca
        '
        Me.lblLicenca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLicenca.ForeColor = System.Drawing.Color.Blue
        Me.lblLicenca.Location = New System.Drawing.Point(137, 9)
        Me.lblLicenca.Name = "lblLicenca"
        Me.lblLicenca.Size = New System.Drawing.Size(251, 32)
        Me.lblLicenca.TabIndex = 24
        Me.lblLicenca.Text = "lblLicenca"
        '
        'btnIzlaz
        '
        Me.btnIzlaz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.btnIzlaz.Location = New System.Drawing.Point(306, 157)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(82, 24)
        Me.btnIzlaz.TabIndex = 25
        Me.btnIzlaz.Text = "&OK"
        Me.btnIzlaz.UseVisualStyleBackColor = True
        '
        'dsKorisnici
        '
        Me.dsKorisnici.DataSetName = "dsKorisnici"
        Me.dsKorisnici.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmWServerPeriod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 193)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.lblLicenca)
        Me.Controls.Add(Me.lblDatumIsteka)
        Me.Controls.Add(Me.lblDatumZadnjeUplate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblDatumPrvePrijave)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblBrojDana)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblDemoPrefiks)
        Me.Controls.Add(Me.Label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWServerPeriod"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WEB Server period"
        CType(Me.dsKorisnici, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblBrojDana As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblDemoPrefiks As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDatumPrvePrijave As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDatumZadnjeUplate As System.Windows.Forms.Label
    Friend WithEvents lblDatumIsteka As System.Windows.Forms.Label
    Friend WithEvents lblLicenca As System.Windows.Forms.Label
    Friend WithEvents btnIzlaz As System.Windows.Forms.Button
    Friend WithEvents dsKorisnici As System.Data.DataSet

End Class
