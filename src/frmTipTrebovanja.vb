''' <summary>
''' Stores the chosen option in shared Dekl fields when continuing; cancelling closes and leaves
''' ZDekl.PONISTI as the radio handler last set it.
''' </summary>
Public Class frmTipTrebovanja
    Private Sub rbtObično_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtObično.CheckedChanged
        ZDekl.PONISTI = True
    End Sub

    Private Sub btnNastavi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNastavi.Click
        ZDekl.PONISTI = False
        If rbtObično.Checked Then
            ' Type 0 also zeroes both quantity fields; type 1 leaves them.
            Dekl.TIPTREBOVANJA = 0
            Dekl.preslRNKolicina = 0
            Dekl.PreslBROJKOMADA = 0
        Else
            Dekl.TIPTREBOVANJA = 1
        End If
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        Me.Close()
    End Sub
End Class
