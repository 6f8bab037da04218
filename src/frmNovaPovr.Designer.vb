<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNovaPovr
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNovaPovr))
        Me.btnOK = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.rbtNevezana = New System.Windows.Forms.RadioButton
        Me.rbtVezana = New System.Windows.Forms.RadioButton
        Me.grpPrijemnica = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtIDPr = New System.Windows.Forms.TextBox
        Me.txtRBPr = New System.Windows.Forms.TextBox
        Me.grpOtpremnica = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtIDOtpr = New System.Windows.Forms.TextBox
        Me.txtRBOtpr = New System.Windows.Forms.TextBox
        Me.dsNovaPovr = New System.Data.DataSet
        Me.grpPrijemnica.SuspendLayout()
        Me.grpOtpremnica.SuspendLayout()
        CType(Me.dsNovaPovr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOK.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOK.BorderHover = True
        Me.btnOK.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOK.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOK.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOK.DrawBorder = True
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnMouseOver
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(153, 166)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 23)
        Me.btnOK.TabIndex = 133
        Me.btnOK.Text = "OK"
        '
        'btnOdustani
        '
        Me.btnOdustani.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOdustani.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOdustani.BorderHover = True
        Me.btnOdustani.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOdustani.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOdustani.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOdustani.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOdustani.DrawBorder = True
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.OnMouseOver
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(12, 166)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(125, 23)
        Me.btnOdustani.TabIndex = 134
        Me.btnOdustani.Text = "Odustani"
        '
        'rbtNevezana
        '
        Me.rbtNevezana.AutoSize = True
        Me.rbtNevezana.Location = New System.Drawing.Point(24, 12)
        Me.rbtNevezana.Name = "rbtNevezana"
        Me.rbtNevezana.Size = New System.Drawing.Size(136, 17)
        Me.rbtNevezana.TabIndex = 135
        Me.rbtNevezana.TabStop = True
        Me.rbtNevezana.Text = "nevezana u&z dokument"
        Me.rbtNevezana.UseVisualStyleBackColor = True
        '
        'rbtVezana
        '
        Me.rbtVezana.AutoSize = True
        Me.rbtVezana.Location = New System.Drawing.Point(24, 35)
        Me.rbtVezana.Name = "rbtVezana"
        Me.rbtVezana.Size = New System.Drawing.Size(124, 17)
        Me.rbtVezana.TabIndex = 136
        Me.rbtVezana.TabStop = True
        Me.rbtVezana.Text = "&vezana uz dokument"
        Me.rbtVezana.UseVisualStyleBackColor = True
        '
        'grpPrijemnica
        '
        Me.grpPrijemnica.Controls.Add(Me.Button1)
        Me.grpPrijemnica.Controls.Add(Me.Label3)
        Me.grpPrijemnica.Controls.Add(Me.Label2)
        Me.grpPrijemnica.Controls.Add(Me.Label1)
        Me.grpPrijemnica.Controls.Add(Me.txtIDPr)
        Me.grpPrijemnica.Controls.Add(Me.txtRBPr)
        Me.grpPrijemnica.Location = New System.Drawing.Point(12, 58)
        Me.grpPrijemnica.Name = "grpPrijemnica"
        Me.grpPrijemnica.Size = New System.Drawing.Size(266, 95)
        Me.grpPrijemnica.TabIndex = 137
        Me.grpPrijemnica.TabStop = False
        Me.grpPrijemnica.Text = "Vezana primka"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(233, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 19)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "&P"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(36, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ili ID broj primke:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Redni broj primke:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Upišite:"
        '
        'txtIDPr
        '
        Me.txtIDPr.Location = New System.Drawing.Point(162, 59)
        Me.txtIDPr.Name = "txtIDPr"
        Me.txtIDPr.Size = New System.Drawing.Size(63, 20)
        Me.txtIDPr.TabIndex = 1
        '
        'txtRBPr
        '
        Me.txtRBPr.Location = New System.Drawing.Point(162, 33)
        Me.txtRBPr.Name = "txtRBPr"
        Me.txtRBPr.Size = New System.Drawing.Size(63, 20)
        Me.txtRBPr.TabIndex = 0
        '
        'grpOtpremnica
        '
        Me.grpOtpremnica.Controls.Add(Me.Button2)
        Me.grpOtpremnica.Controls.Add(Me.Label4)
        Me.grpOtpremnica.Controls.Add(Me.Label5)
        Me.grpOtpremnica.Controls.Add(Me.Label6)
        Me.grpOtpremnica.Controls.Add(Me.txtIDOtpr)
        Me.grpOtpremnica.Controls.Add(Me.txtRBOtpr)
        Me.grpOtpremnica.ForeColor = System.Drawing.Color.Firebrick
        Me.grpOtpremnica.Location = New System.Drawing.Point(325, 58)
        Me.grpOtpremnica.Name = "grpOtpremnica"
        Me.grpOtpremnica.Size = New System.Drawing.Size(266, 95)
        Me.grpOtpremnica.TabIndex = 138
        Me.grpOtpremnica.TabStop = False
        Me.grpOtpremnica.Text = "Vezana izdatnica"
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(233, 33)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(21, 19)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "&P"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(36, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "ili ID broj izdatnice:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(36, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(111, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Redni broj izdatnice:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(20, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Upišite:"
        '
        'txtIDOtpr
        '
        Me.txtIDOtpr.Location = New System.Drawing.Point(162, 59)
        Me.txtIDOtpr.Name = "txtIDOtpr"
        Me.txtIDOtpr.Size = New System.Drawing.Size(63, 20)
        Me.txtIDOtpr.TabIndex = 1
        '
        'txtRBOtpr
        '
        Me.txtRBOtpr.Location = New System.Drawing.Point(162, 33)
        Me.txtRBOtpr.Name = "txtRBOtpr"
        Me.txtRBOtpr.Size = New System.Drawing.Size(63, 20)
        Me.txtRBOtpr.TabIndex = 0
        '
        'dsNovaPovr
        '
        Me.dsNovaPovr.DataSetName = "dsNovaPovr"
        Me.dsNovaPovr.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmNovaPovr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(295, 203)
        Me.Controls.Add(Me.grpOtpremnica)
        Me.Controls.Add(Me.grpPrijemnica)
        Me.Controls.Add(Me.rbtVezana)
        Me.Controls.Add(Me.rbtNevezana)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOdustani)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNovaPovr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NovaPovr"
        Me.grpPrijemnica.ResumeLayout(False)
        Me.grpPrijemnica.PerformLayout()
        Me.grpOtpremnica.ResumeLayout(False)
        Me.grpOtpremnica.PerformLayout()
        CType(Me.dsNovaPovr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents rbtNevezana As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVezana As System.Windows.Forms.RadioButton
    Friend WithEvents grpPrijemnica As System.Windows.Forms.GroupBox
    Friend WithEvents txtRBPr As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIDPr As System.Windows.Forms.TextBox
    Friend WithEvents grpOtpremnica As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIDOtpr As System.Windows.Forms.TextBox
    Friend WithEvents txtRBOtpr As System.Windows.Forms.TextBox
    Friend WithEvents dsNovaPovr As System.Data.DataSet
End Class
