' Gathers filter criteria (documents, articles, product group and partner) into shared variables.
' Each button opens a modal picker form. After the picker closes, the shared PONISTI flag tells
' whether it was confirmed (False) or canceled (True), and the handler updates its label from
' other shared values, then sets PONISTI back to True. Closing through btnPreslikaj reports
' confirmation to the caller, while btnIzlaz clears every shared filter value.
Imports System.Data.SqlClient
Public Class frmIzdvajanjaDnevnik

    Private Sub frmIzdvajanjaDnevnik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PONISTI starts True, so any close other than btnPreslikaj reaches the caller as a
        ' cancel.
        PONISTI = True
        lblDokumenti.Text = strDnevnikDok
        lblArtikli.Text = strDnevnikArt
        lblGrupa.Text = PreslSifraGrupe
        ' ImePartnera may hold a database null from an earlier lookup, so it is replaced with an
        ' empty string before it goes into the label.
        If IsDBNull(ImePartnera) Then
            ImePartnera = ""
        End If
        lblKupDob.Text = ImePartnera
    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        ' The TextBox1 text is stored for the caller, and PONISTI set to False marks the dialog as
        ' confirmed.
        PreslIdDnevnik = TextBox1.Text
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click

        ' Both the SQL fragments and the RP fragments are cleared, so a later run carries no
        ' leftover criteria.
        strDnevnikDok = ""
        SQLDnevnikDok = ""
        SQLRPDnevnikDok = ""
        strDnevnikArt = ""
        SQLDnevnikArt = ""
        SQLRPDnevnikArt = ""
        PreslSifraGrupe = ""
        strDnevnikKupDob = ""
        strRPDnevnikKupDob = ""
        ImePartnera = ""
        PONISTI = True
        Me.Close()
    End Sub

    Private Sub btnArtikli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArtikli.Click

        'daje broj artikla za DNEVNIK PROIZVODNJE

        Dim FM4 As frmIzbArt
        Dim privremena
        ' The group code is saved because the article picker may overwrite PreslSifraGrupe, and it
        ' is restored whatever the picker's result.
        privremena = PreslSifraGrupe
        STAMPKARTICE = 0
        PRESLIKAJ = True
        PRIKAZUJUSLUGE = False
        FM4 = New frmIzbArt
        FM4.ShowDialog()
        FM4.Dispose()

        If PONISTI = False Then
            lblArtikli.Text = strDnevnikArt
        Else
            lblArtikli.Text = ""
        End If
        PreslSifraGrupe = privremena
        PONISTI = True
    End Sub

    Private Sub btnDokumenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDokumenti.Click
        Dim FM As frmDokumentiDnevnik


        FM = New frmDokumentiDnevnik
        FM.ShowDialog()
        FM.Dispose()

        If PONISTI = False Then
            lblDokumenti.Text = strDnevnikDok
        Else
            lblDokumenti.Text = "Svi"
        End If
        PONISTI = True
    End Sub

    Private Sub btnGrupa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrupa.Click
        Dim FM As frmGrupe

        FM = New frmGrupe
        FM.ShowDialog()
        FM.Dispose()
        ' If the group code is empty after the picker closes, the label and PONISTI are left
        ' unchanged.
        If PreslSifraGrupe = "" Then Exit Sub
        If PONISTI = False Then
            lblGrupa.Text = PreslSifraGrupe
        Else
            lblGrupa.Text = ""
            PreslSifraGrupe = ""
        End If
        PONISTI = True
    End Sub

    Private Sub btnKupDob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKupDob.Click
        Dim FM As frmListKupDob

        Try
            KUPDOB = 0
            PRESLPARTN = True

            FM = New frmListKupDob
            FM.ShowDialog()
            FM.Dispose()

            If PONISTI = False Then
                ' The same partner id produces two fragments: a SQL condition and a braced-field
                ' report formula. For example, id 42 gives " AND IDPartn=42".
                strDnevnikKupDob = " AND IDPartn=" & IDPartnPartnera.ToString
                strRPDnevnikKupDob = " AND {DokStavke.IDPartn}= " & IDPartnPartnera.ToString

                lblKupDob.Text = ImePartnera
            Else
                ImePartnera = ""
                strDnevnikKupDob = ""
                strRPDnevnikKupDob = ""
                lblKupDob.Text = ""
            End If
        Catch ex As Exception
            ' The error is shown, and PONISTI is still reset afterwards.
            MessageBox.Show(ex.Message)
        End Try
        PONISTI = True

    End Sub

End Class
