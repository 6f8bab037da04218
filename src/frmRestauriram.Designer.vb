<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestauriram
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestauriram))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnNatrag = New BHBut.BouncingHoverButton()
        Me.btnOK = New BHBut.BouncingHoverButton()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.lblModul = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblFajl = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbtSQL = New System.Windows.Forms.RadioButton()
        Me.rbtXML = New System.Windows.Forms.RadioButton()
        Me.dsDataset = New System.Data.DataSet()
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 13)
        Me.Label1.TabIndex = 170
        Me.Label1.Text = "Restauriram bazu podataka za:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "firmu:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 172
        Me.Label3.Text = "modul:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 173
        Me.Label4.Text = "arhivirano datuma:"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(12, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(361, 13)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "Jeste li sigurni da to želite?"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNatrag
        '
        Me.btnNatrag.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNatrag.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNatrag.BorderHover = True
        Me.btnNatrag.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNatrag.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNatrag.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNatrag.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNatrag.DrawBorder = True
        Me.btnNatrag.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnNatrag.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNatrag.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNatrag.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNatrag.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNatrag.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNatrag.Location = New System.Drawing.Point(15, 137)
        Me.btnNatrag.Name = "btnNatrag"
        Me.btnNatrag.Size = New System.Drawing.Size(125, 23)
        Me.btnNatrag.TabIndex = 181
        Me.btnNatrag.Text = " <<   &Nazad"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Standard
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(232, 137)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 182
        Me.btnOK.Text = "&Potvrdi"
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFirma.ForeColor = System.Drawing.Color.Blue
        Me.lblFirma.Location = New System.Drawing.Point(112, 47)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(50, 13)
        Me.lblFirma.TabIndex = 183
        Me.lblFirma.Text = "lblFirma"
        '
        'lblModul
        '
        Me.lblModul.AutoSize = True
        Me.lblModul.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblModul.ForeColor = System.Drawing.Color.Blue
        Me.lblModul.Location = New System.Drawing.Point(111, 62)
        Me.lblModul.Name = "lblModul"
        Me.lblModul.Size = New System.Drawing.Size(54, 13)
        Me.lblModul.TabIndex = 184
        Me.lblModul.Text = "lblModul"
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDatum.ForeColor = System.Drawing.Color.Blue
        Me.lblDatum.Location = New System.Drawing.Point(112, 77)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(56, 13)
        Me.lblDatum.TabIndex = 185
        Me.lblDatum.Text = "lblDatum"
        '
        'lblFajl
        '
        Me.lblFajl.AutoSize = True
        Me.lblFajl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblFajl.ForeColor = System.Drawing.Color.Blue
        Me.lblFajl.Location = New System.Drawing.Point(84, 188)
        Me.lblFajl.Name = "lblFajl"
        Me.lblFajl.Size = New System.Drawing.Size(33, 13)
        Me.lblFajl.TabIndex = 188
        Me.lblFajl.Text = "lblFajl"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 188)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 187
        Me.Label7.Text = "Restauriram:"
        '
        'rbtSQL
        '
        Me.rbtSQL.AutoSize = True
        Me.rbtSQL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtSQL.Checked = True
        Me.rbtSQL.Location = New System.Drawing.Point(273, 4)
        Me.rbtSQL.Name = "rbtSQL"
        Me.rbtSQL.Size = New System.Drawing.Size(101, 17)
        Me.rbtSQL.TabIndex = 189
        Me.rbtSQL.TabStop = True
        Me.rbtSQL.Text = "iz SQL backupa"
        Me.rbtSQL.UseVisualStyleBackColor = True
        '
        'rbtXML
        '
        Me.rbtXML.AutoSize = True
        Me.rbtXML.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbtXML.Location = New System.Drawing.Point(283, 21)
        Me.rbtXML.Name = "rbtXML"
        Me.rbtXML.Size = New System.Drawing.Size(91, 17)
        Me.rbtXML.TabIndex = 190
        Me.rbtXML.Text = "iz XML fajlova"
        Me.rbtXML.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.rbtXML.UseVisualStyleBackColor = True
        '
        'dsDataset
        '
        Me.dsDataset.DataSetName = "dsDataset"
        Me.dsDataset.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'frmRestauriram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 218)
        Me.Controls.Add(Me.rbtXML)
        Me.Controls.Add(Me.rbtSQL)
        Me.Controls.Add(Me.lblFajl)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.lblModul)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnNatrag)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRestauriram"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restauriram"
        CType(Me.dsDataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnNatrag As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents lblModul As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblFajl As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbtSQL As System.Windows.Forms.RadioButton
    Friend WithEvents rbtXML As System.Windows.Forms.RadioButton
    Friend WithEvents dsDataset As System.Data.DataSet
End Class
