''' <summary>
''' A dialog where the user ticks document types and, on confirmation, builds three shared values in
''' ZDekl: a comma-separated list of type names for display, a SQL fragment that filters Tip with
''' IN, and a record-selection formula over {DokStavke.Tip} holding the same type codes.
''' ZDekl.PONISTI signals the outcome: it is True after Load or btnIzlaz and becomes False only when
''' btnPreslikaj has built non-empty filters. Closing the window any other way leaves the values set
''' by Load, so the selection counts as cancelled.
''' </summary>
Public Class frmDokumentiDnevnik

    ''' <summary>
    ''' Starts every opening as cancelled with empty filters; strDnevnikDok is not cleared here, but
    ''' both buttons reset it before use.
    ''' </summary>
    Private Sub frmDokumentiDnevnik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ZDekl.SQLDnevnikDok = ""
        ZDekl.SQLRPDnevnikDok = ""
        ZDekl.PONISTI = True

    End Sub

    Private Sub chkInvPlus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvPlus.CheckedChanged

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click
        ' strDnevnikDok must start empty because each block below tests it to decide whether a ",
        ' " separator is needed, and the final check uses it to detect that nothing was ticked.
        ZDekl.strDnevnikDok = ""
        ' Each ticked box appends its type code plus a trailing comma to both fragments; the extra
        ' comma is trimmed after the last block. Codes appear in the order of these If blocks, not
        ' in numeric order.
        ZDekl.SQLDnevnikDok = " AND Tip in ("
        ZDekl.SQLRPDnevnikDok = "{DokStavke.Tip} In ["
        If chkPocStanje.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "početno stanje"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "početno stanje"
            End If
            ' 0.ToString gives "0" while Str(0) gives " 0" with a leading sign space, so the two
            ' fragments list the same codes with different spacing.
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 0.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(0) + ","
        End If
        If chkPrimke.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "primke"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "primke"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 1.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(1) + ","
        End If
        If chkPOVRATNICEPROD.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "povratnice prod.robe"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "povratnice prod.robe"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 6.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(6) + ","
        End If
        If chkInvPlus.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "inventure+"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "inventure+"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 17.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(17) + ","
        End If
        If chkOtpremnice.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "otpremnice"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "otpremnice"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 5.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(5) + ","
        End If
        If chkOtpisi.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "otpisi"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "otpisi"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 14.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(14) + ","
        End If
        If chkPovNab.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "povratnice nab.robe"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "povratnice nab.robe"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 8.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(8) + ","
        End If
        If chkMedjuskladisnice.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "međuskladišnice"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "međuskladišnice"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 2.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(2) + ","
        End If
        If chkIzdat.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "izdatnice"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "izdatnice"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 23.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(23) + ","
        End If
        If chkInvMinus.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "inventure-"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "inventure-"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 18.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(18) + ","
        End If
        If chkNivelacije.Checked = True Then
            If ZDekl.strDnevnikDok = "" Then
                ZDekl.strDnevnikDok = "nivelacije"
            Else
                ZDekl.strDnevnikDok = ZDekl.strDnevnikDok + ", " + "nivelacije"
            End If
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + 3.ToString + ","
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + Str(3) + ","
        End If

        ' With no box ticked, both filters are cleared and the form stays open; PONISTI keeps the
        ' True set in Load.
        If ZDekl.strDnevnikDok = "" Then
            MsgBox("Niste označili ni jednu vrstu dokumenata.")
            ZDekl.SQLDnevnikDok = ""
            ZDekl.SQLRPDnevnikDok = ""
        Else
            ' Worked example: with only chkPrimke and chkOtpremnice ticked, " AND Tip in (1,5,"
            ' becomes " AND Tip in (1,5)" and "{DokStavke.Tip} In [ 1, 5," becomes
            ' "{DokStavke.Tip} In [ 1, 5]". The trim is safe here because at least one code, and
            ' so one trailing comma, was appended.
            ZDekl.SQLDnevnikDok = Strings.Left(ZDekl.SQLDnevnikDok, Len(ZDekl.SQLDnevnikDok) - 1)
            ZDekl.SQLDnevnikDok = ZDekl.SQLDnevnikDok + ")"
            ZDekl.SQLRPDnevnikDok = Strings.Left(ZDekl.SQLRPDnevnikDok, Len(ZDekl.SQLRPDnevnikDok) - 1)
            ZDekl.SQLRPDnevnikDok = ZDekl.SQLRPDnevnikDok + "]"
            ' PONISTI goes False only here, after both fragments are complete, so False always
            ' comes with filled filters.
            ZDekl.PONISTI = False
            Me.Close()
        End If
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Cancelling clears all three values and sets PONISTI True, so no partial selection
        ' survives the close.
        ZDekl.strDnevnikDok = ""
        ZDekl.SQLDnevnikDok = ""
        ZDekl.SQLRPDnevnikDok = ""
        ZDekl.PONISTI = True
        Me.Close()
    End Sub
End Class
