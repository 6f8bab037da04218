<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPomoc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Instalacija")
        Dim TreeNode3 As System.Windows.Forms.TreeNode
        Dim TreeNode4 As System.Windows.Forms.TreeNode
        Dim TreeNode5 As System.Windows.Forms.TreeNode
        Dim TreeNode6 As System.Windows.Forms.TreeNode
        Dim TreeNode7 As System.Windows.Forms.TreeNode
        Dim TreeNode8 As System.Windows.Forms.TreeNode
        Dim TreeNode9 As System.Windows.Forms.TreeNode
        Dim TreeNode10 As System.Windows.Forms.TreeNode
        Dim TreeNode11 As System.Windows.Forms.TreeNode
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Edicije, verzije i paketi")
        Dim TreeNode13 As System.Windows.Forms.TreeNode
        Dim TreeNode14 As System.Windows.Forms.TreeNode
        Dim TreeNode15 As System.Windows.Forms.TreeNode
        Dim TreeNode16 As System.Windows.Forms.TreeNode
        Dim TreeNode17 As System.Windows.Forms.TreeNode
        Dim TreeNode18 As System.Windows.Forms.TreeNode
        Dim TreeNode19 As System.Windows.Forms.TreeNode
        Dim TreeNode20 As System.Windows.Forms.TreeNode
        Dim TreeNode21 As System.Windows.Forms.TreeNode
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Programski paketi")
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Struktura podataka")
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Mrežni rad")
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Firme")
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kupci i dobavljači")
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("KIR i KPR")
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Lista artikala")
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Ispisi izveštaja")
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Prenos podataka na drugi računar")
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Arhiviranje")
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Navigacija")
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SQL server")
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Uvod u Nordaza.net programe", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode12, TreeNode22, TreeNode23, TreeNode24, TreeNode25, TreeNode26, TreeNode27, TreeNode29, TreeNode30, TreeNode31, TreeNode32, TreeNode33})
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vaš prvi dokument")
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Osnovna konta")
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Početno stanje")
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nalozi za knjženje")
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Financijsko knjigovodstvo", New System.Windows.Forms.TreeNode() {TreeNode35, TreeNode36, TreeNode37, TreeNode38})
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vaš prvi dokument")
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Fakturisanje")
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Robno knjigovodstvo", New System.Windows.Forms.TreeNode() {TreeNode40, TreeNode41})
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vaš prvi prijem i izdavanje")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Materijalno knjigovodstvo", New System.Windows.Forms.TreeNode() {TreeNode43})
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vaša prva kalkulacija i prodaja")
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maloprodajno knjigovodstvo", New System.Windows.Forms.TreeNode() {TreeNode45})
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vaš prvi obračun zarada")
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Obračun plaća", New System.Windows.Forms.TreeNode() {TreeNode47})
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(1, 1)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "ndInstalacija"
        TreeNode1.Text = "Instalacija"
        TreeNode2.Name = "ndEdicije"
        TreeNode2.Text = "Edicije, verzije i paketi"
        TreeNode12.Name = "ndPaketi"
        TreeNode12.Text = "Programski paketi"
        TreeNode22.Name = "ndStrukturaPod"
        TreeNode22.Text = "Struktura podataka"
        TreeNode23.Name = "ndMrezniRad"
        TreeNode23.Text = "Mrežni rad"
        TreeNode24.Name = "ndFirme"
        TreeNode24.Text = "Firme"
        TreeNode25.Name = "ndKupDob"
        TreeNode25.Text = "Kupci i dobavljači"
        TreeNode26.Name = "ndKIRiKPR"
        TreeNode26.Text = "KIR i KPR"
        TreeNode27.Name = "ndListaArtikala"
        TreeNode27.Text = "Lista artikala"
        TreeNode29.Name = "ndIspisi"
        TreeNode29.Text = "Ispisi izveštaja"
        TreeNode30.Name = "ndPrenosPodataka"
        TreeNode30.Text = "Prenos podataka na drugi računar"
        TreeNode31.Name = "ndArhiviranje"
        TreeNode31.Text = "Arhiviranje"
        TreeNode32.Name = "ndNavigacija"
        TreeNode32.Text = "Navigacija"
        TreeNode33.Name = "ndSQLServer"
        TreeNode33.Text = "SQL server"
        TreeNode28.Name = "ndUvod"
        TreeNode28.Text = "Uvod u Nordaza.net programe"
        TreeNode35.Name = "ndVasPrvi"
        TreeNode35.Text = "Vaš prvi dokument"
        TreeNode36.Name = "ndOsnKont"
        TreeNode36.Text = "Osnovna konta"
        TreeNode37.Name = "ndPocSt"
        TreeNode37.Text = "Početno stanje"
        TreeNode38.Name = "ndNalozi"
        TreeNode38.Text = "Nalozi za knjženje"
        TreeNode34.Name = "ndFin"
        TreeNode34.Text = "Financijsko knjigovodstvo"
        TreeNode40.Name = "ndVasPrviRob"
        TreeNode40.Text = "Vaš prvi dokument"
        TreeNode41.Name = "ndFakturisanje"
        TreeNode41.Text = "Fakturisanje"
        TreeNode39.Name = "ndRob"
        TreeNode39.Text = "Robno knjigovodstvo"
        TreeNode43.Name = "ndVasPrviMat"
        TreeNode43.Text = "Vaš prvi prijem i izdavanje"
        TreeNode42.Name = "ndMat"
        TreeNode42.Text = "Materijalno knjigovodstvo"
        TreeNode45.Name = "ndVasPrviMlp"
        TreeNode45.Text = "Vaša prva kalkulacija i prodaja"
        TreeNode44.Name = "ndmlp"
        TreeNode44.Text = "Maloprodajno knjigovodstvo"
        TreeNode47.Name = "ndVasPrviPla"
        TreeNode47.Text = "Vaš prvi obračun zarada"
        TreeNode46.Name = "ndPla"
        TreeNode46.Text = "Obračun plaća"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode28, TreeNode34, TreeNode39, TreeNode42, TreeNode44, TreeNode46})
        Me.TreeView1.Size = New System.Drawing.Size(190, 685)
        Me.TreeView1.TabIndex = 6
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(194, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(781, 681)
        Me.WebBrowser1.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(27, 614)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmPomoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(978, 687)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPomoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pomoć - uputstva za rad"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
