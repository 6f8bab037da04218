' Creates a payroll-style SQL Server database for one numbered entry (Rbf) and fills it with a
' fixed set of tables, each made only when it is missing. FormirajBazuHon first picks the database
' name from shared ZDekl settings and the optional override. It then creates the database and runs
' one T-SQL batch per table, in a fixed order. Each batch goes either through a web-service proxy
' or through DAcc.obaviSQLkomanduLok, depending on ZDekl.PREKO_WEB_SERVISA. After the tables, it
' opens frmFormirajSchemu when a scheme file named after ZDekl.ImeFajlaSch is missing.
Imports System
Imports System.Drawing.Printing
Imports System.Data
Imports C1.Win.C1TrueDBGrid.Design
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DataAccessLayer
Imports System.net
Imports System.IO
Imports Ionic.Zip

Partial Module Funkcije

    ''' <summary>
    ''' Rbf becomes the numeric suffix of the database name, and a non-empty ImeBazeZ replaces the
    ''' computed name entirely. Each step reports its own failure in a message box and then goes on
    ''' to the next step. Only an exception ends the routine early. Tables that already exist are
    ''' left untouched, so adding a column to one of the CREATE TABLE strings below does not change
    ''' databases that were created earlier.
    ''' </summary>
    Sub FormirajBazuHon(ByVal Rbf As Integer, ByVal TGOD As Integer, Optional ByVal ImeBazeZ As String = "")
        ' Declared without a type, so it is an Object that holds the final database name string.
        ' Every later batch embeds it directly in its USE and sysobjects text.
        Dim ImeBaze
        Try
        ' This first assignment is always overwritten by the If/ElseIf/Else that follows. The Else
        ' branch produces the same PrefiksBaza + "HonZ" + Rbf value.
        ImeBaze = ZDekl.PrefiksBaza + "HonZ" + Rbf.ToString
        ' The name pattern depends on the exact, case-sensitive value of ZDekl.TImeKrsnk. For
        ' example, with Rbf = 3 and TImeKrsnk "Jalnedor", the name is PrefiksBaza followed by
        ' EXT_Hon3. With "BRALAREN" it is PrefiksBaza followed by BRALAREN_Hon3, and with any
        ' other value it is PrefiksBaza followed by HonZ3.
        If ZDekl.TImeKrsnk = "Jalnedor" Then
            ImeBaze = ZDekl.PrefiksBaza + "EXT_Hon" + Rbf.ToString
        ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
            ImeBaze = ZDekl.PrefiksBaza + "BRALAREN_Hon" + Rbf.ToString
        Else
            ImeBaze = ZDekl.PrefiksBaza + "HonZ" + Rbf.ToString
        End If
        ' An explicit name from the caller wins over all three patterns. An empty string, the
        ' default, keeps the computed name.
        If ImeBazeZ <> "" Then ImeBaze = ImeBazeZ
        Dim TestTsql As String
        ' Checks master..sysdatabases for the name and issues CREATE DATABASE only when it is
        ' absent, so running this again for an existing database does nothing. This batch runs on
        ' the database that ZDekl.TConnStr points to. Every later batch starts with USE ImeBaze,
        ' so they all depend on this step having succeeded.
        TestTsql = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
        "WHERE Name = '" + ImeBaze + "')" & vbCrLf & "BEGIN" & vbCrLf & _
        "CREATE DATABASE " + ImeBaze + "" & vbCrLf & _
        "END"

            ' The proxy instance is created in both modes but is only called in the web branches.
            ' Its credentials and address are assigned again before each call.
            Dim RensaVia As New RensaVia.FenmeFen
            ' Every step below uses this same two-way choice. When PREKO_WEB_SERVISA is True, the
            ' batch text and ZDekl.TConnStr are sent to the web service. Otherwise they go to
            ' DAcc.obaviSQLkomanduLok. Both paths receive the same SQL text.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate sends the NetworkCredential built from ZDekl.CrdntKorisnIme and
                ' ZDekl.CrdntLozinka with the request instead of waiting for an authentication
                ' challenge.
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                ' The service address is built from ZDekl.IP_webservisa over plain http. Changing
                ' where the service lives means changing ZDekl.IP_webservisa or this fixed path,
                ' which is repeated in every step.
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The web call returns text and is compared with the string "5". Any other result
                ' shows the message, and execution continues with the next table either way.
                If RensaVia.obaviSQLkomandu(TestTsql, ZDekl.TConnStr) <> "5" Then

                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                ' The local call's result is compared with the number 5 rather than the string "5"
                ' used on the web path. As there, a mismatch only shows a message.
                If DAcc.obaviSQLkomanduLok(TestTsql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' The Dozvole batch switches to the new database, and the IF NOT EXISTS test looks
            ' only for a user table (type 'u') of that name. The table holds an identity Counter
            ' key, RedBrZap and a long row of BIT columns. The constraint name DZ_Counter must
            ' stay unique within the database, which is why each table below uses its own
            ' constraint name.
            Dim strQuery00 As String
            'Formiranje tabele Dozvole
            strQuery00 = "USE " + ImeBaze + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Dozvole' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE Dozvole (" & _
                        "Counter bigint IDENTITY," & _
                        "RedBrZap Int," & _
                        "Info BIT," & _
                        "Firme BIT," & _
                        "Jedinice BIT," & _
                        "KupDob BIT," & _
                        "Zaposleni BIT," & _
                        "Valute BIT," & _
                        "Obrasci BIT," & _
                        "OsnKonta BIT," & _
                        "PocStanje BIT," & _
                        "UlFakt BIT," & _
                        "IzlFakt BIT," & _
                        "ZiroRac BIT," & _
                        "Temeljnica BIT," & _
                        "Blagajna BIT," & _
                        "UplPDV BIT," & _
                        "ZKlase5 BIT," & _
                        "ZKlase6 BIT," & _
                        "ZakljGod BIT," & _
                        "BrisiGod BIT," & _
                        "Preb2 BIT," & _
                        "KorakNazad BIT," & _
                        "Arhiviranje BIT," & _
                        "Dnevnik BIT," & _
                        "GlKnj BIT," & _
                        "Bruto BIT," & _
                        "Promet BIT," & _
                        "OtvSt BIT," & _
                        "DobGub BIT," & _
                        "KonPlan BIT," & _
                        "Godina BIT," & _
                        "Opcije BIT," & _
                        "Kopija BIT," & _
                        "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                     "END"

            ' Same dispatch as the database step. The message text here names a different routine,
            ' but it is the text shown when Dozvole cannot be created.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery00, ZDekl.TConnStr) <> "5" Then

                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")

                End If
            Else
                ' A failure here leaves Dozvole missing but does not stop DozvTemp and the later
                ' tables from being attempted.
                If DAcc.obaviSQLkomanduLok(strQuery00, ZDekl.TConnStr) <> 5 Then
                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
                End If
            End If


            ' DozvTemp has the same create-if-missing form with a short row layout: IDZap, Sifra
            ' up to 20 characters, Opcija up to 100 characters, and a single Dozvola bit.
            Dim strQuery As String
            strQuery = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'DozvTemp' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE DozvTemp (" & _
                        "Counter bigint IDENTITY," & _
                        "IDZap Int," & _
                        "Sifra NVarChar(20)," & _
                        "Opcija NVarChar(100)," & _
                        "Dozvola BIT," & _
                        "CONSTRAINT [DozvTemp_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                     "END"

            ' Each message starts with a different prefix, such as the leading digit or the table
            ' name. That prefix is how a user report can be matched to the step that failed.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery, ZDekl.TConnStr) <> "5" Then

                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Dummy is a wide generic table. It has Text plus Text1 to Text45 at 100 characters
            ' each, Broj1 to Broj20 as double precision, and a 3000-character Memo. New columns
            ' must be inserted before the CONSTRAINT fragment, each ending with a comma.
            Dim strQuery2 As String
            strQuery2 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Dummy' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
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


            ' The Dummy batch is sent the same way as the others. Because its message starts with
            ' "Dummy", a failure here can be told apart from the Dozvole and DozvTemp failures.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery2, ZDekl.TConnStr) <> "5" Then

                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery2, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' TestTsql is reused here for the Postava table. Its earlier database-creation text
            ' has already been executed, so overwriting it is harmless. ImeFirme is the only
            ' column declared NOT NULL in this table, so any insert into Postava must supply it.
            TestTsql = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Postava' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE Postava (" & _
                        "Counter bigint IDENTITY," & _
                        "Red_br int," & _
                        "ImeFirme NVarChar(80) NOT NULL," & _
                        "Adresa NVarChar(100)," & _
                        "Grad NVarChar(50)," & _
                        "Sifra NVarChar(4)," & _
                        "Ziroracun NVarChar(100)," & _
                        "GradZirRac NVarChar(80)," & _
                        "MaticniBr NVarChar(20)," & _
                        "Sifradjel NVarChar(30)," & _
                        "Nazivdjel NVarChar(30)," & _
                        "NadlPorUp NVarChar(80)," & _
                        "Opcina NVarChar(50)," & _
                        "Zupanija NVarChar(50)," & _
                        "Telefon NVarChar(50)," & _
                        "Fax NVarChar(50)," & _
                        "Post_broj NVarChar(7)," & _
                        "Drzava NVarChar(15)," & _
                        "Email NVarChar(50)," & _
                        "Mobilni NVarChar(50)," & _
                        "OIB NVarChar(50)," & _
                        "PORBr NVarChar(50)," & _
                        "Banka NVarChar(30)," & _
                        "RBMIO NVarChar(15)," & _
                        "TekSkladiste NVarChar(80)," & _
                        "SklBroj NVarChar(10)," & _
                        "Godina NVarChar(10)," & _
                        "Jedinica NVarChar(10)," & _
                        "JedStr NVarChar(80)," & _
                        "Odjel NVarChar(10)," & _
                        "OdjStr NVarChar(80)," & _
                        "Www NVarChar(50)," & _
                        "Paritet NVarChar(50)," & _
                        "NacinPlac NVarChar(50)," & _
                        "OsigurPlac NVarChar(50)," & _
                        "NarPotp NVarChar(50)," & _
                        "MestoIzdavanja NVarChar(50)," & _
                        "RobuIzdao NVarChar(50)," & _
                        "RacunIzdao NVarChar(50)," & _
                        "OdgovornoLice NVarChar(50)," & _
                        "RobuPrimio NVarChar(50)," & _
                        "RacunPrimio NVarChar(50)," & _
                        "PozivNaBroj NVarChar(50)," & _
                        "Vlasnik NVarChar(30)," & _
                        "JMBGVlasnika NVarChar(30)," & _
                        "NazivPorZast NVarChar(80)," & _
                        "MjestPorZast NVarChar(40)," & _
                        "AdresaPorZast NVarChar(100)," & _
                        "OIBPorZast NVarChar(30)," & _
                        "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                 "END"

            ' Postava's batch goes through the same branch. Its message prefix is "6".
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(TestTsql, ZDekl.TConnStr) <> "5" Then

                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(TestTsql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Radnici stores one row per person, keyed by the identity Counter, with IdRadn as a
            ' separate bigint. Dates use smalldatetime, so their range is limited to what that SQL
            ' Server type allows. Napomena allows up to 3000 characters.
            Dim strQuery4 As String
            strQuery4 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Radnici' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE Radnici (" & _
                        "Counter bigint IDENTITY," & _
                        "IdRadn bigint," & _
                        "Aktivan int," & _
                        "Jedinica int," & _
                        "Odjel int," & _
                        "JedStr NVarChar(85)," & _
                        "OdjStr NVarChar(85)," & _
                        "Red_br int," & _
                        "Rbr int," & _
                        "Sifra NVarChar(30)," & _
                        "Ime NVarChar(30)," & _
                        "Prezime NVarChar(30)," & _
                        "JMBG NVarChar(15)," & _
                        "Kategorija int," & _
                        "DatumRodj smalldatetime," & _
                        "MestoRodj NVarChar(50)," & _
                        "Drzavljanstvo NVarChar(30)," & _
                        "BracnoStanje int," & _
                        "BrojDece int," & _
                        "VojniRok int," & _
                        "Osnivac BIT," & _
                        "Novozaposleni int," & _
                        "Zanimanje NVarChar(50)," & _
                        "Kvalifikacija NVarChar(50)," & _
                        "Skola NVarChar(50)," & _
                        "VrstaPosla NVarChar(50)," & _
                        "Staz NVarChar(10)," & _
                        "BrojRacuna NVarChar(50)," & _
                        "Banka NVarChar(50)," & _
                        "BrBank int," & _
                        "Koeficijent double precision," & _
                        "TipIsplate int," & _
                        "MestoStan NVarChar(50)," & _
                        "OpstinaStan NVarChar(50)," & _
                        "SifOpst NVarChar(15)," & _
                        "OpstinaZdr NVarChar(50)," & _
                        "SifOpstZdr NVarChar(15)," & _
                        "AdresaStan NVarChar(50)," & _
                        "TelefoniStan NVarChar(50)," & _
                        "Napomena NVarChar(3000)," & _
                        "PrGod bigint," & _
                        "PrMes bigint," & _
                        "PrDn bigint," & _
                        "God bigint," & _
                        "Mes bigint," & _
                        "Dn bigint," & _
                        "UkGod bigint," & _
                        "UkMes bigint," & _
                        "Ukdn bigint," & _
                        "MinRad double precision," & _
                        "DatZaposl smalldatetime," & _
                        "DatPrest smalldatetime," & _
                        "Iznos double precision," & _
                        "PrivTekst double precision," & _
                        "NacObr int," & _
                        "UgPlaca double precision," & _
                        "CONSTRAINT [Rdn_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' A failure creating Radnici is reported with the "Radnici" prefix, and the routine
            ' still continues with Meseci.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery4, ZDekl.TConnStr) <> "5" Then

                    MsgBox("RadniciNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery4, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RadniciNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Meseci holds only bigint columns: IdMes, Godina, Mesec, IdbTem and BrTem, plus the
            ' identity key.
            Dim strQuery6 As String
            strQuery6 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Meseci' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE Meseci (" & _
                        "Counter bigint IDENTITY," & _
                        "IdMes bigint," & _
                        "Godina bigint," & _
                        "Mesec bigint," & _
                        "IdbTem bigint," & _
                        "BrTem bigint," & _
                        "CONSTRAINT [MES_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' Meseci is created through the same web or local path, and the same result check
            ' applies.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery6, ZDekl.TConnStr) <> "5" Then

                    MsgBox("Meseci Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery6, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Meseci Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' IniObrasci and the following IniOPJOD have identical column layouts: Tip, Red_br and
            ' Tekst1 to Tekst8 at 200 characters each. They differ only in table name and
            ' constraint name, and a change to one layout does not carry over to the other.
            Dim strQuery7 As String
            strQuery7 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'IniObrasci' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE IniObrasci (" & _
                        "Counter bigint IDENTITY," & _
                        "Tip Int," & _
                        "Red_br int," & _
                        "Tekst1 NVarChar(200)," & _
                        "Tekst2 NVarChar(200)," & _
                        "Tekst3 NVarChar(200)," & _
                        "Tekst4 NVarChar(200)," & _
                        "Tekst5 NVarChar(200)," & _
                        "Tekst6 NVarChar(200)," & _
                        "Tekst7 NVarChar(200)," & _
                        "Tekst8 NVarChar(200)," & _
                        "CONSTRAINT [IniObrasci_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' A non-"5" or non-5 result for IniObrasci shows its prefixed message and does not
            ' undo any tables created before it.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery7, ZDekl.TConnStr) <> "5" Then

                    MsgBox("IniObrasciNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery7, ZDekl.TConnStr) <> 5 Then
                    MsgBox("IniObrasciNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' IniOPJOD mirrors IniObrasci column for column. Its constraint is named
            ' IniOPJOD_Counter so that it does not clash with IniObrasci_Counter in the same
            ' database.
            Dim strQuery8 As String
            strQuery8 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'IniOPJOD' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE IniOPJOD (" & _
                        "Counter bigint IDENTITY," & _
                        "Tip Int," & _
                        "Red_br int," & _
                        "Tekst1 NVarChar(200)," & _
                        "Tekst2 NVarChar(200)," & _
                        "Tekst3 NVarChar(200)," & _
                        "Tekst4 NVarChar(200)," & _
                        "Tekst5 NVarChar(200)," & _
                        "Tekst6 NVarChar(200)," & _
                        "Tekst7 NVarChar(200)," & _
                        "Tekst8 NVarChar(200)," & _
                        "CONSTRAINT [IniOPJOD_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' IniOPJOD is dispatched the same way as IniObrasci.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery8, ZDekl.TConnStr) <> "5" Then

                    MsgBox("IniOPJODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery8, ZDekl.TConnStr) <> 5 Then
                    MsgBox("IniOPJODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' VirmPod is one row of 50-character text fields. It holds two sets of the same PIO,
            ' Zdr and Nez names, suffixed 1 and 2, plus PKLok and PKSrb. Every value is stored as
            ' NVarChar, including the ones whose names suggest amounts.
            Dim strQuery14 As String
            strQuery14 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'VirmPod' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE VirmPod (" & _
                        "Counter bigint IDENTITY," & _
                        "Tip int," & _
                        "PIORedBOsn1 NVarChar(50)," & _
                        "ZdrRedBOsn1 NVarChar(50)," & _
                        "NezRedBOsn1 NVarChar(50)," & _
                        "PIORedOsn1 NVarChar(50)," & _
                        "PIOBolBOsn1 NVarChar(50)," & _
                        "ZdrBolBOsn1 NVarChar(50)," & _
                        "NezBolBOsn1 NVarChar(50)," & _
                        "PIOBolOsn1 NVarChar(50)," & _
                        "PIOPorBOsn1 NVarChar(50)," & _
                        "ZdrPorBOsn1 NVarChar(50)," & _
                        "NezPorBOsn1 NVarChar(50)," & _
                        "PIOPorOsn1 NVarChar(50)," & _
                        "PIORedBOsn2 NVarChar(50)," & _
                        "ZdrRedBOsn2 NVarChar(50)," & _
                        "NezRedBOsn2 NVarChar(50)," & _
                        "PIORedOsn2 NVarChar(50)," & _
                        "PIOBolBOsn2 NVarChar(50)," & _
                        "ZdrBolBOsn2 NVarChar(50)," & _
                        "NezBolBOsn2 NVarChar(50)," & _
                        "PIOBolOsn2 NVarChar(50)," & _
                        "PIOPorBOsn2 NVarChar(50)," & _
                        "ZdrPorBOsn2 NVarChar(50)," & _
                        "NezPorBOsn2 NVarChar(50)," & _
                        "PIOPorOsn2 NVarChar(50)," & _
                        "PKLok NVarChar(50)," & _
                        "PKSrb NVarChar(50)," & _
                        "CONSTRAINT [VirmPod_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' The VirmPod batch follows the same send-and-check pattern.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery14, ZDekl.TConnStr) <> "5" Then

                    MsgBox("VirmPodNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery14, ZDekl.TConnStr) <> 5 Then
                    MsgBox("VirmPodNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' In GenVirm, Svrha and Poverilac are 200-character fields, each followed by three
            ' 50-character parts. The amount is stored twice: as text in IznosT and as double
            ' precision in Iznos. ModelPov is limited to 2 characters and SifPlac to 3, so longer
            ' values are rejected by SQL Server on insert.
            Dim strQuery5 As String
            strQuery5 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'GenVirm' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE GenVirm (" & _
                        "Counter bigint IDENTITY," & _
                        "Red_br int," & _
                        "RedniBroj NVarChar(20)," & _
                        "IdGenVirm Int," & _
                        "Svrha NVarChar(200)," & _
                        "Svrha1 NVarChar(50)," & _
                        "Svrha2 NVarChar(50)," & _
                        "Svrha3 NVarChar(50)," & _
                        "Poverilac NVarChar(200)," & _
                        "Poverilac1 NVarChar(50)," & _
                        "Poverilac2 NVarChar(50)," & _
                        "Poverilac3 NVarChar(50)," & _
                        "SifPlac NVarChar(3)," & _
                        "Valuta NVarChar(5)," & _
                        "IznosT NVarChar(50)," & _
                        "Iznos double precision," & _
                        "BrojRacunaPov NVarChar(50)," & _
                        "ModelPov NVarChar(2)," & _
                        "PNBPov NVarChar(50)," & _
                        "CONSTRAINT [GenVirm_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' GenVirm is created through the same branch, with its own message prefix.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery5, ZDekl.TConnStr) <> "5" Then

                    MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery5, ZDekl.TConnStr) <> 5 Then
                    MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListaIsplata identifies each row by the combination of Mesec, Godina and IsplBr
            ' alongside IdIspl. Fiksna and PocBruto are bits, and PocZarada is a double.
            Dim strQuery9 As String
            strQuery9 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'ListaIsplata' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE ListaIsplata (" & _
                        "Counter bigint IDENTITY," & _
                        "IdIspl bigint," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Fiksna bit," & _
                        "PocZarada double precision," & _
                        "PocBruto bit," & _
                        "Datum smalldatetime," & _
                        "CONSTRAINT [ListaIsplata_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' The ListaIsplata step dispatches and checks its result like the others.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery9, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ListaIsplataNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery9, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaIsplataNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' PrebaciUFin stores rows of OpisKnj, DugKonto, PotrKonto and Iznos, with Tip and
            ' Red_br. Both account columns are limited to 30 characters.
            Dim strQuery12 As String
            strQuery12 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'PrebaciUFin' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE PrebaciUFin (" & _
                        "Counter bigint IDENTITY," & _
                        "Red_br Int," & _
                        "Tip Int," & _
                        "OpisKnj NVarChar(50)," & _
                        "DugKonto NVarChar(30)," & _
                        "PotrKonto NVarChar(30)," & _
                        "Iznos double precision," & _
                        "CONSTRAINT [PrebaciUFin_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' A PrebaciUFin failure is reported and skipped like the earlier steps.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery12, ZDekl.TConnStr) <> "5" Then

                    MsgBox("PrebaciUFinNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery12, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PrebaciUFinNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ZDummy follows the Dummy pattern but is wider per field and per number. It has Text
            ' plus Text1 to Text30 at 150 characters, Broj1 to Broj30, and a 3000-character Memo.
            ' It needs its own constraint name, ZDummy_Counter, alongside Dummy's DM_Counter.
            Dim strQuery13 As String
            strQuery13 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'ZDummy' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE ZDummy (" & _
                        "Counter bigint IDENTITY," & _
                        "Text NVarChar(150)," & _
                        "Text1 NVarChar(150)," & _
                        "Text2 NVarChar(150)," & _
                        "Text3 NVarChar(150)," & _
                        "Text4 NVarChar(150)," & _
                        "Text5 NVarChar(150)," & _
                        "Text6 NVarChar(150)," & _
                        "Text7 NVarChar(150)," & _
                        "Text8 NVarChar(150)," & _
                        "Text9 NVarChar(150)," & _
                        "Text10 NVarChar(150)," & _
                        "Text11 NVarChar(150)," & _
                        "Text12 NVarChar(150)," & _
                        "Text13 NVarChar(150)," & _
                        "Text14 NVarChar(150)," & _
                        "Text15 NVarChar(150)," & _
                        "Text16 NVarChar(150)," & _
                        "Text17 NVarChar(150)," & _
                        "Text18 NVarChar(150)," & _
                        "Text19 NVarChar(150)," & _
                        "Text20 NVarChar(150)," & _
                        "Text21 NVarChar(150)," & _
                        "Text22 NVarChar(150)," & _
                        "Text23 NVarChar(150)," & _
                        "Text24 NVarChar(150)," & _
                        "Text25 NVarChar(150)," & _
                        "Text26 NVarChar(150)," & _
                        "Text27 NVarChar(150)," & _
                        "Text28 NVarChar(150)," & _
                        "Text29 NVarChar(150)," & _
                        "Text30 NVarChar(150)," & _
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
                        "Broj21 double precision," & _
                        "Broj22 double precision," & _
                        "Broj23 double precision," & _
                        "Broj24 double precision," & _
                        "Broj25 double precision," & _
                        "Broj26 double precision," & _
                        "Broj27 double precision," & _
                        "Broj28 double precision," & _
                        "Broj29 double precision," & _
                        "Broj30 double precision," & _
                        "Memo NVarChar(3000)," & _
                        "CONSTRAINT [ZDummy_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' The ZDummy batch goes through the same web or local path.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery13, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery13, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Obracuni repeats several Radnici columns, such as IdRadn, BrojRacuna, Banka, Sifra,
            ' Ime, Prezime and JMBG. It adds the Mesec, Godina and IsplBr period fields and a long
            ' run of double precision amounts. The Preth-prefixed columns parallel UkDop1 through
            ' Nezap2 name for name. Values are copied into rows here rather than joined, so a
            ' change to a Radnici column width may also need the same change here.
            Dim strQuery11 As String
            strQuery11 = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'Obracuni' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE Obracuni (" & _
                        "Counter bigint IDENTITY," & _
                        "IdObracuna bigint," & _
                        "IdRadn bigint," & _
                        "BrojRacuna NVarChar(50)," & _
                        "Banka NVarChar(50)," & _
                        "BrBank int," & _
                        "TipIsplate int," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Red_br int," & _
                        "Rbr int," & _
                        "Sifra NVarChar(30)," & _
                        "Ime NVarChar(30)," & _
                        "Prezime NVarChar(30)," & _
                        "JMBG NVarChar(15)," & _
                        "Kategorija int," & _
                        "SifOpst NVarChar(15)," & _
                        "SifOpstZdr NVarChar(15)," & _
                        "Datum smalldatetime," & _
                        "FDatum smalldatetime," & _
                        "OsnovZaIsplatu NVarChar(5)," & _
                        "UkBrSati int," & _
                        "StvBrSati int," & _
                        "Bruto double precision," & _
                        "Neto double precision," & _
                        "Isplata double precision," & _
                        "MinOsn double precision," & _
                        "Odbitak double precision," & _
                        "OsnZaObr double precision," & _
                        "SrazMinOsn double precision," & _
                        "ObrPorOsl double precision," & _
                        "PorOsl double precision," & _
                        "UmanjPoreza double precision," & _
                        "UmanjOsnovice double precision," & _
                        "Porez double precision," & _
                        "PrethPorez double precision," & _
                        "OsnovicaBrutoDopr double precision," & _
                        "UkDop1 double precision," & _
                        "PIO1 double precision," & _
                        "Zdr1 double precision," & _
                        "Nezap1 double precision," & _
                        "UkDop2 double precision," & _
                        "PIO2 double precision," & _
                        "Zdr2 double precision," & _
                        "Nezap2 double precision," & _
                        "PrethUkDop1 double precision," & _
                        "PrethPIO1 double precision," & _
                        "PrethZdr1 double precision," & _
                        "PrethNezap1 double precision," & _
                        "PrethUkDop2 double precision," & _
                        "PrethPIO2 double precision," & _
                        "PrethZdr2 double precision," & _
                        "PrethNezap2 double precision," & _
                        "PocNeto bit," & _
                        "PocBruto bit," & _
                        "TrosakZaPosl double precision," & _
                        "Placen bit," & _
                        "IDTipa Int," & _
                        "NazivTipa NVarChar(30)," & _
                        "Obradjen bit," & _
                        "Aktivan int," & _
                        "CONSTRAINT [Obracuni_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' Obracuni is the widest table in this routine and is created only if it is absent.
            ' Later schema changes to it therefore need separate ALTER statements.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQuery11, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ObracuniNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQuery11, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ObracuniNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListaOD keys its rows by IdOD and the Mesec, Godina and IsplBr period. It keeps two
            ' 150-character text columns, sqlTip and sqlRPTip, next to string copies of the period
            ' (strMesec, strGodina, strIsplBr). Datum is stored as text here, while DatIspl is a
            ' smalldatetime.
            Dim strQueryOD As String
            strQueryOD = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'ListaOD' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE ListaOD (" & _
                        "Counter bigint IDENTITY," & _
                        "Red_br int," & _
                        "IdOD Int," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Osnivac BIT," & _
                        "sqlTip NVarChar(150)," & _
                        "sqlRPTip NVarChar(150)," & _
                        "TipObracuna NVarChar(50)," & _
                        "strMesec NVarChar(10)," & _
                        "strGodina NVarChar(10)," & _
                        "strIsplBr NVarChar(10)," & _
                        "IsplataMesec NVarChar(10)," & _
                        "IsplataGodina NVarChar(10)," & _
                        "KonObr bit," & _
                        "Tip Int," & _
                        "Mesto NVarChar(30)," & _
                        "Datum NVarChar(30)," & _
                        "DatIspl smalldatetime," & _
                        "Isplatilac int," & _
                        "Konacna BIT," & _
                        "CONSTRAINT [ListaOD_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' The ListaOD batch is sent and checked the same way as the others.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQueryOD, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ListaODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQueryOD, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' OD holds detail rows that carry IdOD and the same period columns as ListaOD. It also
            ' has an AOP code of up to 10 characters and several UplRac text fields. This layout
            ' is independent of ListaOD and has no foreign key to it.
            Dim strQueryODS As String
            strQueryODS = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'OD' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE OD (" & _
                        "Counter bigint IDENTITY," & _
                        "Broj int," & _
                        "RedniBroj NVarChar(20)," & _
                        "Red_br int," & _
                        "IdOD Int," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Opis NVarChar(200)," & _
                        "AOP NVarChar(10)," & _
                        "Ukupno double precision," & _
                        "NaIsplZaradu double precision," & _
                        "NaNajnizuOsn double precision," & _
                        "NaNajvisuOsn double precision," & _
                        "UplRac NVarChar(30)," & _
                        "UplRac1 NVarChar(30)," & _
                        "UplRac2 NVarChar(30)," & _
                        "UplRac3 NVarChar(30)," & _
                        "IsplataGodina NVarChar(10)," & _
                        "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' The OD step uses the same dispatch, with "OD" as its message prefix.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQueryODS, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQueryODS, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ODNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListaOPJ parallels ListaOD but differs in where it keeps dates. Datum, DatumIspl and
            ' FDatum are smalldatetime here, while DatIspl is 30-character text, the reverse of
            ' ListaOD's typing.
            Dim strQueryOPJ As String
            strQueryOPJ = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'ListaOPJ' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE ListaOPJ (" & _
                        "Counter bigint IDENTITY," & _
                        "Red_br int," & _
                        "IdOPJ Int," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Osnivac BIT," & _
                        "TipObracuna NVarChar(50)," & _
                        "sqlTip NVarChar(150)," & _
                        "sqlRPTip NVarChar(150)," & _
                        "Datum smalldatetime," & _
                        "DatumIspl smalldatetime," & _
                        "FDatum smalldatetime," & _
                        "strMesec NVarChar(10)," & _
                        "strGodina NVarChar(10)," & _
                        "strIsplBr NVarChar(10)," & _
                        "IsplataMesec NVarChar(10)," & _
                        "IsplataGodina NVarChar(10)," & _
                        "KonObr bit," & _
                        "Tip Int," & _
                        "Mesto NVarChar(30)," & _
                        "DatIspl NVarChar(30)," & _
                        "CONSTRAINT [ListaOPJ_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' ListaOPJ is created through the same branch and check.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQueryOPJ, ZDekl.TConnStr) <> "5" Then

                    MsgBox("ListaOPJNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQueryOPJ, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaOPJNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' OPJ is the detail table for ListaOPJ. It has the same Broj, RedniBroj, Red_br, IdOPJ
            ' and period columns as OD, plus Opis, BrojZap and Iznos, both stored as double
            ' precision.
            Dim strQueryOPJs As String
            strQueryOPJs = "USE " + ImeBaze + "" & vbCrLf & _
                        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                        "WHERE Name = 'OPJ' " & _
                        "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf & _
                        "CREATE TABLE OPJ (" & _
                        "Counter bigint IDENTITY," & _
                        "Broj int," & _
                        "RedniBroj NVarChar(20)," & _
                        "Red_br int," & _
                        "IdOPJ Int," & _
                        "Mesec int," & _
                        "Godina int," & _
                        "IsplBr int," & _
                        "Opis NVarChar(200)," & _
                        "BrojZap double precision," & _
                        "Iznos double precision," & _
                        "CONSTRAINT [OPJ_Counter] PRIMARY KEY CLUSTERED" & _
                        "(Counter))" & _
                        "END"

            ' OPJ is the last table batch. After it, control moves on to the scheme check whether
            ' or not any step reported a failure.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc5 As _
                          New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                RensaVia.PreAuthenticate = True
                RensaVia.Credentials = nc5
                RensaVia.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If RensaVia.obaviSQLkomandu(strQueryOPJs, ZDekl.TConnStr) <> "5" Then

                    MsgBox("OPJNe  mogu otvoriti tu bazu na SQL Server ili MSDE")

                End If
            Else
                If DAcc.obaviSQLkomanduLok(strQueryOPJs, ZDekl.TConnStr) <> 5 Then
                    MsgBox("OPJNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Declared without a type, so it holds the scheme file path as an Object.
            Dim FileName
            ' ImeFajlaSch and ImeBazeSch are written to shared ZDekl state before the existence
            ' check. They stay set even when no dialog opens.
            ZDekl.ImeFajlaSch = "HonSch"
            ZDekl.ImeBazeSch = ImeBaze
            ' The path is a fixed folder on drive C plus the file name "HonSch" with no extension.
            ' File.Exists needs an exact match on that name.
            FileName = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' The dialog opens only when the file is absent. On a machine where the file already
            ' exists, the form is never shown, even for a newly created database.
            If Not System.IO.File.Exists(FileName) Then
                Dim scheme As New frmFormirajSchemu
                ' ShowDialog blocks until the user closes the form. Dispose then releases it,
                ' because a form shown modally is not disposed automatically on close.
                scheme.ShowDialog()
                scheme.Dispose()
            End If

        Catch ex As Exception
            ' Any exception from building or sending a batch, or from the scheme check, lands
            ' here. It shows only the exception message and skips every step after the one that
            ' threw. Tables created before that point remain in place.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
