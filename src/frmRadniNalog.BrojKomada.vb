' Scales a work order's quantities by a piece count, saves the order's dataset either through a
' web service or a local data-access call, and locks or unlocks two grid columns. The piece-count
' handler first zeroes the shared totals UkVr, UkNormVrijed and UkIzdNormVr. It then rewrites
' NarKol and NormVrijed in each row that has a positive NormKol, and calls IzrUk afterwards.
' Saving commits the pending grid edit before it checks the dataset for changes.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Mail
Imports DataAccessLayer

Partial Public Class frmRadniNalog
    Inherits System.Windows.Forms.Form

    Private Sub btnBrojKomada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrojKomada.Click
        Dim Broj_komada As Object = 0
        Dim drv As DataRowView
        Dim dr As DataRow

        ' An empty box counts as one piece, and the box then shows "1".
        If txtBrojKomada.Text = "" Then
            txtBrojKomada.Text = "1"
        End If

        ' Val reads only the leading number, so "3x" gives 3 and text with no number gives 0,
        ' which sets every scaled NarKol to zero.
        Broj_komada = Val(txtBrojKomada.Text)

        Dim NormVr As Object = 0

        UkVr = 0
        UkNormVrijed = 0
        UkIzdNormVr = 0

        For Each drv In RadniNaloziDV  'petlja koja prolazi kroz sve slogove u tabeli
            dr = drv.Row

            If Not IsDBNull(dr("NormKol")) Then

                ' Example: NormKol 2 with 5 pieces gives NarKol 10, and with Jed_cj 1.5 NormVrijed
                ' becomes 15. Rows whose NormKol is null or not positive keep their values.
                If dr("NormKol") > 0 Then
                    dr("NarKol") = dr("NormKol") * Broj_komada
                    dr("NormVrijed") = dr("NarKol") * dr("Jed_cj")
                    dr.EndEdit()
                End If

            End If

        Next
        IzrUk()
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub btnDodTekst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodTekst.Click
        Dim ff As New frmDodTekst
        ff.ShowDialog()
        ff.Dispose()
    End Sub
    Public Sub SpremiDataSetRadniNalozi()
        Try
            ' Commits the edit in progress so that HasChanges can see it.
            Me.BindingContext(dsRadniNalog.Tables("RadniNalozi")).EndCurrentEdit()

            If dsRadniNalog.HasChanges = True Then

                Cursor.Current = Cursors.WaitCursor
                Dim FenmeFen As New RensaVia.FenmeFen()
                If PREKO_WEB_SERVISA = True Then
                    Dim myCredential As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    FenmeFen.PreAuthenticate = True
                    FenmeFen.Credentials = myCredential
                    ' The endpoint is built from IP_webservisa, and PreAuthenticate sends the
                    ' credentials with the first request.
                    FenmeFen.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    FenmeFen.UpdateDst(Me.StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                Else
                    DAcc.UpdateDstLok(Me.StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                End If
            End If

        Catch ex As Exception
            ' Any failure in committing or saving is only shown to the user as its message.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        If chkOmogIzm.Checked Then
            MsgBox("Omogućene izmjene kolona:" & vbCr & "'Izdana količina'" & vbCr & "'Izdato po normativu'")
            ' Checking the box unlocks IzdKolN and Kolicina for editing, and unchecking it locks
            ' them again.
            C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item("IzdKolN").Locked = False
            C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item("Kolicina").Locked = False
        Else
            C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item("IzdKolN").Locked = True
            C1TrueDBGrid1.Splits.Item(0, 0).DisplayColumns.Item("Kolicina").Locked = True
        End If
    End Sub

    Private Sub Table3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Table3.Click

    End Sub
End Class
