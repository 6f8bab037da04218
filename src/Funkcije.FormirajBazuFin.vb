Imports System.Drawing.Printing
Imports C1.Win.C1TrueDBGrid
Imports System.IO
Partial Module Funkcije
    ''' <summary>
    ''' Creates, if absent, the database named from Rbf and TGOD, then each of its tables, one T-SQL
    ''' batch per table. Every batch goes either to the web service or to DAcc, depending on
    ''' PREKO_WEB_SERVISA. A scheme-file check runs last. Every batch tests for existence first, so
    ''' calling this again on a complete database changes nothing, and a run that stopped part way
    ''' can simply be repeated. Existing tables are never altered, so changing a column list here
    ''' affects only tables created after the change.
    ''' </summary>
    Public Sub FormirajBazuFin(ByVal Rbf As Integer, ByVal TGOD As Integer)

        Try
            Dim ImeBaze As Object
            ' The name is PrefiksBaza & "FinZ" & Rbf & "_" & TGOD. With PrefiksBaza "Ab", Rbf 3
            ' and TGOD 12 it is "AbFinZ3_12", so there is one database per Rbf/TGOD pair. The name
            ' goes unbracketed into CREATE DATABASE and USE, so it must be a plain identifier. A
            ' negative Rbf such as -1 gives "AbFinZ-1_12", and the server rejects that batch at
            ' the minus sign.
            ImeBaze = ZDekl.PrefiksBaza + "FinZ" + Rbf.ToString + "_" + TGOD.ToString
            Dim SqlTxt As String
            ' This batch checks master's list of databases, so it can run before the target
            ' exists, and IF NOT EXISTS makes it do nothing when the database is already there. It
            ' must come before every later batch, because each of those starts with USE on this
            ' name and cannot switch to a database that does not exist yet.
            SqlTxt = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " &
                     "WHERE Name = '" + ImeBaze + "')" &
                     vbCrLf & "BEGIN" & vbCrLf &
                     "CREATE DATABASE " + ImeBaze + "" & vbCrLf & "END"
            ' objws is created in both modes but is configured and called only when
            ' PREKO_WEB_SERVISA is True. The same instance then serves every web call in this
            ' method.
            Dim objws As New RensaVia.FenmeFen
            ' Assigned only in web mode. Later blocks declare their own credential variables
            ' instead of reusing this one.
            Dim credws As Net.NetworkCredential


            ' This dispatch pattern follows every batch. In web mode the SQL goes through objws,
            ' authenticated with CrdntKorisnIme and CrdntLozinka. In local mode it goes through
            ' DAcc.obaviSQLkomanduLok. Both receive the identical SQL text and ZDekl.TConnStr.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                credws = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ' PreAuthenticate, Credentials and Url are set again before each call with the
                ' same values, so each block behaves the same whether or not an earlier web block
                ' ran.
                objws.PreAuthenticate = True
                objws.Credentials = credws
                ' The URL uses plain http, the host from IP_webservisa as it stands at call time,
                ' and a fixed service path.
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web result is compared as text and the local result as a number, and only
                ' exactly "5" or 5 counts as success. Any other result shows a message box and
                ' execution moves on to the next batch. After a failed CREATE DATABASE, every
                ' later batch will therefore also fail and show its own message. An exception
                ' thrown by the call goes instead to the Catch at the end and skips all remaining
                ' steps.
                If objws.obaviSQLkomandu(SqlTxt, ZDekl.TConnStr) <> "5" Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SqlTxt, ZDekl.TConnStr) <> 5 Then
                    ' Local mode shows the same text as web mode for this batch, so the message
                    ' alone does not tell which path was in use.
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim S2 As String
            ' Every table batch has this shape. USE switches the batch into the new database, so
            ' ZDekl.TConnStr need not point at it. The existence check reads
            ' ImeBaze.dbo.sysobjects by its three-part name, and TYPE = 'u' restricts it to user
            ' tables. Brutto gets Counter plus 12 columns, seven of them double precision. Counter
            ' is a bigint IDENTITY with a clustered primary key, as in every table here.
            S2 = "USE " + ImeBaze + "" & vbCrLf &
                 "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                 "WHERE Name = 'Brutto' " &
                 "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                "CREATE TABLE Brutto (" &
                "Counter bigint IDENTITY," & _
                "Konto NVarChar(30)," & _
                "KonStr NVarChar(100)," & _
                "Razred NVarChar(5)," & _
                "Grupa Int," & _
                "Opis NVarChar(100)," & _
                "PocDug double precision," & _
                "PocPotr double precision," & _
                "ProDug double precision," & _
                "ProPotr double precision," & _
                "UkDug double precision," & _
                "UkPotr double precision," & _
                "Saldo double precision," & _
                "CONSTRAINT [BR_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" &
                "END"

            ' A failure of the Brutto batch does not stop the later tables; each later batch is
            ' sent whatever happened here.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws1 As Net.NetworkCredential
                ' Declared inside the If block, so its scope ends with the block. This is why
                ' names such as credws10, credws11 and credws15 can be declared a second time
                ' further down without a conflict.
                credws1 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws1
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The message names the table, unlike the numbered messages used by several later
                ' batches.
                If objws.obaviSQLkomandu(S2, ZDekl.TConnStr) <> "5" Then
                    MsgBox("FormirajBazuFin: Ne mogu formirati tablicu Brutto")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S2, ZDekl.TConnStr) <> 5 Then
                    MsgBox("FormirajBazuFin: Ne mogu formirati tablicu Brutto")
                End If
            End If


            Dim S25 As String
            ' Dozvole gets Counter, RedBrZap Int and 32 BIT columns. None of them is declared NOT
            ' NULL, so under the usual session defaults each flag can hold 0, 1 or NULL, and code
            ' reading a flag has to handle NULL as well. The key constraint is named DZ_Counter.
            ' Constraint names must be unique within a database, so a new table needs a new name.
            S25 = "USE " + ImeBaze + "" & vbCrLf &
                 "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                 "WHERE Name = 'Dozvole' " &
                 "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                "CREATE TABLE Dozvole (" &
                "Counter bigint IDENTITY," &
                "RedBrZap Int," &
                "Info BIT," &
                "Firme BIT," &
                "Jedinice BIT," &
                "KupDob BIT," &
                "Zaposleni BIT," &
                "Valute BIT," &
                "Obrasci BIT," &
                "OsnKonta BIT," &
                "PocStanje BIT," &
                "UlFakt BIT," &
                "IzlFakt BIT," &
                "ZiroRac BIT," &
                "Temeljnica BIT," &
                "Blagajna BIT," &
                "UplPDV BIT," &
                "ZKlase5 BIT," &
                "ZKlase6 BIT," &
                "ZakljGod BIT," &
                "BrisiGod BIT," &
                "Preb2 BIT," &
                "KorakNazad BIT," &
                "Arhiviranje BIT," &
                "Dnevnik BIT," &
                "GlKnj BIT," &
                "Bruto BIT," &
                "Promet BIT," &
                "OtvSt BIT," &
                "DobGub BIT," &
                "KonPlan BIT," &
                "Godina BIT," &
                "Opcije BIT," &
                "Kopija BIT," &
                "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" &
                "(Counter))" &
                "END"

            ' The same dispatch as for Brutto. Only the SQL variable and the message text differ,
            ' and the credential variable credws5 lives only inside this block.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws5 As Net.NetworkCredential
                credws5 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws5
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S25, ZDekl.TConnStr) <> "5" Then
                    MsgBox("FormirajBazuFin: Ne mogu formirati tablicu Dozvole")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S25, ZDekl.TConnStr) <> 5 Then
                    MsgBox("FormirajBazuFin: Ne mogu formirati tablicu Dozvole")
                End If
            End If

            Dim S26 As String
            ' DozvTemp has four columns besides Counter: IDZap Int, Sifra NVarChar(20), Opcija
            ' NVarChar(100) and Dozvola BIT. Its key constraint is OD_Counter.
            S26 = "USE " + ImeBaze + "" & vbCrLf &
                 "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                 "WHERE Name = 'DozvTemp' " &
                 "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                "CREATE TABLE DozvTemp (" &
                "Counter bigint IDENTITY," & _
                "IDZap Int," & _
                "Sifra NVarChar(20)," & _
                "Opcija NVarChar(100)," & _
                "Dozvola BIT," & _
                "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" & _
                "(Counter))" &
                "END"

            ' A failure here shows a message starting with 4 that does not name DozvTemp, so the
            ' number is the only way to tell this batch's message apart.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws6 As Net.NetworkCredential
                credws6 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws6
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S26, ZDekl.TConnStr) <> "5" Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S26, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim Sdum As String
            ' Dummy holds 46 NVarChar(100) columns, named Text and then Text1 through Text45, so
            ' the first one has no number. It also holds 20 double precision columns Broj1 to
            ' Broj20 and Memo NVarChar(3000). Counting Counter, the table has 68 columns, and
            ' writers must use these exact names.
            Sdum = "USE " + ImeBaze + "" & vbCrLf &
                 "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                 "WHERE Name = 'Dummy' " &
                  "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                 "CREATE TABLE Dummy (" &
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
                "(Counter))" &
                "END"

            ' The dispatch for Dummy. Its failure message starts with 5.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws8 As Net.NetworkCredential
                credws8 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws8
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(Sdum, ZDekl.TConnStr) <> "5" Then
                    MsgBox("5Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(Sdum, ZDekl.TConnStr) <> 5 Then
                    MsgBox("5Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim S28 As String
            ' In GenVirm, Iznos is NVarChar(20), so amounts are stored as text. Ordering or
            ' summing them needs a conversion; as text, "100" sorts before "20". VirmanBroj is the
            ' only numeric column besides Counter.
            S28 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'GenVirm' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE GenVirm (" &
                  "Counter bigint IDENTITY," &
                   "VirmText NVarChar(100)," &
                   "Iznos NVarChar(20)," &
                   "VirmanBroj Int," &
                   "ZiroRn NVarChar(100)," &
                   "UKorist NVarChar(100)," &
                   "PNB1 NVarChar(100)," &
                   "PNB2 NVarChar(100)," &
                   "CONSTRAINT [GV_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"
            'VirmText=tekst virmana, VirmanBroj=sifra virmana, ZiroRn=ziro racun,UKorist=ukupni iznos,
            'PNB1,PNB2- poziv na broj

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws10 As Net.NetworkCredential
                ' credws10 is declared here and again in the AOP_Item block. Each declaration
                ' belongs to its own If block, so they do not clash.
                credws10 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws10
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The failure message starts with 6, the same text the Postava batch uses further
                ' down.
                If objws.obaviSQLkomandu(S28, ZDekl.TConnStr) <> "5" Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S28, ZDekl.TConnStr) <> 5 Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            Dim S29 As String
            ' GlkDat is the widest table, with more than 130 columns. Its dates, such as Datum,
            ' DVO, Valuta, DatUpl, DatZat, DatPDV and DatUpisa, are smalldatetime, which stores no
            ' seconds and rounds to the minute. Obr, Storno and Devizna are bit. OpisGl is
            ' VarChar(4000), the only non-Unicode text column here, so characters outside the
            ' database code page may not be stored unchanged. IznosUkI is int, while IznosUkU is
            ' double precision.
            S29 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'GlkDat' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE GlkDat (" &
                  "Counter bigint IDENTITY," & _
                    "Ime_firme NVarChar(100)," & _
                    "Idb bigint," & _
                    "Jedinica Int," & _
                    "JedStr NVarChar(80)," & _
                    "Odjel Int," & _
                    "OdStr NVarChar(80)," & _
                    "Tip NVarChar(2)," & _
                    "TipRn Int," & _
                    "TipRnRU Int," & _
                    "TipRnRUStr NVarChar(10)," & _
                    "RBTip Int," & _
                    "Avans Int," & _
                    "Dok NVarChar(30)," & _
                    "Odn Int," & _
                    "Rbr bigint," & _
                    "UkRbr bigint," & _
                    "RbrRn bigint," & _
                    "RbrSK bigint," & _
                    "KontoZir NVarChar(30)," & _
                    "Datum smalldatetime," & _
                    "Godina int," & _
                    "Opis NVarChar(100)," & _
                    "Firma NVarChar(100)," & _
                    "SifraFirme NVarChar(30)," & _
                    "IDPartn int," & _
                    "DVO smalldatetime," & _
                    "Iznos double precision," & _
                    "Valuta smalldatetime," & _
                    "IznUpl double precision," & _
                    "DatUpl smalldatetime," & _
                    "BrIzv int," & _
                    "Zatvoreno NVarChar(7)," & _
                    "UkDug double precision," & _
                    "UkPotr double precision," & _
                    "Konto NVarChar(30)," & _
                    "Veza NVarChar(5)," & _
                    "PretSaldo double precision," & _
                    "Saldo double precision," & _
                    "Promet double precision," & _
                    "RBVeze int," & _
                    "TipVeze int," & _
                    "Oznaka int," & _
                    "PP double precision," & _
                    "DatUplP smalldatetime," & _
                    "PorStts int," & _
                    "PorSttsStr NVarChar(20)," & _
                    "RbRob bigint," & _
                    "Pretp1 double precision," & _
                    "Pretp2 double precision," & _
                    "Matbr NVarChar(15)," & _
                    "Sjediste NVarChar(100)," & _
                    "StrBroj NVarChar(80)," & _
                    "IznosBezP double precision," & _
                    "NePodOp double precision," & _
                    "OsPIzv double precision," & _
                    "OsPOst double precision," & _
                    "OpPOOsn double precision," & _
                    "OpPOPor double precision," & _
                    "OPKPOsn double precision," & _
                    "OpKPPor double precision," & _
                    "Obr bit," & _
                    "ObrStr NVarChar(3)," & _
                    "Storno bit," & _
                    "StornoInt int," & _
                    "Skladiste int," & _
                    "ImeSkl NVarChar(100)," & _
                    "KontSkl NVarChar(30)," & _
                    "NazivTroska NVarChar(100)," & _
                    "KontTrosk NVarChar(30)," & _
                    "OdnosiSeNa NVarChar(10)," & _
                    "IznSt0 double precision," & _
                    "OpisGl VarChar(4000)," & _
                    "BrStr int," & _
                    "DatZat smalldatetime," & _
                    "DatPDV smalldatetime," & _
                    "Devizna bit," & _
                    "IznosUkU double precision," & _
                    "Val NVarChar(10)," & _
                    "Tecaj double precision," & _
                    "ValIzn double precision," & _
                    "ValBr int," & _
                    "IznosUkI int," & _
                    "Proknj NVarChar(10)," & _
                    "StornoStr NVarChar(10)," & _
                    "OsnOpst double precision," & _
                    "OsnPos double precision," & _
                    "PDVOpst double precision," & _
                    "PDVPos double precision," & _
                    "OslPor1 double precision," & _
                    "OslPor2 double precision," & _
                    "IznOpst double precision," & _
                    "IznPos double precision," & _
                    "Odrediste int," & _
                    "ObvPDVa int," & _
                    "Poljoprivrednik int," & _
                    "SaldoV double precision," & _
                    "PretSaldoV double precision," & _
                    "OdbOpst double precision," & _
                    "OdbPos double precision," & _
                    "PDVOpst2 double precision," & _
                    "PDVPos2 double precision," & _
                    "PP2 double precision," & _
                    "PPUk double precision," & _
                    "IznPDVOdb double precision," & _
                    "IznPDVNOdb double precision," & _
                    "Kln8 double precision," & _
                    "Kln9 double precision," & _
                    "Kln10 double precision," & _
                    "Kln11 double precision," & _
                    "Kln12 double precision," & _
                    "Kln15 double precision," & _
                    "Kln16 double precision," & _
                    "Kln17 double precision," & _
                    "Kln18 double precision," & _
                    "DatUpisa smalldatetime," & _
                    "RbObrzc bigint," & _
                    "UkOpstRob double precision," & _
                    "OsnOpstRob1 double precision," & _
                    "OsnOpstRob2 double precision," & _
                    "PDVOpstRob1 double precision," & _
                    "PDVOpstRob2 double precision," & _
                    "UkOpstUsl double precision," &
                    "OsnOpstUsl1 double precision," &
                    "OsnOpstUsl2 double precision," &
                    "PDVOpstUsl1 double precision," &
                    "PDVOpstUsl2 double precision," &
                    "UkPosRob double precision," &
                    "OsnPosRob1 double precision," &
                    "OsnPosRob2 double precision," &
                    "PDVPosRob1 double precision," &
                    "PDVPosRob2 double precision," &
                    "UkPosUsl double precision," &
                    "OsnPosUsl1 double precision," &
                    "OsnPosUsl2 double precision," &
                    "PDVPosUsl1 double precision," &
                    "PDVPosUsl2 double precision," &
                    "OslPor double precision," &
                    "CONSTRAINT [Gl_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            ' The dispatch for GlkDat. Its message starts with 7.0. Because this statement is
            ' long, a failure reported here usually means an error in the server's parsing of the
            ' CREATE TABLE text, or a lost connection.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws11 As Net.NetworkCredential
                credws11 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws11
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S29, ZDekl.TConnStr) <> "5" Then
                    MsgBox("7.0 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S29, ZDekl.TConnStr) <> 5 Then
                    MsgBox("7.0 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim S31 As String
            ' GlkPodDat has 58 columns besides Counter. Several names it shares with GlkDat are
            ' narrower here: Dok is NVarChar(10) against 30, and Firma is NVarChar(50) against
            ' 100. A 12-character Dok taken from GlkDat will not fit. Its department-name column
            ' is OdjStr, where GlkDat uses OdStr. No table in this method declares a foreign key,
            ' so values such as IDGlkDat or IDPartn are not checked against any other table by the
            ' server.
            S31 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'GlkPodDat' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE GlkPodDat (" &
                  "Counter bigint IDENTITY," & _
                  "Idb bigint," & _
                  "Ime_firme NVarChar(100)," & _
                  "RBTip Int," &
                  "Jedinica Int," & _
                  "JedStr NVarChar(80)," & _
                  "Odjel Int," & _
                  "OdjStr NVarChar(80)," & _
                  "Rbr bigint," & _
                  "IDGlkDat bigint," & _
                  "Tip NVarChar(2)," & _
                    "TipRn int," & _
                    "KontoZir NVarChar(30)," & _
                    "Odn int," & _
                    "Dok NVarChar(10)," & _
                    "Dok2 NVarChar(50)," & _
                    "DokT NVarChar(10)," & _
                    "DokGodina int," & _
                    "OpisKnj NVarChar(50)," & _
                    "Firma NVarChar(50)," & _
                    "IDPartn int," & _
                    "Duguje double precision," & _
                    "Potrazuje double precision," & _
                    "Konto NVarChar(30)," & _
                    "KonStr NVarChar(100)," & _
                    "Datum smalldatetime," & _
                    "DatPDV smalldatetime," & _
                    "Godina int," & _
                    "BrIzn int," & _
                    "Zatv int," & _
                    "BrStr int," & _
                    "SDug double precision," & _
                    "SPotr double precision," & _
                    "VezniDok NVarChar(10)," & _
                    "Status NVarChar(5)," & _
                    "IznUpl double precision," & _
                    "IzbKontoZir NVarChar(30)," & _
                    "IzbTipIzb NVarChar(2)," & _
                    "TipVezeD int," & _
                    "IzbCounter bigint," & _
                    "DatDok smalldatetime," & _
                    "DatVal smalldatetime," & _
                    "DatUpl smalldatetime," & _
                    "Tel NVarChar(100)," & _
                    "Ime_osobe NVarChar(30)," & _
                    "DugV double precision," & _
                    "PotrV double precision," & _
                    "ValBr int," & _
                    "Val NVarChar(10)," & _
                    "Tecaj double precision," & _
                    "BrZirRn int," & _
                    "Dokum NVarChar(20)," &
                    "DatUpisa smalldatetime," &
                    "ObrGodina int," &
                    "ObrTip int," &
                    "ObrRbr bigint," &
                    "Skladiste int," &
                    "TRb bigint," &
                    "OznZatv int," &
                    "CONSTRAINT [GK_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            ' The dispatch for GlkPodDat. Its failure message starts with 71.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws15 As Net.NetworkCredential
                credws15 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws15
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S31, ZDekl.TConnStr) <> "5" Then
                    MsgBox("71 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S31, ZDekl.TConnStr) <> 5 Then
                    MsgBox("71 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'NOVA TABLICAZA SROM INDOGUB

            Dim S38 As String
            ' InDoGub has six NVarChar(60) columns and nothing else besides Counter. The key
            ' constraint is IG_Counter.
            S38 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                    "WHERE Name = 'InDoGub' " &
                                       "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE InDoGub (" &
                  "Counter bigint IDENTITY," & _
                  "PrPos NVarChar(60)," & _
                  "PrFin NVarChar(60)," & _
                  "PrIzv NVarChar(60)," & _
                  "RaPos NVarChar(60)," & _
                  "RaFin NVarChar(60)," & _
                  "RaIzv NVarChar(60)," & _
                  "CONSTRAINT [IG_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            ' The dispatch for InDoGub, with a message starting with 8. Here credws24 is the
            ' credential variable, scoped to the web branch.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws24 As Net.NetworkCredential
                credws24 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws24
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S38, ZDekl.TConnStr) <> "5" Then
                    MsgBox("8 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S38, ZDekl.TConnStr) <> 5 Then
                    MsgBox("8 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'OVO JE BILO POTREBNO DA BI SE U LISTI BLAGAJNI MOGLI DIREKTNO 
            'UNESTI DATUMI DATUMI UPLATE I ISPLATE...Ako je potrebno radit ce
            Dim S36 As String
            ' In ListDatUpl, DatUplPor (smalldatetime) and DatUplPorStr (NVarChar(15)) are
            ' separate columns. Nothing in the table keeps them in agreement, so whoever writes
            ' one has to write the other.
            S36 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                    "WHERE Name = 'ListDatUpl' " &
                                       "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE ListDatUpl (" &
                  "Counter bigint IDENTITY," & _
                  "DatUplPor smalldatetime," & _
                  "DatUplPorStr NVarChar(15)," & _
                  "Iznos double precision," & _
                  "CONSTRAINT [LU_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            ' The dispatch for ListDatUpl. Its failure message starts with 11.
            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws21 As Net.NetworkCredential
                credws21 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws21
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objws.obaviSQLkomandu(S36, ZDekl.TConnStr) <> "5" Then
                    MsgBox("11 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S36, ZDekl.TConnStr) <> 5 Then
                    MsgBox("11 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            Dim SOpis As String
            ' In Opisiknj, OpisKnj is NVarChar(100), while ListaOpisa and GlkPodDat declare
            ' OpisKnj as NVarChar(50). A 60-character text accepted here is too long for either of
            ' those columns.
            SOpis = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'Opisiknj' " &
                                       "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE Opisiknj (" &
                  "Counter bigint IDENTITY," & _
                  "Racun int," & _
                  "OpisKnj NVarChar(100)," & _
                  "Konto NVarChar(30)," & _
                  "CONSTRAINT [OK_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws22 As Net.NetworkCredential
                credws22 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws22
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for Opisiknj. Its failure message starts with 12.
                If objws.obaviSQLkomandu(SOpis, ZDekl.TConnStr) <> "5" Then
                    MsgBox("12 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SOpis, ZDekl.TConnStr) <> 5 Then
                    MsgBox("12 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim S33 As String
            ' In Promet, Konto is NVarChar(50), wider than the NVarChar(30) Konto in Brutto,
            ' GlkDat and GlkPodDat. Besides the amounts there are two int columns, Tip and Tip2.
            S33 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'Promet' " &
                                       "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE Promet (" &
                  "Counter bigint IDENTITY," & _
                    "Konto NVarChar(50)," & _
                    "Opis NVarChar(100)," & _
                    "Duguje double precision," & _
                    "Potrazuje double precision," & _
                    "Saldo double precision," & _
                    "Tip int," & _
                    "Tip2 int," & _
                  "CONSTRAINT [PR_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws18 As Net.NetworkCredential
                credws18 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws18
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for Promet. Its failure message starts with 14.
                If objws.obaviSQLkomandu(S33, ZDekl.TConnStr) <> "5" Then
                    MsgBox("14 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S33, ZDekl.TConnStr) <> 5 Then
                    MsgBox("14 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            Dim S34 As String
            ' Postava's ImeFirme is the only column in this method declared NOT NULL apart from
            ' the key, so every insert into Postava must supply it. Godina, Jedinica and Odjel are
            ' NVarChar(10) here but int in GlkDat, so comparing them across the two tables needs a
            ' conversion. Sifra allows only 4 characters.
            S34 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'Postava' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE Postava (" &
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
                       "OIBPorZast NVarChar(30)," &
                       "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws12 As Net.NetworkCredential
                credws12 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws12
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The text here is identical to the GenVirm failure message, so this message can
                ' come from either batch.
                If objws.obaviSQLkomandu(S34, ZDekl.TConnStr) <> "5" Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S34, ZDekl.TConnStr) <> 5 Then
                    MsgBox("6Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            '************** Unos blagajne
            Dim S37 As String
            ' Blagajne has Broj int, Naziv NVarChar(20), Razdoblje NVarChar(30), Konto
            ' NVarChar(15) and Rbr int. Konto is narrower here than in most other tables, so a
            ' 20-character account from GlkDat will not fit.
            S37 = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'Blagajne' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE Blagajne (" &
                  "Counter bigint IDENTITY," & _
                      "Broj int," & _
                      "Naziv NVarChar(20)," & _
                      "Razdoblje NVarChar(30)," & _
                      "Konto NVarChar(15)," & _
                      "Rbr int," & _
                  "CONSTRAINT [BL_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws19 As Net.NetworkCredential
                credws19 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws19
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for Blagajne. Its failure message starts with 18.
                If objws.obaviSQLkomandu(S37, ZDekl.TConnStr) <> "5" Then
                    MsgBox("18 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(S37, ZDekl.TConnStr) <> 5 Then
                    MsgBox("18 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            '**** Temeljnice

            Dim STemTipovi As String
            ' TemTipovi has exactly the same column list as Blagajne and differs only in the table
            ' name and the constraint name TMT_Counter. Code written against one table's columns
            ' works on the other.
            STemTipovi = "USE " + ImeBaze + "" & vbCrLf &
                   "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                   "WHERE Name = 'TemTipovi' " &
                   "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                  "CREATE TABLE TemTipovi (" &
                  "Counter bigint IDENTITY," &
             "Broj int," &
             "Naziv NVarChar(20)," &
             "Razdoblje NVarChar(30)," &
             "Konto NVarChar(15)," &
             "Rbr int," &
                  "CONSTRAINT [TMT_Counter] PRIMARY KEY CLUSTERED" &
                  "(Counter))" &
                  "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws20 As Net.NetworkCredential
                credws20 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws20
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for TemTipovi. Its failure message starts with 19.
                If objws.obaviSQLkomandu(STemTipovi, ZDekl.TConnStr) <> "5" Then
                    MsgBox("19 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(STemTipovi, ZDekl.TConnStr) <> 5 Then
                    MsgBox("19 Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If


            Dim SQTxt As String
            ' This check has no TYPE = 'u' filter, so an object of any type named UredTab, such as
            ' a view, also counts as existing and the CREATE is skipped. The same holds for the
            ' Sprance, ListFinIzv, FinIzv, ZR_Zaglavlje and AOP_Item batches below. BEGIN follows
            ' the closing parenthesis on the same line, which T-SQL accepts.
            SQTxt = "USE " + ImeBaze + "" & vbCrLf &
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                    "WHERE Name = 'UredTab') " &
                    "BEGIN" & vbCrLf &
                   "CREATE TABLE UredTab (" &
                   "Counter bigint IDENTITY," & _
                   "Red_br Int," &
                   "Ime NVarChar(30)," & _
                   "Naslov NVarChar(50)," & _
                   "Oznaka NVarChar(3)," & _
                   "CONSTRAINT [URT_Counter] PRIMARY KEY CLUSTERED" & _
                   "(Counter))" &
                   "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws16 As Net.NetworkCredential
                credws16 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws16
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' From this batch on, the messages name the table as Fin/ followed by the table
                ' name, instead of a numeric prefix.
                If objws.obaviSQLkomandu(SQTxt, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/UredTab.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTxt, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/UredTab.")
                End If
            End If


            Dim SQTx17 As String
            ' In Sprance, Duguje and Potrazuje are NVarChar(30), whereas GlkPodDat and Promet
            ' store columns of those names as double precision. Moving values between them needs a
            ' conversion in each direction. Red_br, Vrsta, Tip, Uvoz, Polj and Avans are Int.
            SQTx17 = "USE " + ImeBaze + "" & vbCrLf &
                    "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                    "WHERE Name = 'Sprance') " &
                    "BEGIN" & vbCrLf &
                   "CREATE TABLE Sprance (" &
                   "Counter bigint IDENTITY," & _
                   "Red_br Int," &
                   "Vrsta Int," &
                   "Tip Int," &
                   "Uvoz Int," &
                   "Polj Int," &
                   "Avans Int," &
                   "Opis NVarChar(50)," &
                   "Konto NVarChar(50)," &
                   "Duguje NVarChar(30)," &
                   "Potrazuje NVarChar(30)," &
                   "CONSTRAINT [Sprance_Counter] PRIMARY KEY CLUSTERED" &
                   "(Counter))" &
                   "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws17 As Net.NetworkCredential
                credws17 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws17
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for Sprance. A failure is reported and the method continues with
                ' ListFinIzv.
                If objws.obaviSQLkomandu(SQTx17, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/Sprance.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTx17, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/Sprance.")
                End If
            End If


            Dim SQTx20 As String
            ' ListFinIzv uses very short fixed widths. OIB takes 9 characters, JMB 8, Period and
            ' Godina 2 each, and Kodeks19 to Kodeks26 one or two. Values must be cut to fit before
            ' writing; a four-digit year is too long for Godina. NaDan, ZaGodinu and ZaDatum are
            ' text columns, not date types.
            SQTx20 = "USE " + ImeBaze + "" & vbCrLf &
                      "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                      "WHERE Name = 'ListFinIzv') " &
                      "BEGIN" & vbCrLf &
            "CREATE TABLE ListFinIzv (" &
            "Counter bigint IDENTITY," & _
            "Idb bigint," & _
            "Red_br Int," & _
            "Datum smalldatetime," & _
            "Naziv NVarChar(30)," & _
            "VrstaPosla NVarChar(3)," & _
            "OIB NVarChar(9)," & _
            "JMB NVarChar(8)," & _
            "Period NVarChar(2)," & _
            "Godina NVarChar(2)," & _
            "Kodeks19 NVarChar(1)," & _
            "Kodeks20 NVarChar(2)," & _
            "Kodeks21 NVarChar(1)," & _
            "Kodeks22 NVarChar(1)," & _
            "Kodeks23 NVarChar(1)," & _
            "Kodeks24 NVarChar(1)," & _
            "Kodeks25 NVarChar(1)," & _
            "Kodeks26 NVarChar(2)," & _
            "NaDan NVarChar(10)," & _
            "ZaPeriod NVarChar(50)," & _
            "ZaGodinu NVarChar(10)," & _
            "UGradu NVarChar(30)," & _
            "ZaDatum NVarChar(10)," & _
            "OdgLice NVarChar(30)," & _
            "ZakZast NVarChar(30)," & _
            "CONSTRAINT [ListFinIzv_Counter] PRIMARY KEY CLUSTERED" &
            "(Counter))" &
            "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws14 As Net.NetworkCredential
                credws14 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws14
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for ListFinIzv. Its failure message names Fin/ListFinIzv.
                If objws.obaviSQLkomandu(SQTx20, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/ListFinIzv.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTx20, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/ListFinIzv.")
                End If
            End If

            Dim SQTx21 As String
            ' In FinIzv, SortRb is double precision, so a row can be placed between two others by
            ' value; 1.5 sorts between 1 and 2 without renumbering. The amounts Iznos1 to Iznos4
            ' are double precision, and Aop and Napomena allow five characters.
            SQTx21 = "USE " + ImeBaze + "" & vbCrLf &
                      "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                      "WHERE Name = 'FinIzv') " &
                      "BEGIN" & vbCrLf &
            "CREATE TABLE FinIzv (" &
            "Counter bigint IDENTITY," & _
            "Idb bigint," & _
            "SortRb double precision," & _
            "Tip Int," & _
            "Aneks Int," & _
            "Red_br Int," & _
            "Rb Int," & _
            "TipPravila Int," & _
            "Pravilo NVarChar(100)," & _
            "Dugme Int," & _
            "GrupaRacuna NVarChar(100)," & _
            "Opis NVarChar(150)," & _
            "Aop NVarChar(5)," & _
            "Napomena NVarChar(5)," & _
            "Iznos1 double precision," & _
            "Iznos2 double precision," & _
            "Iznos3 double precision," & _
            "Iznos4 double precision," & _
            "Datum smalldatetime," & _
            "CONSTRAINT [FinIzv_Counter] PRIMARY KEY CLUSTERED" &
            "(Counter))" &
            "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws15 As Net.NetworkCredential
                credws15 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws15
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' credws15 is declared here for a second time. The earlier credws15 in the
                ' GlkPodDat block went out of scope when that block ended.
                If objws.obaviSQLkomandu(SQTx21, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/FinIzv.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTx21, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/FinIzv.")
                End If
            End If

            Dim SQTx25 As String
            ' ZR_Zaglavlje has columns like those of ListFinIzv, but wider (OIB and JMB are
            ' NVarChar(10)) and with underscores (Kodeks_19 rather than Kodeks19). Copying between
            ' the two tables needs an explicit column mapping. Poreklo is the only Int column.
            SQTx25 = "USE " + ImeBaze + "" & vbCrLf &
                      "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                      "WHERE Name = 'ZR_Zaglavlje') " &
                      "BEGIN" & vbCrLf &
            "CREATE TABLE ZR_Zaglavlje (" &
            "Counter bigint IDENTITY," & _
            "Poreklo Int," & _
            "Delovodni_Broj NVarChar(6)," & _
           "Vrsta_Posla NVarChar(5)," & _
                "JMB NVarChar(10)," & _
            "Oznaka_Poste NVarChar(10)," & _
            "Prijemno_Mesto NVarChar(10)," & _
            "OIB NVarChar(10)," & _
            "Period NVarChar(10)," & _
            "Godina NVarChar(10)," & _
         "Kodeks_19 NVarChar(2)," & _
            "Kodeks_20 NVarChar(2)," & _
            "Kodeks_21 NVarChar(2)," & _
            "Kodeks_22 NVarChar(2)," & _
            "Kodeks_23 NVarChar(2)," & _
            "Kodeks_24 NVarChar(2)," & _
            "Kodeks_25 NVarChar(2)," & _
            "Kodeks_26 NVarChar(2)," & _
            "CONSTRAINT [ZR_Zaglavlje_Counter] PRIMARY KEY CLUSTERED" &
            "(Counter))" &
            "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws13 As Net.NetworkCredential
                credws13 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws13
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for ZR_Zaglavlje. Its failure message names Fin/ZR_Zaglavlje.
                If objws.obaviSQLkomandu(SQTx25, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/ZR_Zaglavlje.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTx25, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/ZR_Zaglavlje.")
                End If
            End If

            Dim SQTx30 As String
            ' AOP_Item is all text. Redni_Broj is NVarChar(3), and Iznos_1 to Iznos_4 are
            ' NVarChar(12). Ordered as text, "10" comes before "9", so numeric order needs a cast.
            ' Writing FinIzv's double amounts here means formatting each one to at most 12
            ' characters; 1234567.891 already takes 11.
            SQTx30 = "USE " + ImeBaze + "" & vbCrLf &
                      "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                      "WHERE Name = 'AOP_Item') " &
                      "BEGIN" & vbCrLf &
            "CREATE TABLE AOP_Item (" &
            "Counter bigint IDENTITY," & _
            "Redni_Broj NVarChar(3)," & _
            "Iznos_1 NVarChar(12)," & _
            "Iznos_2 NVarChar(12)," & _
            "Iznos_3 NVarChar(12)," & _
            "Iznos_4 NVarChar(12)," & _
            "CONSTRAINT [AOP_Item_Counter] PRIMARY KEY CLUSTERED" &
            "(Counter))" &
            "END"

            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws10 As Net.NetworkCredential
                credws10 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws10
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The dispatch for AOP_Item. Its failure message names Fin/AOP_Item.
                If objws.obaviSQLkomandu(SQTx30, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/AOP_Item.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SQTx30, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/AOP_Item.")
                End If
            End If


            'OVO JE BILO POTREBNO DA BI SE U ZAGLAVLJU ZAHTJEVA MOGLA AUTOMATSKI AZURIRATI
            'LISTA OPISA
            Dim SListaOp As Object

            ' SListaOp is declared Object, so the concatenation yields a string that is passed
            ' late-bound to both calls. In ListaOpisa, Idb is Int, whereas GlkDat, GlkPodDat,
            ' ListFinIzv and FinIzv declare Idb as bigint. An Idb above 2,147,483,647 can be
            ' stored there but not here.
            SListaOp = "USE " + ImeBaze + "" & vbCrLf &
                       "IF NOT EXISTS (SELECT * FROM " + ImeBaze + ".dbo.sysobjects " &
                       "WHERE Name = 'ListaOpisa' " &
                       "AND TYPE = 'u')" & vbCrLf & "BEGIN" & vbCrLf &
                      "CREATE TABLE ListaOpisa (" &
                      "Counter bigint IDENTITY," &
                        "Idb Int, " &
                        "Red_br Int," &
                        "OpisKnj NVarChar(50)," &
                        "Konto NVarChar(30)," &
                      "CONSTRAINT [LO_Counter] PRIMARY KEY CLUSTERED" &
                      "(Counter))" &
                      "END"


            If PREKO_WEB_SERVISA = True Then
                'Poziva se web metoda u slucaju rada preko weba
                Dim credws11 As Net.NetworkCredential
                credws11 = New Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                objws.PreAuthenticate = True
                objws.Credentials = credws11
                objws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' This is the last table batch. After it, only the scheme check remains, and it
                ' runs whether or not any batch reported a failure.
                If objws.obaviSQLkomandu(SListaOp, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Fin/ListaOpisa.")
                End If
            Else
                'Poziva se direktno metoda iz Class Library kad radimo bez interneta
                If DAcc.obaviSQLkomanduLok(SListaOp, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Fin/ListaOpisa.")
                End If
            End If

            'Provjera da li postoji Shema,ako ne onda napravi
            ZDekl.ImeFajlaSch = "FinSch"
            ' ZDekl.ImeFajlaSch and ZDekl.ImeBazeSch are shared fields. They are set before the
            ' check, so they hold "FinSch" and this database's name while the dialog below is
            ' open, and they keep those values after this method returns.
            ZDekl.ImeBazeSch = ImeBaze
            Dim pFile As Object
            ' The path is a fixed folder on drive C plus "FinSch", with no extension. File.Exists
            ' tests that exact name, so a file named FinSch.xml does not count.
            pFile = "c:\NordazaSchemeZ\" + ZDekl.ImeFajlaSch

            ' File.Exists returns False instead of throwing when the path cannot be checked. An
            ' unreadable folder therefore looks the same as a missing file and also opens the
            ' dialog. Once a file of that name exists, later calls skip the dialog.
            If Not File.Exists(pFile) Then
                Dim MyfrmSchema As New frmFormirajSchemu
                ' ShowDialog blocks until the user closes the form, so this method returns only
                ' after that. Dispose then releases the form's resources, because a form shown
                ' modally is not disposed by closing it.
                MyfrmSchema.ShowDialog()
                MyfrmSchema.Dispose()
            End If
        Catch ex As Exception
            ' Any exception from any step lands here. Its message is shown, and the remaining
            ' batches and the scheme check are skipped. Tables created before the exception stay,
            ' and a repeat call picks up from there because every batch checks for existence
            ' first. Failures reported only through a result other than 5 never reach this
            ' handler.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
