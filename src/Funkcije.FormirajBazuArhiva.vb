' Makes sure an archive database, named from ZDekl.PrefiksBaza plus "Arhiva", exists on the SQL
' Server and holds the tables ListaArhiva, DnevneArhive and Arhive. Each of four SQL batches goes
' either to the ws web service or to DAcc for local execution, depending on
' ZDekl.PREKO_WEB_SERVISA, with TConnStr as the connection string. A result other than 5 only
' shows a message, and the next batch still runs. The database batch must come first, because
' every table batch starts with USE on that database.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports Microsoft.Win32
Imports BHBut
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DataAccessLayer
Imports Proizvodnja.RensaVia
Imports Ionic.Zip

Partial Module Funkcije

#Region "FuncTeska - 1"
    Public Sub FormirajBazuArhiva()
        Try
            Dim vstrSQL As String
            Dim bazaArhiva = ZDekl.PrefiksBaza + "Arhiva"
            ' Bracket-quotes the name for use as an identifier and doubles any "]" so the name
            ' stays one identifier. For example, a prefix of "Ab]" gives "[Ab]]Arhiva]".
            Dim bazaArhivaSql As String = "[" & Replace(CStr(bazaArhiva), "]", "]]") & "]"
            ' Doubles single quotes so the name can sit inside the quoted literal in the WHERE
            ' clause of the existence check.
            Dim bazaArhivaLit As String = Replace(CStr(bazaArhiva), "'", "''")
            ' The IF NOT EXISTS check against master..sysdatabases makes a repeated run leave an
            ' existing database untouched.
            vstrSQL = ("IF NOT EXISTS (SELECT * FROM master..sysdatabases " & "WHERE Name = '" & bazaArhivaLit & "')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE DATABASE " & bazaArhivaSql & "" & vbNewLine & "END")
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' The credentials and URL are set again before every web call, so each of the four
                ' blocks works on its own.
                Dim Crdntls As Net.NetworkCredential = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Crdntls
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' The web service reports its result as a string, which is compared with "5". The
                ' local path compares a number with 5.
                If ws.obaviSQLkomandu(vstrSQL, TConnStr) <> "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                End If
            Else
                ' A failure here only shows a message; the table batches still run and will fail
                ' on USE if the database is missing.
                If DAcc.obaviSQLkomanduLok(vstrSQL, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE") 'ne moze na SQL Server-e ili msde
                Else
                End If
            End If
            Dim vstrSQLL As String
            ' The existence check runs against sysobjects of the archive database itself. An
            ' existing table is therefore kept as it is, even if its columns differ from this
            ' definition.
            vstrSQLL = ("USE " & bazaArhivaSql & "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " & bazaArhivaSql & ".dbo.sysobjects " & "WHERE Name = 'ListaArhiva') " & "BEGIN" & vbNewLine & "CREATE TABLE ListaArhiva (" & "Counter bigint IDENTITY," & "ID Int," & "RbArh Int," & "Red_br Int," & "Naziv NVarChar(20)," & "Staza NVarChar(300)," & "CONSTRAINT [LA_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END")
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Crdntls As Net.NetworkCredential = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Crdntls
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(vstrSQLL, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/ListaArhiva.")
                Else
                End If
            Else
                If DAcc.obaviSQLkomanduLok(vstrSQLL, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/ListaArhiva.")
                Else
                End If
            End If
            Dim vstrSQLL1 As String
            ' Each table gets its own primary key constraint name (LA_, DA_, ARH_), because
            ' constraint names must be unique within the database schema.
            vstrSQLL1 = ("USE " & bazaArhivaSql & "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " & bazaArhivaSql & ".dbo.sysobjects " & "WHERE Name = 'DnevneArhive') " & "BEGIN" & vbNewLine & "CREATE TABLE DnevneArhive (" & "Counter bigint IDENTITY," & "ID Int," & "IDListArh Int," & "RbArh Int," & "Red_br Int," & "Datum smalldatetime," & "NazivDnArhive NVarChar(30)," & "ZadTri Int," & "CONSTRAINT [DA_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END")
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Crdntls As Net.NetworkCredential = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Crdntls
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(vstrSQLL1, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/DnevneArhive.")
                Else
                End If
            Else
                If DAcc.obaviSQLkomanduLok(vstrSQLL1, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/DnevneArhive.")
                Else
                End If
            End If
            'dodana 21.08.2010. ARHIVA 2
            Dim vstrSQLL2 As String
            ' Follows the same create-if-missing pattern for Arhive. This table holds file name,
            ' path, module, company and year columns alongside its ID fields.
            vstrSQLL2 = ("USE " & bazaArhivaSql & "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " & bazaArhivaSql & ".dbo.sysobjects " & "WHERE Name = 'Arhive') " & "BEGIN" & vbNewLine & "CREATE TABLE Arhive (" & "Counter bigint IDENTITY," & "ID Int," & "IDListArh Int," & "IDDnArh Int," & "Red_br Int," & "Datum smalldatetime," & "ImeFajla NVarChar(50)," & "Staza NVarChar(300)," & "BrModula Int," & "Modul NVarChar(30)," & "BrFirme Int," & "Firma NVarChar(80)," & "Godina Int," & "CONSTRAINT [ARH_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END")
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Crdntls As Net.NetworkCredential = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Crdntls
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(vstrSQLL2, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/Arhive.")
                Else
                End If
            Else
                If DAcc.obaviSQLkomanduLok(vstrSQLL2, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Arhiva/Arhive.")
                Else
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as a failed web call, skips every batch that has not yet run.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region 'FuncTeska - 1

End Module
