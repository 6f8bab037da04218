Partial Class frmRobListN
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpListaUsl As System.Windows.Forms.GroupBox
    Friend WithEvents chkOmogIzmj As System.Windows.Forms.CheckBox
    Friend WithEvents BouncingHoverButton1 As BHBut.BouncingHoverButton
    Friend WithEvents BouncingHoverButton2 As BHBut.BouncingHoverButton
    Friend WithEvents BouncingHoverButton3 As BHBut.BouncingHoverButton
    Friend WithEvents BouncingHoverButton4 As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents lblStanje As System.Windows.Forms.Label
    Friend WithEvents lblSifra As System.Windows.Forms.Label
    Friend WithEvents lblNaziv As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblListaUsl As System.Windows.Forms.Label
    Friend WithEvents lblListArt As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlPretrazi As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlIzdvoji As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlUredi As System.Windows.Forms.Panel
    Friend WithEvents btnUcitaj As System.Windows.Forms.Button
    Friend WithEvents btnSacuvaj As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbPretrazi As System.Windows.Forms.RadioButton
    Friend WithEvents rbIzdvoji As System.Windows.Forms.RadioButton
    Friend WithEvents rbUredi As System.Windows.Forms.RadioButton
    Friend WithEvents btnNovi As BHBut.BouncingHoverButton
    Friend WithEvents btnOtvori As BHBut.BouncingHoverButton
    Friend WithEvents btnPreslikaj As BHBut.BouncingHoverButton
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsRobList As System.Data.DataSet
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUrediTablicu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDodaj As System.Windows.Forms.MenuItem

End Class
