Imports System.Math
Imports System.IO
Imports System.Data.SqlClient
Imports Proizvodnja.frmPomocScan
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine


Partial Module Funkcije

    ''' <summary>
    ''' Makes sure that a database for one firm and one year exists on the SQL Server instance and
    ''' holds a fixed set of tables, then checks for a schema file on disk. The database name comes
    ''' from ZDekl.PrefiksBaza, Rbf, TGOD and ZDekl.TImeKrsnk. A CREATE DATABASE batch runs first,
    ''' then one batch per table, and each table batch opens with USE of that name. Each batch goes
    ''' through the shared RensaVia.FenmeFen proxy or through DAcc.obaviSQLkomanduLok, as
    ''' ZDekl.PREKO_WEB_SERVISA decides, with ZDekl.TConnStr as the connection string. A step that
    ''' reports failure shows a message and the next step still runs, while an exception ends the
    ''' whole method.
    ''' </summary>
    Public Sub FormirajBazuRob(ByVal Rbf As Integer, ByVal TGOD As Integer)
        ' Holds the database name as a string once it is set. Each SQL batch below embeds it, so
        ' all steps target the same database, and ZDekl.ImeBazeSch receives the same value at the
        ' end.
        Dim ImeBaze As Object
        ' Each query string is built and sent before the next assignment, so reusing upit and
        ' Upit1 for later tables does not disturb an earlier step.
        Dim upit, Upit1, Upit2, Upit3, Upit4, Upit5, Upit7, Upit8, Upit13 As String
        ' These are declared As Object but receive only strings in this method. They are passed to
        ' the same two execution methods as the String variables.
        Dim Upit6, Upit9, Upit10, Upit11, Upit12, Upit14, Upit15 As Object
        ' Only an exception reaches the Catch. A step that reports failure through its return
        ' value shows a message box and lets the following steps run.
        Try
            ' The name joins the prefix, a stem, the Rbf number, an underscore and TGOD. For
            ' example, prefix X with Rbf 7 and TGOD 15 gives XRobZ7_15. The If below sets ImeBaze
            ' again in every branch, so the branch taken decides the final value.
            ImeBaze = ZDekl.PrefiksBaza + "RobZ" + Rbf.ToString + "_" + TGOD.ToString
            ' Each of the two TImeKrsnk values tested here selects its own stem in place of RobZ.
            ' With the example values, this first branch gives XEXT_RobZ7_15.
            If ZDekl.TImeKrsnk = "Extol" Then
                ImeBaze = ZDekl.PrefiksBaza + "EXT_RobZ" + Rbf.ToString + "_" + TGOD.ToString
            ElseIf ZDekl.TImeKrsnk = "KPK" Then
                ' This stem drops the Z after Rob, so the example values give XKPK_Rob7_15. Any
                ' other place that derives this name has to make the same three-way choice to
                ' reach the same database.
                ImeBaze = ZDekl.PrefiksBaza + "KPK_Rob" + Rbf.ToString + "_" + TGOD.ToString
            Else
                ' Any other TImeKrsnk value gets the same RobZ stem that was set before the If.
                ImeBaze = ZDekl.PrefiksBaza + "RobZ" + Rbf.ToString + "_" + TGOD.ToString
            End If
            ' The existence test reads master..sysdatabases by name, so it works whatever database
            ' ZDekl.TConnStr opens. Because CREATE DATABASE sits inside IF NOT EXISTS, a rerun for
            ' a firm and year that already have a database does nothing. No file or size options
            ' are given, so a new database takes the server's defaults. The login in TConnStr must
            ' be allowed to create databases. If the database still does not exist after this
            ' step, every later USE of ImeBaze fails as well.
            Upit1 = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
         "WHERE Name = '" + ImeBaze + "')" & vbCrLf & _
         "BEGIN" & vbCrLf & _
            "CREATE DATABASE " + ImeBaze + "" & vbCrLf & _
         "END"


            ' One proxy instance serves every web-service step in this method. It is created even
            ' on the local path, where nothing below uses it.
            Dim ws As New RensaVia.FenmeFen


            ' ZDekl.PREKO_WEB_SERVISA picks the transport for this step. True sends the SQL text
            ' and ZDekl.TConnStr to the web service, and any other value runs the batch through
            ' DAcc.obaviSQLkomanduLok. The same test is repeated before each later batch.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Credentials come from ZDekl.CrdntKorisnIme and ZDekl.CrdntLozinka. They are set
                ' on the proxy and are not passed along with the SQL.
                Dim myCredential As New System.Net.NetworkCredential _
  (ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate lets the client send the authorization header on later calls to
                ' the same URL without first waiting for a challenge from the server.
                ws.PreAuthenticate = True
                ws.Credentials = myCredential

                ' The endpoint is a fixed .asmx path on the host held in ZDekl.IP_webservisa. Url
                ' is assigned before each web call in this method, so the proxy does not fall back
                ' to the address it was generated with.
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' In Visual Basic, = binds tighter than Not, so this reads Not (reply = "5"). Any
                ' reply other than the text "5" shows the message, whose leading 1 marks the
                ' database-creation step. Execution continues either way.
                If Not ws.obaviSQLkomandu(Upit1, ZDekl.TConnStr) = "5" Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local method's result is compared with the integer 5, while the web path
                ' compares the text "5". Both treat any other result as a failed step.
                If DAcc.obaviSQLkomanduLok(Upit1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Each table batch follows this pattern. USE switches the connection to ImeBaze, the
            ' sysobjects lookup with TYPE = 'u' looks for a user table of that name under any
            ' owner, and CREATE TABLE runs only if none is found. CREATE TABLE carries no database
            ' prefix, so without the USE line the table would land in whatever database TConnStr
            ' opens. An existing table is left untouched, so a column added to this text reaches
            ' only databases where Dozvole is still missing. Dozvole holds RedBrZap plus a long
            ' row of nullable BIT columns.
            Upit2 = "USE " + ImeBaze + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                    "WHERE Name = 'Dozvole' " & _
                    "AND TYPE = 'u')" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE Dozvole (" & _
                    "Counter bigint IDENTITY," & _
                    "RedBrZap Int," & _
                    "Info BIT," & _
                    "Firme BIT," & _
                    "Skladista BIT," & _
                    "Zaposleni BIT," & _
                    "Valute BIT," & _
                    "Art BIT," & _
                    "Grupe BIT," & _
                    "Usluge BIT," & _
                    "ZavTr BIT," & _
                    "ArtPreg BIT," & _
                    "Komerc BIT," & _
                    "KupDob BIT," & _
                    "Predrac BIT," & _
                    "UlNar BIT," & _
                    "Ziro BIT," & _
                    "PrometZiro BIT," & _
                    "KnjIzlRn BIT," & _
                    "KnjUlRn BIT," & _
                    "IzlNar BIT," & _
                    "SpoljProm BIT," & _
                    "Popisi BIT," & _
                    "PocSt BIT," & _
                    "Primke BIT," & _
                    "Kalk BIT," & _
                    "IzlKalk BIT," & _
                    "Otpremnice BIT," & _
                    "Povratnice BIT," & _
                    "Medjusklasnice BIT," & _
                    "Otpis BIT," & _
                    "IntIzd BIT," & _
                    "Nivelacije BIT," & _
                    "Kepu BIT," & _
                    "Rekap BIT," & _
                    "Rekprod BIT," & _
                    "ZakljGod BIT," & _
                    "BrisiGod BIT," & _
                    "Arhiviranje BIT," & _
                    "ObrPDV BIT," & _
                    "PrebFin BIT," & _
                    "Poravnanje BIT," & _
                    "Skladiste BIT," & _
                    "Kartice BIT," & _
                    "Dnevnik BIT," & _
                    "Godina BIT," & _
                    "Opcije BIT," & _
                    "Kopija BIT," & _
                    "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                    "END"
            ' The proxy already holds these values from the previous web step. They are assigned
            ' again from ZDekl each time, so each step uses whatever ZDekl holds at that moment.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential1 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential1

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' A failed Dozvole step shows the message prefixed 3. Like each step after
                ' database creation, it also fails when ImeBaze does not exist, because USE cannot
                ' switch to it.
                If Not ws.obaviSQLkomandu(Upit2, ZDekl.TConnStr) = "5" Then
                    MsgBox("3Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                ' A failure here does not stop DozvTemp and the later tables from being attempted.
                If DAcc.obaviSQLkomanduLok(Upit2, ZDekl.TConnStr) <> 5 Then
                    MsgBox("3Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' DozvTemp stores each option as a row, with Sifra, Opcija and a single Dozvola flag
            ' beside IDZap, whereas Dozvole spreads its flags across columns. Its constraint name
            ' OD_Counter, like every PRIMARY KEY name in these batches, must stay unique within
            ' the database, because SQL Server keeps constraint names in one namespace per schema.
            Upit3 = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'DozvTemp' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
                   "CREATE TABLE DozvTemp (" & _
                   "Counter bigint IDENTITY," & _
                   "IDZap Int," & _
                   "Sifra NVarChar(20)," & _
                   "Opcija NVarChar(100)," & _
                   "Dozvola BIT," & _
                    "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"

            ' This is the same transport choice, and the message prefix 4 marks the DozvTemp step.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential3 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential3

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit3, ZDekl.TConnStr) = "5" Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit3, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' Dummy is a wide, general-purpose row. Text plus Text1 to Text45 give 46
            ' NVarChar(100) columns, Broj1 to Broj20 give 20 double precision columns, and Memo
            ' holds up to 3000 characters. All of them are nullable, so a row can fill only the
            ' columns it needs.
            Upit7 = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'Dummy' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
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
            ' This is the transport choice for Dummy. Most messages from here on start with the
            ' table name instead of a digit.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential4 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential4

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit7, ZDekl.TConnStr) = "5" Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit7, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If




            ' Opisiknj pairs a Racun number with a description of up to 100 characters and a Konto
            ' code of up to 30. The upit variable is reused later for ZavTrosk and RNStavke, after
            ' this batch has been sent.
            upit = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'Opisiknj' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
                   "CREATE TABLE Opisiknj (" & _
                   "Counter bigint IDENTITY," & _
                   "Racun int," & _
                    "OpisKnj NVarChar(100)," & _
                    "Konto NVarChar(30)," & _
                    "CONSTRAINT [OK_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential2 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential2

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The reply cannot show whether Opisiknj was created or already existed. IF NOT
                ' EXISTS makes both cases succeed in the same way.
                If Not ws.obaviSQLkomandu(upit, ZDekl.TConnStr) = "5" Then
                    MsgBox("Opisiknj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(upit, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Opisiknj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Upit1 can be reused because the database-creation batch has already run. Postava
            ' holds firm header data. ImeFirme is the only column declared NOT NULL in these
            ' batches, so any INSERT into Postava must supply it or the row is rejected.
            Upit1 = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'Postava' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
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

            ' This is the same pattern, and a failure message here begins with the table name
            ' Postava.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential7 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential7

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit1, ZDekl.TConnStr) = "5" Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' TrgKnj combines several bigint identifiers (Idb, IDBPRIM, VezniIdb, IdbRacuna,
            ' IdbZPC), currency fields (Val, Tecaj, ValIzn, ValBr) and many double precision
            ' amounts. smalldatetime keeps values only to the minute, so seconds written to Datum
            ' or the other date columns are rounded. DodTekst NVarChar(3000) and ImeDodTekst
            ' NVarChar(30) have the same widths as Tekst and Ime in the DodTekst table created
            ' further down, so text copied between them fits.
            Upit10 = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'TrgKnj' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
                   "CREATE TABLE TrgKnj (" & _
                   "Counter bigint IDENTITY," & _
                   "Idb bigint," & _
                   "RbSort double precision," & _
                   "Red_br int," & _
                   "Brstr int," & _
                   "RbTrgKnj int," & _
                   "RbTrgKnj2 int," & _
                   "PVirm int," & _
                   "BrSkl int," & _
                   "Devizna int," & _
                   "Val NVarChar(10)," & _
                   "Tecaj double precision," & _
                   "ValIzn double precision," & _
                   "ValBr int," & _
                   "DatumUCD smalldatetime," & _
                   "DatumZaklj smalldatetime," & _
                   "BrojUCD NVarChar(30)," & _
                   "BrojZaklj NVarChar(30)," & _
                   "ImeSkl1 NVarChar(80)," & _
                   "BrSkl2 int," & _
                   "ImeSkl2 NVarChar(80)," & _
                   "TipSkl2 int," & _
                   "IDBPRIM bigint," & _
                   "Tip int," & _
                   "RbTK double precision," & _
                   "RedBrKalk double precision," & _
                   "SlobVez int," & _
                   "VezniIdb bigint," & _
                   "IdbRacuna bigint," & _
                   "Opis NVarChar(30)," & _
                   "Datum smalldatetime," & _
                   "NazivPartnera NVarChar(100)," & _
                   "SifraPartnera NVarChar(30)," & _
                   "IDPartn int," & _
                   "Dokument NVarChar(50)," & _
                   "IdbZPC bigint," & _
                   "NivRbRacuna bigint," & _
                   "NivIdbRacuna bigint," & _
                   "AutomatskaNiv int," & _
                   "UlIznNV double precision," & _
                   "UlIznPV double precision," & _
                   "PVBPDV double precision," & _
                   "PVSaPDV double precision," & _
                   "PDV double precision," & _
                   "PV double precision," & _
                   "PVbezRab double precision," & _
                   "UlPVBPDV double precision," & _
                   "UlPDV double precision," & _
                   "NV double precision," & _
                   "RabKat int," & _
                   "DatUplZiro smalldatetime," & _
                   "IznUplZiro double precision," & _
                    "Marza double precision," & _
                    "Rabat double precision," & _
                    "RabKatPartnera int," & _
                    "TipRabPartnera BIT," & _
                    "RabatPartnera double precision," & _
                    "RedBrZap int," & _
                    "ImeZap NVarChar(100)," & _
                    "RucnaNiv int," & _
                    "RucnaAutom NVarChar(15)," & _
                    "BrojIzvoda int," & _
                    "Paritet NVarChar(50)," & _
                    "NacinPlac NVarChar(50)," & _
                    "OsigurPlac NVarChar(50)," & _
                    "NarPotp NVarChar(50)," & _
                    "IdbDodTekst int," & _
                    "DodTekst NVarChar(3000)," & _
                    "ImeDodTekst NVarChar(30)," & _
                    "Obrc NVarChar(5)," & _
                    "NacinNaplate int," & _
                    "RbProdavca int," & _
                    "Prodavac NVarChar(100)," & _
                    "TipNaplate int," & _
                    "IntOzn NVarChar(30)," & _
                   "CONSTRAINT [TRGKNJ_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential9 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential9

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' TrgKnj is attempted even when earlier tables failed. The steps depend on one
                ' another only in that the database must exist.
                If Not ws.obaviSQLkomandu(Upit10, ZDekl.TConnStr) = "5" Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit10, ZDekl.TConnStr) <> 5 Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' DokStavke uses bigint for Idb and IdbZPCDok, text for Ids and double precision for
            ' quantities, prices and values such as Ulaz, Izlaz, Stanje, NSaldo and PSaldo. No
            ' column has a default, so a column left out of an INSERT holds NULL. SUM skips NULLs,
            ' and arithmetic with a NULL yields NULL.
            Upit6 = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'DokStavke' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
                   "CREATE TABLE DokStavke (" & _
                   "Counter bigint IDENTITY," & _
                   "Idb bigint," & _
                   "IdbZPCDok bigint," & _
                   "Ids NVarChar(15)," & _
                   "Red_br int," & _
                   "Rb int," & _
                   "BrSkl int," & _
                   "Tip int," & _
                   "RbTK double precision," & _
                "Firma NVarChar(100)," & _
                   "Datum smalldatetime," & _
                   "Sadrzaj NVarChar(100)," & _
                   "Sifra NVarChar(30)," & _
                   "Naziv NVarChar(100)," & _
                   "BarKod NVarChar(15)," & _
                   "Artikl NVarChar(50)," & _
                   "Spec NVarChar(50)," & _
                   "SifraGrupe NVarChar(15)," & _
                   "Tbr NVarChar(5)," & _
                   "Jed_mj NVarChar(5)," & _
                   "StopaPDV double precision," & _
                   "Mjera double precision," & _
                   "Kolicina double precision," & _
                   "Jed_cj double precision," & _
                   "Jed_cjVal double precision," & _
                   "NabJcj double precision," & _
                   "NC double precision," & _
                   "RabatPost double precision," & _
                   "Vrednost double precision," & _
                   "VrednostVal double precision," & _
                   "ZavTrPost double precision," & _
                   "ZavTrIzn double precision," & _
                   "NV double precision," & _
                "MarzaPost double precision," & _
                "MarzaIzn double precision," & _
                   "PC double precision," & _
                   "PCbezRab double precision," & _
                   "PV double precision," & _
                   "PVbezRab double precision," & _
                   "PDV double precision," & _
                   "PVSaPDV double precision," & _
                   "NSaldo double precision," & _
                   "PSaldo double precision," & _
                   "Ulaz double precision," & _
                   "Izlaz double precision," & _
                   "Stanje double precision," & _
                   "PocPC double precision," & _
                   "MPC double precision," & _
                   "PocStanje double precision," & _
                   "IdbZPC bigint," & _
                   "NazivPartnera NVarChar(100)," & _
                   "SifraPartnera NVarChar(30)," & _
                   "IDPartn int," & _
                   "StJed_cj double precision," & _
                   "StIznos double precision," & _
                   "NovJed_cj double precision," & _
                   "NovIznos double precision," & _
                   "Povisenje double precision," & _
                   "Snizenje double precision," & _
                   "Razlika double precision," & _
                   "DugujeN double precision," & _
                   "DugujeP double precision," & _
                   "PotrazujeN double precision," & _
                   "PotrazujeP double precision," & _
                   "FiktStanje double precision," & _
                   "Oznaka int," & _
                   "RnNivSort double precision," & _
                   "DatumPrijema smalldatetime," & _
                   "UlPDVPost double precision," & _
                   "UlPDV double precision," & _
                "VPC double precision," & _
                "TipPresl int," & _
                    "CONSTRAINT [DokStavke_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential6 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential6

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' A DokStavke failure leaves the tables before it in place. Nothing here removes
                ' partially built databases.
                If Not ws.obaviSQLkomandu(Upit6, ZDekl.TConnStr) = "5" Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit6, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ZavTrosk stores one entry per row with Naziv NVarChar(30), NazivPartnera
            ' NVarChar(100), Dokument NVarChar(30) and IznTr. The ZavTrPrivr table below repeats
            ' the same four fields twenty times in a single row, with identical widths.
            upit = "USE " + ImeBaze + "" & vbCrLf & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                  "WHERE Name = 'ZavTrosk' " & _
                  "AND TYPE = 'u')" & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "CREATE TABLE ZavTrosk (" & _
                  "Counter bigint IDENTITY," & _
                  "Idb bigint," & _
                  "Rbr bigint," & _
                  "Naziv NVarChar(30)," & _
                  "NazivPartnera NVarChar(100)," & _
                  "SifraPartnera NVarChar(30)," & _
                  "IDPartn int," & _
                  "Dokument NVarChar(30)," & _
                  "IznTr double precision," & _
                  "CONSTRAINT [ZT_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential10 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential10

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Each table batch is its own request to the service, so a problem with one batch
                ' does not undo the others.
                If Not ws.obaviSQLkomandu(upit, ZDekl.TConnStr) = "5" Then
                    MsgBox("ZavTrosk Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(upit, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZavTrosk Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' RNStavke allows Naziv up to 3000 characters, where DokStavke allows 100. It adds
            ' NarucKol, OstaloKol, Normativ, GotProizv and two bigint columns, CounterUlNar and
            ' CounterPredr. The IzlNar table at the end repeats most of these columns.
            upit = "USE " + ImeBaze + "" & vbCrLf & _
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                   "WHERE Name = 'RNStavke' " & _
                   "AND TYPE = 'u')" & vbCrLf & _
                   "BEGIN" & vbCrLf & _
                   "CREATE TABLE RNStavke (" & _
                   "Counter bigint IDENTITY," & _
                   "Idb bigint," & _
                   "Ids NVarChar(15)," & _
                   "Red_br int," & _
                   "Rb int," & _
                   "RbSort int," & _
                   "RbRn int," & _
                   "RbOt int," & _
                   "BrSkl int," & _
                   "Tip int," & _
                   "RbTK double precision," & _
                   "RobUsl int," & _
                   "Normativ int," & _
                    "GotProizv int," & _
                    "Firma NVarChar(100)," & _
                   "Datum smalldatetime," & _
                   "Sadrzaj NVarChar(100)," & _
                   "Sifra NVarChar(30)," & _
                   "Naziv NVarChar(3000)," & _
                   "BarKod NVarChar(15)," & _
                   "Artikl NVarChar(50)," & _
                   "Spec NVarChar(50)," & _
                   "Jed_mj NVarChar(5)," & _
                   "Mjera double precision," & _
                   "Kolicina double precision," & _
                   "NarucKol double precision," & _
                   "OstaloKol double precision," & _
                   "Jed_cj double precision," & _
                   "Jed_cjVal double precision," & _
                   "PVVal double precision," & _
                   "NC double precision," & _
                "StopaPDV double precision," & _
                "RabatPost double precision," & _
                    "Rabat double precision," & _
                   "Vrednost double precision," & _
                   "VrednostVal double precision," & _
                   "NV double precision," & _
                "MarzaPost double precision," & _
                "MarzaIzn double precision," & _
                   "PC double precision," & _
                   "PCbezPDV double precision," & _
                   "PV double precision," & _
                   "PVbezPDV double precision," & _
                    "TipPoreza NVarChar(30)," & _
                    "PDV double precision," & _
                    "PorezNaplacen NVarChar(30)," & _
                   "Stanje double precision," & _
                   "PocPC double precision," & _
                   "PocStanje double precision," & _
                   "JcjVal double precision," & _
                   "NazivPartnera NVarChar(100)," & _
                   "SifraPartnera NVarChar(30)," & _
                   "IDPartn int," & _
                   "TipPresl int," & _
                   "IdbPresl bigint," & _
                   "Val NVarChar(10)," & _
                   "Tecaj double precision," & _
                   "ValIzn double precision," & _
                   "ValBr int," & _
                   "CounterUlNar bigint," & _
                   "CounterPredr bigint," & _
                   "CONSTRAINT [Rn_Counter] PRIMARY KEY CLUSTERED" & _
                   "(Counter))" & _
                   "END"
            ' Each myCredential variable lives only inside its If block, so each step creates its
            ' own NetworkCredential with the same user name and password.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential16 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential16

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(upit, ZDekl.TConnStr) = "5" Then
                    MsgBox("RNStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(upit, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RNStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' RekProd has twelve month-named double precision columns and three groups of six
            ' numbered columns: Kol1 to Kol6, NSald1 to NSald6 and PSald1 to PSald6. Slika uses
            ' the image type, which holds binary data and cannot be compared, sorted or used in
            ' GROUP BY.
            Upit9 = "USE " + ImeBaze + "" & vbCrLf & _
                  "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                  "WHERE Name = 'RekProd' " & _
                  "AND TYPE = 'u')" & vbCrLf & _
                  "BEGIN" & vbCrLf & _
                  "CREATE TABLE RekProd (" & _
                  "Counter bigint IDENTITY," & _
                  "Rbr int," & _
                  "BrSkl int," & _
                  "Sifra NVarChar(30)," & _
                  "Naziv NVarChar(100)," & _
                  "BarKod NVarChar(15)," & _
                  "Artikl NVarChar(50)," & _
                  "Spec NVarChar(50)," & _
                   "SifraGrupe NVarChar(15)," & _
                  "Jed_mj NVarChar(5)," & _
                  "PC double precision," & _
                  "TekKol double precision," & _
                  "TekSaldN double precision," & _
                  "TekSaldP double precision," & _
                  "Jan double precision," & _
                  "Feb double precision," & _
                  "Mar double precision," & _
                  "Apr double precision," & _
                  "May double precision," & _
                  "Jun double precision," & _
                  "Jul double precision," & _
                  "Auf double precision," & _
                  "Sep double precision," & _
                  "Oct double precision," & _
                  "Nov double precision," & _
                  "Dec double precision," & _
                  "IdPartn bigint," & _
             "Rabat double precision," & _
                   "RUC double precision," & _
                  "NazivPartnera NVarChar(100)," & _
                  "Slika image," & _
                   "Stanje double precision," & _
                   "Naruceno double precision," & _
                   "Kol1 double precision," & _
                   "Kol2 double precision," & _
                   "Kol3 double precision," & _
                   "Kol4 double precision," & _
                   "Kol5 double precision," & _
                   "Kol6 double precision," & _
                   "NSald1 double precision," & _
                   "NSald2 double precision," & _
                   "NSald3 double precision," & _
                   "NSald4 double precision," & _
                   "NSald5 double precision," & _
                   "NSald6 double precision," & _
                   "PSald1 double precision," & _
                   "PSald2 double precision," & _
                   "PSald3 double precision," & _
                   "PSald4 double precision," & _
                   "PSald5 double precision," & _
                   "PSald6 double precision," & _
                    "Neisporuceno double precision," & _
                  "CONSTRAINT [RKPR_Counter] PRIMARY KEY CLUSTERED" & _
                  "(Counter))" & _
                  "END"

            ' This is the same transport choice, and the message names RekProd.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential13 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential13

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit9, ZDekl.TConnStr) = "5" Then
                    MsgBox("RekProd Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit9, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RekProd Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' InvListe keeps TekKol, TekSaldN and TekSaldP next to InvStanje, InvSaldo and
            ' Razlika. The schema has no computed columns or defaults, so each value, Razlika
            ' included, is stored exactly as written by whatever fills the table.
            Upit11 = "USE " + ImeBaze + "" & vbCrLf & _
                "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                "WHERE Name = 'InvListe' " & _
                "AND TYPE = 'u')" & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "CREATE TABLE InvListe (" & _
                "Counter bigint IDENTITY," & _
                "BrSkl int," & _
                "Idb bigint," & _
                 "Red_br int," & _
                "Rb int," & _
                "Sifra NVarChar(30)," & _
                "Naziv NVarChar(100)," & _
                "BarKod NVarChar(15)," & _
                "Artikl NVarChar(50)," & _
                "Spec NVarChar(50)," & _
                "SifraGrupe NVarChar(15)," & _
                "Jed_mj NVarChar(5)," & _
                "TekKol double precision," & _
                "TekSaldN double precision," & _
                "TekSaldP double precision," & _
                "InvStanje double precision," & _
                "InvSaldo double precision," & _
                "Razlika double precision," & _
                "CONSTRAINT [INVL_Counter] PRIMARY KEY CLUSTERED" & _
                 "(Counter))" & _
                "END"
            ' This is the same pattern for InvListe.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential18 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential18

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit11, ZDekl.TConnStr) = "5" Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit11, ZDekl.TConnStr) <> 5 Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If

            End If
            ' ZavTrPrivr flattens up to twenty entries into one row beside Idb: for each n from 1
            ' to 20 it has Naziv n, NazivPartnera n, Dokument n and IznTr n, which is 80 columns
            ' besides Counter and Idb. A 21st entry would need four more columns here, and as with
            ' each table, that would take effect only where the table does not yet exist.
            Upit12 = "USE " + ImeBaze + "" & vbCrLf & _
                "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                "WHERE Name = 'ZavTrPrivr' " & _
                "AND TYPE = 'u')" & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "CREATE TABLE ZavTrPrivr (" & _
                "Counter bigint IDENTITY," & _
                "Idb bigint," & _
                "Naziv1 NVarChar(30)," & _
                "NazivPartnera1 NVarChar(100)," & _
                "Dokument1 NVarChar(30)," & _
                "IznTr1 double precision," & _
                "Naziv2 NVarChar(30)," & _
                "NazivPartnera2 NVarChar(100)," & _
                "Dokument2 NVarChar(30)," & _
                "IznTr2 double precision," & _
                "Naziv3 NVarChar(30)," & _
                "NazivPartnera3 NVarChar(100)," & _
                "Dokument3 NVarChar(30)," & _
                "IznTr3 double precision," & _
                "Naziv4 NVarChar(30)," & _
                "NazivPartnera4 NVarChar(100)," & _
                "Dokument4 NVarChar(30)," & _
                "IznTr4 double precision," & _
                "Naziv5 NVarChar(30)," & _
                "NazivPartnera5 NVarChar(100)," & _
                "Dokument5 NVarChar(30)," & _
                "IznTr5 double precision," & _
                "Naziv6 NVarChar(30)," & _
                "NazivPartnera6 NVarChar(100)," & _
                "Dokument6 NVarChar(30)," & _
                "IznTr6 double precision," & _
                "Naziv7 NVarChar(30)," & _
                "NazivPartnera7 NVarChar(100)," & _
                "Dokument7 NVarChar(30)," & _
                "IznTr7 double precision," & _
                "Naziv8 NVarChar(30)," & _
                "NazivPartnera8 NVarChar(100)," & _
                "Dokument8 NVarChar(30)," & _
                "IznTr8 double precision," & _
                "Naziv9 NVarChar(30)," & _
                "NazivPartnera9 NVarChar(100)," & _
                "Dokument9 NVarChar(30)," & _
                "IznTr9 double precision," & _
                "Naziv10 NVarChar(30)," & _
                "NazivPartnera10 NVarChar(100)," & _
                "Dokument10 NVarChar(30)," & _
                "IznTr10 double precision," & _
                "Naziv11 NVarChar(30)," & _
                "NazivPartnera11 NVarChar(100)," & _
                "Dokument11 NVarChar(30)," & _
                "IznTr11 double precision," & _
                "Naziv12 NVarChar(30)," & _
                "NazivPartnera12 NVarChar(100)," & _
                "Dokument12 NVarChar(30)," & _
                "IznTr12 double precision," & _
                "Naziv13 NVarChar(30)," & _
                "NazivPartnera13 NVarChar(100)," & _
                "Dokument13 NVarChar(30)," & _
                "IznTr13 double precision," & _
                "Naziv14 NVarChar(30)," & _
                "NazivPartnera14 NVarChar(100)," & _
                "Dokument14 NVarChar(30)," & _
                "IznTr14 double precision," & _
                "Naziv15 NVarChar(30)," & _
                "NazivPartnera15 NVarChar(100)," & _
                "Dokument15 NVarChar(30)," & _
                "IznTr15 double precision," & _
                 "Naziv16 NVarChar(30)," & _
                "NazivPartnera16 NVarChar(100)," & _
                "Dokument16 NVarChar(30)," & _
                "IznTr16 double precision," & _
                 "Naziv17 NVarChar(30)," & _
                "NazivPartnera17 NVarChar(100)," & _
                "Dokument17 NVarChar(30)," & _
                "IznTr17 double precision," & _
                 "Naziv18 NVarChar(30)," & _
                "NazivPartnera18 NVarChar(100)," & _
                "Dokument18 NVarChar(30)," & _
                "IznTr18 double precision," & _
                 "Naziv19 NVarChar(30)," & _
                "NazivPartnera19 NVarChar(100)," & _
                "Dokument19 NVarChar(30)," & _
                "IznTr19 double precision," & _
                 "Naziv20 NVarChar(30)," & _
                "NazivPartnera20 NVarChar(100)," & _
                "Dokument20 NVarChar(30)," & _
                "IznTr20 double precision," & _
                "CONSTRAINT [ZTPR_Counter] PRIMARY KEY CLUSTERED" & _
                 "(Counter))" & _
               "END"
            ' This is the same pattern for ZavTrPrivr.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential20 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential20

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit12, ZDekl.TConnStr) = "5" Then
                    MsgBox("ZavTrPrivr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit12, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZavTrPrivr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If



            ' Avansi uses bigint for IdbKonRn and Idb and int for Racun. It splits amounts into
            ' base columns (OsnOpst, OsnPos, OsnSpec) and tax columns (PDVOpst, PDVPos, PDVSpec)
            ' beside the single StopaPdv, PVbPDV, Iznos and PDV values and the Kln8 and Kln9
            ' columns.
            Upit4 = "USE " + ImeBaze + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                    "WHERE Name = 'Avansi' " & _
                    "AND TYPE = 'u')" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE Avansi (" & _
                    "Counter bigint IDENTITY," & _
                    "IdbKonRn bigint," & _
                    "Idb bigint," & _
                    "RbAvUpl int," & _
                    "Red_br int," & _
                    "Rbr int," & _
                    "Broj NVarChar(30)," & _
                    "Racun int," & _
                    "Datum smalldatetime," & _
                    "StopaPdv double precision," & _
                    "PVbPDV double precision," & _
                    "Iznos double precision," & _
                    "Tecaj double precision," & _
                    "IznVal double precision," & _
                    "PDV double precision," & _
                    "Dok NVarChar(30)," & _
                    "IznosUkU double precision," & _
                    "OsnOpst double precision," & _
                    "OsnPos double precision," & _
                    "OsnSpec double precision," & _
                    "PDVOpst double precision," & _
                    "PDVPos double precision," & _
                    "PDVSpec double precision," & _
                    "Kln8 double precision," & _
                    "Kln9 double precision," & _
                    "CONSTRAINT [AV_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"
            ' This is the same pattern, and the message names Avansi.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential15 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential15

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit4, ZDekl.TConnStr) = "5" Then
                    MsgBox("Avansi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit4, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Avansi Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' DodTekst rows carry Tip, Idb and Red_br plus a named text, with Ime up to 30 and
            ' Tekst up to 3000 characters. Tip is bigint here, while the Tip columns of the other
            ' tables are int.
            Upit5 = "USE " + ImeBaze + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                    "WHERE Name = 'DodTekst' " & _
                    "AND TYPE = 'u')" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE DodTekst (" & _
                    "Counter bigint IDENTITY," & _
                    "Tip bigint," & _
                    "Idb bigint," & _
                    "Red_br int," & _
                    "Ime NVarChar(30)," & _
                    "Tekst NVarChar(3000)," & _
                    "CONSTRAINT [DTR_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"
            ' This is the same pattern, and the message names DodTekst.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential8 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential8

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If Not ws.obaviSQLkomandu(Upit5, ZDekl.TConnStr) = "5" Then
                    MsgBox("DodTekst Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit5, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DodTekst Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' DodTekstovi keeps only free text of up to 3000 characters per row and, unlike
            ' DodTekst, has no Idb or Tip column to tie a row to anything.
            Upit8 = "USE " + ImeBaze + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                    "WHERE Name = 'DodTekstovi' " & _
                    "AND TYPE = 'u')" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE DodTekstovi (" & _
                    "Counter bigint IDENTITY," & _
                    "DodTekst NVarChar(3000)," & _
                    "CONSTRAINT [DT_COUNTER] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"

            ' The name myCredential7 also appears in the Postava step. Each Dim sits in its own If
            ' block and so has its own scope, which is why the repeated name compiles.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential7 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential7

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The messages for this step and the Chart step carry no table-name prefix.
                If Not ws.obaviSQLkomandu(Upit8, ZDekl.TConnStr) = "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit8, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Chart rows hold two labels of up to 120 characters and two numbers, Broj1 as bigint
            ' and Broj2 as double precision. Red_br is bigint here but int in each other table
            ' that has it.
            Upit13 = "USE " + ImeBaze + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
                    "WHERE Name = 'Chart' " & _
                    "AND TYPE = 'u')" & vbCrLf & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE Chart (" & _
                    "Counter bigint IDENTITY," & _
                    "Idb bigint," & _
                    "Red_br bigint," & _
                    "Tekst1 NVarChar(120)," & _
                    "Tekst2 NVarChar(120)," & _
                    "Broj1 bigint," & _
                    "Broj2 double precision," & _
                    "CONSTRAINT [Chart_COUNTER] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & _
                   "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential14 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential14

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The Chart step reuses the shared proxy state set in the same way as before.
                If Not ws.obaviSQLkomandu(Upit13, ZDekl.TConnStr) = "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit13, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' ListIzlNar shares many columns with TrgKnj (Idb, RbSort, Red_br, RbTrgKnj,
            ' RbTrgKnj2, partner fields, PV and PDV amounts, Val, Tecaj, ValIzn, ValBr). It adds
            ' four smalldatetime columns (DatNar, DatVal, DatDPO, DatIsp), base and tax amounts
            ' split into Opst and Pos, and RbVal.
            Upit14 = "USE " + ImeBaze + "" & vbCrLf & _
       "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
       "WHERE Name = 'ListIzlNar' " & _
       "AND TYPE = 'u')" & vbCrLf & _
       "BEGIN" & vbCrLf & _
       "CREATE TABLE ListIzlNar (" & _
        "Counter bigint IDENTITY," & _
        "Idb bigint," & _
        "RbSort double precision," & _
        "Red_br int," & _
        "RbTrgKnj int," & _
        "RbTrgKnj2 int," & _
        "BrSkl int," & _
        "Tip int," & _
        "TipRn Int," & _
        "RbTK double precision," & _
        "Dok NVarChar(30)," & _
        "Opis NVarChar(30)," & _
        "Datum smalldatetime," & _
        "NazivPartnera NVarChar(100)," & _
        "SifraPartnera NVarChar(30)," & _
        "IDPartn int," & _
        "Matbr NVarChar(15)," & _
        "Sjediste NVarChar(100)," & _
        "StrBroj NVarChar(80)," & _
        "Dokument NVarChar(50)," & _
        "UlIznNV double precision," & _
        "UlIznPV double precision," & _
        "PVBPDV double precision," & _
        "PVSaPDV double precision," & _
        "PDV double precision," & _
        "PV double precision," & _
        "UlPVBPDV double precision," & _
        "UlPDV double precision," & _
        "DatNar smalldatetime," & _
        "DatVal smalldatetime," & _
        "DatDPO smalldatetime," & _
        "DatIsp smalldatetime," & _
        "BrojNarudzbe NVarChar(30)," & _
        "OsnOpst double precision," & _
        "OsnPos double precision," & _
        "PDVOpst double precision," & _
        "PDVPos double precision," & _
        "OslPor1 double precision," & _
        "OslPor2 double precision," & _
        "IznOpst double precision," & _
        "IznPos double precision," & _
        "Iznos double precision," & _
        "Val NVarChar(10)," & _
        "Tecaj double precision," & _
        "ValIzn double precision," & _
        "ValBr int," & _
        "RbVal int," & _
         "CONSTRAINT [LISTIzlNar_Counter] PRIMARY KEY CLUSTERED" & _
        "(Counter))" & _
        "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential19 As New System.Net.NetworkCredential _
    (ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential19

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The web path reports ListIzlNar by name when the reply is not "5".
                If Not ws.obaviSQLkomandu(Upit14, ZDekl.TConnStr) = "5" Then
                    MsgBox("ListIzlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit14, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListUlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            ' IzlNar repeats the RNStavke column set except Normativ, GotProizv, Firma,
            ' CounterUlNar and CounterPredr, and it adds RbVal. Its Stanje, PocPC and PocStanje
            ' group comes after IdbPresl rather than after PorezNaplacen. This matters only to
            ' code that reads columns by position, such as SELECT * with ordinal access.
            Upit15 = "USE " + ImeBaze + "" & vbCrLf & _
        "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " & _
        "WHERE Name = 'IzlNar' " & _
        "AND TYPE = 'u')" & vbCrLf & _
        "BEGIN" & vbCrLf & _
        "CREATE TABLE IzlNar (" & _
        "Counter bigint IDENTITY," & _
        "Idb bigint," & _
        "Ids NVarChar(15)," & _
        "Red_br int," & _
        "Rb int," & _
        "RbSort int," & _
        "RbRn int," & _
        "RbOt int," & _
        "BrSkl int," & _
        "Tip int," & _
        "RbTK double precision," & _
        "RobUsl int," & _
        "Datum smalldatetime," & _
        "Sadrzaj NVarChar(100)," & _
        "Sifra NVarChar(30)," & _
        "Naziv NVarChar(3000)," & _
        "BarKod NVarChar(15)," & _
        "Artikl NVarChar(50)," & _
        "Spec NVarChar(50)," & _
        "Jed_mj NVarChar(5)," & _
        "Mjera double precision," & _
        "Kolicina double precision," & _
        "NarucKol double precision," & _
        "OstaloKol double precision," & _
        "Jed_cj double precision," & _
        "Jed_cjVal double precision," & _
        "PVVal double precision," & _
        "NC double precision," & _
        "StopaPDV double precision," & _
        "RabatPost double precision," & _
        "Rabat double precision," & _
        "Vrednost double precision," & _
        "VrednostVal double precision," & _
        "NV double precision," & _
        "MarzaPost double precision," & _
        "MarzaIzn double precision," & _
        "PC double precision," & _
        "PCbezPDV double precision," & _
        "PV double precision," & _
        "PVbezPDV double precision," & _
        "TipPoreza NVarChar(30)," & _
        "PDV double precision," & _
        "PorezNaplacen NVarChar(30)," & _
        "JcjVal double precision," & _
        "NazivPartnera NVarChar(100)," & _
        "SifraPartnera NVarChar(30)," & _
        "IDPartn int," & _
        "TipPresl int," & _
        "IdbPresl bigint," & _
        "Stanje double precision," & _
        "PocPC double precision," & _
        "PocStanje double precision," & _
        "Val NVarChar(10)," & _
        "Tecaj double precision," & _
        "ValIzn double precision," & _
        "ValBr int," & _
        "RbVal int," & _
          "CONSTRAINT [IZNAR_Counter] PRIMARY KEY CLUSTERED" & _
        "(Counter))" & _
       "END"
            ' This is the last table batch, and the web branch below reports differently from the
            ' earlier ones.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential22 As New System.Net.NetworkCredential _
(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential22

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' This step keeps the web service's reply in Odgovor and puts it in the message
                ' after the table name, so the user sees the service's own text. The local branch
                ' still shows a fixed text.
                Dim Odgovor As String = ws.obaviSQLkomandu(Upit15, ZDekl.TConnStr)
                If Not Odgovor = "5" Then
                    MsgBox("IzlNar " & Odgovor)
                End If
            Else

                If DAcc.obaviSQLkomanduLok(Upit15, ZDekl.TConnStr) <> 5 Then
                    MsgBox("IzlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' The schema file name and the database name are stored in ZDekl before the file
            ' check. They stay set after this method returns, whether or not the dialog opens, and
            ' frmFormirajSchemu runs with both values already in place.
            ZDekl.ImeFajlaSch = "RobSch"
            ZDekl.ImeBazeSch = ImeBaze
            Dim F1 As Object
            ' F1 is typed Object but holds a path string. The folder is fixed and ImeFajlaSch is
            ' set to RobSch just above, so every firm and year checks the same file.
            F1 = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' The dialog opens only when that file is missing. Once the file exists, later calls
            ' skip this step for all databases, including ones created afterwards.
            If Not File.Exists(F1) Then
                Dim f As New frmFormirajSchemu
                ' ShowDialog blocks until the form closes, so the method does not return before
                ' the schema step ends.
                f.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so Dispose releases
                ' it here.
                f.Dispose()

            End If
        Catch ex As Exception
            ' Any exception lands here, such as a failing web request. Its message is shown, and
            ' the remaining table batches and the schema-file check are skipped.
            MessageBox.Show(ex.Message)

        End Try

    End Sub

End Module
