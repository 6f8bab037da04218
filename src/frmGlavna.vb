' Holds the designer-managed half of a Windows Forms form: its menu items, separators, toolbar
' button, labels and picture box as WithEvents fields, and one private field created with each
' form instance. Control flows from the constructor, which runs InitializeComponent before
' anything else, to Dispose, which releases the component container only on an explicit dispose
' and then always hands off to the base form. Because the control fields are WithEvents, any
' handler bound to them with a Handles clause is detached from the old object and attached to the
' new one whenever a field is reassigned. The fields start as Nothing, so they hold controls only
' after InitializeComponent assigns them. Friend access lets other code in the same assembly reach
' the controls directly.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmGlavna
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning or clearing any of these WithEvents fields also moves or drops the Handles-bound
    ''' event wiring, so replacing a control at run time keeps its handlers without extra AddHandler
    ''' calls.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPrimke As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIntIzd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPovratnice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMedjuskl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOtpis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuZakljuci As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBrisiGod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuArhiviranje As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNastimavanje As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRoba As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSkladiste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKartice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDnevnik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PostavaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGodina As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOpcije As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKopija As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSpremiXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSnimiZapakuj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNordaza As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PomoćToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUputstva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuVerzije As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRadniNalozi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnToolBar0 As BHBut.BouncingHoverButton
    Friend WithEvents mnuListaProizvoda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrometMaterijala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPredatnice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tlbPredatnice As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuKorisnik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuObracunavanje As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuPeriodIznajm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpcijeProizvodnje As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lblJezik As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel

    ''' <summary>
    ''' The New in the declaration creates this object for each form instance, before the
    ''' constructor body runs, so it already exists when InitializeComponent is called.
    ''' </summary>
    Private ws As New RensaVia.FenmeFen

    ''' <summary>
    ''' Code that touches the controls must come after InitializeComponent, since the WithEvents
    ''' fields are still Nothing before that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' must not be touched, so the container is released only on an explicit Dispose. The null
        ' check covers the case where components was never assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are released even when
        ' components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
