' Declares the designer-built controls and the form-level state for frmRoba, a form that shows
' data from two DataSets in a C1TrueDBGrid. The state includes arrays of SQL strings and table
' names, CurrencyManager and DataView pairs for navigating bound rows, two timers of different
' kinds, and filter and query strings. The constructor must build the controls before any of these
' fields that refer to them are used.
Imports Proizvodnja.FUN
Imports System.Drawing.Printing
Imports C1.Win.C1TrueDBGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRoba
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and wires every WithEvents control, so code in the form can only
    ''' touch them after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no container-owned components, so the
        ' check avoids a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs on both paths, whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dsRoba As System.Data.DataSet
    ''' <summary>
    ''' This is a System.Timers.Timer, so its Elapsed handler runs on a thread-pool thread unless
    ''' SynchronizingObject is set; it must not touch controls directly otherwise.
    ''' </summary>
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnIzlaz As BHBut.BouncingHoverButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbtManjOdNul As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVecOdNul As System.Windows.Forms.RadioButton
    Friend WithEvents rbtSvi As System.Windows.Forms.RadioButton
    Friend WithEvents rbtManjOdMin As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents chkUkup As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNSaldo As System.Windows.Forms.Label
    Friend WithEvents lblPSaldo As System.Windows.Forms.Label
    Friend WithEvents picOsmijeh As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Unlike Timer2, this Windows Forms timer raises Tick on the UI thread.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtAjoj As System.Windows.Forms.Label
    Friend WithEvents btnStanja As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The older ContextMenu and MenuItem types sit alongside ContextMenuStrip2, so menus of both
    ''' kinds exist on this form.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuUrediTablicu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSortNum As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpis As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSlika As System.Windows.Forms.MenuItem
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnIzdvajanje As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnUskladi As BHBut.BouncingHoverButton
    Friend WithEvents lblDodatak As System.Windows.Forms.Label
    Friend WithEvents dsKartica As System.Data.DataSet
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'za radnu procedure-------------------------
    Dim StrSQLListe(4) As String
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indices 0 to 4, in each of these arrays.
    ''' </summary>
    Dim ImenaTablicaListe(4) As String
    'za radnu procedure kraj-------------

    Dim StrSQLP(5) As String
    ''' <summary>
    ''' An upper bound of 5 gives six slots, indices 0 to 5.
    ''' </summary>
    Dim ImenaTablica(5) As String

    ''' <summary>
    ''' This is a field initializer, so the instance is created before the constructor body runs.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen

    'Zaglavlje tabele se binda u ovoj promjenljivoj
    Dim RobaCM As CurrencyManager
    Dim SkladistaCM As CurrencyManager

    Dim RobaDV As DataView
    Dim SkladistaDV As DataView

    ''' <summary>
    ''' Fields declared without As are typed Object, because Option Infer does not apply to fields;
    ''' here the value starts as an empty string.
    ''' </summary>
    Dim psqlRP = ""

    Dim TReportFormula = ""


    Dim sqlDEMO_R = ""
    Dim sqlDEMO_RP = ""

    Dim DokStavkeCM As CurrencyManager
    Dim DokStavkeDV As DataView
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    ''' <summary>
    ''' Declared with no type and no initializer, ind is an Object holding Nothing until it is
    ''' assigned.
    ''' </summary>
    Dim ind
    Dim _searchString As String = String.Empty
    ''' <summary>
    ''' This holds a boxed Integer 0 in an Object, so arithmetic on it relies on late binding.
    ''' </summary>
    Dim MaxBrSklad = 0
    Dim time As Integer
    Dim LayOutFile = ""
    Dim RPFilterStr = ""

    Dim FilterStr = ""
    ''' <summary>
    ''' A boxed Boolean, starting False.
    ''' </summary>
    Dim BRISIFILT = False

    Dim SUpit = ""
    Dim SUpitRP = ""

End Class
