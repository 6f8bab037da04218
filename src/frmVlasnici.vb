Imports System.Drawing.Printing
Imports Proizvodnja.Funkcije

Public Class frmVlasnici

    ''' <summary>
    ''' The debugger steps over this constructor when Just My Code is on.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Ovaj poziv smo dodali da bi koristili Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

End Class
