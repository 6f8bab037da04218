' Decides whether the goods database for the current firm and year exists, building its name from
' global settings and asking either the FenmeFen web service or the local data layer, chosen by
' PREKO_WEB_SERVISA.
Imports System.Data.SqlClient
Imports Proizvodnja.DB
Imports Proizvodnja.ZTip
Imports Proizvodnja.RensaVia
Imports DataAccessLayer
Imports System.Net
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols




Partial Module Funkcije

#Region "Rob"


    ''' <summary>
    '''  Provjerava da li je baza robe vec kreirana na odredjenom serveru
    ''' </summary>
    Public Function RobPostoji()
        Try
            Dim SQLRobPostoji As String, ImeBaze, Rezultat, Rezultat2
            Dim poruka As String

            If TImeKrsnk = "Extol" Then
                ' For firm 3 and year 2020 this gives PrefiksBaza + "EXT_RobZ3_2020"; the other
                ' branches change only the middle part.
                ImeBaze = PrefiksBaza + "EXT_RobZ" + RbFirme.ToString + "_" + GODINA.ToString
            ElseIf TImeKrsnk = "BRALAREN" Then
                ImeBaze = PrefiksBaza + "BRALAREN_Rob" + RbFirme.ToString + "_" + GODINA.ToString
            Else
                ImeBaze = PrefiksBaza + "RobZ" + RbFirme.ToString + "_" + GODINA.ToString
            End If

            Dim adc As New FenmeFen
            Dim cred As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

            adc.PreAuthenticate = True
            adc.Credentials = cred

            If PREKO_WEB_SERVISA = True Then

                adc.PreAuthenticate = True
                adc.Credentials = cred
                ' The endpoint is set only on the web path, built from IP_webservisa.
                adc.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                Rezultat2 = adc.BazaPostoji(ImeBaze, TConnStr)

                ' Only the reply "5" counts as found; any other reply becomes 0.
                If Rezultat2 <> "5" Then
                    Rezultat = 0
                Else
                    Rezultat = 5
                End If

            Else

                ' The local check returns its numeric code directly.
                Rezultat = DAcc.BazaPostojiLok(ImeBaze, TConnStr)

            End If

            RobPostoji = False
            ' Codes 0 and 1 mean missing; any other code, such as 5, means the database exists.
            If Rezultat = 0 Or Rezultat = 1 Then RobPostoji = False Else RobPostoji = True

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown.
            MessageBox.Show(ex.Message)
        End Try
    End Function

#End Region

#Region "Banka izvodi"

#End Region

End Module
