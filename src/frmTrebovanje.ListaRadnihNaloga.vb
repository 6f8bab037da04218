' Opens the work-order list dialog modally, setting the shared ZDekl.PRESLIKAJ flag first and
' keeping ZDekl.IDB unchanged across the dialog.
Imports DataAccessLayer
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ionic.Zip
Partial Public Class frmTrebovanje
    Inherits System.Windows.Forms.Form

    Private Sub btnListRn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListRn.Click
        ZDekl.PRESLIKAJ = True
        Dim prik As Object
        ' IDB is saved here and written back once the dialog closes, so any value the dialog
        ' leaves in IDB is discarded.
        prik = ZDekl.IDB
        Dim frmList As New frmListRadNal
        frmList.ShowDialog()
        frmList.Dispose()
        ZDekl.IDB = prik
        If ZDekl.PONISTI = True Then
        End If

    End Sub
End Class
