' Makes sure a SQL Server database named by TInit exists, then creates a Pomoc table in it if that
' table is missing. Each script goes either to the web service or to the local data layer,
' depending on PREKO_WEB_SERVISA. The database script must run first because the table script
' opens with USE on that database.
Option Strict Off
Option Explicit On

Imports DataAccessLayer
Imports System.IO.StringWriter
Imports Proizvodnja.ClsFunkcWeb

Partial Module Funkcije

#Region "Baza za upute - Pomoc"
    Public Sub FormirajBazuAdPomoc(ByVal TInit As Object)
        Try
            ' Doubling ] keeps the name whole inside brackets, so a]b becomes [a]]b].
            Dim ImeBaze As String = ("" & TInit).Replace("]", "]]")
            ' Doubling quotes keeps the name whole inside a string literal, so O'Neil becomes
            ' 'O''Neil'.
            Dim ImeBazeTekst As String = ("" & TInit).Replace("'", "''")
            Dim BazaAdPomocSQL As String
            BazaAdPomocSQL = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & "WHERE Name = '" + ImeBazeTekst + "')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE DATABASE [" + ImeBaze + "]" & vbNewLine & "END"
            Dim WebServis As New RensaVia.FenmeFen
            Dim adnetcredential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            WebServis.PreAuthenticate = True
            WebServis.Credentials = adnetcredential
            ' Any result other than 5 only shows a message; the table script below still runs.
            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = adnetcredential
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web service returns a string, so it is compared with "5"; the local call is
                ' compared with the number 5.
                If WebServis.obaviSQLkomandu(BazaAdPomocSQL, TConnStr) <> "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(BazaAdPomocSQL, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If

            Dim PomocSQL As String
            ' The sysobjects check by name makes a repeated call leave an existing Pomoc table
            ' untouched.
            PomocSQL = "USE [" + ImeBaze + "]" & vbNewLine & "IF NOT EXISTS (SELECT * FROM [" + ImeBaze + "].dbo.sysobjects " & "WHERE Name = 'Pomoc') " & "BEGIN" & vbNewLine & _
                        "CREATE TABLE Pomoc (" & _
                        "Counter bigint IDENTITY," & _
                        "ID BigInt," & _
                        "RBSort double precision," & _
                        "Ime NVarChar(30)," & _
                        "Tekst NVarChar(30)," & _
                        "AdresaHTML NVarChar(200)," & _
                        "ParentChild Int," & _
                              "CONSTRAINT [ID_Counter] PRIMARY KEY CLUSTERED" & _
                              "(Counter))" & _
                        "END"
            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = adnetcredential
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(PomocSQL, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu AdPomoc/Pomoc.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(PomocSQL, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu AdPomoc/Pomoc.")
                End If
            End If

        Catch ex As Exception
            ' An exception from either script skips any remaining step and only shows its message.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
#End Region

End Module
