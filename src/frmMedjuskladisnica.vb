' Declares a Windows form whose controls and working state live as fields, with the layout built
' in the designer's InitializeComponent. The fields include two grids, buttons, text boxes, a date
' picker and a context menu, plus three DataSets, a data-access object and several
' DataView/CurrencyManager pairs. The fields also hold SQL and table-name string arrays and many
' late-bound Object variables shared by the form's methods. The constructor builds the controls,
' and Dispose releases the designer's component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose (disposing True); on the finalizer
        ' path managed objects are left alone, and components stays Nothing when no designer
        ' component was registered.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both paths, so its window handle and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtImeSkl1 As System.Windows.Forms.TextBox
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents dsMedjuskladisnice As System.Data.DataSet
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtImeSkl2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dsPrimka As System.Data.DataSet
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Public WithEvents chkOmogIzm As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' One As clause applies to every name in the Dim, so both variables are Object.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' A VB array bound is the upper index, so StrSQLP and ImenaTablica each have six slots (0 to
    ''' 5), the two list arrays three, and all four are String arrays.
    ''' </summary>
    Dim StrSQLP(5), ImenaTablica(5), StrSQLListe(2), ImenaTablicaListe(2) As String
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each DataView pairs by name with a CurrencyManager on the next line, whose Position tracks
    ''' the current row of that view.
    ''' </summary>
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Dim ListArtDV, ListPartDV As DataView
    Dim ListArtCM, ListPartCM As CurrencyManager

    ''' <summary>
    ''' These Object fields are late-bound, so type mismatches surface only at run time.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA As Object
    Dim TekIDBZPC, TDatum, UkPVSaPDV, UkPVBPDV, UkPDV, UkNV, PocetniDatum, TPozDS, PromjenaStanja, PrevKol As Object
    Dim ImeSkl2, Red_brSkl2, TipSkl2, UkUlIznNV, UkUlIznPV, UkPVSaPDVPrim, UkPVBPDVPrim, UkPDVPrim As Object
    Dim TekPozTrgKnjPrim, TekIDBZPCPrim, RbTKPrim, UkBrojObrisanihPrim As Object
    Dim GTekKOl2, GTekSaldN2, GTekSaldP2 As Object

    ''' <summary>
    ''' RobaDV3 is created with the form, while RobaCM3 stays Nothing until it is assigned.
    ''' </summary>
    Dim RobaDV3 As New DataView, RobaCM3 As CurrencyManager
    Dim IMEMDBODR As Object, TConnStrPrim As Object, StrSQLPPrim(3), ImenaTablicaPrim(3) As String

    ''' <summary>
    ''' Field initializers such as ws and RobaDV3 run before this body, so they already exist when
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
