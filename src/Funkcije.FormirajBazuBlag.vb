Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Net
''' <summary>
''' A failure report does not stop the routine. Any result other than 5 shows a message, and every
''' later step still runs. Only an exception, caught at the end, skips the remaining steps.
''' </summary>
Partial Module Funkcije
    ''' <summary>
    ''' Creates the cash-desk database for company Rbf and year TGOD if it is missing. It then adds
    ''' Dozvole, DozvTemp, Dummy, Postava, ZDummy, ListBIzv, UplIspl and BlIzv, each only if absent.
    ''' Last, it opens the schema dialog when the schema file does not exist. The database step
    ''' comes first because every table script switches into that database.
    ''' </summary>
    Public Sub FormirajBazuBlag(ByVal Rbf As Integer, ByVal TGOD As Integer)
        ' Every step sits inside this single Try, so an exception from any call, the web service,
        ' the local data layer or the file check, jumps straight to the Catch and no later table
        ' or schema step runs for this company and year.
        Try

            ' BazaBlag is declared As Object, so under Option Strict Off each later use of it with
            ' "+" in the SQL texts and the assignment to ImeBazeSch is resolved at run time rather
            ' than checked when compiling.
            Dim BazaBlag As Object
            ' Name of the yearly cash-desk database. For example, Rbf 3 and TGOD 19 give
            ' ZDekl.PrefiksBaza followed by "BlagZ3_19". Rbf and TGOD add only digits, but the
            ' prefix goes into the SQL text exactly as stored.
            BazaBlag = ZDekl.PrefiksBaza + "BlagZ" + Rbf.ToString + "_" + TGOD.ToString
            ' IF NOT EXISTS makes this step repeatable: an existing database for this company and
            ' year is left as it is.
            Dim StrSQL As String = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
               "WHERE Name = '" + BazaBlag + "')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
               "CREATE DATABASE " + BazaBlag + "" & vbCrLf & _
               "END"
            ' One service object serves every step. Its credentials and Url are set again before
            ' each call, so each call sees the current values of CrdntKorisnIme, CrdntLozinka and
            ' IP_webservisa. The object is also created when the local path is used.
            Dim tws As New RensaVia.FenmeFen
            ' This variable is only assigned inside the web-service branch. On the local path no
            ' credential object is built and tws is never configured, though it still exists.
            Dim myCredentialBlag As NetworkCredential
            ' The flag PREKO_WEB_SERVISA is read again before every step rather than once, so each
            ' of the nine SQL scripts independently chooses between the remote service and DAcc,
            ' based on the flag's value at that moment.
            If PREKO_WEB_SERVISA = True Then
                ' A fresh NetworkCredential is built from the shared CrdntKorisnIme and
                ' CrdntLozinka each time, so the pair sent is whatever those values hold when this
                ' step runs.
                myCredentialBlag = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' The With block sets all three connection properties on the shared tws object
                ' before the call, so the first call does not depend on any earlier configuration
                ' of the service object.
                With tws
                    ' PreAuthenticate sends the credentials with the first request instead of
                    ' waiting for the server to ask for them.
                    .PreAuthenticate = True
                    ' Assigning Credentials replaces whatever credential object an earlier step
                    ' left on tws; only the newest one is sent.
                    .Credentials = myCredentialBlag
                    ' IP_webservisa is inserted verbatim between the scheme and the service path,
                    ' so it may carry a host name or a host with a port; nothing here checks its
                    ' format, and an empty or wrong value surfaces as an exception from the call.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The web service returns text and is compared with "5", while the local call is
                ' compared with the number 5. Both mean success, so a change to either result type
                ' must keep these comparisons matching.
                If tws.obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> "5" Then MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' In the local branch the same script text and the same ZDekl.TConnStr go to
                ' DAcc.obaviSQLkomanduLok, so both branches run identical SQL. Only the transport
                ' and the type of the success value differ.
                If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' Each table script starts with USE because every step runs on the same
            ' ZDekl.TConnStr. The yearly database is chosen inside the script, not by the
            ' connection. Without the USE line, the table would be created wherever that
            ' connection points.
            Dim strSQLDozvole As String = "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
                "WHERE Name = 'Dozvole' " & _
                "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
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
            ' The table steps repeat the database step's branch exactly. Each one builds its own
            ' credential variable, but all of them read the same shared user name and password.
            If PREKO_WEB_SERVISA = True Then
                ' This credential variable is scoped to the If block, so it cannot be mistaken for
                ' myCredentialBlag, which stays unused after the first step.
                Dim myCredentialDozv As NetworkCredential
                ' Same source values as the first step, so unless another part of the program
                ' changes CrdntKorisnIme or CrdntLozinka meanwhile, this credential is equivalent
                ' to the previous one.
                myCredentialDozv = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' Url and PreAuthenticate are set again even though the first step already set
                ' them. This keeps each step independent if the shared IP_webservisa changes
                ' between calls.
                With tws
                    ' Without PreAuthenticate the first request of this call could go out without
                    ' an Authorization header and depend on a server challenge.
                    .PreAuthenticate = True
                    ' The fresh credential is attached here, overwriting the one from the database
                    ' step.
                    .Credentials = myCredentialDozv
                    ' The address is rebuilt from IP_webservisa at call time, not reused from the
                    ' first step.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' Each step shows its own message text, such as the numbered prefixes or the table
                ' names, so the step that failed can be told apart.
                If tws.obaviSQLkomandu(strSQLDozvole, ZDekl.TConnStr) <> "5" Then MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
            Else
                ' A non-5 local result for Dozvole only shows the message. DozvTemp and the
                ' remaining tables are still attempted, even if the cause was a missing database.
                If DAcc.obaviSQLkomanduLok(strSQLDozvole, ZDekl.TConnStr) <> 5 Then MsgBox("FormirajBazuPla: Ne mogu formirati tablicu Dozvole")
            End If

            ' DozvTemp has one row per option: a string code, an option label up to 100 characters
            ' and a single BIT flag. Dozvole, by contrast, holds one BIT column per feature. The
            ' TYPE = 'u' test counts only user tables, so a view or other object named DozvTemp
            ' would not satisfy the check and CREATE TABLE would then fail on the name clash.
            Dim StrSQLDozvTemp As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
               "WHERE Name = 'DozvTemp' " & _
               "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
               "CREATE TABLE DozvTemp (" & _
               "Counter bigint IDENTITY," & _
               "IDZap Int," & _
               "Sifra NVarChar(20)," & _
               "Opcija NVarChar(100)," & _
               "Dozvola BIT," & _
               "CONSTRAINT [DozvTemp_Counter] PRIMARY KEY CLUSTERED" & _
               "(Counter))" & _
               "END"
            ' Same branch as the other steps. The flag is read again here, so this step follows
            ' whatever route PREKO_WEB_SERVISA selects now.
            If PREKO_WEB_SERVISA = True Then
                ' Local to this If block, like every per-step credential in this routine.
                Dim myCredentialDozvTemp As NetworkCredential
                ' Built from the shared user name and password as they stand at this call.
                myCredentialDozvTemp = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' The shared tws object is reconfigured before sending the DozvTemp script.
                With tws
                    ' Credentials go with the first request rather than after a challenge.
                    .PreAuthenticate = True
                    ' Replaces the Dozvole step's credential on tws.
                    .Credentials = myCredentialDozvTemp
                    ' The address is recomputed from IP_webservisa for this call.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The DozvTemp failure message starts with "4", the prefix that identifies this
                ' step when it is reported.
                If tws.obaviSQLkomandu(StrSQLDozvTemp, ZDekl.TConnStr) <> "5" Then MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' The local path uses the same prefix-4 message, so the message text alone does
                ' not show whether the web service or DAcc was used.
                If DAcc.obaviSQLkomanduLok(StrSQLDozvTemp, ZDekl.TConnStr) <> 5 Then MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' Dummy is a wide generic row: Text plus Text1 to Text45 (46 NVarChar(100) columns),
            ' Broj1 to Broj20 as double precision, and one Memo of up to 3000 characters. Any code
            ' that fills it must use exactly these column names, because the table is never
            ' altered once it exists.
            Dim strSQLDummy As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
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
            ' Dummy follows the same branch. If an earlier step threw, execution never reaches
            ' here.
            If PREKO_WEB_SERVISA = True Then
                ' A per-step credential variable again, visible only inside this branch.
                Dim myCredentialDummy As NetworkCredential
                ' Reads CrdntKorisnIme and CrdntLozinka afresh for the Dummy step.
                myCredentialDummy = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' The same shared service object is reconfigured in place rather than recreated.
                With tws
                    ' Keeps the first request authenticated without waiting for a challenge.
                    .PreAuthenticate = True
                    ' The previous step's credential on tws is replaced by this one.
                    .Credentials = myCredentialDummy
                    ' Rebuilt from IP_webservisa in case it changed since the last step.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The Dummy message is prefixed with the table name and not a number, which tells
                ' this step apart from the others.
                If tws.obaviSQLkomandu(strSQLDummy, ZDekl.TConnStr) <> "5" Then MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' The local call reports with the same Dummy-prefixed text as the web branch.
                If DAcc.obaviSQLkomanduLok(strSQLDummy, ZDekl.TConnStr) <> 5 Then MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' StrSQL is reused for Postava because the database-creation text is no longer needed
            ' at this point.
            StrSQL = _
             "USE " + BazaBlag + "" & vbCrLf & _
             "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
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
            ' Postava is the only table here with a NOT NULL column besides the identity key. Any
            ' insert into Postava must supply ImeFirme, or the server rejects the row.
            If PREKO_WEB_SERVISA = True Then
                ' Credential variable scoped to the Postava branch.
                Dim myCredentialPost As NetworkCredential
                ' Same shared user name and password as every other step.
                myCredentialPost = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' Reconfigures tws before the Postava script is sent.
                With tws
                    ' The credentials are sent up front with the request.
                    .PreAuthenticate = True
                    ' Overwrites the Dummy step's credential on the shared object.
                    .Credentials = myCredentialPost
                    ' The service address is derived again from IP_webservisa.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' StrSQL now holds the Postava script, not the database script, because it was
                ' reassigned above. A "6"-prefixed message therefore refers to Postava.
                If tws.obaviSQLkomandu(StrSQL, ZDekl.TConnStr) <> "5" Then MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' The local branch sends the reassigned StrSQL as well, so both routes create
                ' Postava at this point.
                If DAcc.obaviSQLkomanduLok(StrSQL, ZDekl.TConnStr) <> 5 Then MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' ZDummy mirrors Dummy but is wider: Text plus Text1 to Text30 at NVarChar(150), Broj1
            ' to Broj30, and a Memo. Its key constraint is named ZDummy_Counter, because primary
            ' key constraint names must be unique within the database's schema, and reusing
            ' DM_Counter would make this CREATE TABLE fail.
            Dim strSQLZDummy As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
               "WHERE Name = 'ZDummy' " & _
               "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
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
            ' ZDummy step, same routing test as the previous ones.
            If PREKO_WEB_SERVISA = True Then
                ' Scoped credential variable for the ZDummy call.
                Dim myCredentialZDummy As NetworkCredential
                ' Built from the current shared credential values.
                myCredentialZDummy = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' tws is reconfigured once more before this call.
                With tws
                    ' Authenticates on the first request.
                    .PreAuthenticate = True
                    ' Replaces the Postava step's credential.
                    .Credentials = myCredentialZDummy
                    ' Address recomputed from IP_webservisa.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The ZDummy-prefixed message marks this step's failure.
                If tws.obaviSQLkomandu(strSQLZDummy, ZDekl.TConnStr) <> "5" Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' Same message on the local route.
                If DAcc.obaviSQLkomanduLok(strSQLZDummy, ZDekl.TConnStr) <> 5 Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' ListBIzv gets its own ListBIzv_Counter constraint name for the same uniqueness
            ' reason. Its Idb column and the Idb columns of UplIspl and BlIzv are plain bigint
            ' with no foreign keys, so the database itself does not enforce any link between these
            ' three tables.
            Dim strSQLListBIzv As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
               "WHERE Name = 'ListBIzv' " & _
               "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
               "CREATE TABLE ListBIzv (" & _
               "Counter bigint IDENTITY," & _
               "Idb bigint," & _
               "Red_br bigint," & _
               "Razdoblje NVarChar(50)," & _
               "KontoBlag NVarChar(30)," & _
               "PrebFin NVarChar(5)," & _
               "IdbFin bigint," & _
               "Tecaj double precision," & _
               "CONSTRAINT [ListBIzv_Counter] PRIMARY KEY CLUSTERED" & _
               "(Counter))" & _
               "END"
            ' ListBIzv step with the usual per-call routing.
            If PREKO_WEB_SERVISA = True Then
                ' Credential variable local to this branch.
                Dim myCredentialListBIzv As NetworkCredential
                ' Same source values as the other steps.
                myCredentialListBIzv = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' Shared service object reconfigured for ListBIzv.
                With tws
                    ' Credentials sent without waiting for a challenge.
                    .PreAuthenticate = True
                    ' Overwrites the previous credential on tws.
                    .Credentials = myCredentialListBIzv
                    ' Address derived from IP_webservisa again.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The message here begins with the variable name strSQLListBIzv, which is how this
                ' step's failure is recognised.
                If tws.obaviSQLkomandu(strSQLListBIzv, ZDekl.TConnStr) <> "5" Then MsgBox("strSQLListBIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' The local route shows the same strSQLListBIzv-prefixed text.
                If DAcc.obaviSQLkomanduLok(strSQLListBIzv, ZDekl.TConnStr) <> 5 Then MsgBox("strSQLListBIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' UplIspl stores Iznos as double precision and Tip as int. The script defines no check
            ' on Tip, so any int value is accepted when rows are inserted.
            Dim strSQLUplIspl As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
               "WHERE Name = 'UplIspl' " & _
               "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
               "CREATE TABLE UplIspl (" & _
               "Counter bigint IDENTITY," & _
               "Idb bigint," & _
               "IdUpIs bigint," & _
               "KontoBlag NVarChar(30)," & _
               "Red_br bigint," & _
               "Rb int," & _
               "Tip int," & _
               "Sadrzaj NVarChar(30)," & _
               "Iznos double precision," & _
               "RnBroj NVarChar(15)," & _
               "CONSTRAINT [UplIspl_Counter] PRIMARY KEY CLUSTERED" & _
               "(Counter))" & _
               "END"
            ' UplIspl step, routed by the flag as read now.
            If PREKO_WEB_SERVISA = True Then
                ' Scoped credential variable for this call.
                Dim myCredentialUplIspl As NetworkCredential
                ' Built from the shared user name and password.
                myCredentialUplIspl = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' tws is reconfigured before the UplIspl script.
                With tws
                    ' Sends the credentials up front.
                    .PreAuthenticate = True
                    ' Replaces the ListBIzv step's credential.
                    .Credentials = myCredentialUplIspl
                    ' Rebuilds the address from IP_webservisa.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' The strSQLUplIspl prefix identifies this failure.
                If tws.obaviSQLkomandu(strSQLUplIspl, ZDekl.TConnStr) <> "5" Then MsgBox("strSQLUplIsplNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' Local failure uses the same prefix.
                If DAcc.obaviSQLkomanduLok(strSQLUplIspl, ZDekl.TConnStr) <> 5 Then MsgBox("strSQLUplIsplNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' BlIzv is the last table. Datum is smalldatetime, so stored times keep only minute
            ' precision and values outside that type's range are rejected on insert. It has
            ' separate Dug and Potr columns plus their Val counterparts, all double precision.
            Dim strSQLBlIzv As String = _
            "USE " + BazaBlag + "" & vbCrLf & _
            "IF NOT EXISTS (SELECT * FROM " + BazaBlag + ".dbo.sysobjects " & _
               "WHERE Name = 'BlIzv' " & _
               "AND TYPE = 'u')" & vbCrLf & _
               "BEGIN" & vbCrLf & _
               "CREATE TABLE BlIzv (" & _
               "Counter bigint IDENTITY," & _
               "Idb bigint," & _
               "IdUpIs bigint," & _
               "Red_br bigint," & _
               "Datum smalldatetime," & _
               "RbUpl int," & _
               "RbIspl int," & _
               "Tip int," & _
               "Dok NVarChar(30)," & _
               "Opis NVarChar(200)," & _
               "Opis2 NVarChar(200)," & _
               "Grad NVarChar(30)," & _
               "StrBroj NVarChar(30)," & _
               "RacunStr NVarChar(50)," & _
               "Konto NVarChar(30)," & _
               "Dug double precision," & _
               "Potr double precision," & _
               "DugVal double precision," & _
               "PotrVal double precision," & _
               "BrStr bigint," & _
               "KontoBlag NVarChar(30)," & _
               "CONSTRAINT [BlIzv_Counter] PRIMARY KEY CLUSTERED" & _
               "(Counter))" & _
               "END"
            ' BlIzv step, last of the SQL calls, same routing.
            If PREKO_WEB_SERVISA = True Then
                ' Scoped credential variable for BlIzv.
                Dim myCredentialBlIzv As NetworkCredential
                ' Reads the shared user name and password one final time.
                myCredentialBlIzv = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' Final reconfiguration of tws.
                With tws
                    ' Credentials accompany the first request.
                    .PreAuthenticate = True
                    ' Replaces the UplIspl step's credential.
                    .Credentials = myCredentialBlIzv
                    ' Address recomputed from IP_webservisa.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                End With
                ' A BlIzv failure only warns, and the schema check below still runs.
                If tws.obaviSQLkomandu(strSQLBlIzv, ZDekl.TConnStr) <> "5" Then MsgBox("strSQLBlIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                ' The local route shows the same strSQLBlIzv-prefixed message.
                If DAcc.obaviSQLkomanduLok(strSQLBlIzv, ZDekl.TConnStr) <> 5 Then MsgBox("strSQLBlIzvNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If

            ' ImeFajlaSch and ImeBazeSch are shared values assigned before the dialog opens. They
            ' name the file checked below and the yearly database just prepared.
            ImeFajlaSch = "BlagSch"
            ' ImeBazeSch receives the same Object value used in every USE line, so it names
            ' exactly the database the scripts above targeted.
            ImeBazeSch = BazaBlag
            ' Declared As Object but always assigned a string, so File.Exists below receives it
            ' through a late-bound conversion.
            Dim PutanjaImeFajlaSch As Object
            ' The folder is fixed, and the file name has no extension added. For example,
            ' ImeFajlaSch "BlagSch" gives c:\NordazaSchemeZ\BlagSch, and only a file with exactly
            ' that name counts as present.
            PutanjaImeFajlaSch = "c:\NordazaSchemeZ\" + ImeFajlaSch

            ' The dialog appears only when the schema file is missing. Once the file exists, it is
            ' not regenerated, even for a new yearly database or a changed table list.
            If Not System.IO.File.Exists(PutanjaImeFajlaSch) Then
                ' A new form instance is created each time the file is missing. ImeFajlaSch and
                ' ImeBazeSch are already set, so their values are in place before the form is
                ' shown.
                Dim frmFormirajSchemu As New frmFormirajSchemu
                ' ShowDialog blocks until the form closes, so the routine returns only after
                ' schema generation has finished or been cancelled.
                frmFormirajSchemu.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so Dispose is
                ' called here to release it once the dialog returns.
                frmFormirajSchemu.Dispose()
            End If

        Catch ex As Exception
            ' Any exception lands here, for example a failed web request or a missing service
            ' address. It shows the message and skips all remaining steps, unlike a non-5 result,
            ' which only reports and continues.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
