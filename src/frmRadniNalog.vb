Imports DAcc = DataAccessLayer.DataAccess
Imports System.IO.File

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRadniNalog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer adds no container components, so this check
        ' is needed before disposing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnBrojKomada As BHBut.BouncingHoverButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkZavrsen As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnDodTekst As System.Windows.Forms.Button
    Friend WithEvents chkOmogIzm As System.Windows.Forms.CheckBox

    ' connection string to your SQL Server

    Dim TConnStr4

    ''' <summary>
    ''' A VB array bound is the upper index, so each (5) array holds six strings (0 to 5) and each
    ''' (3) array holds four. The As String type applies to all four arrays.
    ''' </summary>
    Dim StrSQLP(5), ImenaTablica(5), StrSQLListe(3), ImenaTablicaListe(3) As String

    ''' <summary>
    ''' Field initializers run before the constructor body, so this service object already exists
    ''' when InitializeComponent runs.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen

    ' connection to the DBMS


    Dim RobaDV, ListRadNalDV, RadniNaloziDV, RobaDV3 As DataView

    Dim NormativDV, DokStavkeDV As DataView

    Dim RobaCM, ListRadNalCM, RadniNaloziCM, RobaCM3 As CurrencyManager

    Dim NormativCM, DokStavkeCM As CurrencyManager


    ''' <summary>
    ''' These fields are declared without a type, so each one is an Object that starts as Nothing,
    ''' and any arithmetic or comparison on them is resolved at run time.
    ''' </summary>
    Dim DUGME
    Dim TPoz
    Dim TekPoz
    Dim KONTR
    Dim TekPozListRadNal
    Dim ZadRedBr
    Dim Mjera
    Dim ZadRBSort
    Dim PRONADJENASIFRA
    Dim PromjenaStanja
    Dim PrevKol
    Dim RABPOST
    Dim MOZEDODAJ

    Dim TekRbTK, ZadnjiRBTK, TRBTK1, TRBTK2 'za tromjesecje knjigovodstvena ide unutar sljedece godine (dodano, ibrisano u roku od 14 dana od kraja aktualnog tromjecsja,ili neke prijasnje )
    Dim TekRedBrDok, UkPVBPDV, UkPDV, UkProdV, UkPVVal, OsnOpst, PDVOpst, IznOpst, OsnPos, PDVPos, IznPos, OslPor1, OslPor2
    ''' <summary>
    ''' DEVIZNA starts as a boxed False, while PocetniDatum and POC start as Nothing.
    ''' </summary>
    Dim PocetniDatum As Object, DEVIZNA = False, POC
    ''' <summary>
    ''' Each running total starts as a boxed Integer zero, so summing into it before anything else
    ''' is assigned gives a number rather than Nothing.
    ''' </summary>
    Dim UkVr = 0, UkNormVrijed = 0, UkIzdNormVr = 0, TBrKomIzd = 0

    ''' <summary>
    ''' The controls declared above are Nothing until InitializeComponent returns, so nothing may
    ''' touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
