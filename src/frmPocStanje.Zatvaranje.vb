' Decides what happens when the form closes, based on DUGME. When DUGME is True, it runs a fixed
' sequence of totals, saves and calculations. When DUGME is False, it asks the user to confirm
' abandoning and may cancel the close.
Partial Public Class frmPocStanje
    Inherits System.Windows.Forms.Form

    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' When True, closing exits at once with no saving and no confirmation prompt.
    ''' </summary>
    Private UcitavanjeNeuspjelo As Boolean = False

    Private Sub frmPocStanje_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If UcitavanjeNeuspjelo Then Exit Sub

            ' An existing record (NOVOPOCST False) is saved only when chkOmogIzm is checked;
            ' otherwise the form closes without saving.
            If DUGME = True Then
                If NOVOPOCST = False Then
                    If chkOmogIzm.Checked = False Then
                        Exit Sub
                    End If
                End If
                Dim RbdOKN As Object = txtDatum.Text
                ' RbTK is derived from the date text before IzrUk, Spremi and the later calls run.
                RbTK = OdrediRbTKN(RbdOKN, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 0)
                IzrUk()
                Spremi()
                SrediObrisaneStavke()
                ObračunajPrometDokumenta(0, Me, dsPocStanje.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsPocStanje.Tables("DokStavkeZpc"), ZDekl.IDB) '28.10.2008.
                IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV) '13.02.2009.
                SpremiDataSet() '25.04.2009.
            End If
            If DUGME = False Then
                ' Answering No sets e.Cancel so the form stays open; Yes lets it close with
                ' PONISTI set.
                If MessageBox.Show("Jeste li sigurni da želite odustati od početnog stanja?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                Else
                    PONISTI = True '26.04.2017. Radi brisanja obrisanih stavki za starog korisnika (ujedno isključuje sortiranje na frmDUplaz)
                End If
            End If
        Catch ex As Exception
            ' e.Cancel is set here, so after the message the form stays open if saving
            ' stopped partway.
            MessageBox.Show(ex.Message)
            e.Cancel = True
        End Try
    End Sub
End Class
