' Designer-side half of a partial Windows Form class. It holds the disposal override, the
' WithEvents controls and data sets, and private state shared by the rest of the class. Data views
' and currency managers are declared in pairs, so each view can have a manager tracking its
' current row. The constructor only runs InitializeComponent. Option Explicit On makes every
' variable in the file need a declaration.
Option Explicit On

Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on explicit disposal. On the finalizer path, where
        ' disposing is False, managed objects must not be touched, and the container can be
        ' Nothing when the form holds no non-control components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own handle and child controls are
        ' released after the container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in the class attach to these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdbVezni As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblIDPartn As System.Windows.Forms.Label
    Friend WithEvents btnDobavljac As BHBut.BouncingHoverButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDobavljac As System.Windows.Forms.TextBox
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents dsPovratnicaNab As System.Data.DataSet
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    Friend WithEvents lblUkNV As System.Windows.Forms.Label

    ''' <summary>
    ''' These fields are declared As Object, so assignments, arithmetic and comparisons on them are
    ''' late bound and resolved at run time.
    ''' </summary>
    Private TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' VB array bounds give the upper index, so StrSQLP and ImenaTablica hold eight slots each (0
    ''' through 7). The two list arrays hold three slots each, so one index can address both arrays
    ''' of a pair.
    ''' </summary>
    Private StrSQLP(7) As String
    Private ImenaTablica(7) As String
    Private StrSQLListe(2) As String
    Private ImenaTablicaListe(2) As String
    ''' <summary>
    ''' One instance is created per form when the form is constructed.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen
    Private TrgKnjDV As DataView
    Private DokStavkeDV As DataView
    Private RobaDV As DataView
    Private DokStavkeZpcDV As DataView
    Private TrgKnjPrimDV As DataView
    Private DokStavkePrimDV As DataView
    Private TrgKnjCM As CurrencyManager
    Private DokStavkeCM As CurrencyManager
    Private RobaCM As CurrencyManager
    Private DokStavkeZpcCM As CurrencyManager
    Private DokStavkePrimCM As CurrencyManager
    Private TrgKnjPrimCM As CurrencyManager
    Private ListPartDV As DataView
    Private ListPartCM As CurrencyManager
    Private TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA As Object
    Private TekIDBZPC, TDatum As Object
    ''' <summary>
    ''' UkNV starts at zero, while the totals on the next line start as Nothing until they are
    ''' assigned.
    ''' </summary>
    Private UkNV As Object = 0
    Private UkPVSaPDV, UkPVBPDV, UkPDV As Object
    Private PocetniDatum As Object
    Private TPozDS As Object
    ''' <summary>
    ''' RobaDV3 exists from construction, unlike the other DataViews, which stay Nothing until
    ''' assigned.
    ''' </summary>
    Private RobaDV3 As New DataView
    Private RobaCM3 As CurrencyManager

    ''' <summary>
    ''' The control fields are Nothing until InitializeComponent assigns them, so nothing may read
    ''' them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
