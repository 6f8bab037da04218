Imports DataAccessLayer

Partial Public Class frmOtpis
    Inherits System.Windows.Forms.Form

    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Private UcitavanjeNeuspjelo As Boolean = False


    ''' <summary>
    ''' DUGME selects the path: True saves the document, False asks before discarding. If any step
    ''' throws, the message is shown and e.Cancel is set, so the form stays open and
    ''' ZDekl.PONISTI keeps its previous value.
    ''' </summary>
    Private Sub frmOtpis_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Rezultat As Object
        Try
            If UcitavanjeNeuspjelo Then
                If NOVIDOK Then PONISTI = True
                Exit Sub
            End If
            If DUGME = True Then                '******* OK *****
                ' An existing document closes without saving unless editing was enabled with
                ' chkOmogIzm.
                If NOVIDOK = False Then If chkOmogIzm.Checked = False Then Exit Sub
                ' A failed check keeps the form open so the user can correct the entries.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()  'ako je datum dokumenta neispravan  doći će se ovo
                    Exit Sub
                End If
                Rezultat = txtDatum.Text
                If NOVIDOK = True Then
                    ' DateValue compares only the date part. Mode 1 is used only when a new
                    ' document keeps its starting date; a changed date uses mode 2.
                    If DateValue(Rezultat) <> DateValue(PocetniDatum) Then
                        RbTK = OdrediRbTKN(Rezultat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    Else
                        RbTK = OdrediRbTKN(Rezultat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)
                    End If
                Else
                    ' An existing document keeps its current RbTK unless its date was changed.
                    If DateValue(Rezultat) <> DateValue(PocetniDatum) Then RbTK = OdrediRbTKN(Rezultat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                End If
                If RbTK = Nothing Then RbTK = OdrediRbTKN(Rezultat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2) 'ako nema takvog datuma (zadnji slučaj)
                IzrUk()
                ' Lines are saved and deleted lines handled before turnover and purchase value are
                ' calculated from DokStavke; SpremiDataSet runs last so it stores those results.
                Spremi()
                SrediObrisaneStavke()
                ObračunajPrometDokumenta(14, Me, dsOtpis.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsOtpis.Tables("DokStavkeZpc"), ZDekl.IDB)
                IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                SpremiDataSet()
                ' This is reached only after every save step succeeded.
                ZDekl.PONISTI = False
            End If
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od novog otpisa?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                Else
                    ZDekl.PONISTI = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            e.Cancel = True
        End Try

    End Sub

End Class
