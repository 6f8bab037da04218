' Validates and saves the edited document when the form closes, or confirms abandoning it. With
' DUGME set, the handler validates the form, checks the partner, assigns the book entry number,
' totals and saves, posts turnover and purchase values, then saves the dataset. With DUGME clear
' it asks for confirmation. Any exception keeps the form open.
Partial Public Class frmPovratnicaNab
    Inherits System.Windows.Forms.Form

#Region " Kod generiran od Windows Form Designer-a "

    Private WithEvents DAcc As DataAccessLayer.DataAccess
#End Region


    Private Sub frmPovratnicaNab_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If DUGME = True Then
                If Dekl.NOVIDOK = False Then
                    ' An existing document is only validated and saved when editing was enabled,
                    ' otherwise the form closes without saving.
                    If chkOmogIzm.Checked = False Then Exit Sub
                End If
                ' A nonzero check result keeps the form open, and KONTR = 2 moves focus to the
                ' date field.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                Else
                    KontrolaPartnera()
                    ' KontrolaPartnera can set ZDekl.PONISTI, which keeps the form open on the
                    ' partner field.
                    If ZDekl.PONISTI = True Then txtDobavljac.Focus() : e.Cancel = True : Exit Sub
                    Dim Dat As Object = txtDatum.Text
                    ' A new document gets its number in mode 1 when the date still equals
                    ' PocetniDatum and in mode 2 otherwise. An existing document is renumbered
                    ' only when its date changed.
                    If Dekl.NOVIDOK = True Then
                        If DateValue(Dat) <> DateValue(PocetniDatum) Then
                            Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(Dat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                        Else
                            Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(Dat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)
                        End If
                    Else
                        If DateValue(Dat) <> DateValue(PocetniDatum) Then Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(Dat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    End If
                    ' Falls back to mode 2 if no number was assigned above.
                    If Dekl.RbTK = Nothing Then Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(Dat, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    IzrUk()
                    Spremi()

                    ' Deleted items are handled after Spremi and before turnover is posted. The
                    ' dataset is written last.
                    SrediObrisaneStavke()
                    SkladisneFunkcije.ObračunajPrometDokumenta(8, Me, dsPovratnicaNab.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsPovratnicaNab.Tables("DokStavkeZpc"), ZDekl.IDB)
                    SkladisneFunkcije.IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)

                    SpremiDataSet()
                    ZDekl.PONISTI = False
                End If
            End If
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od povratnice?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                Else
                    ' PONISTI marks the document as abandoned while the form closes.
                    ZDekl.PONISTI = True
                End If
            End If

        Catch ex As Exception
            ' Errors show a message and keep the form open.
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
