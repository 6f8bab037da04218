' Partial form class holding the constructor, disposal and shared fields, where data views are
' paired with currency managers and seven-slot SQL and table-name arrays are kept.
Imports System.Data.SqlClient
Imports Proizvodnja.Funkcii
Imports Proizvodnja.RensaVia
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer.DataAccess

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run first so designer-created controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check lets disposal pass quietly when no component container was ever
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed on both paths, whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    Dim ListPartDV As DataView
    Dim VlasnikDV As DataView
    Dim ListPartCM As CurrencyManager
    Dim VlasnikCM As CurrencyManager
    Dim KonPlanDV As DataView
    Dim KonPlanCM As CurrencyManager

    Public glForm As frmGlavna

    ''' <summary>
    ''' VB sizes arrays by upper bound, so (6) gives seven slots, indexes 0 to 6; the table-name
    ''' array matches.
    ''' </summary>
    Dim StrSQLP(6) As String
    Dim ImenaTablica(6) As String
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Dim MaxRow, TRed_br, OMOGIZM, StrTIP, IZLAZ, TipSiR As Object
    Private Const SIROKO As Integer = 2
    Private Const USKO As Integer = 1
    Dim ind As Object
    Dim DUGME As Integer
    Dim dc As C1.Win.C1TrueDBGrid.C1DisplayColumn

    Private _searchString As String = String.Empty

    Dim TConnStr2, sqlRPTip As Object
    ''' <summary>
    ''' Typed Object but starts as a boxed False.
    ''' </summary>
    Dim DsVlasnikUCITAN As Object = False
    Dim TekPath As Object

End Class
