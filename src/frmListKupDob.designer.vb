Partial Class frmListKupDob
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents btnPrikazi As BHBut.BouncingHoverButton
    Friend WithEvents button4 As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUcitaj As System.Windows.Forms.Button
    Friend WithEvents btnSacuvaj As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents rdbDob As System.Windows.Forms.RadioButton
    Friend WithEvents rdbKup As System.Windows.Forms.RadioButton
    Friend WithEvents dsPartneri As System.Data.DataSet
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents rbtKupDob As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbtSvi As System.Windows.Forms.RadioButton
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Friend WithEvents btnVlasnik As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dsVlasnik As System.Data.DataSet
    Friend WithEvents lblVlasnici As System.Windows.Forms.Label
    Friend WithEvents lblUpisiVlasnike As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
End Class
