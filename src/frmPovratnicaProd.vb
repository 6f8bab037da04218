' Declares the designer-generated half of a Windows Forms dialog. It lists the form's controls,
' including buttons, text boxes, two grids and a context menu, along with data sets, data views
' and currency managers kept as form-level state. It also releases the designer's component
' container when the form is disposed. Option Strict Off lets the many Object-typed fields below
' be used with late binding and implicit conversions.
Option Strict Off

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are disposed only on an explicit Dispose call, not from the
        ' finalizer, and components stays Nothing when the designer created no container, hence
        ' the null check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last so the form releases its own handle and child controls after
        ' the component container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls through Handles clauses, and Friend
    ''' makes each control reachable from anywhere in the assembly.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIDB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDokument As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblIDPartn As System.Windows.Forms.Label
    Friend WithEvents btnDobavljac As BHBut.BouncingHoverButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDobavljac As System.Windows.Forms.TextBox
    Friend WithEvents lblRB As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnBrisiretke As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents btnOdustani As BHBut.BouncingHoverButton
    Friend WithEvents btnOK As BHBut.BouncingHoverButton
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveretkeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents dsPovratnicaProd As System.Data.DataSet
    Friend WithEvents lblIdbVezni As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    Friend WithEvents lblUkNV As System.Windows.Forms.Label


    ''' <summary>
    ''' These are typed as Object, so with Option Strict Off any member access on them is resolved
    ''' at run time.
    ''' </summary>
    Dim TConnStr2, TConnStr3 As Object


#Region " Public Vars "


#End Region



    ''' <summary>
    ''' Each DataView here has a CurrencyManager with the same name prefix on the next line, and a
    ''' CurrencyManager tracks the current row of a list bound to controls.
    ''' </summary>
    Dim TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, TrgKnjOtprDV, DokStavkeOtprDV As DataView
    Dim TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, TrgKnjOtprCM, DokStavkeOtprCM As CurrencyManager


    Dim ListPartDV As DataView
    Dim ListPartCM As CurrencyManager

    ''' <summary>
    ''' These Object fields start as Nothing and hold whatever value is first assigned to them.
    ''' </summary>
    Dim TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR As Object
    Dim PRONADJENASIFRA, TekIDBZPC, TDatum As Object, UkUlIznNV As Object
    Dim UkUlIznPV, UkPVSaPDV, UkPVBPDV, UkPDV, UkNV, PocetniDatum As Object


    Dim TPozDS As Object
    ''' <summary>
    ''' RobaCM3 is separate from RobaCM, so it can track its own current position.
    ''' </summary>
    Dim RobaCM3 As CurrencyManager

End Class
