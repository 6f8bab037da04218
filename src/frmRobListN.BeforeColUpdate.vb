Imports Proizvodnja.Funkcije
Imports System.Data.OleDb

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the typed value of the edited column against lookup lists or existing codes before
    ''' the grid commits it; setting e.Cancel rejects the value and keeps the cell in edit mode.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) _
    Handles C1TrueDBGrid1.BeforeColUpdate

        Dim xcell = C1TrueDBGrid1.Col
        Dim xcol, xRet
        Dim xrow = C1TrueDBGrid1.Row

        ' Col is a display-column index, so it is mapped through split 0 to the bound field name
        ' that the checks below compare against.
        xcol = C1TrueDBGrid1.Splits(0).DisplayColumns(xcell).DataColumn.DataField

        If xcol = "SifraGrupe" Then
            Dim xSifraGrupe = C1TrueDBGrid1.Columns(xcol).Text
            If Trim(xSifraGrupe) <> "" Then
                ' A result of -1 is treated as "group code not in the list"; blank input skips the
                ' check.
                xRet = _findRowJedanPoJedan0(xSifraGrupe, "Sifra", ListGrpCM, ListGrpDV)
                If xRet = -1 Then
                    MsgBox("Šifra grupe " + xSifraGrupe + " se ne nalazi u listi grupa.")
                    e.Cancel = True
                End If
            End If
        End If

        If xcol = "Sifra" Then
            If ZDekl.DEMO = True Then
                ' In demo mode a new code is refused once the view already holds 10 rows, and Exit
                ' Sub skips the duplicate check.
                If RobaDV.Count >= 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka." & Chr(13) & Chr(13) & "Pritisnite Esc.", MsgBoxStyle.OkOnly, "Nordaza")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            Dim xSifra = C1TrueDBGrid1.Columns(xcol).Text
            If Trim(xSifra) <> "" Then
                ' A True result from KontrolaSifre cancels the edit as a duplicate code.
                If KontrolaSifre(xSifra) = True Then
                    MsgBox("Šifra " + xSifra + " je već upotrijebljena ")
                    e.Cancel = True
                End If
            End If
        End If

        If xcol = "Tbr" Then
            Dim xTbrText = C1TrueDBGrid1.Columns(xcol).Text
            If Trim(xTbrText) <> "" Then
                xRet = _findRowJedanPoJedan0(xTbrText, "Tbr", ListTbrCM, ListTbrDV)
                If xRet = -1 Then
                    MsgBox("Tarifni broj " + xTbrText + " se ne nalazi u listi tarifnih broheva.")
                    e.Cancel = True
                Else
                    ' Moving the list's position makes Current return the matched tariff row.
                    ListTbrCM.Position = xRet
                    Dim ROWV As DataRowView = CType(ListTbrCM.Current, DataRowView)
                    Dim ROW As DataRow = ROWV.Row
                    Dim xTbr = ROW("Tbr")
                    preslStopaPDV = ROW("StopaPDV")
                    ' A null excise rate is stored as 0.
                    If IsDBNull(ROW("StopaPPotr")) = False Then
                        preslStopaPPotr = ROW("StopaPPotr")
                    Else
                        preslStopaPPotr = 0
                    End If
                    ' Later matches win: if the rate equals StopaPDVP, the type becomes "Po stopi
                    ' 2", and a rate of 0 ends as "Oslobođeno poreza"; a rate matching none leaves
                    ' preslTipPoreza unchanged.
                    If preslStopaPDV = ZDekl.StopaPDV Then preslTipPoreza = "Po stopi 1"
                    If preslStopaPDV = ZDekl.StopaPDVP Then preslTipPoreza = "Po stopi 2"
                    If preslStopaPDV = ZDekl.StopaPDVPolj Then preslTipPoreza = "Po stopi 3"
                    If preslStopaPDV = 0 Then preslTipPoreza = "Oslobođeno poreza"
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Nothing is cancelled here, so every insert goes ahead.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeInsert(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles C1TrueDBGrid1.BeforeInsert

        Dim ua

    End Sub


End Class
