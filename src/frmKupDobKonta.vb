''' <summary>
''' Asks whether to add a customer's or supplier's ledger accounts to the chart of accounts,
''' choosing the prompt and account number from the shared TIPP and InoTipPartnera values on load.
''' OK opens frmPojKonto once for each ticked checkbox, passing the account and partner name through
''' the shared NOVI, PreslKonto and preslOpis. After each dialog it reads PONISTI; a cancelled
''' dialog stops the sequence with this form still open. Each closing button leaves its own PONISTI
''' value (OK 1, No 2, Cancel True) as the outcome.
''' </summary>
Public Class frmKupDobKonta
    ''' <summary>
    ''' Flags record which accounts were already added, so a later OK press after a cancel does not
    ''' reopen a dialog that already succeeded.
    ''' </summary>
    Dim Knt1Pridodat, Knt2Pridodat
    Private Sub frmKupDobKonta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Knt1Pridodat = False
        Knt2Pridodat = False
        If TIPP = 1 Then 'Od kupca
            Label1.Text = "Želite li pridodati i pripadajuća konta za tog kupca u kontni okvir?"
            lblKonto1.Text = "Kupac"
            ' The account number is the prefix joined to the partner number; with strings, "120"
            ' and "45" give "12045".
            TKntKupZem = KupKonto + StrBrojPartnera
        Else
            Label1.Text = "Želite li pridodati i pripadajuća konta za tog dobavljača u kontni okvir?"
            If InoTipPartnera = 1 Then 'Od inozemstva
                lblKonto1.Text = "Dobavljač"
                TKntKupZem = DobKonto + StrBrojPartnera
            End If
        End If
        txtKonto1.Text = TKntKupZem
        chkKonto1.Checked = True
        chkKonto2.Checked = True
        Prevedi(Me, 0, JEZIK)
        SrediDugmadImages(Me)

    End Sub

    ''' <summary>
    ''' Swallowing every key keeps the account box read-only while leaving its text selectable.
    ''' </summary>
    Private Sub txtKonto1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKonto1.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtKonto1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKonto1.TextChanged

    End Sub

    Private Sub txtKonto2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKonto2.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtKonto2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKonto2.TextChanged

    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnNe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNe.Click
        PONISTI = 2
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If chkKonto1.Checked Then
            If Knt1Pridodat = False Then
                NOVI = True
                PreslKonto = TKntKupZem
                preslOpis = ImePartnera
                Dim frm As New frmPojKonto
                frm.ShowDialog()
                frm.Dispose()
                ' frmPojKonto reports success by leaving PONISTI False.
                If PONISTI = False Then
                    Knt1Pridodat = True
                Else : Exit Sub
                End If
            End If
        End If
        If chkKonto2.Checked Then
            If Knt2Pridodat = False Then
                NOVI = True
                PreslKonto = TKntKupZem
                preslOpis = ImePartnera
                Dim frm As New frmPojKonto
                frm.ShowDialog()
                frm.Dispose()
                If PONISTI = False Then
                    Knt2Pridodat = True
                Else : Exit Sub
                End If
            End If
        End If
        ' Reached only when every ticked account was added or already added before.
        PONISTI = 1
        Me.Close()
    End Sub
End Class
