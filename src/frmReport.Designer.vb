<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnSalji = New BHBut.BouncingHoverButton()
        Me.SuspendLayout()
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.DisplayGroupTree = False
        Me.CrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.ShowGroupTreeButton = False
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(1006, 370)
        Me.CrystalReportViewer1.TabIndex = 0
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(761, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 21)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "&Izlaz"
        '
        'btnSalji
        '
        Me.btnSalji.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnSalji.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnSalji.BorderHover = True
        Me.btnSalji.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnSalji.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnSalji.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnSalji.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnSalji.DrawBorder = True
        Me.btnSalji.FlatStyle = BHBut.BouncingHoverButton.FltStyle.Popup
        Me.btnSalji.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnSalji.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnSalji.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSalji.Image = CType(resources.GetObject("btnSalji.Image"), System.Drawing.Image)
        Me.btnSalji.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalji.Location = New System.Drawing.Point(619, 4)
        Me.btnSalji.Name = "btnSalji"
        Me.btnSalji.Size = New System.Drawing.Size(136, 21)
        Me.btnSalji.TabIndex = 27
        Me.btnSalji.Text = "Pošalji e-mail"
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 370)
        Me.Controls.Add(Me.btnSalji)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.MinimizeBox = False
        Me.Name = "frmReport"
        Me.Text = "Report"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnSalji As BHBut.BouncingHoverButton
End Class
