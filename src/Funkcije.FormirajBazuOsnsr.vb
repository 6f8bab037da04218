Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DataAccessLayer.DAcc
Imports DataAccessLayer.SpecijalneKlase
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.IO
Imports Proizvodnja.RensaVia.FenmeFen
Imports System.Net
Partial Module Funkcije

    ''' <summary>
    ''' Makes sure the Osnsr database selected by Rbf exists, together with its seven working
    ''' tables, and then opens the scheme-forming dialog if that database's scheme file is not yet
    ''' on disk. Every SQL statement is guarded by IF NOT EXISTS, so calling this again on a
    ''' database that already exists only adds what is missing and leaves existing tables and their
    ''' rows untouched. Each statement runs either through the web service or directly through DAcc,
    ''' depending on ZDekl.PREKO_WEB_SERVISA. A step that reports failure shows a message box but
    ''' does not stop the steps after it.
    ''' </summary>
    Sub FormirajBazuOsnsr(ByVal Rbf As Integer, ByVal TGOD As Integer)
        ' The whole sequence is wrapped so that an exception from any step shows its message and
        ' ends the method, skipping every later step. A step that merely returns an unexpected
        ' result code behaves differently: it shows a message and the method carries on.
        Try
            ' Declared as Object, although it only ever holds a string. With Option Strict Off,
            ' the + operators below join it into the SQL text through late binding.
            Dim FormImeBaze As Object
            Dim strSQLkomanda As String

            ' The default name is the configured prefix, then the fixed part OsnsrZ, then Rbf in
            ' decimal. For example, a prefix of "P_" with Rbf 12 gives "P_OsnsrZ12". Both branches
            ' below reassign the name, so the result always ends in Rbf.
            FormImeBaze = ZDekl.PrefiksBaza + "OsnsrZ" + Rbf.ToString
            ' Two particular values of ZDekl.TImeKrsnk select a different fixed middle part of the
            ' name. No Option Compare is set, so the default binary comparison applies and these
            ' tests are case-sensitive.
            If ZDekl.TImeKrsnk = "Extol" Then
                FormImeBaze = ZDekl.PrefiksBaza + "EXT_Osnsr" + Rbf.ToString
            Else
                ' With the same prefix "P_" and Rbf 12, this branch gives "P_BRALAREN_Osnsr12",
                ' and the branch above gives "P_EXT_Osnsr12".
                If ZDekl.TImeKrsnk = "BRALAREN" Then
                    FormImeBaze = ZDekl.PrefiksBaza + "BRALAREN_Osnsr" + Rbf.ToString
                Else
                    FormImeBaze = ZDekl.PrefiksBaza + "OsnsrZ" + Rbf.ToString
                End If
            End If
            ' The name is spliced in twice: once as a quoted literal for the lookup in
            ' master..sysdatabases, and once bare after CREATE DATABASE. It must therefore be a
            ' plain identifier with no quotes, spaces or characters that would need brackets. The
            ' existence check makes this step do nothing when the database is already there,
            ' rather than raise an error.
            strSQLkomanda = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " &
                        "WHERE Name = '" + FormImeBaze + "')" & vbNewLine &
                        "BEGIN" & vbNewLine &
                        "CREATE DATABASE " + FormImeBaze + "" & vbNewLine &
                        "END"

            ' One proxy instance serves all seven statements. It is created even when the local
            ' path is used, in which case it is simply never called.
            Dim web As New RensaVia.FenmeFen()

            ' This same two-way dispatch repeats after every statement below. The flag is read
            ' again each time, but nothing in this method changes it between steps.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' The credentials come from the shared ZDekl user name and password. Because
                ' PreAuthenticate is true, they are sent with the request instead of waiting for
                ' the server to challenge.
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                ' The endpoint is rebuilt from ZDekl.IP_webservisa over plain http. IP_webservisa
                ' may include a port, since it is inserted verbatim before the path.
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web path returns a string and is compared with "5"; the local path returns a
                ' number and is compared with 5. Any other result only shows a message whose
                ' leading text identifies the step, here 1. Execution then continues, so later
                ' steps run USE against a database that may not exist, and each of them will
                ' report its own message too.
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' Both paths use the same ZDekl.TConnStr, so in local mode the statement runs on
                ' whatever server and default database that connection string names. The USE in
                ' the later statements is what moves them into the new database.
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' USE switches the batch to the new database so that CREATE TABLE lands there and not
            ' in the connection's default database. The existence check reads sysobjects through a
            ' three-part name, with type 'u' restricting it to user tables. Counter is an identity
            ' column and the clustered primary key, so rows need no key value supplied on insert.
            ' Each table's primary key constraint has a distinct name (OD_Counter here), which SQL
            ' Server requires within one database; keep that true when adding tables.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'DozvTemp' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE DozvTemp (" &
                             "IDZap Int," &
                             "Sifra NVarChar(20)," &
                             "Counter bigint IDENTITY," &
                             "Opcija NVarChar(100)," &
                             "Dozvola BIT," &
                            "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" &
                            "(Counter))" &
                            "END"
            ' This is the same dispatch as for the database step; failure here is reported with
            ' the leading text 4.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' Dummy is a wide general-purpose table: Text plus Text1 through Text45, giving 46
            ' NVarChar(100) columns, then Broj1 through Broj20 as double precision, and one
            ' NVarChar(3000) Memo. Code that fills it by column position must follow that exact
            ' order. Only Counter is generated by the server; every other column allows nulls.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'Dummy' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE Dummy (Counter bigint IDENTITY," &
                                                "Text NVarChar(100)," &
                                                "Text1 NVarChar(100)," &
                                                "Text2 NVarChar(100)," &
                                                "Text3 NVarChar(100)," &
                                                "Text4 NVarChar(100)," &
                                                "Text5 NVarChar(100)," &
                                                "Text6 NVarChar(100)," &
                                                "Text7 NVarChar(100)," &
                                                "Text8 NVarChar(100)," &
                                                "Text9 NVarChar(100)," &
                                                "Text10 NVarChar(100)," &
                                                "Text11 NVarChar(100)," &
                                                "Text12 NVarChar(100)," &
                                                "Text13 NVarChar(100)," &
                                                "Text14 NVarChar(100)," &
                                                "Text15 NVarChar(100)," &
                                                "Text16 NVarChar(100)," &
                                                "Text17 NVarChar(100)," &
                                                "Text18 NVarChar(100)," &
                                                "Text19 NVarChar(100)," &
                                                "Text20 NVarChar(100)," &
                                                "Text21 NVarChar(100)," &
                                                "Text22 NVarChar(100)," &
                                                "Text23 NVarChar(100)," &
                                                "Text24 NVarChar(100)," &
                                                "Text25 NVarChar(100)," &
                                                "Text26 NVarChar(100)," &
                                                "Text27 NVarChar(100)," &
                                                "Text28 NVarChar(100)," &
                                                "Text29 NVarChar(100)," &
                                                "Text30 NVarChar(100)," &
                                                "Text31 NVarChar(100)," &
                                                "Text32 NVarChar(100)," &
                                                "Text33 NVarChar(100)," &
                                                "Text34 NVarChar(100)," &
                                                "Text35 NVarChar(100)," &
                                                "Text36 NVarChar(100)," &
                                                "Text37 NVarChar(100)," &
                                                "Text38 NVarChar(100)," &
                                                "Text39 NVarChar(100)," &
                                                "Text40 NVarChar(100)," &
                                                "Text41 NVarChar(100)," &
                                                "Text42 NVarChar(100)," &
                                                "Text43 NVarChar(100)," &
                                                "Text44 NVarChar(100)," &
                                                "Text45 NVarChar(100)," &
                                                "Broj1 double precision," &
                                                "Broj2 double precision," &
                                                "Broj3 double precision," &
                                                "Broj4 double precision," &
                                                "Broj5 double precision," &
                                                "Broj6 double precision," &
                                                "Broj7 double precision," &
                                                "Broj8 double precision," &
                                                "Broj9 double precision," &
                                                "Broj10 double precision," &
                                                "Broj11 double precision," &
                                                "Broj12 double precision," &
                                                "Broj13 double precision," &
                                                "Broj14 double precision," &
                                                "Broj15 double precision," &
                                                "Broj16 double precision," &
                                                "Broj17 double precision," &
                                                "Broj18 double precision," &
                                                "Broj19 double precision," &
                                                "Broj20 double precision," &
                                                "Memo NVarChar(3000)," &
                                                "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" &
                                                "(Counter))" &
                            "END"
            ' This is the same dispatch again; the message begins with "Dummy" so the failed step
            ' can be told apart from the others.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' Postava has a single row shape of text columns, most of them short NVarChar fields.
            ' ImeFirme is the only column declared NOT NULL apart from the identity key, so every
            ' insert must supply it, while all other columns may be left out. Sifra is limited to
            ' 4 characters and Post_broj to 7. Longer values fail on insert with a truncation
            ' error instead of being cut.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'Postava' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE Postava (" &
                                                    "Counter bigint IDENTITY," &
                                                    "Red_br int," &
                                                    "ImeFirme NVarChar(80) NOT NULL," &
                                                    "Adresa NVarChar(100)," &
                                                    "Grad NVarChar(50)," &
                                                    "Sifra NVarChar(4)," &
                                                    "Ziroracun NVarChar(100)," &
                                                    "GradZirRac NVarChar(80)," &
                                                    "MaticniBr NVarChar(20)," &
                                                    "Sifradjel NVarChar(30)," &
                                                    "Nazivdjel NVarChar(30)," &
                                                    "NadlPorUp NVarChar(80)," &
                                                    "Opcina NVarChar(50)," &
                                                    "Zupanija NVarChar(50)," &
                                                    "Telefon NVarChar(50)," &
                                                    "Fax NVarChar(50)," &
                                                    "Post_broj NVarChar(7)," &
                                                    "Drzava NVarChar(15)," &
                                                    "Email NVarChar(50)," &
                                                    "Mobilni NVarChar(50)," &
                                                    "OIB NVarChar(50)," &
                                                    "PORBr NVarChar(50)," &
                                                    "Banka NVarChar(30)," &
                                                    "RBMIO NVarChar(15)," &
                                                    "TekSkladiste NVarChar(80)," &
                                                    "SklBroj NVarChar(10)," &
                                                    "Godina NVarChar(10)," &
                                                    "Jedinica NVarChar(10)," &
                                                    "JedStr NVarChar(80)," &
                                                    "Odjel NVarChar(10)," &
                                                    "OdjStr NVarChar(80)," &
                                                    "Www NVarChar(50)," &
                                                    "Paritet NVarChar(50)," &
                                                    "NacinPlac NVarChar(50)," &
                                                    "OsigurPlac NVarChar(50)," &
                                                    "NarPotp NVarChar(50)," &
                                                    "MestoIzdavanja NVarChar(50)," &
                                                    "RobuIzdao NVarChar(50)," &
                                                    "RacunIzdao NVarChar(50)," &
                                                    "OdgovornoLice NVarChar(50)," &
                                                    "RobuPrimio NVarChar(50)," &
                                                    "RacunPrimio NVarChar(50)," &
                                                    "PozivNaBroj NVarChar(50)," &
                                                    "Vlasnik NVarChar(30)," &
                                                    "JMBGVlasnika NVarChar(30)," &
                                                    "NazivPorZast NVarChar(80)," &
                                                    "MjestPorZast NVarChar(40)," &
                                                    "AdresaPorZast NVarChar(100)," &
                                                    "OIBPorZast NVarChar(30)," &
                                                "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" &
                                                "(Counter))" &
                            "END"
            ' This is the same dispatch; the message is prefixed with "Postava".
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' ListOsnsr stores one row per item, with IdOsnsr and Red_br as bigint references.
            ' DatNab and DatPocOtp are smalldatetime, so they only accept dates from 1900-01-01 to
            ' 2079-06-06 and keep minute precision. OpisGl is VarChar(4000), non-Unicode unlike
            ' the other text columns, so characters outside the server's code page may not
            ' survive. Jedinica and Odjel are Int here, with their text forms in JedStr and OdStr.
            ' Note that this table uses OdStr while Promet uses OdjStr.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'ListOsnsr' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE ListOsnsr (" &
                                                    "Counter bigint IDENTITY," &
                                                    "IdOsnsr bigint," &
                                                    "Red_br bigint," &
                                                    "Sifra NVarChar(30)," &
                                                    "Naziv NVarChar(100)," &
                                                    "Jed_mj NVarChar(5)," &
                                                    "InvBroj NVarChar(20)," &
                                                    "SifGrup NVarChar(10)," &
                                                    "SintKonto NVarChar(30)," &
                                                    "KontoIsprVr NVarChar(30)," &
                                                    "PKontoIsprVr NVarChar(30)," &
                                                    "DatNab smalldatetime," &
                                                    "DatPocOtp smalldatetime," &
                                                    "VijekTr double precision," &
                                                    "StopaOtp double precision," &
                                                    "NC double precision," &
                                                    "Odj1 NVarChar(10)," &
                                                    "Odj2 NVarChar(10)," &
                                                    "Odj3 NVarChar(10)," &
                                                    "Odj4 NVarChar(10)," &
                                                    "Odj5 NVarChar(10)," &
                                                    "Zgr1 NVarChar(10)," &
                                                    "Zgr2 NVarChar(10)," &
                                                    "Zgr3 NVarChar(10)," &
                                                    "Zgr4 NVarChar(10)," &
                                                    "Zgr5 NVarChar(10)," &
                                                    "God1 NVarChar(10)," &
                                                    "God2 NVarChar(10)," &
                                                    "God3 NVarChar(10)," &
                                                    "God4 NVarChar(10)," &
                                                    "God5 NVarChar(10)," &
                                                    "Obr Int," &
                                                    "Jedinica Int," &
                                                    "JedStr NVarChar(80)," &
                                                    "Odjel Int," &
                                                    "OdStr NVarChar(80)," &
                                                    "Ima Int," &
                                                    "Kolicina double precision," &
                                                    "IznDjOtp double precision," &
                                                    "Metoda Int," &
                                                    "UbrStopa double precision," &
                                                    "SadVr double precision," &
                                                    "IspVr double precision," &
                                                    "OpisGl VarChar(4000)," &
                                                "CONSTRAINT [ListOsnsr_Counter] PRIMARY KEY CLUSTERED" &
                                                "(Counter))" &
                            "END"
            ' This is the same dispatch; the message is prefixed with "ListOsnsr".
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("ListOsnsrNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("ListOsnsrNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' ListObr keeps its period both as free text in Razdoblje and as two month and year
            ' pairs, stored as plain ints. Nothing in the schema ties these together or checks the
            ' month range, so any code that writes one form must keep the other consistent itself.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'ListObr' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE ListObr (" &
                                                    "Counter bigint IDENTITY," &
                                                    "Red_br bigint," &
                                                    "Idb bigint," &
                                                    "Datum smalldatetime," &
                                                    "Razdoblje NVarChar(50)," &
                                                    "Mj1 int," &
                                                    "God1 int," &
                                                    "Mj2 int," &
                                                    "God2 int," &
                                                    "PrebFin NVarChar(5)," &
                                                    "IdbFin bigint," &
                                                    "IdbTem bigint," &
                                                    "BrTem bigint," &
                                                "CONSTRAINT [ListObr_Counter] PRIMARY KEY CLUSTERED" &
                                                "(Counter))" &
                            "END"
            ' This is the same dispatch; the message is prefixed with "ListObr".
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("ListObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("ListObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' Promet carries movement rows keyed by Idb and IdOsnsr and typed by Tip. Several
            ' descriptive fields are copied from ListOsnsr rather than referenced: Sifra, Naziv,
            ' SintKonto, both contra-account columns, SifGrup and Metoda. A change to a ListOsnsr
            ' row is therefore not reflected in rows already written here. There are no foreign
            ' keys, so orphaned rows are not rejected by the database. Opis is only NVarChar(30).
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'Promet' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE Promet (" &
                                                    "Counter bigint IDENTITY," &
                                                    "Tip int," &
                                                    "Rb bigint," &
                                                    "Idb bigint," &
                                                    "IdOsnsr bigint," &
                                                    "Sifra NVarChar(30)," &
                                                    "Naziv NVarChar(100)," &
                                                    "Red_br bigint," &
                                                    "Red_br2 bigint," &
                                                    "Godina int," &
                                                    "Datum smalldatetime," &
                                                    "Opis NVarChar(30)," &
                                                    "Iznos double precision," &
                                                    "StopaOtp double precision," &
                                                    "NVDug double precision," &
                                                    "NVPotr double precision," &
                                                    "NVSaldo double precision," &
                                                    "IVDug double precision," &
                                                    "IVPotr double precision," &
                                                    "IVSaldo double precision," &
                                                    "KnjVr double precision," &
                                                    "InvOdr double precision," &
                                                    "Jedinica Int," &
                                                    "JedStr NVarChar(80)," &
                                                    "Odjel Int," &
                                                    "OdjStr NVarChar(80)," &
                                                    "SintKonto NVarChar(30)," &
                                                    "KontoIsprVr NVarChar(30)," &
                                                    "PKontoIsprVr NVarChar(30)," &
                                                    "SifGrup NVarChar(10)," &
                                                    "Metoda Int," &
                                                "CONSTRAINT [Promet_Counter] PRIMARY KEY CLUSTERED" &
                                                "(Counter))" &
                            "END"
            ' This is the same dispatch; the message is prefixed with "Promet".
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("PrometNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("PrometNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' PrebaciUFin holds posting lines with a Konto and a Duguje or Potrazuje amount. Here
            ' Jedinica and Odjel are NVarChar(10), whereas ListOsnsr and Promet store them as Int.
            ' Code that copies between these tables must convert explicitly, and a unit number
            ' longer than 10 digits would not fit.
            strSQLkomanda = "USE " + FormImeBaze + "" & vbNewLine &
                            "IF NOT EXISTS (SELECT * FROM " + FormImeBaze + ".dbo.sysobjects " &
                            "WHERE Name = 'PrebaciUFin' " &
                            "AND TYPE = 'u')" & vbNewLine &
                            "BEGIN" & vbNewLine &
                            "CREATE TABLE PrebaciUFin (" &
                                                    "Counter bigint IDENTITY," &
                                                    "Red_br Int," &
                                                    "Tip Int," &
                                                    "OpisKnj NVarChar(50)," &
                                                    "Konto NVarChar(30)," &
                                                    "Duguje double precision," &
                                                    "Potrazuje double precision," &
                                                    "Jedinica NVarChar(10)," &
                                                    "JedStr NVarChar(80)," &
                                                    "Odjel NVarChar(10)," &
                                                    "OdjStr NVarChar(80)," &
                                                 "CONSTRAINT [PrebaciUFin_Counter] PRIMARY KEY CLUSTERED" &
                                                 "(Counter))" &
                            "END"
            ' This is the same dispatch; the message is prefixed with "PrebaciUFin". It is the
            ' last table step.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                web.PreAuthenticate = True
                web.Credentials = myCredential
                web.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If web.obaviSQLkomandu(strSQLkomanda, ZDekl.TConnStr) <> "5" Then MsgBox("PrebaciUFinNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(strSQLkomanda, ZDekl.TConnStr) <> 5 Then MsgBox("PrebaciUFinNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' These two shared ZDekl values are written before the file check and stay set after
            ' this method returns. Any later code that reads them sees this call's scheme name and
            ' database name, whether or not the dialog is shown.
            ZDekl.ImeFajlaSch = "OsnsrSch"
            ZDekl.ImeBazeSch = FormImeBaze

            Dim strPut1 As Object
            Dim frmFormSch As frmFormirajSchemu
            ' The path is a fixed folder on drive C joined with the scheme name, with no extension
            ' added. With the value set above it is always c:\NordazaSchemeZ\OsnsrSch, whatever
            ' Rbf is.
            strPut1 = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' File.Exists returns False both when the file is absent and when the path cannot be
            ' checked, for example for lack of access. In either case the dialog is shown. Once
            ' the file exists, later calls skip the dialog entirely, even for a different Rbf,
            ' because the path does not depend on it.
            If File.Exists(strPut1) = False Then
                frmFormSch = New frmFormirajSchemu
                ' ShowDialog is modal, so this method waits here until the form closes. The form
                ' is disposed straight afterwards because a form shown with ShowDialog is not
                ' disposed automatically on closing.
                frmFormSch.ShowDialog()
                frmFormSch.Dispose()
            End If

        Catch ex As Exception
            ' This is reached by exceptions such as network or authentication errors from the web
            ' proxy, a failure in DAcc, or an error while showing the form. Only the exception
            ' text is shown, and the remaining steps, including the scheme check, do not run.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
