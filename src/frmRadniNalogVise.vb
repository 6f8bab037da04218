' Declares the fields and disposal logic of a Windows Forms form that holds a True DBGrid grid,
' add and delete buttons, a context menu and two DataSets, plus the DataViews and CurrencyManagers
' its code binds to. Dispose releases the designer's component container before handing off to the
' base form. The constructor calls InitializeComponent.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is skipped when disposing is False or when it was never assigned, so it is
        ' not dereferenced as Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on every path, so the form is released even when components is
        ' Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents C1TrueDBGrid1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents btnDodaj As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisi As BHBut.BouncingHoverButton
    Friend WithEvents btnBrisiRedove As BHBut.BouncingHoverButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DodajRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrišiRedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BrišisveRedoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dsListe As System.Data.DataSet
    Friend WithEvents dsRadniNalog As System.Data.DataSet
    Friend WithEvents Table3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid

    ''' <summary>
    ''' This field is declared without As, so it is typed Object and used late bound, as are the
    ''' other untyped fields below.
    ''' </summary>
    Dim TConnStr4
    ''' <summary>
    ''' VB array bounds are upper indices, so StrSQLP and ImenaTablica hold eight elements each (0
    ''' to 7), and the two list arrays hold four (0 to 3).
    ''' </summary>
    Dim StrSQLP(7) As String, ImenaTablica(7) As String, StrSQLListe(3) As String, ImenaTablicaListe(3) As String
    Private ws As New RensaVia.FenmeFen

    ''' <summary>
    ''' Each DataView has a CurrencyManager field with the same suffix below.
    ''' </summary>
    Dim RobaDV As DataView
    Dim ListRadNalDV As DataView
    Dim RadniNaloziDV As DataView
    Dim RobaDV3 As DataView
    Dim NormativDV As DataView
    Dim DokStavkeDV As DataView
    Dim RadNalProizvDV As DataView
    Dim RobaDV4 As DataView

    Dim RobaCM As CurrencyManager
    Dim ListRadNalCM As CurrencyManager
    Dim RadniNaloziCM As CurrencyManager
    Dim RobaCM3 As CurrencyManager
    Dim NormativCM As CurrencyManager
    Dim DokStavkeCM As CurrencyManager
    Dim RadNalProizvCM As CurrencyManager
    Dim RobaCM4 As CurrencyManager

    Dim TekPath
    Dim TPoz
    Dim TekPoz
    Dim KONTR
    Dim ZadRBSort
    Dim RABPOST
    Dim TekRbTK, ZadnjiRBTK, TRBTK1, TRBTK2, TekRedBrDok, UkPVBPDV, UkPDV, UkProdV, UkPVVal
    Dim OsnOpst, PDVOpst, IznOpst, OsnPos, PDVPos, IznPos, OslPor1, OslPor2
    ''' <summary>
    ''' DEVIZNA and the totals below are Object with explicit starting values, while the untyped
    ''' fields above start as Nothing.
    ''' </summary>
    Dim DEVIZNA As Object = False
    Dim POC
    Dim UkVr As Object = 0
    Dim UkNormVrijed As Object = 0
    Dim UkIzdNormVr As Object = 0
    Dim TBrKomIzd As Object = 0
    Dim GUkVr As Object = 0
    Dim GUkNormVrijed As Object = 0
    Dim GUkIzdNormVr As Object = 0
    Dim GOdstupanje As Object = 0
    Dim ZadSifProiz As Object = ""

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
