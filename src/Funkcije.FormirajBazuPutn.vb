' Creates a SQL Server database, named from two integers, if it is not already there, then adds a
' fixed set of tables to it, and finally opens frmFormirajSchemu when a file at a fixed local path
' is missing. FormirajBazuPutn sends one CREATE DATABASE batch and then one batch per table. Each
' batch is guarded by an existence check, so running it again leaves existing objects untouched.
' ZDekl.PREKO_WEB_SERVISA decides whether each batch goes through the
' Proizvodnja.RensaVia.FenmeFen web service or through DAcc.obaviSQLkomanduLok. A result other
' than 5 only shows a message. The database step must come first, because every later batch starts
' with USE of that name.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Imports Ionic.Zip
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1TrueDBGrid
Partial Module Funkcije
    ''' <summary>
    ''' Rbf and TGOD are used only to build the database name. The method returns nothing and
    ''' reports failures in message boxes, so a caller cannot tell afterwards whether the database
    ''' and its tables exist.
    ''' </summary>
    Public Sub FormirajBazuPutn(ByVal Rbf As Int32, ByVal TGOD As Int32)
        ' Each variable holds one T-SQL batch. strSQLdodajBazu is built twice: first for the
        ' database, and later for the Postava table.
        Dim strSQLdodajBazu As String
        Dim strSQLDozvole As String
        Dim strSQLDozvTemp As String
        Dim strSQLDummy As String
        Dim strSQLZDummy As String
        Dim strSQLListBIzv As String
        Dim strSQLListZap As String
        Dim strSQLListZem As String
        Dim strSQLListRelac As String
        Dim strSQLListVoz As String
        Dim strSQLListZad As String
        Dim strSQLListTrosk As String
        Dim strSQLListNal As String
        Dim strSQLPredujmovi As String
        Dim strSQLDnevnice As String
        Dim strSQLTroskovi As String
        Dim strSQLMatTrosk As String

        ' Declared as Object but given only a String below. Under Option Strict Off, joining it
        ' with + to the literal SQL fragments still gives text concatenation.
        Dim lokalnaVarPutnBaza As Object
        ' Declared as Object, so File.Exists receives it through the implicit conversion that
        ' Option Strict Off allows.
        Dim Putanja As Object

        ' An exception anywhere below skips every remaining step and goes to the single Catch. A
        ' result other than 5 from a batch does not throw, so the next step still runs.
        Try

            ' Worked example: Rbf = 3 and TGOD = 15 give the ZDekl.PrefiksBaza text followed by
            ' PutnZ3_15. The same value is used as a quoted literal in the existence check and as
            ' a bare, unbracketed identifier after CREATE DATABASE and USE, so it must form a
            ' valid plain identifier.
            lokalnaVarPutnBaza = ZDekl.PrefiksBaza + "PutnZ" + Rbf.ToString + "_" + TGOD.ToString

            ' Looks the name up in master..sysdatabases before CREATE DATABASE, so a second call
            ' with the same pair does nothing instead of raising a duplicate-database error. No
            ' file options are given, so the new database gets the server's defaults.
            strSQLdodajBazu = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " _
                & "WHERE Name = '" + lokalnaVarPutnBaza + "')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE DATABASE " + lokalnaVarPutnBaza + "" & vbCrLf _
                & "END"

            ' A single proxy instance serves every web-service branch in the method. Each branch
            ' sets credentials and Url on it again right before its call.
            Dim webServis As New Proizvodnja.RensaVia.FenmeFen
            ' The flag is read again before every batch, so each step follows the value it holds
            ' at that moment. The local branch uses DAcc with the same batch text and connection
            ' string.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' The network credential comes from ZDekl.CrdntKorisnIme and ZDekl.CrdntLozinka.
                ' PreAuthenticate is set so the credentials go with the request instead of waiting
                ' for a challenge.
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                ' The endpoint is rebuilt from ZDekl.IP_webservisa over plain http each time, so a
                ' changed address takes effect at the next batch.
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web method's result is compared as text with "5". The local call's result is
                ' compared with the number 5. On both routes only 5 counts as success.
                ' ZDekl.TConnStr is passed unchanged, because this batch names master explicitly
                ' and the later batches switch database with USE.
                If webServis.obaviSQLkomandu(strSQLdodajBazu, ZDekl.TConnStr) <> "5" Then
                    ' The leading 1 in the text is what identifies the step that failed. Other
                    ' steps use 4, 6, the table name or the variable name.
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Same batch and same success rule as the web branch, run directly through DAcc.
                If DAcc.obaviSQLkomanduLok(strSQLdodajBazu, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' Every table batch follows one template: USE the new database, look the table up in
            ' its sysobjects with TYPE 'u' (user tables), and CREATE it only when absent. An
            ' existing table is never altered, so a column added here reaches only databases
            ' created afterwards. The fragments are joined with no spaces, so every column line
            ' must keep its trailing comma. Dozvole holds one row per RedBrZap, with 32 nullable
            ' BIT columns, one per flag.
            strSQLDozvole = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Dozvole' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Dozvole (" _
                & "Counter bigint IDENTITY," _
                & "RedBrZap Int," _
                & "Info BIT," _
                & "Firme BIT," _
                & "Jedinice BIT," _
                & "KupDob BIT," _
                & "Zaposleni BIT," _
                & "Valute BIT," _
                & "Obrasci BIT," _
                & "OsnKonta BIT," _
                & "PocStanje BIT," _
                & "UlFakt BIT," _
                & "IzlFakt BIT," _
                & "ZiroRac BIT," _
                & "Temeljnica BIT," _
                & "Blagajna BIT," _
                & "UplPDV BIT," _
                & "ZKlase5 BIT," _
                & "ZKlase6 BIT," _
                & "ZakljGod BIT," _
                & "BrisiGod BIT," _
                & "Preb2 BIT," _
                & "KorakNazad BIT," _
                & "Arhiviranje BIT," _
                & "Dnevnik BIT," _
                & "GlKnj BIT," _
                & "Bruto BIT," _
                & "Promet BIT," _
                & "OtvSt BIT," _
                & "DobGub BIT," _
                & "KonPlan BIT," _
                & "Godina BIT," _
                & "Opcije BIT," _
                & "Kopija BIT," _
                & "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"


            ' Sends the Dozvole batch by the same route and with the same success rule as the
            ' database batch.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLDozvole, ZDekl.TConnStr) <> "5" Then
                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLDozvole, ZDekl.TConnStr) <> 5 Then
                    MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
                End If
            End If


            ' DozvTemp stores yes/no values as rows instead of columns: IDZap, a Sifra of up to 20
            ' characters, an Opcija of up to 100, and one Dozvola bit. Only Counter is unique, so
            ' the same IDZap and Sifra pair can appear more than once.
            strSQLDozvTemp = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'DozvTemp' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE DozvTemp (" _
                & "Counter bigint IDENTITY," _
                & "IDZap Int," _
                & "Sifra NVarChar(20)," _
                & "Opcija NVarChar(100)," _
                & "Dozvola BIT," _
                & "CONSTRAINT [DozvTemp_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure shows the prefix 4, and the method goes on to Dummy.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLDozvTemp, ZDekl.TConnStr) <> "5" Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLDozvTemp, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Dummy is a wide general-purpose table. It has Text plus Text1 to Text45 (46 columns
            ' of NVarChar(100)), Broj1 to Broj20 as double precision, and a Memo of up to 3000
            ' characters. Every column except Counter allows NULL.
            strSQLDummy = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Dummy' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Dummy (" _
                & "Counter bigint IDENTITY," _
                & "Text NVarChar(100)," _
                & "Text1 NVarChar(100)," _
                & "Text2 NVarChar(100)," _
                & "Text3 NVarChar(100)," _
                & "Text4 NVarChar(100)," _
                & "Text5 NVarChar(100)," _
                & "Text6 NVarChar(100)," _
                & "Text7 NVarChar(100)," _
                & "Text8 NVarChar(100)," _
                & "Text9 NVarChar(100)," _
                & "Text10 NVarChar(100)," _
                & "Text11 NVarChar(100)," _
                & "Text12 NVarChar(100)," _
                & "Text13 NVarChar(100)," _
                & "Text14 NVarChar(100)," _
                & "Text15 NVarChar(100)," _
                & "Text16 NVarChar(100)," _
                & "Text17 NVarChar(100)," _
                & "Text18 NVarChar(100)," _
                & "Text19 NVarChar(100)," _
                & "Text20 NVarChar(100)," _
                & "Text21 NVarChar(100)," _
                & "Text22 NVarChar(100)," _
                & "Text23 NVarChar(100)," _
                & "Text24 NVarChar(100)," _
                & "Text25 NVarChar(100)," _
                & "Text26 NVarChar(100)," _
                & "Text27 NVarChar(100)," _
                & "Text28 NVarChar(100)," _
                & "Text29 NVarChar(100)," _
                & "Text30 NVarChar(100)," _
                & "Text31 NVarChar(100)," _
                & "Text32 NVarChar(100)," _
                & "Text33 NVarChar(100)," _
                & "Text34 NVarChar(100)," _
                & "Text35 NVarChar(100)," _
                & "Text36 NVarChar(100)," _
                & "Text37 NVarChar(100)," _
                & "Text38 NVarChar(100)," _
                & "Text39 NVarChar(100)," _
                & "Text40 NVarChar(100)," _
                & "Text41 NVarChar(100)," _
                & "Text42 NVarChar(100)," _
                & "Text43 NVarChar(100)," _
                & "Text44 NVarChar(100)," _
                & "Text45 NVarChar(100)," _
                & "Broj1 double precision," _
                & "Broj2 double precision," _
                & "Broj3 double precision," _
                & "Broj4 double precision," _
                & "Broj5 double precision," _
                & "Broj6 double precision," _
                & "Broj7 double precision," _
                & "Broj8 double precision," _
                & "Broj9 double precision," _
                & "Broj10 double precision," _
                & "Broj11 double precision," _
                & "Broj12 double precision," _
                & "Broj13 double precision," _
                & "Broj14 double precision," _
                & "Broj15 double precision," _
                & "Broj16 double precision," _
                & "Broj17 double precision," _
                & "Broj18 double precision," _
                & "Broj19 double precision," _
                & "Broj20 double precision," _
                & "Memo NVarChar(3000)," _
                & "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' Dummy's failure text starts with the table name instead of a digit.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLDummy, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLDummy, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' strSQLdodajBazu is overwritten here with the Postava batch; the database batch was
            ' already sent above. ImeFirme is the only column declared NOT NULL, so every insert
            ' must supply it. Short limits cap values, for example Sifra at 4 characters and
            ' Post_broj at 7.
            strSQLdodajBazu = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Postava' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Postava (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "ImeFirme NVarChar(80) NOT NULL," _
                & "Adresa NVarChar(100)," _
                & "Grad NVarChar(50)," _
                & "Sifra NVarChar(4)," _
                & "Ziroracun NVarChar(100)," _
                & "GradZirRac NVarChar(80)," _
                & "MaticniBr NVarChar(20)," _
                & "Sifradjel NVarChar(30)," _
                & "Nazivdjel NVarChar(30)," _
                & "NadlPorUp NVarChar(80)," _
                & "Opcina NVarChar(50)," _
                & "Zupanija NVarChar(50)," _
                & "Telefon NVarChar(50)," _
                & "Fax NVarChar(50)," _
                & "Post_broj NVarChar(7)," _
                & "Drzava NVarChar(15)," _
                & "Email NVarChar(50)," _
                & "Mobilni NVarChar(50)," _
                & "OIB NVarChar(50)," _
                & "PORBr NVarChar(50)," _
                & "Banka NVarChar(30)," _
                & "RBMIO NVarChar(15)," _
                & "TekSkladiste NVarChar(80)," _
                & "SklBroj NVarChar(10)," _
                & "Godina NVarChar(10)," _
                & "Jedinica NVarChar(10)," _
                & "JedStr NVarChar(80)," _
                & "Odjel NVarChar(10)," _
                & "OdjStr NVarChar(80)," _
                & "Www NVarChar(50)," _
                & "Paritet NVarChar(50)," _
                & "NacinPlac NVarChar(50)," _
                & "OsigurPlac NVarChar(50)," _
                & "NarPotp NVarChar(50)," _
                & "MestoIzdavanja NVarChar(50)," _
                & "RobuIzdao NVarChar(50)," _
                & "RacunIzdao NVarChar(50)," _
                & "OdgovornoLice NVarChar(50)," _
                & "RobuPrimio NVarChar(50)," _
                & "RacunPrimio NVarChar(50)," _
                & "PozivNaBroj NVarChar(50)," _
                & "Vlasnik NVarChar(30)," _
                & "JMBGVlasnika NVarChar(30)," _
                & "NazivPorZast NVarChar(80)," _
                & "MjestPorZast NVarChar(40)," _
                & "AdresaPorZast NVarChar(100)," _
                & "OIBPorZast NVarChar(30)," _
                & "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for Postava shows the prefix 6.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLdodajBazu, ZDekl.TConnStr) <> "5" Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLdodajBazu, ZDekl.TConnStr) <> 5 Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' ZDummy has the same layout as Dummy but with wider and more columns: Text plus Text1
            ' to Text30 as NVarChar(150), Broj1 to Broj30, and the same Memo. Its constraint is
            ' ZDummy_Counter, not Dummy's DM_Counter. SQL Server needs constraint names to be
            ' unique within a schema, so any new table here needs a primary-key name of its own.
            strSQLZDummy = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ZDummy' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ZDummy (" _
                & "Counter bigint IDENTITY," _
                & "Text NVarChar(150)," _
                & "Text1 NVarChar(150)," _
                & "Text2 NVarChar(150)," _
                & "Text3 NVarChar(150)," _
                & "Text4 NVarChar(150)," _
                & "Text5 NVarChar(150)," _
                & "Text6 NVarChar(150)," _
                & "Text7 NVarChar(150)," _
                & "Text8 NVarChar(150)," _
                & "Text9 NVarChar(150)," _
                & "Text10 NVarChar(150)," _
                & "Text11 NVarChar(150)," _
                & "Text12 NVarChar(150)," _
                & "Text13 NVarChar(150)," _
                & "Text14 NVarChar(150)," _
                & "Text15 NVarChar(150)," _
                & "Text16 NVarChar(150)," _
                & "Text17 NVarChar(150)," _
                & "Text18 NVarChar(150)," _
                & "Text19 NVarChar(150)," _
                & "Text20 NVarChar(150)," _
                & "Text21 NVarChar(150)," _
                & "Text22 NVarChar(150)," _
                & "Text23 NVarChar(150)," _
                & "Text24 NVarChar(150)," _
                & "Text25 NVarChar(150)," _
                & "Text26 NVarChar(150)," _
                & "Text27 NVarChar(150)," _
                & "Text28 NVarChar(150)," _
                & "Text29 NVarChar(150)," _
                & "Text30 NVarChar(150)," _
                & "Broj1 double precision," _
                & "Broj2 double precision," _
                & "Broj3 double precision," _
                & "Broj4 double precision," _
                & "Broj5 double precision," _
                & "Broj6 double precision," _
                & "Broj7 double precision," _
                & "Broj8 double precision," _
                & "Broj9 double precision," _
                & "Broj10 double precision," _
                & "Broj11 double precision," _
                & "Broj12 double precision," _
                & "Broj13 double precision," _
                & "Broj14 double precision," _
                & "Broj15 double precision," _
                & "Broj16 double precision," _
                & "Broj17 double precision," _
                & "Broj18 double precision," _
                & "Broj19 double precision," _
                & "Broj20 double precision," _
                & "Broj21 double precision," _
                & "Broj22 double precision," _
                & "Broj23 double precision," _
                & "Broj24 double precision," _
                & "Broj25 double precision," _
                & "Broj26 double precision," _
                & "Broj27 double precision," _
                & "Broj28 double precision," _
                & "Broj29 double precision," _
                & "Broj30 double precision," _
                & "Memo NVarChar(3000)," _
                & "CONSTRAINT [ZDummy_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ZDummy is reported with the table name and does not stop the ListBIzv
            ' step.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLZDummy, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLZDummy, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' ListBIzv stores Idb, Red_br, a Razdoblje text, KontoBlag, a five-character PrebFin,
            ' IdbFin and a Tecaj rate. Red_br is bigint here and in ListNal, but int in the other
            ' tables.
            strSQLListBIzv = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListBIzv' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListBIzv (" _
                & "Counter bigint IDENTITY," _
                & "Idb bigint," _
                & "Red_br bigint," _
                & "Razdoblje NVarChar(50)," _
                & "KontoBlag NVarChar(30)," _
                & "PrebFin NVarChar(5)," _
                & "IdbFin bigint," _
                & "Tecaj double precision," _
                & "CONSTRAINT [ListBIzv_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' The failure text for this step starts with the variable name strSQLListBIzv, not the
            ' table name.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListBIzv, ZDekl.TConnStr) <> "5" Then
                    MsgBox("strSQLListBIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListBIzv, ZDekl.TConnStr) <> 5 Then
                    MsgBox("strSQLListBIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListZap holds IdRadn, Red_br and Rbr plus name and qualification text. Ime and
            ' Prezime are capped at 30 characters each, and Zanimanje and Kvalifikacija at 50.
            strSQLListZap = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListZap' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListZap (" _
                & "Counter bigint IDENTITY," _
                & "IdRadn bigint," _
                & "Red_br int," _
                & "Rbr int," _
                & "Sifra NVarChar(30)," _
                & "Ime NVarChar(30)," _
                & "Prezime NVarChar(30)," _
                & "Zanimanje NVarChar(50)," _
                & "Kvalifikacija NVarChar(50)," _
                & "CONSTRAINT [LstZap_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ListZap shows its name and lets ListZem run.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListZap, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListZapNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListZap, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListZapNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListZem pairs a Naziv of up to 20 characters and a Val code of up to 10 with two
            ' amounts, IznDn and IznKm. Both amounts are double precision, so they are stored as
            ' binary floating point, not as exact decimals.
            strSQLListZem = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListZem' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListZem (" _
                & "Counter bigint IDENTITY," _
                & "IdRadn bigint," _
                & "Red_br int," _
                & "Naziv NVarChar(20)," _
                & "Val NVarChar(10)," _
                & "IznDn double precision," _
                & "IznKm double precision," _
                & "CONSTRAINT [LstZem_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' ListZem goes through the same dispatch as every other table.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListZem, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListZemNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListZem, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListZ‚emNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListRelac keeps a Sifra, the Od and Do endpoints as NVarChar(20) text, and the
            ' distance Udalj as double precision.
            strSQLListRelac = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListRelac' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListRelac (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "Sifra NVarChar(20)," _
                & "Od NVarChar(20)," _
                & "Do NVarChar(20)," _
                & "Udalj double precision," _
                & "CONSTRAINT [LstRel_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ListRelac is reported, and ListVoz runs next.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListRelac, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListRelacNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListRelac, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListRelacNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListVoz stores a Sifra, a Naziv of up to 30 characters and a Registr of up to 20.
            strSQLListVoz = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListVoz' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListVoz (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "Sifra NVarChar(20)," _
                & "Naziv NVarChar(30)," _
                & "Registr NVarChar(20)," _
                & "CONSTRAINT [LstVoz_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ListVoz is reported by table name.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListVoz, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListVozNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListVoz, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListVozNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListZad's Opis is VarChar(4000), not NVarChar, so it is stored as non-Unicode text
            ' in the database's code page. The other text columns here are Unicode.
            strSQLListZad = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListZad' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListZad (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "Sifra NVarChar(20)," _
                & "Naziv NVarChar(30)," _
                & "Opis VarChar(4000)," _
                & "CONSTRAINT [LstZad_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ListZad is reported, and ListTrosk runs next.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListZad, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListZadNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListZad, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListZadNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListTrosk is the smallest table: Red_br, a Sifra and a Naziv, all nullable.
            strSQLListTrosk = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListTrosk' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListTrosk (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "Sifra NVarChar(20)," _
                & "Naziv NVarChar(30)," _
                & "CONSTRAINT [LstTrosk_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for ListTrosk is reported by table name.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListTrosk, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListTroskNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListTrosk, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListTroskNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListNal gathers one wide row per IdNal. Dates such as Datum, OdDat, PovDat, PredDat
            ' and DatumZ are NVarChar(15) text, so sorting or comparing them follows characters,
            ' not calendar order, unless every value has one fixed layout. Times, counts and
            ' totals (OdSat, BrojDn, Uk1 to Uk4 and others) are double precision. Zadaca and
            ' Izvjesce are non-Unicode VarChar(4000).
            strSQLListNal = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'ListNal' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListNal (" _
                & "Counter bigint IDENTITY," _
                & "IdNal bigint," _
                & "Red_br bigint," _
                & "Razdoblje NVarChar(50)," _
                & "Broj NVarChar(15)," _
                & "ImePrez NVarChar(60)," _
                & "Datum NVarChar(15)," _
                & "Godine int," _
                & "Zanimanje NVarChar(50)," _
                & "Kvalifikacija NVarChar(50)," _
                & "MjPut NVarChar(30)," _
                & "Zadaca VarChar(4000)," _
                & "Trajanje NVarChar(10)," _
                & "TrajSlov NVarChar(60)," _
                & "Vozilo NVarChar(50)," _
                & "Teret NVarChar(50)," _
                & "Predujam NVarChar(20)," _
                & "DatPut NVarChar(15)," _
                & "Od NVarChar(30)," _
                & "Do NVarChar(30)," _
                & "OdDat NVarChar(15)," _
                & "PovDat NVarChar(15)," _
                & "OdSat double precision," _
                & "DoSat double precision," _
                & "BrojSati double precision," _
                & "BrojDn double precision," _
                & "IznDn double precision," _
                & "Iznos double precision," _
                & "Uk1 double precision," _
                & "Uk2 double precision," _
                & "Uk3 double precision," _
                & "Uk4 double precision," _
                & "PredDat NVarChar(15)," _
                & "BrNal NVarChar(15)," _
                & "IznKm double precision," _
                & "DatumZ NVarChar(15)," _
                & "Mjesto NVarChar(25)," _
                & "PocStBroj double precision," _
                & "ZavStBroj double precision," _
                & "Izvjesce VarChar(4000)," _
                & "CONSTRAINT [ListNal_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' The failure text for ListNal starts with the variable name strSQLListNal.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLListNal, ZDekl.TConnStr) <> "5" Then
                    MsgBox("strSQLListNalNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLListNal, ZDekl.TConnStr) <> 5 Then
                    MsgBox("strSQLListNalNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Predujmovi rows carry IdNal, Red_br and Rb with a currency code, Tecaj, ValIzn,
            ' ValBr and two amounts. No batch declares a foreign key, so the links through IdNal
            ' and similar columns are not checked by the database.
            strSQLPredujmovi = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Predujmovi' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Predujmovi (" _
                & "Counter bigint IDENTITY," _
                & "IdNal bigint," _
                & "Red_br int," _
                & "Rb int," _
                & "NalogBr NVarChar(10)," _
                & "Datum NVarChar(15)," _
                & "Val NVarChar(10)," _
                & "Tecaj double precision," _
                & "ValIzn double precision," _
                & "ValBr int," _
                & "Iznos double precision," _
                & "IznosVal double precision," _
                & "CONSTRAINT [Predujmovi_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for Predujmovi is reported, and Dnevnice runs next.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLPredujmovi, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PredujmoviNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLPredujmovi, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PredujmoviNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Dnevnice stores each time as a double (PocSat, ZavSat) and as text of up to 8
            ' characters (PocSatS, ZavSatS). Nothing in the table keeps the two forms equal. The
            ' dates PocDat and ZavDat are text, as in ListNal.
            strSQLDnevnice = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Dnevnice' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Dnevnice (" _
                & "Counter bigint IDENTITY," _
                & "IdNal bigint," _
                & "Red_br int," _
                & "Rb int," _
                & "PocDat NVarChar(15)," _
                & "ZavDat NVarChar(15)," _
                & "PocSat double precision," _
                & "ZavSat double precision," _
                & "BrojSati double precision," _
                & "BrojDn double precision," _
                & "RbDrz int," _
                & "Drzava NVarChar(20)," _
                & "IznDn double precision," _
                & "Val NVarChar(10)," _
                & "Tecaj double precision," _
                & "ValIzn double precision," _
                & "ValBr int," _
                & "IznDnV double precision," _
                & "UkIznosV double precision," _
                & "UkIznos double precision," _
                & "PocSatS NVarChar(8)," _
                & "ZavSatS NVarChar(8)," _
                & "CONSTRAINT [Dnevnice_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for Dnevnice is reported by table name.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLDnevnice, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DnevniceNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLDnevnice, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DnevniceNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Troskovi rows hold an Od and Do route, a Vozilo of up to 42 characters, BrKlm as an
            ' integer, country and currency fields, and several double-precision amounts ending in
            ' UkIznos.
            strSQLTroskovi = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'Troskovi' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE Troskovi (" _
                & "Counter bigint IDENTITY," _
                & "IdNal bigint," _
                & "Red_br int," _
                & "Rb int," _
                & "Od NVarChar(20)," _
                & "Do NVarChar(20)," _
                & "Vozilo NVarChar(42)," _
                & "BrKlm int," _
                & "RbDrz int," _
                & "Drzava NVarChar(20)," _
                & "IznDn double precision," _
                & "ValBr int," _
                & "Val NVarChar(10)," _
                & "Tecaj double precision," _
                & "IznKm double precision," _
                & "IznKmV double precision," _
                & "Iznos double precision," _
                & "IznosV double precision," _
                & "UkIznos double precision," _
                & "CONSTRAINT [Troskovi_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for Troskovi is reported, and MatTrosk runs next.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLTroskovi, ZDekl.TConnStr) <> "5" Then
                    MsgBox("TroskoviNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLTroskovi, ZDekl.TConnStr) <> 5 Then
                    MsgBox("TroskoviNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' MatTrosk is the last table. It holds a Naziv of up to 50 characters with currency,
            ' rate and three amounts per IdNal, Red_br and Rb.
            strSQLMatTrosk = "USE " + lokalnaVarPutnBaza + "" _
                & vbCrLf _
                & "IF NOT EXISTS (SELECT * FROM " + lokalnaVarPutnBaza + ".dbo.sysobjects " _
                & "WHERE Name = 'MatTrosk' " _
                & "AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE MatTrosk (" _
                & "Counter bigint IDENTITY," _
                & "IdNal bigint," _
                & "Red_br int," _
                & "Rb int," _
                & "Naziv NVarChar(50)," _
                & "ValBr int," _
                & "Val NVarChar(10)," _
                & "Tecaj double precision," _
                & "Iznos double precision," _
                & "IznosV double precision," _
                & "UkIznos double precision," _
                & "CONSTRAINT [MatTrosk_Counter] PRIMARY KEY CLUSTERED" _
                & "(Counter))" _
                & "END"

            ' A failure for MatTrosk is reported. The method still goes on to the file check,
            ' whatever the earlier steps returned.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim objCredential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                webServis.PreAuthenticate = True
                webServis.Credentials = objCredential
                webServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If webServis.obaviSQLkomandu(strSQLMatTrosk, ZDekl.TConnStr) <> "5" Then
                    MsgBox("MatTroskNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strSQLMatTrosk, ZDekl.TConnStr) <> 5 Then
                    MsgBox("MatTroskNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' These two ZDekl values are shared state. They are set before the dialog below can
            ' open, so anything that reads them while it runs sees PutnSch and this database's
            ' name. They keep these values after the method returns.
            ZDekl.ImeFajlaSch = "PutnSch"
            ZDekl.ImeBazeSch = lokalnaVarPutnBaza

            ' ImeFajlaSch was just set to a constant, so the path is the same for every Rbf and
            ' TGOD. Once that file exists, the dialog is skipped for every database built later.
            Putanja = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' The dialog opens only when the file is missing; an existing file is never checked
            ' against the new database.
            If Not File.Exists(Putanja) Then
                ' ShowDialog is modal, so the method waits here until the form closes. Dispose
                ' runs only if ShowDialog returns normally, because an exception jumps straight to
                ' the Catch.
                Dim frmSch As New frmFormirajSchemu
                frmSch.ShowDialog()
                frmSch.Dispose()
            End If

        Catch ex As Exception
            ' Shows only the exception text, and the method then returns normally. The caller gets
            ' no signal, and no step after the failing one runs.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
