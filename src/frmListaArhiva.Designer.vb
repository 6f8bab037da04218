<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaArhiva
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
        Dim NormalImage1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim NormalImage2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaArhiva))
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.dsListaArhiva = New System.Data.DataSet
        Me.C1TrueDBGrid1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.btnNova = New BHBut.BouncingHoverButton
        Me.btnOtvori = New BHBut.BouncingHoverButton
        Me.btnBrisi = New BHBut.BouncingHoverButton
        Me.btnOK = New BHBut.BouncingHoverButton
        CType(Me.dsListaArhiva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dsListaArhiva
        '
        Me.dsListaArhiva.DataSetName = "dsListaArhiva"
        Me.dsListaArhiva.Locale = New System.Globalization.CultureInfo("hr-HR")
        '
        'C1TrueDBGrid1
        '
        Me.C1TrueDBGrid1.AllowColSelect = False
        Me.C1TrueDBGrid1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.C1TrueDBGrid1.AllowSort = False
        Me.C1TrueDBGrid1.BackColor = System.Drawing.SystemColors.Control
        Me.C1TrueDBGrid1.CaptionHeight = 17
        Me.C1TrueDBGrid1.CaptionStyle = Style1
        Me.C1TrueDBGrid1.CollapseColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.EditorStyle = NormalImage1
        Me.C1TrueDBGrid1.EmptyRows = True
        Me.C1TrueDBGrid1.EvenRowStyle = Style2
        Me.C1TrueDBGrid1.ExpandColor = System.Drawing.Color.Black
        Me.C1TrueDBGrid1.ExtendRightColumn = True
        Me.C1TrueDBGrid1.FilterBarStyle = Style3
        Me.C1TrueDBGrid1.FooterStyle = Style4
        Me.C1TrueDBGrid1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1TrueDBGrid1.GroupStyle = Style5
        Me.C1TrueDBGrid1.HeadingStyle = Style6
        Me.C1TrueDBGrid1.HighLightRowStyle = Style7
        Me.C1TrueDBGrid1.Images.Add(CType(resources.GetObject("C1TrueDBGrid1.Images"), System.Drawing.Image))
        Me.C1TrueDBGrid1.InactiveStyle = NormalImage2
        Me.C1TrueDBGrid1.Location = New System.Drawing.Point(12, 14)
        Me.C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.C1TrueDBGrid1.Name = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.OddRowStyle = Style8
        Me.C1TrueDBGrid1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1TrueDBGrid1.PreviewInfo.ZoomFactor = 75
        Me.C1TrueDBGrid1.PrintInfo.PageSettings = CType(resources.GetObject("C1TrueDBGrid1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1TrueDBGrid1.PrintInfo.ShowOptionsDialog = False
        Me.C1TrueDBGrid1.RecordSelectorStyle = Style9
        Me.C1TrueDBGrid1.RecordSelectorWidth = 17
        Me.C1TrueDBGrid1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Raised
        Me.C1TrueDBGrid1.RowHeight = 15
        Me.C1TrueDBGrid1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1TrueDBGrid1.SelectedStyle = Style10
        Me.C1TrueDBGrid1.Size = New System.Drawing.Size(666, 190)
        Me.C1TrueDBGrid1.Style = Style11
        Me.C1TrueDBGrid1.TabIndex = 164
        Me.C1TrueDBGrid1.Text = "C1TrueDBGrid1"
        Me.C1TrueDBGrid1.PropBag = resources.GetString("C1TrueDBGrid1.PropBag")
        '
        'btnNova
        '
        Me.btnNova.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnNova.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnNova.BorderHover = True
        Me.btnNova.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnNova.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnNova.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnNova.DrawBorder = True
        Me.btnNova.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnNova.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnNova.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnNova.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNova.Image = CType(resources.GetObject("btnNova.Image"), System.Drawing.Image)
        Me.btnNova.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNova.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnNova.Location = New System.Drawing.Point(542, 246)
        Me.btnNova.Name = "btnNova"
        Me.btnNova.Size = New System.Drawing.Size(136, 23)
        Me.btnNova.TabIndex = 169
        Me.btnNova.Text = "Nova"
        '
        'btnOtvori
        '
        Me.btnOtvori.BackColor1 = System.Drawing.SystemColors.Control
        Me.btnOtvori.BackColor2 = System.Drawing.SystemColors.ControlDark
        Me.btnOtvori.BorderHover = True
        Me.btnOtvori.BorderHoverColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.BorderNormalColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnOtvori.ClickColor1 = System.Drawing.SystemColors.Highlight
        Me.btnOtvori.ClickColor2 = System.Drawing.SystemColors.Window
        Me.btnOtvori.DrawBorder = True
        Me.btnOtvori.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnOtvori.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOtvori.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOtvori.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOtvori.Image = CType(resources.GetObject("btnOtvori.Image"), System.Drawing.Image)
        Me.btnOtvori.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOtvori.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOtvori.Location = New System.Drawing.Point(542, 217)
        Me.btnOtvori.Name = "btnOtvori"
        Me.btnOtvori.Size = New System.Drawing.Size(136, 23)
        Me.btnOtvori.TabIndex = 168
        Me.btnOtvori.Text = "Otvori"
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
        Me.btnBrisi.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnBrisi.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnBrisi.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnBrisi.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBrisi.Image = CType(resources.GetObject("btnBrisi.Image"), System.Drawing.Image)
        Me.btnBrisi.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBrisi.Location = New System.Drawing.Point(12, 217)
        Me.btnBrisi.Name = "btnBrisi"
        Me.btnBrisi.Size = New System.Drawing.Size(120, 23)
        Me.btnBrisi.TabIndex = 170
        Me.btnBrisi.Text = "Briši redak"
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
        Me.btnOK.FlatStyle = BHBut.BouncingHoverButton.FltStyle.System
        Me.btnOK.HoverColor1 = System.Drawing.SystemColors.Window
        Me.btnOK.HoverColor2 = System.Drawing.Color.SteelBlue
        Me.btnOK.HoverForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.Location = New System.Drawing.Point(542, 275)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(136, 23)
        Me.btnOK.TabIndex = 171
        Me.btnOK.Text = "OK"
        '
        'frmListaArhiva
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(690, 310)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnBrisi)
        Me.Controls.Add(Me.btnNova)
        Me.Controls.Add(Me.btnOtvori)
        Me.Controls.Add(Me.C1TrueDBGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListaArhiva"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lista arhiva"
        CType(Me.dsListaArhiva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1TrueDBGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dsListaArhiva As System.Data.DataSet
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnNova As BHBut.BouncingHoverButton
    Friend WithEvents btnOtvori As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
End Class
