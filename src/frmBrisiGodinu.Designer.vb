<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrisiGodinu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnNastavi As BHBut.BouncingHoverButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkFin As System.Windows.Forms.CheckBox
    Friend WithEvents chkUraIra As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrisiGodinu))
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnOdustani = New BHBut.BouncingHoverButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnNastavi = New BHBut.BouncingHoverButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkFin = New System.Windows.Forms.CheckBox
        Me.chkUraIra = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBrisi
        '
        Me.btnBrisi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnBrisi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnBrisi.BorderHover = True
        Me.btnBrisi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnBrisi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnBrisi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnBrisi.DrawBorder = True
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(172, 221)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(136, 24)
        Me.btnBrisi.TabIndex = 138
        Me.btnBrisi.Text = "Briši"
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
        Me.btnOdustani.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnOdustani.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOdustani.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOdustani.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnOdustani.Image = CType(resources.GetObject("btnOdustani.Image"), System.Drawing.Image)
        Me.btnOdustani.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOdustani.Location = New System.Drawing.Point(170, 115)
        Me.btnOdustani.Name = "btnOdustani"
        Me.btnOdustani.Size = New System.Drawing.Size(136, 23)
        Me.btnOdustani.TabIndex = 139
        Me.btnOdustani.Text = "Odustani"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 140
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 13)
        Me.Label2.TabIndex = 141
        Me.Label2.Text = "Jeste li sigurni da to zaista želite?"
        '
        'btnNastavi
        '
        Me.btnNastavi.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNastavi.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNastavi.BorderHover = True
        Me.btnNastavi.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNastavi.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNastavi.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNastavi.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNastavi.DrawBorder = True
        Me.btnNastavi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
        Me.btnNastavi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNastavi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNastavi.HoverForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(23, Byte), Integer))
        Me.btnNastavi.Image = CType(resources.GetObject("btnNastavi.Image"), System.Drawing.Image)
        Me.btnNastavi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNastavi.Location = New System.Drawing.Point(170, 86)
        Me.btnNastavi.Name = "btnNastavi"
        Me.btnNastavi.Size = New System.Drawing.Size(136, 23)
        Me.btnNastavi.TabIndex = 142
        Me.btnNastavi.Text = "&Nastavi"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.chkFin)
        Me.Panel1.Controls.Add(Me.chkUraIra)
        Me.Panel1.Location = New System.Drawing.Point(12, 273)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(294, 64)
        Me.Panel1.TabIndex = 143
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 13)
        Me.Label3.TabIndex = 142
        Me.Label3.Text = "Odaberite koje podatke želite obrisati:"
        '
        'chkFin
        '
        Me.chkFin.AutoSize = True
        Me.chkFin.Checked = True
        Me.chkFin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFin.Location = New System.Drawing.Point(13, 19)
        Me.chkFin.Name = "chkFin"
        Me.chkFin.Size = New System.Drawing.Size(220, 17)
        Me.chkFin.TabIndex = 1
        Me.chkFin.Text = "&Financijsko knjigovodstvo (glavna knjiga)"
        Me.chkFin.UseVisualStyleBackColor = True
        '
        'chkUraIra
        '
        Me.chkUraIra.AutoSize = True
        Me.chkUraIra.Location = New System.Drawing.Point(13, 38)
        Me.chkUraIra.Name = "chkUraIra"
        Me.chkUraIra.Size = New System.Drawing.Size(169, 17)
        Me.chkUraIra.TabIndex = 0
        Me.chkUraIra.Text = "&Knjiga ulaznih i izlaznih računa"
        Me.chkUraIra.UseVisualStyleBackColor = True
        '
        'frmBrisiGodinu
        '
        Me.AcceptButton = Me.btnOdustani
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnOdustani
        Me.ClientSize = New System.Drawing.Size(320, 397)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnNastavi)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOdustani)
        Me.Controls.Add(Me.btnBrisi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrisiGodinu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Briši godinu"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
