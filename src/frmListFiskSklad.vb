' Declares a class that handles its base class's Load event with an empty handler.
Option Explicit On

Public Class frmListFiskSklad

    Private Sub frmListFiskSklad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
