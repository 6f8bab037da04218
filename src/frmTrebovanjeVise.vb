' The designer half of a Windows Forms form. The constructor builds the form's controls and
' Dispose frees its component container. The fields hold a DataSet, DataView and CurrencyManager
' pairs, SQL and table-name string arrays, and untyped state values.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls are created only by InitializeComponent, so other members can rely on them only
    ''' after construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check skips a components container that is Nothing; disposing is False when called
        ' from a finalizer, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dsTrebovanje As System.Data.DataSet

    Private TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' An upper bound of 9 gives ten elements (0 to 9); the upper bound of 2 below gives three.
    ''' </summary>
    Private StrSQLP(9), ImenaTablica(9) As String
    Private StrSQLListe(2), ImenaTablicaListe(2) As String
    Private ws As New RensaVia.FenmeFen

    Private TrgKnjDV, DokStavkeDV, RobaDV, DokStavkeZpcDV, RadniNaloziDV As DataView
    Private DokStavkeDV3, ListRadNalDV, TrebProizvDV, RadNalProizvDV As DataView
    Private TrgKnjCM, DokStavkeCM, RobaCM, DokStavkeZpcCM, RadniNaloziCM As CurrencyManager
    Private DokStavkeCM3, ListRadNalCM, TrebProizvCM, RadNalProizvCM As CurrencyManager
    Private NormativDV As DataView
    Private NormativCM As CurrencyManager
    ''' <summary>
    ''' These fields are all Object, so any value can be stored and type mismatches show only at run
    ''' time.
    ''' </summary>
    Private TekPath, DUGME, TPoz, TekPoz, TekPozTrgKnj, dc, ind, KONTR, PRONADJENASIFRA As Object
    Private TDatum As Object, UkPVSaPDV, UkPVBPDV, UkPDV, PocetniDatum As Object
    Private TPozDS, PromjenaStanja, PrevKol As Object
    Private RobaDV3 As New DataView, RobaDV4 As New DataView
    Private RobaCM3, RobaCM4 As CurrencyManager
    Private TekIDBZPC As Object, TPOVEZANO As Object = 0, ZadRedBr As Object = 0
    Private PrevBrojKom As Object = 0

End Class
