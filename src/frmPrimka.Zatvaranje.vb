' Runs the checks and saves of this form when it closes, steered by DUGME. When DUGME is True it
' may skip saving, validates, checks the partner, picks Dekl.RbTK from the entered date, then
' recalculates, saves and posts the document. When DUGME is False it asks for confirmation and
' sets ZDekl.PONISTI on Yes. Any exception keeps the form open and shows its message.
Imports DataAccessLayer
Imports C1.Win.C1TrueDBGrid
Imports BHBut

Partial Public Class frmPrimka
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region
    Private Sub frmPrimka_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If DUGME = True Then
                ' For an existing document with chkOmogIzm unchecked, the form closes with nothing
                ' saved and OTVOBRCN reset to False.
                If Dekl.NOVIDOK = False Then
                    ZDekl.OTVOBRCN = True
                    If chkOmogIzm.Checked = False Then
                        ZDekl.OTVOBRCN = False
                        Exit Sub
                    End If
                End If

                ' Any positive Kontrola result cancels closing, and a KONTR of 2 returns focus to
                ' the date field.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                Else
                    KontrolaPartnera()

                    ' KontrolaPartnera can set ZDekl.PONISTI, and if it is True closing is
                    ' cancelled with focus on txtDobavljac.
                    If ZDekl.PONISTI = True Then
                        txtDobavljac.Focus()
                        e.Cancel = True
                        Exit Sub
                    Else
                        Dim dt As Object
                        dt = txtDatum.Text
                        ' The last OdrediRbTKN argument is 2 when the date differs from
                        ' PocetniDatum and 1 when a new document keeps it. An existing document
                        ' with an unchanged date keeps its RbTK unless that is Nothing.
                        If Dekl.NOVIDOK = True Then
                            If DateValue(dt) <> DateValue(PocetniDatum) Then
                                Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(dt, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)

                            Else
                                Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(dt, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)

                            End If
                        Else
                            If DateValue(dt) <> DateValue(PocetniDatum) Then
                                Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(dt, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                            End If
                        End If
                        If Dekl.RbTK = Nothing Then
                            Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(dt, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                        End If


                        ' Totals are computed before the save and turnover posting that use them,
                        ' and PONISTI is cleared before SpremiDataSet.
                        IzrUk()
                        Spremi()
                        SrediObrisaneStavke()

                        SkladisneFunkcije.ObračunajPrometDokumenta(1, Me, dsPrimka.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsPrimka.Tables("DokStavkeZpc"), ZDekl.IDB)

                        SkladisneFunkcije.IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                        ZDekl.PONISTI = False
                        SpremiDataSet()
                    End If
                End If

            End If

            If DUGME = False Then
                ' Answering No cancels the close.
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove primke?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                Else : ZDekl.PONISTI = True

                End If
            End If

            Exit Sub
        Catch Ex As Exception
            ' e.Cancel is set here, so after an error the window stays open.
            e.Cancel = True
            MessageBox.Show(Ex.Message)
        End Try
    End Sub
#Region " Dodatni kod "

    Private WithEvents DAcc As DataAccess

#End Region

End Class
