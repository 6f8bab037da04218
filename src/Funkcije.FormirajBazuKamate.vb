' Creates a SQL Server database whose name is built from the two integer arguments, plus a fixed
' set of tables inside it, if they do not exist yet. Each step builds one SQL batch as text and
' sends it with ZDekl.TConnStr, either to a web service or to the local DAcc layer, as
' ZDekl.PREKO_WEB_SERVISA selects. The database batch must run first, because every later batch
' begins with USE on that database. Each batch is guarded by an existence check, so calling the
' routine again creates nothing twice. Afterwards it sets two ZDekl values and may open a schema
' dialog.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports DataAccessLayer.DAcc

Partial Module Funkcije

    ''' <summary>
    ''' Rbf and TGOD are used only to form the database name, so each distinct pair gets its own
    ''' database and the same pair always maps to the same one. A failure reported by a command's
    ''' return value only raises a message box, and the routine carries on with the next step. Only
    ''' an exception jumps to the Catch at the end, and that skips all remaining steps.
    ''' </summary>
    Public Sub FormirajBazuKamate(ByVal Rbf As Int32, ByVal TGOD As Int32)
        ' Both Object variables only ever receive String results of concatenation here.
        Dim BazKam, ImeFajl As Object
        Dim DBZaIzrSt1, DBZaIzrSt, DBZaIzrMeta As String
        Dim DBZaIzrZamr As String
        Dim DBZaIzrZDum, DBZaIzrList, DBZaIzrObr, DBZaIzrRez As String
        Try
            ' With Rbf = 7 and TGOD = 12 the name is the prefix followed by KamateZ7_12. The
            ' underscore keeps pairs apart that would otherwise collide: 1 and 12 give
            ' KamateZ1_12, while 11 and 2 give KamateZ11_2.
            BazKam = ZDekl.PrefiksBaza + "KamateZ" + (Rbf.ToString) + "_" + (TGOD.ToString)
            ' The batch looks the name up in master..sysdatabases, so CREATE DATABASE runs only
            ' when that name is absent. It has no USE because the database may not exist yet.
            ' Every later batch depends on this one having succeeded.
            DBZaIzrSt1 = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
                        "WHERE Name = '" + BazKam + "')" & vbNewLine & _
                         "BEGIN" & vbNewLine & _
                         "CREATE DATABASE " + BazKam + "" & vbNewLine & _
                         "END"
            ' One proxy instance serves every web-service call below. Its credentials and URL are
            ' assigned again before each call, with the same values each time.
            Dim WebServis As New RensaVia.FenmeFen
            ' The same flag chooses the transport for every step. Both branches send identical SQL
            ' text with ZDekl.TConnStr and differ only in how they check the result.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' PreAuthenticate makes the proxy send the credentials with the first request
                ' instead of waiting for the server to challenge.
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web method's result is compared with the string "5", while the local branch
                ' compares with the number 5. Any other result only shows the message and
                ' execution goes on. If the database really was not created, the USE at the start
                ' of each later batch has nothing to switch to.
                If WebServis.obaviSQLkomandu(DBZaIzrSt1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                ' Local branch: the same batch goes through DAcc, and any result other than 5
                ' counts as failure.
                If DAcc.obaviSQLkomanduLok(DBZaIzrSt1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' The IF NOT EXISTS test matches the name only among user tables (TYPE 'u'). Because
            ' the check is by name alone, adding or changing a column in this text does not alter
            ' a Dozvole table that already exists, so older databases keep their old shape.
            ' Nothing in the schema makes RedBrZap unique, so several rows may share one value.
            DBZaIzrSt = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'Dozvole' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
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

            ' This step follows the same send-and-check pattern as the database step. A failure
            ' here shows its own message but does not stop DozvTemp and the later tables from
            ' being attempted.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrSt, ZDekl.TConnStr) <> "5" Then
                    MsgBox("FormirajBazuKam: Ne mogu formirati tablicu Dozvole", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrSt, ZDekl.TConnStr) <> 5 Then
                    MsgBox("FormirajBazuKam: Ne mogu formirati tablicu Dozvole", MsgBoxStyle.OkOnly)
                End If
            End If

            ' DozvTemp rows pair an IDZap with a Sifra of up to 20 characters, an Opcija of up to
            ' 100 and one Dozvola bit. Code that inserts rows has to respect these lengths.
            DBZaIzrMeta = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'DozvTemp' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
                       "CREATE TABLE DozvTemp (" & _
                          "Counter bigint IDENTITY," & _
                          "IDZap Int," & _
                          "Sifra NVarChar(20)," & _
                          "Opcija NVarChar(100)," & _
                          "Dozvola BIT," & _
                          "CONSTRAINT [DozvTemp_Counter] PRIMARY KEY CLUSTERED" & _
                              "(Counter))" & _
                           "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                ' The URL is rebuilt from ZDekl.IP_webservisa before every call, so a change to
                ' that value between steps takes effect on the next call.
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrMeta, ZDekl.TConnStr) <> "5" Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrMeta, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' Dummy is a wide general-purpose table. Text plus Text1 to Text45 give 46
            ' NVarChar(100) columns, followed by Broj1 to Broj20 as doubles and one 3000-character
            ' Memo. Each table's key constraint has its own name, such as DM_Counter here, because
            ' SQL Server requires constraint names to be unique within a schema.
            DBZaIzrZamr = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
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

            ' The word in front of the shared message text (here Dummy) is the only thing that
            ' shows the user which step failed.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrZamr, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrZamr, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' DBZaIzrSt1 is reused. The database batch has already been sent, so overwriting the
            ' variable with the Postava batch changes nothing. Postava is the only table here with
            ' a NOT NULL column other than the key, so an insert that omits ImeFirme is rejected.
            DBZaIzrSt1 = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'Postava' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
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

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrSt1, ZDekl.TConnStr) <> "5" Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrSt1, ZDekl.TConnStr) <> 5 Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' ZDummy resembles Dummy but its text columns are wider (150 characters) and it has
            ' more numbers. Text plus Text1 to Text30 give 31 text columns, Broj1 to Broj30 give
            ' 30 doubles, and there is a Memo. Code that targets it cannot reuse Dummy's column
            ' list, because Text31 to Text45 do not exist here.
            DBZaIzrZDum = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'ZDummy' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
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

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrZDum, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrZDum, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' ListObr, Obracuni and RezObr all carry IDObr and Red_br, but no foreign keys are
            ' declared. Matching or deleting related rows across the three tables is left entirely
            ' to the code that uses them. Datum is smalldatetime, which keeps only whole minutes
            ' and has a narrower range than datetime.
            DBZaIzrList = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'ListObr' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
                       "CREATE TABLE ListObr (" & _
                          "Counter bigint IDENTITY," & _
                          "IDObr Int," & _
                          "Red_br Int," & _
                          "Datum smalldatetime," & _
                          "Naslov NVarChar(100)," & _
                          "Duznik NVarChar(150)," & _
                          "Vjerovnik NVarChar(100)," & _
                          "Tip int," & _
                          "CONSTRAINT [ListObr_Counter] PRIMARY KEY CLUSTERED" & _
                              "(Counter))" & _
                           "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrList, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrList, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' Each Obracuni row holds a principal, a period from OdDatum to DoDatum, a day count,
            ' a rate and a result amount. BrDana is an ordinary column, not computed from the two
            ' dates, so whoever writes a row must keep it consistent with them.
            DBZaIzrObr = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'Obracuni' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
                       "CREATE TABLE Obracuni (" & _
                          "Counter bigint IDENTITY," & _
                          "IDObr Int," & _
                          "Red_br Int," & _
                          "Rbr Int," & _
                          "Metoda Int," & _
                          "Opis NVarChar(100)," & _
                          "Glavnica double precision," & _
                          "OdDatum smalldatetime," & _
                          "DoDatum smalldatetime," & _
                          "BrDana int," & _
                          "Stopa double precision," & _
                          "Kamata double precision," & _
                          "CONSTRAINT [Obracuni_Counter] PRIMARY KEY CLUSTERED" & _
                              "(Counter))" & _
                           "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrObr, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ObracuniNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrObr, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ObracuniNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' RezObr repeats the period columns and adds Koeficijent, UvGlavnica and GodSt. No
            ' table batch refers to another table, so once the database exists their relative
            ' order does not matter.
            DBZaIzrRez = "USE " + BazKam + "" & vbNewLine & _
                      "IF NOT EXISTS (SELECT * FROM " + BazKam + ".dbo.sysobjects " & _
                      "WHERE Name = 'RezObr' " & _
                      "AND TYPE = 'u')" & vbNewLine & _
                       "BEGIN" & vbNewLine & _
                       "CREATE TABLE RezObr (" & _
                          "Counter bigint IDENTITY," & _
                          "IDObr Int," & _
                          "Red_br Int," & _
                          "Rbr Int," & _
                          "Opis NVarChar(100)," & _
                          "Glavnica double precision," & _
                          "Metoda int," & _
                          "OdDatum smalldatetime," & _
                          "DoDatum smalldatetime," & _
                          "BrDana int," & _
                          "Koeficijent double precision," & _
                          "UvGlavnica double precision," & _
                          "Kamata double precision," & _
                          "GodSt double precision," & _
                          "CONSTRAINT [RezObr_Counter] PRIMARY KEY CLUSTERED" & _
                              "(Counter))" & _
                           "END"

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim LoginInfo As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                WebServis.PreAuthenticate = True
                WebServis.Credentials = LoginInfo
                WebServis.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If WebServis.obaviSQLkomandu(DBZaIzrRez, ZDekl.TConnStr) <> "5" Then
                    MsgBox("RezObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(DBZaIzrRez, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RezObrNe  mogu otvoriti tu bazu na SQL Server ili MSDE", MsgBoxStyle.OkOnly)
                End If
            End If

            ' These two shared values are set before the file check. Anything that reads
            ' ZDekl.ImeFajlaSch or ZDekl.ImeBazeSch afterwards sees KamSch and this database,
            ' whether or not the dialog opens.
            ZDekl.ImeFajlaSch = "KamSch"
            ZDekl.ImeBazeSch = BazKam
            ' The path is a fixed folder on drive C joined to the bare name, with no extension.
            ' Only the file's existence is tested, never its contents.
            ImeFajl = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch
            ' The dialog appears only while no file of that name exists, so once the file is there
            ' the dialog is skipped. ShowDialog blocks until the form closes, and Dispose then
            ' releases it.
            If File.Exists(ImeFajl) = False Then
                Dim frmSch As New frmFormirajSchemu
                frmSch.ShowDialog()
                frmSch.Dispose()
            End If
        Catch e As Exception
            ' Any exception thrown above, such as a connection or web-service error, ends up here.
            ' Only its message is shown and the Sub returns normally, so the caller gets no signal
            ' of success or failure. Steps after the one that threw are not run.
            MessageBox.Show(e.Message)
        End Try
    End Sub

End Module
