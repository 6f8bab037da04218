' Declares the controls and private state of a Windows Forms dialog built around a C1TrueDBGrid,
' with hover buttons, a date picker, a list box, two data sets, a context menu and labels for
' totals. Dispose releases the designer's component container before the base form disposes
' itself. The query and table-name arrays, data views, currency managers and many loosely typed
' Object fields are declared here without values.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPocStanje
#Region " Windows Form Designer generated code "

    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents dsPocStanje As System.Data.DataSet
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblUkPv As System.Windows.Forms.Label
    Friend WithEvents lblUkNv As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose (disposing True) and only if one
        ' was created; a finalizer call passes False and skips this step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, after the components, so the form's own handle and
        ' child controls are freed last.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Declared As Object, so every use of these values is late bound and type checked only at run
    ''' time.
    ''' </summary>
    Private TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' The queries and their table names, filled from index 1.
    ''' </summary>
    Private StrSQLP(5), ImenaTablica(5), StrSQLListe(2), ImenaTablicaListe(2) As String
    Private ws As Proizvodnja.RensaVia.FenmeFen
    ''' <summary>
    ''' A DataView is a filtered or sorted window over a table, so several views can expose the same
    ''' data in different orders.
    ''' </summary>
    Private TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Private TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Private ListPartDV As DataView
    Private ListPartCM As CurrencyManager
    ''' <summary>
    ''' All of these are Object, so values of any type can be stored and a mismatch surfaces only at
    ''' run time.
    ''' </summary>
    Private TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA, TekIDBZPC, TDatum As Object
    Private UkUlIznNV, UkUlIznPV, UkPVSaPDV, UkPVBPDV, UkPDV As Object
    Private PocetniDatum As Object
    Private NoviIDB, NOVOPOCST As Object
End Class
