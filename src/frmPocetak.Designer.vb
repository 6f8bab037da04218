<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPocetak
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPocetak))
        Me.txtSifra = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.button2 = New BHBut.BouncingHoverButton
        Me.button1 = New BHBut.BouncingHoverButton
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.dsZaposleni = New System.Data.DataSet
        Me.dsDozvole = New System.Data.DataSet
        Me.Button7 = New System.Windows.Forms.Button
        Me.dsAdInit = New System.Data.DataSet
        Me.dsDummy = New System.Data.DataSet
        Me.chkStartDemo = New System.Windows.Forms.CheckBox
        Me.chkProvjeriBaze = New System.Windows.Forms.CheckBox
        Me.lblCrta = New System.Windows.Forms.Label
        Me.lblJezik = New System.Windows.Forms.Label
        CType(Me.dsZaposleni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDozvole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsAdInit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsDummy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSifra
        '
        Me.txtSifra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSifra.Location = New System.Drawing.Point(92, 53)
        Me.txtSifra.Name = "txtSifra"
        Me.txtSifra.Size = New System.Drawing.Size(184, 20)
        Me.txtSifra.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Ulazna šifra:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Server:"
        '
        'txtServer
        '
        Me.txtServer.BackColor = System.Drawing.Color.Gainsboro
        Me.txtServer.Location = New System.Drawing.Point(92, 21)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(184, 20)
        Me.txtServer.TabIndex = 137
        Me.txtServer.Text = "txtServer"
        '
        'Button13
        '
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button13.Location = New System.Drawing.Point(284, 21)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(20, 20)
        Me.Button13.TabIndex = 136
        Me.Button13.Text = "L"
        '
        'button2
        '
        Me.button2.BackColor1 = System.Drawing.SystemColors.Control
        Me.button2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.button2.BorderHoverColor = System.Drawing.SystemColors.Highlight
        Me.button2.BorderNormalColor = System.Drawing.SystemColors.ControlDark
        Me.button2.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.button2.ClickColor2 = System.Drawing.SystemColors.Window
        Me.button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.button2.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.button2.HoverColor1 = System.Drawing.SystemColors.Window
        Me.button2.HoverColor2 = System.Drawing.SystemColors.Highlight
        Me.button2.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.button2.Image = CType(resources.GetObject("button2.Image"), System.Drawing.Image)
        Me.button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.button2.Location = New System.Drawing.Point(13, 91)
        Me.button2.Name = "button2"
        Me.button2.Size = New System.Drawing.Size(119, 24)
        Me.button2.TabIndex = 143
        Me.button2.Text = "Odustani"
        Me.button2.UseVisualStyleBackColor = True
        '
        'button1
        '
        Me.button1.BackColor1 = System.Drawing.SystemColors.Control
        Me.button1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.button1.BorderHover = True
        Me.button1.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.button1.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.button1.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.button1.ClickColor2 = System.Drawing.SystemColors.Window
        Me.button1.DrawBorder = True
        Me.button1.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.button1.HoverColor1 = System.Drawing.SystemColors.Window
        Me.button1.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.button1.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.button1.Image = CType(resources.GetObject("button1.Image"), System.Drawing.Image)
        Me.button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.button1.Location = New System.Drawing.Point(185, 91)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(119, 24)
        Me.button1.TabIndex = 0
        Me.button1.Text = "Nastavi"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(28, 170)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(129, 24)
        Me.Button3.TabIndex = 144
        Me.Button3.Text = "Omogući"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(185, 171)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(93, 23)
        Me.Button4.TabIndex = 145
        Me.Button4.Text = "Backup"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(185, 200)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(93, 23)
        Me.Button5.TabIndex = 146
        Me.Button5.Text = "Restore"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(3, 203)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(154, 27)
        Me.Button6.TabIndex = 147
        Me.Button6.Text = "Dodaj probnu firmu"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'dsZaposleni
        '
        Me.dsZaposleni.DataSetName = "dsZaposleni"
        Me.dsZaposleni.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsDozvole
        '
        Me.dsDozvole.DataSetName = "dsDozvole"
        Me.dsDozvole.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(9, 236)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(194, 24)
        Me.Button7.TabIndex = 148
        Me.Button7.Text = "Dodaj NordazaXMLScheme"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'dsAdInit
        '
        Me.dsAdInit.DataSetName = "dsAdInit"
        Me.dsAdInit.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'dsDummy
        '
        Me.dsDummy.DataSetName = "dsDummy"
        Me.dsDummy.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'chkStartDemo
        '
        Me.chkStartDemo.AutoSize = True
        Me.chkStartDemo.Location = New System.Drawing.Point(9, 153)
        Me.chkStartDemo.Name = "chkStartDemo"
        Me.chkStartDemo.Size = New System.Drawing.Size(124, 17)
        Me.chkStartDemo.TabIndex = 150
        Me.chkStartDemo.Text = "&Startaj DEMO verziju"
        Me.chkStartDemo.UseVisualStyleBackColor = True
        '
        'chkProvjeriBaze
        '
        Me.chkProvjeriBaze.AutoSize = True
        Me.chkProvjeriBaze.Checked = True
        Me.chkProvjeriBaze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProvjeriBaze.Location = New System.Drawing.Point(13, 121)
        Me.chkProvjeriBaze.Name = "chkProvjeriBaze"
        Me.chkProvjeriBaze.Size = New System.Drawing.Size(135, 17)
        Me.chkProvjeriBaze.TabIndex = 153
        Me.chkProvjeriBaze.Text = "&Provjeri baze podataka"
        Me.chkProvjeriBaze.UseVisualStyleBackColor = True
        '
        'lblCrta
        '
        Me.lblCrta.BackColor = System.Drawing.Color.Blue
        Me.lblCrta.Location = New System.Drawing.Point(252, 134)
        Me.lblCrta.Name = "lblCrta"
        Me.lblCrta.Size = New System.Drawing.Size(52, 1)
        Me.lblCrta.TabIndex = 164
        Me.lblCrta.Visible = False
        '
        'lblJezik
        '
        Me.lblJezik.BackColor = System.Drawing.Color.Transparent
        Me.lblJezik.Location = New System.Drawing.Point(248, 119)
        Me.lblJezik.Name = "lblJezik"
        Me.lblJezik.Size = New System.Drawing.Size(58, 13)
        Me.lblJezik.TabIndex = 163
        Me.lblJezik.Text = "Language"
        Me.lblJezik.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmPocetak
        '
        Me.AcceptButton = Me.button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.button2
        Me.ClientSize = New System.Drawing.Size(318, 272)
        Me.Controls.Add(Me.lblCrta)
        Me.Controls.Add(Me.lblJezik)
        Me.Controls.Add(Me.chkProvjeriBaze)
        Me.Controls.Add(Me.chkStartDemo)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.button2)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.txtSifra)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Button13)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPocetak"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Početak"
        CType(Me.dsZaposleni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDozvole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsAdInit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsDummy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents button1 As BHBut.BouncingHoverButton
    Friend WithEvents txtSifra As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents button2 As BHBut.BouncingHoverButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents dsZaposleni As System.Data.DataSet
    Friend WithEvents dsDozvole As System.Data.DataSet
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents dsAdInit As System.Data.DataSet
    Friend WithEvents dsDummy As System.Data.DataSet
    Friend WithEvents chkStartDemo As System.Windows.Forms.CheckBox
    Friend WithEvents chkProvjeriBaze As System.Windows.Forms.CheckBox
    Friend WithEvents lblCrta As System.Windows.Forms.Label
    Friend WithEvents lblJezik As System.Windows.Forms.Label
End Class
