' Declares a Windows form's controls and its form-level state: two grids, hover buttons, labels, a
' date picker, two datasets and a context menu, along with string arrays, data views, currency
' managers and loosely typed working fields. Dispose releases the designer's component container
' before the base form, and the constructor does nothing but call InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not during finalization, and only
        ' if one was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in every case, so its own resources are released even when
        ' there is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, methods can bind to their events with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents dsTrebovanje As System.Data.DataSet
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents grpProizvod As System.Windows.Forms.GroupBox
    Friend WithEvents lblIzdBrKom As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblNarBrKom As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNazivProizvoda As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSifraProizvoda As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnPovezi As BHBut.BouncingHoverButton
    Friend WithEvents btnListaNormativa As System.Windows.Forms.Button
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    Friend WithEvents btnListRn As System.Windows.Forms.Button

    ''' <summary>
    ''' A VB array bound of 7 gives eight slots, indexed 0 to 7, in each of these two String arrays.
    ''' </summary>
    Dim StrSQLP(7), ImenaTablica(7) As String
    ''' <summary>
    ''' A bound of 2 gives three slots in each array, indexed 0 to 2.
    ''' </summary>
    Dim StrSQLListe(2), ImenaTablicaListe(2) As String
    ''' <summary>
    ''' Field initializers with New run before the constructor body, so ws already exists when
    ''' InitializeComponent is called.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' These views and the currency managers below are never created here, so each stays Nothing
    ''' until something assigns it.
    ''' </summary>
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, RadniNaloziDV As DataView
    Dim DokStavkeDV3, ListRadNalDV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, RadniNaloziCM As CurrencyManager
    Dim DokStavkeCM3, ListRadNalCM As CurrencyManager
    Dim NormativDV As DataView
    Dim NormativCM As CurrencyManager
    ''' <summary>
    ''' These Object fields accept a value of any type and start as Nothing.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA As Object
    Dim TekIDBZPC, TDatum, UkPVSaPDV, UkPVBPDV, UkPDV, PocetniDatum, TPozDS, PromjenaStanja, PrevKol As Object
    ''' <summary>
    ''' Unlike the other views, RobaDV3 is instantiated when the form is constructed, although
    ''' RobaCM3 still starts as Nothing.
    ''' </summary>
    Dim RobaDV3 As New DataView
    Dim RobaCM3 As CurrencyManager

    ''' <summary>
    ''' TPOVEZANO starts as a boxed Integer 0 rather than Nothing.
    ''' </summary>
    Dim TPOVEZANO As Object = 0

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
