<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVratiStanje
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVratiStanje))
		Me.btnIzlaz = New BHBut.BouncingHoverButton
		Me.btnVratiZaKorak = New System.Windows.Forms.Button
		Me.btnVratiNaDatum = New System.Windows.Forms.Button
		Me.dsVratiStanje = New System.Data.DataSet
		Me.Timer2 = New System.Timers.Timer
		Me.dsListe = New System.Data.DataSet
		Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
		Me.mnuDodaj = New System.Windows.Forms.MenuItem
		Me.mnuBrisi = New System.Windows.Forms.MenuItem
		Me.mnuUbaci = New System.Windows.Forms.MenuItem
		Me.lblBrojac = New System.Windows.Forms.Label
		CType(Me.dsVratiStanje, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Timer2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dsListe, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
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
		Me.btnIzlaz.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Flat
		Me.btnIzlaz.HoverColor1 = System.Drawing.SystemColors.Window
		Me.btnIzlaz.HoverColor2 = System.Drawing.Color.SteelBlue
		Me.btnIzlaz.HoverForeColor = System.Drawing.SystemColors.ControlText
		Me.btnIzlaz.Image = CType(resources.GetObject("btnIzlaz.Image"), System.Drawing.Image)
		Me.btnIzlaz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.btnIzlaz.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.btnIzlaz.Location = New System.Drawing.Point(192, 96)
		Me.btnIzlaz.Name = "btnIzlaz"
		Me.btnIzlaz.Size = New System.Drawing.Size(136, 23)
		Me.btnIzlaz.TabIndex = 32
		Me.btnIzlaz.Text = "Izlaz"
		'
		'btnVratiZaKorak
		'
		Me.btnVratiZaKorak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.btnVratiZaKorak.Location = New System.Drawing.Point(12, 12)
		Me.btnVratiZaKorak.Name = "btnVratiZaKorak"
		Me.btnVratiZaKorak.Size = New System.Drawing.Size(316, 27)
		Me.btnVratiZaKorak.TabIndex = 33
		Me.btnVratiZaKorak.Text = "Vrati se za &jedan korak (poništi zadnji dokument)"
		Me.btnVratiZaKorak.UseVisualStyleBackColor = True
		'
		'btnVratiNaDatum
		'
		Me.btnVratiNaDatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.btnVratiNaDatum.Location = New System.Drawing.Point(12, 45)
		Me.btnVratiNaDatum.Name = "btnVratiNaDatum"
		Me.btnVratiNaDatum.Size = New System.Drawing.Size(316, 27)
		Me.btnVratiNaDatum.TabIndex = 34
		Me.btnVratiNaDatum.Text = "&Vrati stanje na određeni datum"
		Me.btnVratiNaDatum.UseVisualStyleBackColor = True
		'
		'dsVratiStanje
		'
		Me.dsVratiStanje.DataSetName = "dsVratiStanje"
		Me.dsVratiStanje.Locale = New System.Globalization.CultureInfo("hr-HR")
		'
		'Timer2
		'
		Me.Timer2.Enabled = True
		Me.Timer2.Interval = 500
		Me.Timer2.SynchronizingObject = Me
		'
		'dsListe
		'
		Me.dsListe.DataSetName = "dsListe"
		Me.dsListe.Locale = New System.Globalization.CultureInfo("hr-HR")
		'
		'ContextMenu1
		'
		Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDodaj, Me.mnuBrisi, Me.mnuUbaci})
		'
		'mnuDodaj
		'
		Me.mnuDodaj.Index = 0
		Me.mnuDodaj.Text = "&Dodaj redak"
		'
		'mnuBrisi
		'
		Me.mnuBrisi.Index = 1
		Me.mnuBrisi.Text = "&Briši"
		'
		'mnuUbaci
		'
		Me.mnuUbaci.Index = 2
		Me.mnuUbaci.Text = "&Ubaci redak"
		'
		'lblBrojac
		'
		Me.lblBrojac.BackColor = System.Drawing.Color.Transparent
		Me.lblBrojac.ForeColor = System.Drawing.Color.Blue
		Me.lblBrojac.Location = New System.Drawing.Point(12, 75)
		Me.lblBrojac.Name = "lblBrojac"
		Me.lblBrojac.Size = New System.Drawing.Size(65, 19)
		Me.lblBrojac.TabIndex = 36
		Me.lblBrojac.Text = "lblBrojac"
		Me.lblBrojac.Visible = False
		'
		'frmVratiStanje
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(340, 131)
		Me.Controls.Add(Me.lblBrojac)
		Me.Controls.Add(Me.btnVratiNaDatum)
		Me.Controls.Add(Me.btnVratiZaKorak)
		Me.Controls.Add(Me.btnIzlaz)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmVratiStanje"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Vraćanje stanja"
		CType(Me.dsVratiStanje, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Timer2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dsListe, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
	Friend WithEvents btnVratiZaKorak As System.Windows.Forms.Button
	Friend WithEvents btnVratiNaDatum As System.Windows.Forms.Button
	Friend WithEvents dsVratiStanje As System.Data.DataSet
	Friend WithEvents Timer2 As System.Timers.Timer
	Friend WithEvents dsListe As System.Data.DataSet
	Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuDodaj As System.Windows.Forms.MenuItem
	Friend WithEvents mnuBrisi As System.Windows.Forms.MenuItem
	Friend WithEvents mnuUbaci As System.Windows.Forms.MenuItem
	Friend WithEvents lblBrojac As System.Windows.Forms.Label
End Class
