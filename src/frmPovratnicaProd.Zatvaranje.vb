' Validates and saves a document when the form closes, or asks the user to confirm abandoning it,
' depending on DUGME. The save path runs checks, picks Dekl.RbTK from the date, and then calls
' totals, save, deleted-item cleanup, turnover, dataset save, refresh and value calculation in a
' fixed order. Any exception cancels the close.
Imports System.Globalization.DateTimeFormatInfo
Imports DataAccessLayer
Partial Public Class frmPovratnicaProd
    Inherits System.Windows.Forms.Form

#Region "deklaracije"
    Private WithEvents DAcc As DataAccess
#End Region 'deklaracije

#Region "Formevents"
    Private Sub frmPovratnicaProd_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If DUGME = True Then
                ' An existing document with chkOmogIzm unchecked closes without checks or saving.
                If Dekl.NOVIDOK = False Then If chkOmogIzm.Checked = False Then Exit Sub
                ' A positive Kontrola result keeps the form open, and a KONTR of 2 sends focus to
                ' the date.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                End If
                KontrolaPartnera()
                ' If KontrolaPartnera leaves ZDekl.PONISTI True, the close is cancelled and focus
                ' goes to txtDobavljac.
                If ZDekl.PONISTI = True Then txtDobavljac.Focus() : e.Cancel = True : Exit Sub
                Dim TstDatum As Object = txtDatum.Text
                If Dekl.NOVIDOK = True Then
                    ' The last argument is 2 when the date differs from PocetniDatum and 1 when it
                    ' matches.
                    If Not (DateValue(TstDatum) = DateValue(PocetniDatum)) Then Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TstDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2) Else Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TstDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)
                Else
                    ' An existing document gets a new number only if its date changed.
                    If Not (DateValue(TstDatum) = DateValue(PocetniDatum)) Then Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TstDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                End If
                ' Fallback when no number has been set yet.
                If Dekl.RbTK = Nothing Then Dekl.RbTK = SkladisneFunkcije.OdrediRbTKN(TstDatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                IzrUk()
                Spremi()
                SrediObrisaneStavke()
                SkladisneFunkcije.ObračunajPrometDokumenta(6, Me, dsPovratnicaProd.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsPovratnicaProd.Tables("DokStavkeZpc"), ZDekl.IDB)
                SpremiDataSet()
                Funkcije.RefreshTable(dsPovratnicaProd, "DokStavke", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
                Dekl.GTIP = 6
                SkladisneFunkcije.IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                ' The dataset is saved a second time, after IzracunajIUpisiNV has run on the
                ' refreshed items.
                SpremiDataSet()
                ZDekl.PONISTI = False
            End If
            If DUGME = False Then
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove povratnice?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                Else
                    ' A confirmed cancel sets ZDekl.PONISTI to True.
                    ZDekl.PONISTI = True
                End If
            End If
        Catch ex As Exception
            ' An exception is shown and the form stays open, so the edits are not lost when a save
            ' step fails.
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region 'Formevents

End Class
