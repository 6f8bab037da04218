Option Explicit On

Imports C1.Win.C1TrueDBGrid
Imports System.Data.Odbc
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer, and the
        ' container may be Nothing if no designer component needed one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths so the base form still frees its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' VB bounds are inclusive: each of these arrays has seven slots, indexes 0 to 6, and both
    ''' share the same bound.
    ''' </summary>
    Private StrSQLP(6), ImenaTablica(6) As String
    ''' <summary>
    ''' Three slots each, indexes 0 to 2.
    ''' </summary>
    Private StrSQLListe(2), ImenaTablicaListe(2) As String
    ''' <summary>
    ''' Field initializers run before the constructor body, so each form instance creates this
    ''' service proxy before InitializeComponent builds the controls.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen

    'DAta Access sloj
    'dataview za listu predatnica 
    Private ListaPredatnicaDV, PredatniceDV, RobaDV, ListRadNalDV, RadNalProizvDV As Data.DataView
    'currency manageri za listu predatnica 
    Private ListaPredatnicaCM, PredatniceCM, RobaCM, ListRadNalCM, RadNalProizvCM As CurrencyManager
    'dataview za listu lotova i artikala 
    Private ListArtDV, ListPartDV As Data.DataView
    'currency manageri za listu lotova i artikala
    Private ListArtCM, ListPartCM As CurrencyManager
    'private poznati samo unutar bloka - na nivou form-a
    Private TekPath, DUGME, TPoz, TekPoz, TekPozListaPredatnica, dc, ind, KONTR, PRONADJENASIFRA, TekIDBZPC, TDatum, UkPVSaPDV, UkPVBPDV, UkPDV, UkNV, PocetniDatum As Object
    Private TPozDS, PromjenaStanja, PrevKol, ImeSkl2, Red_brSkl2, TipSkl2, UkUlIznNV, UkUlIznPV, UkPVSaPDVPrim, UkPVBPDVPrim, UkPDVPrim, TekPozTrgKnjPrim, TekIDBZPCPrim, RbTKPrim, UkBrojObrisanihPrim As Object
    'varijable za sumiranje u tabeli: tekuća kol, saldo na nabavnim i maržinim 
    Private GTekKOl2, GTekSaldN2, GTekSaldP2 As Object
    'posebna dataview i crrency menager varijalba za pretragu
    Private RobaDV3 As New Data.DataView, RobaCM3 As CurrencyManager
    Private IMEMDBODR As Object
    Private TConnStrPrim As Object
    ''' <summary>
    ''' Four slots each, indexes 0 to 3.
    ''' </summary>
    Private StrSQLPPrim(3), ImenaTablicaPrim(3) As String


    Private eUKPV, eUKPDV, eUkZavTr, eUKMARZ, eUkNVbPDV, eUkUlPDVOpst, eUkUlPDVPos, eUKPDVOpst, eUKPDVPos, eUkUlPDVPolj, eUkUlPdv, eUkNVSaPDV As Object

    ''' <summary>
    ''' The designer controls exist only after InitializeComponent returns, so any setup that
    ''' touches them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
