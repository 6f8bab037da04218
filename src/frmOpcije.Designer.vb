<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpcije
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
      Me.TabControl1 = New System.Windows.Forms.TabControl()
      Me.TabPage1 = New System.Windows.Forms.TabPage()
      Me.GroupBox2 = New System.Windows.Forms.GroupBox()
      Me.chkObrNiv = New System.Windows.Forms.CheckBox()
      Me.GroupBox1 = New System.Windows.Forms.GroupBox()
      Me.chkLayouti = New System.Windows.Forms.CheckBox()
      Me.CheckBox1 = New System.Windows.Forms.CheckBox()
      Me.TabPage2 = New System.Windows.Forms.TabPage()
      Me.Button2 = New System.Windows.Forms.Button()
      Me.lblPozadina = New System.Windows.Forms.Label()
      Me.lblCrta3 = New System.Windows.Forms.Label()
      Me.Label5 = New System.Windows.Forms.Label()
      Me.btnDir = New System.Windows.Forms.Button()
      Me.lblDir = New System.Windows.Forms.Label()
      Me.lblCrta2 = New System.Windows.Forms.Label()
      Me.Label4 = New System.Windows.Forms.Label()
      Me.lblCrta1 = New System.Windows.Forms.Label()
      Me.lblBoja = New System.Windows.Forms.Label()
      Me.Label1 = New System.Windows.Forms.Label()
      Me.TabPage3 = New System.Windows.Forms.TabPage()
      Me.btnIPAdrese = New System.Windows.Forms.Button()
      Me.Button1 = New System.Windows.Forms.Button()
      Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
      Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
      Me.btnPopraviNaN = New System.Windows.Forms.Button()
      Me.TabControl1.SuspendLayout()
      Me.TabPage1.SuspendLayout()
      Me.GroupBox2.SuspendLayout()
      Me.GroupBox1.SuspendLayout()
      Me.TabPage2.SuspendLayout()
      Me.TabPage3.SuspendLayout()
      Me.SuspendLayout()
      '
      'TabControl1
      '
      Me.TabControl1.Controls.Add(Me.TabPage1)
      Me.TabControl1.Controls.Add(Me.TabPage2)
      Me.TabControl1.Controls.Add(Me.TabPage3)
      Me.TabControl1.Location = New System.Drawing.Point(0, 0)
      Me.TabControl1.Name = "TabControl1"
      Me.TabControl1.SelectedIndex = 0
      Me.TabControl1.Size = New System.Drawing.Size(698, 204)
      Me.TabControl1.TabIndex = 0
      '
      'TabPage1
      '
      Me.TabPage1.BackColor = System.Drawing.Color.Transparent
      Me.TabPage1.Controls.Add(Me.GroupBox2)
      Me.TabPage1.Controls.Add(Me.GroupBox1)
      Me.TabPage1.Location = New System.Drawing.Point(4, 22)
      Me.TabPage1.Name = "TabPage1"
      Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
      Me.TabPage1.Size = New System.Drawing.Size(690, 178)
      Me.TabPage1.TabIndex = 0
      Me.TabPage1.Text = "Sistem"
      Me.TabPage1.UseVisualStyleBackColor = True
      '
      'GroupBox2
      '
      Me.GroupBox2.Controls.Add(Me.chkObrNiv)
      Me.GroupBox2.Location = New System.Drawing.Point(7, 6)
      Me.GroupBox2.Name = "GroupBox2"
      Me.GroupBox2.Size = New System.Drawing.Size(331, 151)
      Me.GroupBox2.TabIndex = 1
      Me.GroupBox2.TabStop = False
      Me.GroupBox2.Text = "Obračunavanje dokumenata"
      '
      'chkObrNiv
      '
      Me.chkObrNiv.AutoSize = True
      Me.chkObrNiv.Location = New System.Drawing.Point(16, 31)
      Me.chkObrNiv.Name = "chkObrNiv"
      Me.chkObrNiv.Size = New System.Drawing.Size(265, 17)
      Me.chkObrNiv.TabIndex = 1
      Me.chkObrNiv.Text = "Obračunavanje nivelacija odmah poslije dokumenta"
      Me.chkObrNiv.UseVisualStyleBackColor = True
      '
      'GroupBox1
      '
      Me.GroupBox1.Controls.Add(Me.chkLayouti)
      Me.GroupBox1.Controls.Add(Me.CheckBox1)
      Me.GroupBox1.Location = New System.Drawing.Point(347, 6)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(336, 151)
      Me.GroupBox1.TabIndex = 0
      Me.GroupBox1.TabStop = False
      Me.GroupBox1.Text = "Podešavanja u prozorima"
      '
      'chkLayouti
      '
      Me.chkLayouti.AutoSize = True
      Me.chkLayouti.Enabled = False
      Me.chkLayouti.Location = New System.Drawing.Point(16, 54)
      Me.chkLayouti.Name = "chkLayouti"
      Me.chkLayouti.Size = New System.Drawing.Size(186, 17)
      Me.chkLayouti.TabIndex = 1
      Me.chkLayouti.Text = "Sačuvaj izgled tablica u prozorima"
      Me.chkLayouti.UseVisualStyleBackColor = True
      '
      'CheckBox1
      '
      Me.CheckBox1.AutoSize = True
      Me.CheckBox1.Enabled = False
      Me.CheckBox1.Location = New System.Drawing.Point(16, 31)
      Me.CheckBox1.Name = "CheckBox1"
      Me.CheckBox1.Size = New System.Drawing.Size(155, 17)
      Me.CheckBox1.TabIndex = 0
      Me.CheckBox1.Text = "Sačuvaj podešenja prozora"
      Me.CheckBox1.UseVisualStyleBackColor = True
      '
      'TabPage2
      '
      Me.TabPage2.BackColor = System.Drawing.Color.Transparent
      Me.TabPage2.Controls.Add(Me.Button2)
      Me.TabPage2.Controls.Add(Me.lblPozadina)
      Me.TabPage2.Controls.Add(Me.lblCrta3)
      Me.TabPage2.Controls.Add(Me.Label5)
      Me.TabPage2.Controls.Add(Me.btnDir)
      Me.TabPage2.Controls.Add(Me.lblDir)
      Me.TabPage2.Controls.Add(Me.lblCrta2)
      Me.TabPage2.Controls.Add(Me.Label4)
      Me.TabPage2.Controls.Add(Me.lblCrta1)
      Me.TabPage2.Controls.Add(Me.lblBoja)
      Me.TabPage2.Controls.Add(Me.Label1)
      Me.TabPage2.Location = New System.Drawing.Point(4, 22)
      Me.TabPage2.Name = "TabPage2"
      Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
      Me.TabPage2.Size = New System.Drawing.Size(690, 178)
      Me.TabPage2.TabIndex = 1
      Me.TabPage2.Text = "Izgled"
      Me.TabPage2.UseVisualStyleBackColor = True
      '
      'Button2
      '
      Me.Button2.Location = New System.Drawing.Point(183, 69)
      Me.Button2.Name = "Button2"
      Me.Button2.Size = New System.Drawing.Size(21, 21)
      Me.Button2.TabIndex = 22
      Me.Button2.Text = "&D"
      Me.Button2.UseVisualStyleBackColor = True
      '
      'lblPozadina
      '
      Me.lblPozadina.AutoSize = True
      Me.lblPozadina.ForeColor = System.Drawing.Color.Blue
      Me.lblPozadina.Location = New System.Drawing.Point(211, 73)
      Me.lblPozadina.Name = "lblPozadina"
      Me.lblPozadina.Size = New System.Drawing.Size(61, 13)
      Me.lblPozadina.TabIndex = 21
      Me.lblPozadina.Text = "lblPozadina"
      '
      'lblCrta3
      '
      Me.lblCrta3.BackColor = System.Drawing.Color.Blue
      Me.lblCrta3.Location = New System.Drawing.Point(20, 87)
      Me.lblCrta3.Name = "lblCrta3"
      Me.lblCrta3.Size = New System.Drawing.Size(148, 2)
      Me.lblCrta3.TabIndex = 20
      Me.lblCrta3.Visible = False
      '
      'Label5
      '
      Me.Label5.AutoSize = True
      Me.Label5.Location = New System.Drawing.Point(17, 73)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(159, 13)
      Me.Label5.TabIndex = 19
      Me.Label5.Text = "Pozadina na osnovnom prozoru:"
      '
      'btnDir
      '
      Me.btnDir.Location = New System.Drawing.Point(183, 42)
      Me.btnDir.Name = "btnDir"
      Me.btnDir.Size = New System.Drawing.Size(21, 21)
      Me.btnDir.TabIndex = 18
      Me.btnDir.Text = "&D"
      Me.btnDir.UseVisualStyleBackColor = True
      '
      'lblDir
      '
      Me.lblDir.AutoSize = True
      Me.lblDir.ForeColor = System.Drawing.Color.Blue
      Me.lblDir.Location = New System.Drawing.Point(211, 46)
      Me.lblDir.Name = "lblDir"
      Me.lblDir.Size = New System.Drawing.Size(30, 13)
      Me.lblDir.TabIndex = 17
      Me.lblDir.Text = "lblDir"
      '
      'lblCrta2
      '
      Me.lblCrta2.BackColor = System.Drawing.Color.Blue
      Me.lblCrta2.Location = New System.Drawing.Point(20, 60)
      Me.lblCrta2.Name = "lblCrta2"
      Me.lblCrta2.Size = New System.Drawing.Size(130, 2)
      Me.lblCrta2.TabIndex = 16
      Me.lblCrta2.Visible = False
      '
      'Label4
      '
      Me.Label4.AutoSize = True
      Me.Label4.Location = New System.Drawing.Point(17, 46)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(138, 13)
      Me.Label4.TabIndex = 15
      Me.Label4.Text = "Slika na osnovnom prozoru:"
      '
      'lblCrta1
      '
      Me.lblCrta1.BackColor = System.Drawing.Color.Blue
      Me.lblCrta1.Location = New System.Drawing.Point(20, 34)
      Me.lblCrta1.Name = "lblCrta1"
      Me.lblCrta1.Size = New System.Drawing.Size(70, 2)
      Me.lblCrta1.TabIndex = 14
      Me.lblCrta1.Visible = False
      '
      'lblBoja
      '
      Me.lblBoja.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.lblBoja.Location = New System.Drawing.Point(183, 20)
      Me.lblBoja.Name = "lblBoja"
      Me.lblBoja.Size = New System.Drawing.Size(49, 17)
      Me.lblBoja.TabIndex = 13
      '
      'Label1
      '
      Me.Label1.AutoSize = True
      Me.Label1.Location = New System.Drawing.Point(17, 20)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(77, 13)
      Me.Label1.TabIndex = 12
      Me.Label1.Text = "Boja pozadine:"
      '
      'TabPage3
      '
      Me.TabPage3.Controls.Add(Me.btnPopraviNaN)
      Me.TabPage3.Controls.Add(Me.btnIPAdrese)
      Me.TabPage3.Location = New System.Drawing.Point(4, 22)
      Me.TabPage3.Name = "TabPage3"
      Me.TabPage3.Size = New System.Drawing.Size(690, 178)
      Me.TabPage3.TabIndex = 2
      Me.TabPage3.Text = "Alati"
      Me.TabPage3.UseVisualStyleBackColor = True
      '
      'btnIPAdrese
      '
      Me.btnIPAdrese.Location = New System.Drawing.Point(19, 21)
      Me.btnIPAdrese.Name = "btnIPAdrese"
      Me.btnIPAdrese.Size = New System.Drawing.Size(121, 22)
      Me.btnIPAdrese.TabIndex = 2
      Me.btnIPAdrese.Text = "&IP adrese"
      Me.btnIPAdrese.UseVisualStyleBackColor = True
      '
      'Button1
      '
      Me.Button1.Location = New System.Drawing.Point(551, 214)
      Me.Button1.Name = "Button1"
      Me.Button1.Size = New System.Drawing.Size(134, 26)
      Me.Button1.TabIndex = 1
      Me.Button1.Text = "&Ok"
      Me.Button1.UseVisualStyleBackColor = True
      '
      'OpenFileDialog1
      '
      Me.OpenFileDialog1.FileName = "OpenFileDialog1"
      '
      'btnPopraviNaN
      '
      Me.btnPopraviNaN.Location = New System.Drawing.Point(19, 49)
      Me.btnPopraviNaN.Name = "btnPopraviNaN"
      Me.btnPopraviNaN.Size = New System.Drawing.Size(121, 21)
      Me.btnPopraviNaN.TabIndex = 3
      Me.btnPopraviNaN.Text = "PopraviNaN"
      Me.btnPopraviNaN.UseVisualStyleBackColor = True
      '
      'frmOpcije
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(697, 253)
      Me.Controls.Add(Me.Button1)
      Me.Controls.Add(Me.TabControl1)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmOpcije"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Opcije"
      Me.TabControl1.ResumeLayout(False)
      Me.TabPage1.ResumeLayout(False)
      Me.GroupBox2.ResumeLayout(False)
      Me.GroupBox2.PerformLayout()
      Me.GroupBox1.ResumeLayout(False)
      Me.GroupBox1.PerformLayout()
      Me.TabPage2.ResumeLayout(False)
      Me.TabPage2.PerformLayout()
      Me.TabPage3.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
   Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
   Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents chkLayouti As System.Windows.Forms.CheckBox
   Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
   Friend WithEvents Button1 As System.Windows.Forms.Button
   Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
   Friend WithEvents chkObrNiv As System.Windows.Forms.CheckBox
   Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
   Friend WithEvents Button2 As System.Windows.Forms.Button
   Friend WithEvents lblPozadina As System.Windows.Forms.Label
   Friend WithEvents lblCrta3 As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents btnDir As System.Windows.Forms.Button
   Friend WithEvents lblDir As System.Windows.Forms.Label
   Friend WithEvents lblCrta2 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents lblCrta1 As System.Windows.Forms.Label
   Friend WithEvents lblBoja As System.Windows.Forms.Label
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
   Friend WithEvents btnIPAdrese As System.Windows.Forms.Button
   Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
   Friend WithEvents btnPopraviNaN As System.Windows.Forms.Button
End Class
