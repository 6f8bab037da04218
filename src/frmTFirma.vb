Imports System.Data.SqlClient
Imports DataAccessLayer
Partial Public Class frmTFirma
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' Field initializers such as ws run after this base call and before InitializeComponent.
        ' The controls stay Nothing until InitializeComponent returns, so nothing in between may
        ' touch them.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose call, not when the
        ' finalizer runs, because other managed objects may already be finalized by then.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Form is disposed on both paths, whatever the value of Disposing.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblRb As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtWww As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtBanka As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtZupanija As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNadlPorUp As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOpcina As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNazivDjel As System.Windows.Forms.TextBox
    Friend WithEvents txtSifraDjel As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtRegBr As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtZiroRn As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMatbr As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDrzava As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

    Public glvnForm As frmGlavna 'da bih mogao zvati rebind() kada je potrebno nakon promjena
    ''' <summary>
    ''' An upper bound of 1 gives two slots, indexes 0 and 1.
    ''' </summary>
    Dim StrSQLP(1) As String ' zbog inserta u GridLookupPostava (kasnije se zove rebind klijentske baze
    Dim FirmeCM As CurrencyManager
    Dim FirmeDV As DataView

    ''' <summary>
    ''' This is Object and Nothing until assigned, and it is late-bound like TPoz.
    ''' </summary>
    Dim DUGME
    ''' <summary>
    ''' This is created with every form instance, even one that is never shown, so building the
    ''' service proxy is part of the cost of opening the form.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen

    Dim PostavaDV As DataView
    Dim PostavaCM As CurrencyManager

    Dim SkladistaDV As DataView
    Dim ListTbrDV As DataView
    Dim RobaDV As DataView

    Dim SkladistaCM As CurrencyManager
    Dim ListTbrCM As CurrencyManager
    Dim RobaCM As CurrencyManager

    ''' <summary>
    ''' Because this is WithEvents, any Handles DAcc handlers follow the object currently assigned.
    ''' They receive nothing while the field is Nothing.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess

    '*************************************************************************************************
    '******varijable i cursori za liste sa query build-erom 
    '*************************************************************************************************
    Dim StrSQLListe(4) As String
    ''' <summary>
    ''' An upper bound of 4 gives five slots, indexes 0 to 4, the same count as StrSQLListe.
    ''' </summary>
    Dim ImenaTablicaListe(4) As String
    Dim TekPozTFirm ' stoji ime tmara u kome je cursor i rec da znam radi li se o || grupi tj. kad se za p100 stan dode i ima npr. 6 pozicija
    'da ih mogu se kretati
    Dim PrevImeListMdb
End Class
