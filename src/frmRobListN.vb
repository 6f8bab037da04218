' Holds the designer-side half of a Windows Forms form: its controls, menu items, data sets and
' buttons, the form-level state the rest of the class shares, the constructor and Dispose. Fields
' declared WithEvents let Handles clauses bind to their events. The constructor has to run
' InitializeComponent before any control field is touched. Dispose releases the component
' container before the base form tears down its handle and child controls.
Imports DataAccessLayer
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports Proizvodnja.RensaVia
Imports C1.Win.C1TrueDBGrid
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuBrisi As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUbaci As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRabSkala As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpis As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is a System.Timers.Timer, not a Forms timer, so Elapsed runs on a thread-pool thread
    ''' unless SynchronizingObject is set; a handler that touches controls needs that or Invoke.
    ''' </summary>
    Friend WithEvents Timer2 As System.Timers.Timer
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNaPrinter As BHBut.BouncingHoverButton
    Friend WithEvents btnNaEkran As BHBut.BouncingHoverButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents grpIzdvoji As System.Windows.Forms.GroupBox
    Friend WithEvents lblRobUsl As System.Windows.Forms.Label
    Friend WithEvents btnRobUsl As BHBut.BouncingHoverButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNormIzb As System.Windows.Forms.Label
    Friend WithEvents btnNormIzb As BHBut.BouncingHoverButton
    Friend WithEvents btnNormativ As BHBut.BouncingHoverButton
    Friend WithEvents btnPreracun As System.Windows.Forms.Button
    Friend WithEvents btnSlikaArtikla As System.Windows.Forms.Button
    Friend WithEvents mnuSlika As System.Windows.Forms.MenuItem
    Friend WithEvents btnAmbalaza As BHBut.BouncingHoverButton
    Friend WithEvents btnEtikete As BHBut.BouncingHoverButton
    Friend WithEvents mnuVlasnici As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuOtvoriReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuListaReporta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortNum As System.Windows.Forms.MenuItem
    Friend WithEvents dsListaModela As System.Data.DataSet
    Friend WithEvents chkSpremiSort As System.Windows.Forms.CheckBox
    Friend WithEvents btnLayout As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox
    Friend WithEvents mnuOznSve As System.Windows.Forms.MenuItem
    Friend WithEvents btnZebra As System.Windows.Forms.Button
    Friend WithEvents btnEtiketeZebra As BHBut.BouncingHoverButton
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnTraziUDrugom As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents dsKartica As System.Data.DataSet
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' With no As clause and no initializer, these are typed Object.
    ''' </summary>
    Dim TConnStr2
    Dim TConnStr3
    ''' <summary>
    ''' Each array has eight slots, indices 0 through 7; ws is created once per form instance.
    ''' </summary>
    Dim StrSQLListe(7) _
        As String, ImenaTablicaListe(7) _
        As String, ws As New FenmeFen()
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' WithEvents lets this form handle events that the data-access object raises.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess 'Dodano 07.2011.
    ''' <summary>
    ''' A CurrencyManager tracks the current position in a bound list, and a DataView gives a
    ''' filtered or sorted view over a table.
    ''' </summary>
    Dim RobaCM As CurrencyManager, ListGrpCM As CurrencyManager, RobaDV As DataView
    Dim ListGrpDV As DataView, ListArtDV As DataView, ListUslDV As DataView
    Dim ListArtCM As CurrencyManager, ListUslCM As CurrencyManager
    Dim ListTbrDV As DataView, NormativDV As DataView
    Dim ListTbrCM As CurrencyManager, NormativCM As CurrencyManager
    Dim TekPath 'As String
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn
    ''' <summary>
    ''' Without As, each constant takes the type of its value, here Integer, so the three modes
    ''' compare as 1, 2 and 3.
    ''' </summary>
    Public Const UREDJIVANJE = 1, IZDVAJANJE = 2, PRETRAZIVANJE = 3
    ''' <summary>
    ''' The trailing As Object types i through sqlNormativ; names with an initializer take the type
    ''' of their value only under Option Infer On, and BrRdk has no type, so it is Object. marked()
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Dim IZGLED As Object, marked() As String, i, GRUPA,
    sqlGrupa, sqlRobUsl, sqlNormativ As Object,
    sqlDEMO_R = "", sqlDEMO_RP = "",
    sqlGrupaRP, sqlRobUslRP, sqlNormativRP As Object,
    LayOutFile = "", Preskoci = 0,
    TPosLA = 0, RPFilterStr = "",
    RBLYT = 1, OK_KLIKNUT = False,
    etSifra1 = "", etSifra2 = "",
    etGramaza = "", etSpec = "",
    etCjnVal = "", etCjnKn = "",
    etBarKod = "", BrRdk
    ''' <summary>
    ''' This holds 160 Object elements, indices 0 through 159.
    ''' </summary>
    Dim tZebra(159)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, and components stays Nothing when no
        ' component needed the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
