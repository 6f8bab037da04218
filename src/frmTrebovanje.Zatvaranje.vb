' Runs when the form closes and, depending on the DUGME flag, either validates and saves the
' document or asks whether to abandon it. The save path runs in a fixed order: Kontrola validates
' the input, then RbTK is chosen from the entered date, then IzrUk, Spremi, SrediObrisaneStavke,
' the turnover calculation for document type 23 and IzracunajIUpisiNV run, and finally
' SpremiDataSet. ZDekl.PONISTI records whether the document ends up cancelled.
Imports Nordaza.PrometDokumenta
Imports DataAccessLayer
Imports SkladisneFunkcije
Imports SkladisneFunkcije.ModuleSkladisne
Imports System.IO.File
Imports System.IO.Directory
Imports System.IO.FileInfo
Imports System.IO.DirectoryInfo
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Math
Imports BHBut
Imports C1.Win.C1TrueDBGrid
Imports Ionic.Zip


Partial Public Class frmTrebovanje

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

#Region "FormClosing"
    Private Sub frmTrebovanje_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If loading failed, a new document is marked cancelled and the form closes without
            ' validating or saving.
            If UcitavanjeNeuspjelo Then
                If Dekl.NOVIDOK Then ZDekl.PONISTI = True
                Exit Sub
            End If

            If DUGME = True Then
                ' For an existing document whose editing checkbox is unticked, OTVOBRCN is cleared
                ' again and the form closes without saving.
                If Dekl.NOVIDOK = False Then
                    ZDekl.OTVOBRCN = True
                    If chkOmogIzm.Checked = False Then
                        ZDekl.OTVOBRCN = False
                        Exit Sub
                    End If
                End If
                ' Any nonzero result from Kontrola keeps the form open, and a KONTR value of 2
                ' puts focus on the date field.
                If Kontrola() > 0 Then
                    e.Cancel = True
                    If KONTR = 2 Then txtDatum.Focus()
                    Exit Sub
                End If

                Dim keydatum As Object = txtDatum.Text
                ' A new document always gets a number, using mode 2 if the date differs from
                ' PocetniDatum and mode 1 otherwise; an existing document is renumbered only when
                ' its date changed.
                If Dekl.NOVIDOK = True Then
                    If DateValue(keydatum) <> DateValue(PocetniDatum) Then
                        Dekl.RbTK = OdrediRbTKN(keydatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    Else
                        Dekl.RbTK = OdrediRbTKN(keydatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 1)
                    End If
                Else
                    If DateValue(keydatum) <> DateValue(PocetniDatum) Then
                        Dekl.RbTK = OdrediRbTKN(keydatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                    End If
                End If


                ' Fallback so that RbTK is set before anything is saved.
                If Dekl.RbTK = Nothing Then
                    Dekl.RbTK = OdrediRbTKN(keydatum, TrgKnjDV, TrgKnjCM, ZDekl.IDB, 2)
                End If

                IzrUk()
                Spremi()
                SrediObrisaneStavke()
                ObračunajPrometDokumenta(23, Me, dsTrebovanje.Tables("DokStavke"), DokStavkeDV, DokStavkeCM, RobaDV, RobaCM, dsTrebovanje.Tables("DokStavkeZpc"), ZDekl.IDB)
                ' GTIP is set to 23 after the turnover calculation and before IzracunajIUpisiNV.
                Dekl.GTIP = 23
                IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                SpremiDataSet()
                ZDekl.PONISTI = False
            End If

            ' Answering No keeps the form open, while Yes marks the document cancelled and lets
            ' the form close.
            If DUGME = False Then

                If MessageBox.Show("Jeste li sigurni da želite odustati od nove izdatnice?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                    e.Cancel = True
                Else
                    ZDekl.PONISTI = True
                End If
            End If

        Catch ex As Exception
            ' The error is shown and e.Cancel is set, so the form stays open.
            e.Cancel = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

End Class
