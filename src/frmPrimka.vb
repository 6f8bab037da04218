' Declares the form's designer-managed controls, two DataSets and a context menu, alongside
' form-level DataView, CurrencyManager and Object fields, and releases the component container on
' disposal. None of the fields gets an initial value here, so each stays Nothing until other code
' of the class assigns it. Dispose is the only method, and it hands off to the base Form after its
' own cleanup.
Imports DataAccessLayer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods declared with Handles clauses receive events from these members, and
    ''' assigning a new object to such a field moves those handlers to that object.
    ''' </summary>
    Friend WithEvents dsPrimka As System.Data.DataSet
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblIDPartn As System.Windows.Forms.Label
    Friend WithEvents btnDobavljac As BHBut.BouncingHoverButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDobavljac As System.Windows.Forms.TextBox
    Friend WithEvents btnDok As BHBut.BouncingHoverButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    Friend WithEvents chkObracunaj As System.Windows.Forms.CheckBox
    Friend WithEvents lblUkVrednost As System.Windows.Forms.Label

    ''' <summary>
    ''' Each DataView here has a CurrencyManager with the same prefix on the next line; a
    ''' CurrencyManager tracks the current row position of a bound list.
    ''' </summary>
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM As CurrencyManager
    Dim ListPartDV As DataView
    Dim ListPartCM As CurrencyManager
    ''' <summary>
    ''' All of these are typed Object, so whatever they hold is late-bound, and any arithmetic or
    ''' comparison on them is resolved at run time.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA, TekIDBZPC, TDatum, UkUlIznNV, UkUlIznPV, UkPVSaPDV, UkPVBPDV, UkPDV, PocetniDatum As Object
    Dim TPozDS As Object
    Dim RobaCM3 As CurrencyManager

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, where other managed objects
        ' must not be touched, so the container is disposed only on an explicit Dispose; the
        ' Nothing check covers a form that has no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in both cases, so the base Form still frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
