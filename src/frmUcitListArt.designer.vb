<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUcitListArt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUcitListArt))
        Me.grpPrekopiraj = New System.Windows.Forms.GroupBox()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblTip = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRB = New System.Windows.Forms.Label()
        Me.btnPrekopiraj = New System.Windows.Forms.Button()
        Me.btnIzlaz = New BHBut.BouncingHoverButton()
        Me.grpUzmi = New System.Windows.Forms.GroupBox()
        Me.btnPromeniDir = New System.Windows.Forms.Button()
        Me.lblDir = New System.Windows.Forms.Label()
        Me.btnUzmi = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dsRobList = New System.Data.DataSet()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.dsRobListTemp = New System.Data.DataSet()
        Me.btnUcitajAd = New System.Windows.Forms.Button()
        Me.grpPrekopiraj.SuspendLayout()
        Me.grpUzmi.SuspendLayout()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsRobListTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpPrekopiraj
        '
        Me.grpPrekopiraj.Controls.Add(Me.lblFirma)
        Me.grpPrekopiraj.Controls.Add(Me.Label5)
        Me.grpPrekopiraj.Controls.Add(Me.lblDatum)
        Me.grpPrekopiraj.Controls.Add(Me.lblTip)
        Me.grpPrekopiraj.Controls.Add(Me.Label4)
        Me.grpPrekopiraj.Controls.Add(Me.Label2)
        Me.grpPrekopiraj.Controls.Add(Me.lblRB)
        Me.grpPrekopiraj.Controls.Add(Me.btnPrekopiraj)
        Me.grpPrekopiraj.Location = New System.Drawing.Point(12, 190)
        Me.grpPrekopiraj.Name = "grpPrekopiraj"
        Me.grpPrekopiraj.Size = New System.Drawing.Size(519, 104)
        Me.grpPrekopiraj.TabIndex = 162
        Me.grpPrekopiraj.TabStop = False
        Me.grpPrekopiraj.Text = "Kliknite Prekopiraj da pridodate uzete artikale"
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.ForeColor = System.Drawing.Color.Blue
        Me.lblFirma.Location = New System.Drawing.Point(172, 24)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(42, 13)
        Me.lblFirma.TabIndex = 8
        Me.lblFirma.Text = "lblFirma"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Firma učitanog fajla:"
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblDatum.Location = New System.Drawing.Point(172, 50)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(48, 13)
        Me.lblDatum.TabIndex = 6
        Me.lblDatum.Text = "lblDatum"
        '
        'lblTip
        '
        Me.lblTip.AutoSize = True
        Me.lblTip.ForeColor = System.Drawing.Color.Blue
        Me.lblTip.Location = New System.Drawing.Point(172, 37)
        Me.lblTip.Name = "lblTip"
        Me.lblTip.Size = New System.Drawing.Size(32, 13)
        Me.lblTip.TabIndex = 5
        Me.lblTip.Text = "lblTip"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(151, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Datum snimanja učitanog fajla:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tip učitanog fajla:"
        '
        'lblRB
        '
        Me.lblRB.AutoSize = True
        Me.lblRB.ForeColor = System.Drawing.Color.Blue
        Me.lblRB.Location = New System.Drawing.Point(123, 79)
        Me.lblRB.Name = "lblRB"
        Me.lblRB.Size = New System.Drawing.Size(32, 13)
        Me.lblRB.TabIndex = 2
        Me.lblRB.Text = "lblRB"
        '
        'btnPrekopiraj
        '
        Me.btnPrekopiraj.Location = New System.Drawing.Point(14, 73)
        Me.btnPrekopiraj.Name = "btnPrekopiraj"
        Me.btnPrekopiraj.Size = New System.Drawing.Size(100, 24)
        Me.btnPrekopiraj.TabIndex = 1
        Me.btnPrekopiraj.Text = "&Prekopiraj"
        Me.btnPrekopiraj.UseVisualStyleBackColor = True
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
        Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
        Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnIzlaz.Location = New System.Drawing.Point(376, 119)
        Me.btnIzlaz.Name = "btnIzlaz"
        Me.btnIzlaz.Size = New System.Drawing.Size(155, 24)
        Me.btnIzlaz.TabIndex = 161
        Me.btnIzlaz.Text = "Izlaz"
        '
        'grpUzmi
        '
        Me.grpUzmi.Controls.Add(Me.btnPromeniDir)
        Me.grpUzmi.Controls.Add(Me.lblDir)
        Me.grpUzmi.Controls.Add(Me.btnUzmi)
        Me.grpUzmi.Controls.Add(Me.Label1)
        Me.grpUzmi.Location = New System.Drawing.Point(12, 12)
        Me.grpUzmi.Name = "grpUzmi"
        Me.grpUzmi.Size = New System.Drawing.Size(519, 90)
        Me.grpUzmi.TabIndex = 160
        Me.grpUzmi.TabStop = False
        Me.grpUzmi.Text = "Uzimanje spremljene liste artikala i usluga"
        '
        'btnPromeniDir
        '
        Me.btnPromeniDir.Location = New System.Drawing.Point(430, 58)
        Me.btnPromeniDir.Name = "btnPromeniDir"
        Me.btnPromeniDir.Size = New System.Drawing.Size(72, 21)
        Me.btnPromeniDir.TabIndex = 3
        Me.btnPromeniDir.Text = "&Promijeni dir"
        Me.btnPromeniDir.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPromeniDir.UseVisualStyleBackColor = True
        '
        'lblDir
        '
        Me.lblDir.AutoSize = True
        Me.lblDir.ForeColor = System.Drawing.Color.Blue
        Me.lblDir.Location = New System.Drawing.Point(123, 56)
        Me.lblDir.Name = "lblDir"
        Me.lblDir.Size = New System.Drawing.Size(30, 13)
        Me.lblDir.TabIndex = 2
        Me.lblDir.Text = "lblDir"
        '
        'btnUzmi
        '
        Me.btnUzmi.Location = New System.Drawing.Point(14, 50)
        Me.btnUzmi.Name = "btnUzmi"
        Me.btnUzmi.Size = New System.Drawing.Size(100, 24)
        Me.btnUzmi.TabIndex = 1
        Me.btnUzmi.Text = "&Uzmi"
        Me.btnUzmi.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(379, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Uzimanje snimljene liste artikala i usluga iz zadanog direktorija pre učitavanja:"
        '
        'dsRobList
        '
        Me.dsRobList.DataSetName = "dsRobList"
        Me.dsRobList.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'dsRobListTemp
        '
        Me.dsRobListTemp.DataSetName = "dsRobListTemp"
        Me.dsRobListTemp.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'btnUcitajAd
        '
        Me.btnUcitajAd.Location = New System.Drawing.Point(12, 119)
        Me.btnUcitajAd.Name = "btnUcitajAd"
        Me.btnUcitajAd.Size = New System.Drawing.Size(204, 24)
        Me.btnUcitajAd.TabIndex = 163
        Me.btnUcitajAd.Text = "<<   U&čitaj iz starog Nordaza programa"
        Me.btnUcitajAd.UseVisualStyleBackColor = True
        '
        'frmUcitListArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 333)
        Me.Controls.Add(Me.btnUcitajAd)
        Me.Controls.Add(Me.grpPrekopiraj)
        Me.Controls.Add(Me.btnIzlaz)
        Me.Controls.Add(Me.grpUzmi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUcitListArt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Učitavanje liste artikala i usluga"
        Me.grpPrekopiraj.ResumeLayout(False)
        Me.grpPrekopiraj.PerformLayout()
        Me.grpUzmi.ResumeLayout(False)
        Me.grpUzmi.PerformLayout()
        CType(Me.dsRobList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsRobListTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpPrekopiraj As System.Windows.Forms.GroupBox
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents btnPrekopiraj As System.Windows.Forms.Button
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents grpUzmi As System.Windows.Forms.GroupBox
    Friend WithEvents btnPromeniDir As System.Windows.Forms.Button
    Friend WithEvents lblDir As System.Windows.Forms.Label
    Friend WithEvents btnUzmi As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dsRobList As System.Data.DataSet
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dsRobListTemp As System.Data.DataSet
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblTip As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnUcitajAd As System.Windows.Forms.Button
End Class
