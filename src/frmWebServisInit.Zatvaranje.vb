' When the form closes, clears POCWS and ends the whole application unless DUGME is True.
Imports DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Partial Public Class frmWebServisInit
    Inherits System.Windows.Forms.Form

#Region "Components"
    Private WithEvents DAcc As DataAccess

#End Region
    Private Sub frmWebServisInit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        POCWS = False

        ' End stops the process at once without raising other forms' closing events, so any other
        ' open form closes too.
        If DUGME = False Then
            End
        End If
    End Sub
End Class
