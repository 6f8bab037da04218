' Holds the fields and controls shared by the other parts of the frmArtikl form. These include a
' data view and currency manager for a list, two-element SQL and table-name string arrays, a
' web-service client created with the form, a data-access object whose events can be handled, and
' several late-bound Object values. The constructor just builds the designer controls, and Dispose
' releases the designer component container before the base form cleans up.
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports BarKod
Imports Proizvodnja.Galnevel
Imports Proizvodnja.Pomoc
Imports Proizvodnja.SQLPomoc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmArtikl
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' KONTR and KRECI are typed As Object, so every use of them is late bound and checked only at
    ''' run time.
    ''' </summary>
    Dim KONTR, KRECI As Object
    Private ListTbrDV As DataView
    Private ListTbrCM As CurrencyManager

    ''' <summary>
    ''' The bound (1) is the upper index, so StrSQLP and ImenaTablica each hold two strings, at
    ''' indexes 0 and 1.
    ''' </summary>
    Private StrSQLP(1), ImenaTablica(1) As String

    ''' <summary>
    ''' The initializer runs for each new form before the constructor body calls
    ''' InitializeComponent.
    ''' </summary>
    Dim ws As New Proizvodnja.RensaVia.FenmeFen

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class react to whichever DataAccess object is
    ''' assigned here; it starts as Nothing.
    ''' </summary>
    Friend WithEvents DAcc As DataAccessLayer.DataAccess

    Dim TConnStr3 As Object
    ''' <summary>
    ''' Each tONEN field starts as a boxed Integer 0 but, being Object, can later hold a value of
    ''' any type.
    ''' </summary>
    Dim tONEN2 As Object = 0
    Dim tONEN3 As Object = 0
    Dim tONEN4 As Object = 0
    Dim tONEN1 As Object = 0
    Dim tONEN5 As Object = 0

    Dim POC As Object = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, as from a finalizer, the managed component container is left
        ' alone; the null check covers forms with no designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent creates and places these controls; WithEvents lets handlers elsewhere in
    ''' the class bind to them with Handles.
    ''' </summary>
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lblStopaPPotr As System.Windows.Forms.Label
    Friend WithEvents txtStopaPPotr As System.Windows.Forms.TextBox
    Friend WithEvents lblGramaza As System.Windows.Forms.Label
    Friend WithEvents txtGramaza As System.Windows.Forms.TextBox
    Friend WithEvents lblMPCVal As System.Windows.Forms.Label
    Friend WithEvents txtMPCVal As System.Windows.Forms.TextBox
    Friend WithEvents grpTrosarine As System.Windows.Forms.GroupBox
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtStopaTrosarine As System.Windows.Forms.TextBox
    Friend WithEvents txtCO2 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents lblP5 As System.Windows.Forms.Label
    Friend WithEvents lblP4 As System.Windows.Forms.Label
    Friend WithEvents lblP3 As System.Windows.Forms.Label
    Friend WithEvents lblP2 As System.Windows.Forms.Label
    Friend WithEvents lblP1 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtONEN As System.Windows.Forms.TextBox
End Class
