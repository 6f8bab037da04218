Imports Proizvodnja.Funkcije
Imports DataAccessLayer.AccessDB
Imports C1.Win.C1TrueDBGrid
Imports System.Windows.Forms
Imports System.Type
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports StringFunctions
Imports Proizvodnja.StringFunctions

Partial Module Funkcije

    ''' <summary>
    ''' Makes sure a SQL Server database with the given name exists, then creates nine tables in it
    ''' (Firme, Skladista, Valute, Tecajevi, UredTab, TBaze, Dummy, KamStope and MailPodaci), but
    ''' only those that are not already there. Each T-SQL batch goes either to the FenmeFen web
    ''' service or to DAcc.obaviSQLkomanduLok, depending on PREKO_WEB_SERVISA, and both receive
    ''' TConnStr. A reply of 5 counts as success. Any other reply only raises a message box, and the
    ''' next batch still runs. The order matters: the database batch runs first, and every later
    ''' batch switches into that database with USE before checking for and creating its table. Any
    ''' exception skips all remaining batches and only shows its message, so the caller learns
    ''' nothing.
    ''' </summary>
    Public Sub FormirajBazuKnjig(ByVal TImeKnjg)
        Try
            Dim Cmd As String
            ' One credential object is built from CrdntKorisnIme and CrdntLozinka. The same object
            ' is reused for the proxy and for every web-service call below.
            Dim CredentialCache As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ' ImeSql doubles each single quote so the name can sit inside the quoted literal of
            ' the sysdatabases check. For example, Ana's becomes Ana''s and stays a single string
            ' value.
            Dim ImeSql As String = Replace(CStr(TImeKnjg), "'", "''")
            ' ImeIdent wraps the name in brackets and doubles any closing bracket, so it is read
            ' as one identifier in CREATE DATABASE, in USE and in the three-part sysobjects name.
            ' For example, a]b becomes [a]]b].
            Dim ImeIdent As String = "[" & Replace(CStr(TImeKnjg), "]", "]]") & "]"

            ' The master..sysdatabases check lets CREATE DATABASE run only when no database of
            ' that name exists. Calling this again for an existing name therefore leaves that
            ' database as it is.
            Cmd = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
                  "WHERE Name = '" + ImeSql + "')" & vbNewLine & _
                  "BEGIN" & vbNewLine & _
                  "CREATE DATABASE " + ImeIdent + "" & vbNewLine & _
                  "END"

            ' The proxy is created even in local mode, where none of its settings are used. In
            ' web-service mode the same instance is reconfigured before every call.
            Dim WS As New RensaVia.FenmeFen

            ' These assignments are repeated inside every web-service branch with the same
            ' credential object, so the values stay the same throughout.
            WS.PreAuthenticate = True
            WS.Credentials = CredentialCache
            ' The web reply is compared as the string "5", while the local call's result is
            ' compared as the number 5. Both mean the batch ran successfully.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' Here the service reply is shown as it was returned, so the user sees the
                ' service's own text instead of a fixed message.
                Dim Odgovor As String = WS.obaviSQLkomandu(Cmd, TConnStr)
                If Odgovor <> "5" Then
                    MsgBox(Odgovor)
                End If
            Else
                ' A failure here only shows a message. Execution still continues to the table
                ' batches, which all start with USE on this database name.
                If (DAcc.obaviSQLkomanduLok(Cmd, TConnStr)) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' USE switches to the target database, so the table is created there rather than in
            ' whatever database TConnStr opens. The check reads ImeIdent.dbo.sysobjects by Name
            ' only, so an object of any type named Firme also stops the creation. Every table gets
            ' a Counter bigint IDENTITY column as its clustered primary key. Each constraint has
            ' its own name (PK_Counter, SK_Counter and so on) because SQL Server needs constraint
            ' names to be unique within a schema.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                  "WHERE Name = 'Firme') " & _
                  "BEGIN" & vbNewLine & _
                  "CREATE TABLE Firme (" & _
                  "Counter bigint IDENTITY," & _
                  "Rbr Int NOT NULL," & _
                  "Naziv NVarChar(80) NOT NULL," & _
                  "Adresa NVarChar(100)," & _
                  "Grad NVarChar(50)," & _
                  "Sifra NVarChar(4)," & _
                  "Ziroracun NVarChar(100)," & _
                  "GradZirRac NVarChar(80)," & _
                  "Obracun Int," & _
                  "Bod Bigint," & _
                  "Tip Int," & _
                  "TipVelepr Int," & _
                  "MaticniBr NVarChar(20)," & _
                  "OIB NVarChar(30)," & _
                  "PDVBr NVarChar(30)," & _
                  "Sifradjel NVarChar(30)," & _
                  "Nazivdjel NVarChar(30)," & _
                  "NadlPorUp NVarChar(80)," & _
                  "Opcina NVarChar(30)," & _
                  "Zupanija NVarChar(30)," & _
                  "Telefon NVarChar(50)," & _
                  "Mobilni NVarChar(50)," & _
                  "Fax NVarChar(30)," & _
                  "Post_broj NVarChar(7)," & _
                  "Drzava NVarChar(15)," & _
                  "RBMIO NVarChar(20)," & _
                  "Email NVarChar(50)," & _
                  "Vlasnik NVarChar(30)," & _
                  "Www NVarChar(50)," & _
                  "AdresaVlasnika NVarChar(80)," & _
                  "RBPJ Int," & _
                  "Banka NVarChar(30)," & _
                  "StopaPDV double precision," & _
                  "StopaPDVP double precision," & _
                  "StopaPDVPolj double precision," & _
                  "JedZap NVarChar(5)," & _
                  "SifSjed NVarChar(10)," & _
                  "ObvPDVa BIT," & _
                  "UplRnPorez NVarChar(50)," & _
                  "SifOpstSediste NVarChar(15)," & _
                  "SifPlac NVarChar(3)," & _
                  "Model NVarChar(2)," & _
                  "SifRepublike NVarChar(15)," & _
                  "JMBGVlasnika NVarChar(30)," & _
                  "SifSjedFirme NVarChar(10)," & _
                  "NazivPorZast NVarChar(80)," & _
                  "MjestPorZast NVarChar(40)," & _
                  "AdresaPorZast NVarChar(100)," & _
                  "OIBPorZast NVarChar(30)," & _
                  "Iban NVarChar(30)," & _
                  "Swift NVarChar(30)," & _
                  "Ispostava NVarChar(30)," & _
                  "SifraOpcine NVarChar(15)," & _
                  "CONSTRAINT [PK_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            ' This repeats the same dispatch pattern as the database step. On failure it shows a
            ' fixed message naming the table instead of the reply text.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Firme.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Firme.")
                End If
            End If


            ' Skladista has RBRF as its only required column besides Counter. No foreign key to
            ' Firme is declared, so any relation between them is not enforced by the database.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                  "WHERE Name = 'Skladista') " & _
                  "BEGIN" & vbNewLine & _
                  "CREATE TABLE Skladista (" & _
                  "Counter bigint IDENTITY," & _
                  "RBRF Int NOT NULL," & _
                  "Ime_firme NVarChar(80)," & _
                  "Red_br Int," & _
                  "ImeSkl NVarChar(80)," & _
                  "KontoSkl NVarChar(15)," & _
                  "KontoRuc NVarChar(15)," & _
                  "Tip Int," & _
                  "Obracun Int," & _
                  "ImeTipa NVarChar(20)," & _
                  "CONSTRAINT [SK_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            ' The dispatch is the same as for Firme. A failure is reported with a fixed message
            ' that names Skladista.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Skladista.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Skladista.")
                End If
            End If

            ' Valute holds only an order number and a currency code of up to 10 characters.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                "WHERE Name = 'Valute') " & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE Valute (" & _
                "Counter bigint IDENTITY," & _
                "Red_br Int," & _
                "Valuta NVarChar(10)," & _
                "CONSTRAINT [VL_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' The dispatch is the same as above. A failure only shows a message, and Tecajevi is
            ' still attempted.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Valute.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Valute.")
                End If
            End If

            ' Tecajevi.Valuta has the same NVarChar(10) width as Valute.Valuta, but no constraint
            ' ties the two columns together. Datum is smalldatetime, which stores time only to the
            ' minute.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                "WHERE Name = 'Tecajevi') " & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE Tecajevi (" & _
                "Counter bigint IDENTITY," & _
                "Valuta NVarChar(10)," & _
                "Datum smalldatetime," & _
                "Tecaj1 double precision," & _
                "Tecaj2 double precision," & _
                "Tecaj3 double precision," & _
                 "CONSTRAINT [TC_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' The dispatch is the same as above. The three rate columns are created without NOT
            ' NULL or defaults.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Tecajevi.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/Tecajevi.")
                End If
            End If

            ' UredTab stores a name, a title and a three-character Oznaka per row. Oznaka is
            ' NVarChar here, whereas TBaze below declares its Oznaka as Int.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                "WHERE Name = 'UredTab') " & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE UredTab (" & _
                "Counter bigint IDENTITY," & _
                "Red_br Int," & _
                "Ime NVarChar(30)," & _
                "Naslov NVarChar(50)," & _
                "Oznaka NVarChar(3)," & _
                "CONSTRAINT [URT_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' The dispatch is the same as above. A failure is reported with a fixed message that
            ' names UredTab.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/UredTab.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/UredTab.")
                End If
            End If

            ' TBaze keeps a database name of up to 50 characters together with an integer Oznaka
            ' and an order number.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                "WHERE Name = 'TBaze') " & _
                "BEGIN" & vbNewLine & _
                "CREATE TABLE TBaze (" & _
                "Counter bigint IDENTITY," & _
                "Red_br Int," & _
                "ImeBaze NVarChar(50)," & _
                "Oznaka Int," & _
                "CONSTRAINT [IB_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" & _
                "END"
            ' The dispatch is the same as above. A failure is reported with a fixed message that
            ' names TBaze.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Knjig/TBaze.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Knjig/TBaze.")
                End If
            End If

            ' This check also requires TYPE = 'u', so only a user table named Dummy prevents
            ' creation, unlike the earlier checks that match on name alone. The table provides 45
            ' text columns (Text to Text45), 20 double columns and one Memo column of 3000
            ' characters.
            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                  "WHERE Name = 'Dummy' " & _
                  "AND TYPE = 'u')" & vbNewLine & _
                  "BEGIN" & vbNewLine & _
                  "CREATE TABLE Dummy (" & _
                  "Counter bigint IDENTITY," & _
                  "Text NVarChar(100)," & _
                  "Text1 NVarChar(100)," & _
                  "Text2 NVarChar(100)," & _
                  "Text3 NVarChar(100)," & _
                  "Text4 NVarChar(100)," & _
                  "Text5 NVarChar(100)," & _
                  "Text6 NVarChar(100)," & _
                  "Text7 NVarChar(100)," & _
                  "Text8 NVarChar(100)," & _
                  "Text9 NVarChar(100)," & _
                  "Text10 NVarChar(100)," & _
                  "Text11 NVarChar(100)," & _
                  "Text12 NVarChar(100)," & _
                  "Text13 NVarChar(100)," & _
                  "Text14 NVarChar(100)," & _
                  "Text15 NVarChar(100)," & _
                  "Text16 NVarChar(100)," & _
                  "Text17 NVarChar(100)," & _
                  "Text18 NVarChar(100)," & _
                  "Text19 NVarChar(100)," & _
                  "Text20 NVarChar(100)," & _
                  "Text21 NVarChar(100)," & _
                  "Text22 NVarChar(100)," & _
                  "Text23 NVarChar(100)," & _
                  "Text24 NVarChar(100)," & _
                  "Text25 NVarChar(100)," & _
                  "Text26 NVarChar(100)," & _
                  "Text27 NVarChar(100)," & _
                  "Text28 NVarChar(100)," & _
                  "Text29 NVarChar(100)," & _
                  "Text30 NVarChar(100)," & _
                  "Text31 NVarChar(100)," & _
                  "Text32 NVarChar(100)," & _
                  "Text33 NVarChar(100)," & _
                  "Text34 NVarChar(100)," & _
                  "Text35 NVarChar(100)," & _
                  "Text36 NVarChar(100)," & _
                  "Text37 NVarChar(100)," & _
                  "Text38 NVarChar(100)," & _
                  "Text39 NVarChar(100)," & _
                  "Text40 NVarChar(100)," & _
                  "Text41 NVarChar(100)," & _
                  "Text42 NVarChar(100)," & _
                  "Text43 NVarChar(100)," & _
                  "Text44 NVarChar(100)," & _
                  "Text45 NVarChar(100)," & _
                  "Broj1 double precision," & _
                  "Broj2 double precision," & _
                  "Broj3 double precision," & _
                  "Broj4 double precision," & _
                  "Broj5 double precision," & _
                  "Broj6 double precision," & _
                  "Broj7 double precision," & _
                  "Broj8 double precision," & _
                  "Broj9 double precision," & _
                  "Broj10 double precision," & _
                  "Broj11 double precision," & _
                  "Broj12 double precision," & _
                  "Broj13 double precision," & _
                  "Broj14 double precision," & _
                  "Broj15 double precision," & _
                  "Broj16 double precision," & _
                  "Broj17 double precision," & _
                  "Broj18 double precision," & _
                  "Broj19 double precision," & _
                  "Broj20 double precision," & _
                  "Memo NVarChar(3000)," & _
                  "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            ' A failure is reported with a message prefixed by the table name, in both the web and
            ' the local branch.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If WS.obaviSQLkomandu(Cmd, TConnStr) <> "5" Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If (DAcc.obaviSQLkomanduLok(Cmd, TConnStr)) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'KamStope

            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                  "WHERE Name = 'KamStope' " & _
                  "AND TYPE = 'u')" & vbNewLine & _
                  "BEGIN" & vbNewLine & _
                  "CREATE TABLE KamStope (" & _
                  "Counter bigint IDENTITY," & _
                  "Red_br int," & _
                  "TipStopa int," & _
                  "PocDat smalldatetime," & _
                  "ZavDat smalldatetime," & _
                  "BrDan int," & _
                  "Objava NVarChar(20)," & _
                  "GodSt double precision," & _
                  "MjSt double precision," & _
                  "DnSt double precision," & _
                  "CONSTRAINT [KAMST_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            ' This sends the KamStope batch built just above: interest-rate periods with start and
            ' end dates, a day count, and yearly, monthly and daily rates. Like Dummy, its
            ' existence check requires TYPE = 'u'. The web branch prefixes the service reply with
            ' the table name.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                Dim Odgovor As String = WS.obaviSQLkomandu(Cmd, TConnStr)
                If Odgovor <> "5" Then
                    MsgBox("KamStope " & Odgovor)
                End If
            Else
                ' In local mode only a fixed message with the table prefix is shown, because the
                ' numeric result carries no text.
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("KamStope Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'MailPodaci

            Cmd = "USE " + ImeIdent + "" & vbNewLine & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeIdent + ".dbo.sysobjects " & _
                  "WHERE Name = 'MailPodaci' " & _
                  "AND TYPE = 'u')" & vbNewLine & _
                  "BEGIN" & vbNewLine & _
                  "CREATE TABLE MailPodaci (" & _
                  "Counter bigint IDENTITY," & _
                  "ID bigint," & _
                  "SMTPServer NVarChar(200)," & _
                  "AccountName NVarChar(200)," & _
                  "Password NVarChar(200)," & _
                  "FromMail NVarChar(200)," & _
                  "CONSTRAINT [MLPDC_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            ' This sends the final batch, which creates MailPodaci: an ID plus four NVarChar(200)
            ' columns for SMTP server, account, password and sender address, checked with TYPE =
            ' 'u' like the two before it. It is the last step, so a failure here does not affect
            ' any earlier table.
            If PREKO_WEB_SERVISA = True Then
                WS.PreAuthenticate = True
                WS.Credentials = CredentialCache
                WS.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                Dim Odgovor As String = WS.obaviSQLkomandu(Cmd, TConnStr)
                If Odgovor <> "5" Then
                    MsgBox("MailPodaci " & Odgovor)
                End If
            Else
                ' The local failure message is prefixed with the table name, in the same way as
                ' KamStope above.
                If DAcc.obaviSQLkomanduLok(Cmd, TConnStr) <> 5 Then
                    MsgBox("MailPodaci Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

        Catch ex As Exception
            ' This catches any exception from building the credentials, calling the proxy or
            ' calling DAcc. Every batch after the failing one is skipped, and only the exception
            ' text is shown to the user.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
