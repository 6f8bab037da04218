' Sets up a Windows form. The constructor builds its controls through InitializeComponent, and the
' WithEvents fields hold those controls so their events can be handled. The remaining fields hold
' SQL text arrays, data views with their currency managers, and loosely typed working values.
' Dispose releases the designer's component container before the base form cleans up.
Imports System.Data.SqlClient
Imports DataAccessLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so the control fields are populated before the form is
    ''' shown or used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no components. disposing is False on the
        ' finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base form still frees its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents dsOtpis As System.Data.DataSet
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label6 As Label
    Friend WithEvents chkOmogIzm As CheckBox
    Friend WithEvents lblUkNV As Label

    ''' <summary>
    ''' An upper bound of 5 gives each array six slots, indexes 0 through 5, each starting as
    ''' Nothing.
    ''' </summary>
    Private StrSQLP(5), ImenaTablica(5) As String
    ''' <summary>
    ''' An upper bound of 2 gives each array three slots, indexes 0 through 2.
    ''' </summary>
    Private StrSQLListe(2), ImenaTablicaListe(2) As String
    Private ws As New Proizvodnja.RensaVia.FenmeFen
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Dim ListPartDV As DataView
    Dim ListPartCM As CurrencyManager
    ''' <summary>
    ''' These fields are declared As Object, so they start as Nothing and carry no compile-time
    ''' type.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj As Object
    Dim dc, ind, KONTR, PRONADJENASIFRA, TekIDBZPC, TDatum As Object
    Dim UkPVSaPDV, UkPVBPDV, UkPDV, UkNV, PocetniDatum, TPozDS, PromjenaStanja, PrevKol As Object
    ''' <summary>
    ''' Created empty when the form is constructed and has no Table until one is assigned, while
    ''' RobaCM3 stays Nothing until it is set.
    ''' </summary>
    Private RobaDV3 As New DataView
    Private RobaCM3 As CurrencyManager

End Class
