' Lets the user pick one date through shared state: Load parses PocDatum into the picker, and OK
' checks the picker text, writes it back and clears PONISTI. Cancel sets PONISTI but still copies
' the picker text into PocDatum, so callers must check PONISTI.
Imports Proizvodnja.Funkcije
Public Class frmDatum
    ''' <summary>
    ''' True only while Load runs.
    ''' </summary>
    Dim poc


    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        PocDatum = txtPocDatum.Text
        Close()
    End Sub

  

    Private Sub frmPeriod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        poc = True


        ' Date.Parse throws if PocDatum is not a parseable date.
        txtPocDatum.Value = Date.Parse(PocDatum)


        Dim img As Bitmap = CType(btnOK.Image, Bitmap)
        img.MakeTransparent()


        img = CType(btnOdustani.Image, Bitmap)
        img.MakeTransparent()

        poc = False

        Prevedi(Me, 0, JEZIK)
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' PONISTI is cleared before validation, so it stays False even when the date is rejected.
        PONISTI = False
        If IsDate(txtPocDatum.Text) = False Then
            MsgBox(prc("Pogrešno upisan datum."))
            txtPocDatum.Focus()
            Exit Sub
        End If
        PocDatum = txtPocDatum.Text
        Close()
    End Sub

    Private Sub txtPocDatum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPocDatum.ValueChanged

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MsgBox("Ccecca")
    End Sub
End Class
