<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPopraviNaN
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnIspitaj = New System.Windows.Forms.Button
        Me.dsPopraviNaN = New System.Data.DataSet
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblTNazivPolja = New System.Windows.Forms.Label
        Me.lblTID = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBaza = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.btnIspitajPopravi = New System.Windows.Forms.Button
        Me.dsDataset = New System.Data.DataSet
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblTTablica = New System.Windows.Forms.Label
        Me.lblTNazivPolja2 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblGreske = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        CType(Me.dsPopraviNaN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(24, 372)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 25)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "&Popravi"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(53, 259)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(76, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "TrgKnj"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(77, 285)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(52, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "Idb"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 288)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Ime ID polja:"
        '
        'btnIspitaj
        '
        Me.btnIspitaj.Location = New System.Drawing.Point(173, 231)
        Me.btnIspitaj.Name = "btnIspitaj"
        Me.btnIspitaj.Size = New System.Drawing.Size(97, 22)
        Me.btnIspitaj.TabIndex = 5
        Me.btnIspitaj.Text = "Ispitaj"
        Me.btnIspitaj.UseVisualStyleBackColor = True
        '
        'dsPopraviNaN
        '
        Me.dsPopraviNaN.DataSetName = "dsPopraviNaN"
        Me.dsPopraviNaN.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 336)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Naziv polja:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 349)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "ID:"
        '
        'lblTNazivPolja
        '
        Me.lblTNazivPolja.AutoSize = True
        Me.lblTNazivPolja.ForeColor = System.Drawing.Color.Blue
        Me.lblTNazivPolja.Location = New System.Drawing.Point(89, 336)
        Me.lblTNazivPolja.Name = "lblTNazivPolja"
        Me.lblTNazivPolja.Size = New System.Drawing.Size(64, 13)
        Me.lblTNazivPolja.TabIndex = 8
        Me.lblTNazivPolja.Text = "TNazivPolja"
        '
        'lblTID
        '
        Me.lblTID.AutoSize = True
        Me.lblTID.ForeColor = System.Drawing.Color.Blue
        Me.lblTID.Location = New System.Drawing.Point(89, 349)
        Me.lblTID.Name = "lblTID"
        Me.lblTID.Size = New System.Drawing.Size(25, 13)
        Me.lblTID.TabIndex = 9
        Me.lblTID.Text = "TID"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 315)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(156, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Greška (beskonačna vrednost):"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Baza:"
        '
        'txtBaza
        '
        Me.txtBaza.Location = New System.Drawing.Point(53, 233)
        Me.txtBaza.Name = "txtBaza"
        Me.txtBaza.Size = New System.Drawing.Size(76, 20)
        Me.txtBaza.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(243, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Ovim ćete ispitali postoji li negdje u bazi podataka "
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 42)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(210, 21)
        Me.ComboBox1.TabIndex = 14
        '
        'btnIspitajPopravi
        '
        Me.btnIspitajPopravi.Location = New System.Drawing.Point(12, 73)
        Me.btnIspitajPopravi.Name = "btnIspitajPopravi"
        Me.btnIspitajPopravi.Size = New System.Drawing.Size(210, 24)
        Me.btnIspitajPopravi.TabIndex = 15
        Me.btnIspitajPopravi.Text = "Ispitaj i popravi podatke"
        Me.btnIspitajPopravi.UseVisualStyleBackColor = True
        '
        'dsDataset
        '
        Me.dsDataset.DataSetName = "dsDataset"
        Me.dsDataset.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 262)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Tablica:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Tablica:"
        '
        'lblTTablica
        '
        Me.lblTTablica.AutoSize = True
        Me.lblTTablica.ForeColor = System.Drawing.Color.Blue
        Me.lblTTablica.Location = New System.Drawing.Point(74, 112)
        Me.lblTTablica.Name = "lblTTablica"
        Me.lblTTablica.Size = New System.Drawing.Size(49, 13)
        Me.lblTTablica.TabIndex = 17
        Me.lblTTablica.Text = "TTablica"
        '
        'lblTNazivPolja2
        '
        Me.lblTNazivPolja2.AutoSize = True
        Me.lblTNazivPolja2.ForeColor = System.Drawing.Color.Blue
        Me.lblTNazivPolja2.Location = New System.Drawing.Point(74, 126)
        Me.lblTNazivPolja2.Name = "lblTNazivPolja2"
        Me.lblTNazivPolja2.Size = New System.Drawing.Size(64, 13)
        Me.lblTNazivPolja2.TabIndex = 19
        Me.lblTNazivPolja2.Text = "TNazivPolja"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Naziv polja:"
        '
        'lblGreske
        '
        Me.lblGreske.AutoSize = True
        Me.lblGreske.Location = New System.Drawing.Point(9, 147)
        Me.lblGreske.Name = "lblGreske"
        Me.lblGreske.Size = New System.Drawing.Size(51, 13)
        Me.lblGreske.TabIndex = 20
        Me.lblGreske.Text = "lblGreske"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(197, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "nedozvoljena vrijednost - beskonačnost."
        '
        'frmPopraviNaN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(286, 174)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblGreske)
        Me.Controls.Add(Me.lblTNazivPolja2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblTTablica)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnIspitajPopravi)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBaza)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblTID)
        Me.Controls.Add(Me.lblTNazivPolja)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnIspitaj)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPopraviNaN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Popravi NaN"
        CType(Me.dsPopraviNaN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnIspitaj As System.Windows.Forms.Button
    Friend WithEvents dsPopraviNaN As System.Data.DataSet
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTNazivPolja As System.Windows.Forms.Label
    Friend WithEvents lblTID As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBaza As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnIspitajPopravi As System.Windows.Forms.Button
    Friend WithEvents dsDataset As System.Data.DataSet
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblTTablica As System.Windows.Forms.Label
    Friend WithEvents lblTNazivPolja2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblGreske As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
