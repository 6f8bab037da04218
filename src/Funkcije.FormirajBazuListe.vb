' Creates a SQL Server database under the given name if none exists, then creates each of 32
' tables in it that is not already present. Each step builds one T-SQL batch as a string and sends
' it along one of two routes chosen by the PREKO_WEB_SERVISA flag: a web service client or a local
' call. Both routes receive the same batch text and TConnStr. A step that reports failure only
' raises a message box and the next step still runs, but an exception skips every remaining step.
' After the tables, the routine records the name in NIMELIST, calls DodajTablePolja, sets
' ImeFajlaSch and ImeBazeSch, and shows a form modally when the scheme file is not on disk. Every
' batch is guarded by IF NOT EXISTS, so running the routine again leaves existing databases and
' tables as they are.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports System.Net
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Partial Module Funkcije
    ''' <summary>
    ''' TIMELIST is used both as the database name and as the name spliced into every batch below,
    ''' so one call always works on exactly one database. The routine returns nothing. Results reach
    ''' the user only through message boxes, and a run that gets through all the steps leaves the
    ''' name in the shared fields NIMELIST and ImeBazeSch.
    ''' </summary>
    Public Sub FormirajBazuListe(ByVal TIMELIST As String)
        ' The pattern accepts one or more word characters, @, # or $, and nothing else. This lets
        ' the name stand unquoted both inside the single-quoted literal and as a bare identifier
        ' in the batches below. For example "Liste_A" passes, while "Liste A" (space), "Liste;X"
        ' or an empty string fail. Nothing is tested first because IsMatch throws on a null input.
        If TIMELIST Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(TIMELIST, "^[\w@#$]+$") Then
            ' A rejected name ends the routine before any credential is built or any command is
            ' sent, so nothing is created.
            MsgBox("Neispravan naziv baze")
            Exit Sub
        End If
        ' Everything after validation sits in one Try. An exception from any call therefore skips
        ' every later table, the NIMELIST assignment and the scheme step, and only its message is
        ' shown.
        Try
            ' The credential is built once from the shared user name and password fields and then
            ' assigned to the client before each web call below.
            Dim mrezniP As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ' The existence check reads master..sysdatabases by name, so the batch does nothing
            ' when the database already exists. With TIMELIST = "Liste_A" the text becomes IF NOT
            ' EXISTS (... WHERE Name = 'Liste_A'), then BEGIN, CREATE DATABASE Liste_A and END on
            ' separate lines.
            Dim ImeBaze As String = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & TIMELIST & "')" & vbCrLf & "BEGIN" & vbCrLf & _
                                    "CREATE DATABASE " & TIMELIST & vbCrLf & _
                                    "END"
            ' The service client is created even when the local route is taken, but it is only
            ' called inside the web branches. The same instance is reused for all the steps that
            ' follow.
            Dim objAdccS As New RensaVia.FenmeFen
            objAdccS.PreAuthenticate = True
            objAdccS.Credentials = mrezniP
            ' PREKO_WEB_SERVISA is read afresh at each step, not once at the start, and it alone
            ' decides which of the two routes carries the batch.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                ' The endpoint is rebuilt before each call from IP_webservisa with a fixed path.
                ' The host is taken from that shared field at call time, and the scheme is always
                ' plain http.
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The service reports success as the string "5". On any other reply the message
                ' shows that reply, and the command is sent only once.
                Dim odgovorBaze As String = objAdccS.obaviSQLkomandu(ImeBaze, TConnStr)
                If odgovorBaze <> "5" Then
                    MsgBox(odgovorBaze)
                End If
            Else
                ' The local call is compared with the number 5, not the string "5" used on the web
                ' route. Any other result only shows a fixed message, and the table steps below
                ' still run even if the database was not created.
                If DAcc.obaviSQLkomanduLok(ImeBaze, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'glavna tabela
            Dim ImeTableLP As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListPart') BEGIN" & vbCrLf & _
"CREATE TABLE ListPart (Counter bigint IDENTITY,Idb bigint,Broj Int,StrBroj NVarChar(20)," & _
"ime_firme NVarChar(80),Tip Int,TipEU Int,Ime_partnera NVarChar(100),Sjediste NVarChar(30),Adresa NVarChar(100),Ziroracun NVarChar(100)," & _
"Tel NVarChar(100),Fax NVarChar(30),Ime_osobe NVarChar(30),Matbr NVarChar(15),Post_broj NVarChar(10),Drzava NVarChar(15),Banka NVarChar(60),RacBank NVarChar(100)," & _
"RabKat int,TipRab BIT,Rabat double precision,NacinPlac NVarChar(30),OsigurPlac NVarChar(20),PocSt double precision,Opis VarChar(4000)," & _
"Email NVarChar(50),Banka2 NVarChar(70),Www NVarChar(50),RBkom Int,NazivKom NVarChar(30)," & _
"RegBroj NVarChar(20),Sifradjel NVarChar(30),ObvPDVa BIT,Poljoprivrednik BIT,InoTip Int,OIB NVarChar(20),PDVBr NVarChar(20)," & _
"TipoviStr1 NVarChar(200),TipoviStr2 NVarChar(200),OznakaTip1 Int,OznakaTip2 Int,OznakaPoslMail Int,OznakaPrimMail Int," & _
"Konto1 NVarChar(30),Konto11 NVarChar(30),Konto2 NVarChar(30),Konto3 NVarChar(30),Konto33 NVarChar(30),Konto4 NVarChar(30)," & _
"RokPlacanja Int,Iban NVarChar(30),Swift NVarChar(30),CONSTRAINT [PA_Counter] PRIMARY KEY CLUSTERED(Counter)) END"

            ' The ListPart check has no TYPE = 'u' filter, unlike most later tables, so an object
            ' of any kind named ListPart counts as existing and the CREATE is skipped. The leading
            ' USE switches the batch to the new database so the table lands there rather than in
            ' the connection's default database. Because of IF NOT EXISTS, columns added to this
            ' text reach only databases where ListPart is created afterwards; an existing ListPart
            ' keeps its old columns.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The reply is kept in a variable so the message can show it, with the table name
                ' put directly in front of the server's text and no space between them.
                Dim odgovorLP As String = objAdccS.obaviSQLkomandu(ImeTableLP, TConnStr)
                If odgovorLP <> "5" Then
                    MsgBox("ListPart" + odgovorLP)
                End If
            Else
                ' The local message does not include any reply text, only the table name and a
                ' fixed sentence, so the cause of a local failure is not visible from this
                ' routine.
                If DAcc.obaviSQLkomanduLok(ImeTableLP, TConnStr) <> 5 Then
                    MsgBox("ListPartNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Jedinice u preduzecu
            Dim ImeTableJed As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Jedinice' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Jedinice (Counter bigint IDENTITY,Red_br Int,Naziv NVarChar(80),CONSTRAINT [JD_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Jedinice is checked with TYPE = 'u', so only a user table of that name stops the
            ' CREATE. Primary key constraint names such as JD_Counter must be unique within the
            ' schema, which is why every table in this routine names its key differently; a new
            ' table needs a new name too.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Like ListPart and Odjeli, this step shows the service's own reply. From KonPlan
                ' on, the web branches compare the reply inline and show a fixed text instead.
                Dim odgovorJed As String = objAdccS.obaviSQLkomandu(ImeTableJed, TConnStr)
                If odgovorJed <> "5" Then
                    MsgBox("Jedinice " + odgovorJed)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableJed, TConnStr) <> 5 Then
                    MsgBox("Jedinice Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Odjeli u preduzecu
            Dim ImeTableOdjeli As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Odjeli' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Odjeli (Counter bigint IDENTITY,RbJed Int,Red_br Int,Naziv NVarChar(80),CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Odjeli has the same layout as Jedinice with an extra RbJed column. In both tables
            ' Counter is an identity primary key, so the server assigns it and inserts leave
            ' Counter out.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovorOdjeli As String = objAdccS.obaviSQLkomandu(ImeTableOdjeli, TConnStr)
                If odgovorOdjeli <> "5" Then
                    MsgBox("Odjeli " + odgovorOdjeli)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableOdjeli, TConnStr) <> 5 Then
                    MsgBox("Odjeli Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'KonPlan
            Dim ImeTableKP As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'KonPlan' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE KonPlan (Counter bigint IDENTITY,Konto NVarChar(30),KonStr NVarChar(100),Opis NVarChar(100),Bilj NVarChar(500)," & _
"Ime_partnera NVarChar(100),Sjediste NVarChar(30),Post_broj NVarChar(10),Adresa NVarChar(100),OIB NVarChar(520),IDPartn bigint,Tip int" & _
",CONSTRAINT [KP_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' From this step on, the reply is not stored, so the user sees the fixed sentence and
            ' never the server's actual reply text for KonPlan and the tables after it.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableKP, TConnStr) <> "5" Then
                    MsgBox("KonPlan Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local branch mirrors the web branch text exactly here. When adding a table,
                ' both branches need the same batch variable and a message naming the table.
                If DAcc.obaviSQLkomanduLok(ImeTableKP, TConnStr) <> 5 Then
                    MsgBox("KonPlan Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Zaposleni
            Dim ImeTableZaposleni As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Zaposleni' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Zaposleni (Counter bigint IDENTITY,Red_br Int,IDZap Int,Status Int,Ime NVarChar(100),Sifra NVarChar(10),OIB NVarChar(11),StatDozv Int," & _
"ZabrIzmjene BIT,CONSTRAINT [ZP_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' Zaposleni caps OIB at 11 characters, while ListPart and ListPartTemp allow 20 for
            ' the column of the same name. Code copying such values into Zaposleni has to respect
            ' the smaller size.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableZaposleni, TConnStr) <> "5" Then
                    MsgBox("Zaposleni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableZaposleni, TConnStr) <> 5 Then
                    MsgBox("Zaposleni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Skladista
            Dim ImeTableSkladista As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Skladista' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Skladista (Counter bigint IDENTITY,Red_br Int,ImeSkl NVarChar(100),KontoSkl NVarChar(30),KontoRuc NVarChar(30),Tip Int,ImeTipa NVarChar(30)," & _
"Fiskalizirano NVarChar(5),OIBSkl NVarChar(11),OznPoslProst NVarChar(20)" & _
",Ulica NVarChar(100),KucBroj NVarChar(4),DodKucBroj NVarChar(4),BrojPoste NVarChar(12)" & _
",Naselje NVarChar(35),Opcina NVarChar(35),RadVr NVarChar(1000),DatPoc smalldatetime" & _
",CONSTRAINT [SKL_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Skladista is the only table here with a date column, DatPoc as smalldatetime. Every
            ' other column in this routine is text, an integer, a bit or a double precision value.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableSkladista, TConnStr) <> "5" Then
                    MsgBox("Skladišta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableSkladista, TConnStr) <> 5 Then
                    MsgBox("Skladišta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tableu
            Dim ImeTableLPT As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects" & _
" WHERE Name = 'ListPartTemp') BEGIN" & vbCrLf & _
"CREATE TABLE ListPartTemp (Counter bigint IDENTITY,Broj Int,StrBroj NVarChar(20)," & _
"ime_firme NVarChar(80),Tip Int,Ime_partnera NVarChar(100),Sjediste NVarChar(30),Adresa NVarChar(100),Ziroracun NVarChar(100)," & _
"Tel NVarChar(100),Fax NVarChar(30),Ime_osobe NVarChar(30),Matbr NVarChar(15),Post_broj NVarChar(7),Drzava NVarChar(15),Banka NVarChar(60),RacBank NVarChar(100)," & _
"RabKat int,TipRab BIT,Rabat double precision,NacinPlac NVarChar(30),OsigurPlac NVarChar(20),PocSt double precision,Opis VarChar(4000)," & _
"Email NVarChar(50),Banka2 NVarChar(70),Www NVarChar(50),RBkom Int,NazivKom NVarChar(30)," & _
"RegBroj NVarChar(20),Sifradjel NVarChar(30),ObvPDVa BIT,Poljoprivrednik BIT,OIB NVarChar(20),PDVBr NVarChar(20)," & _
"CONSTRAINT [LPT_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' ListPartTemp, like ListPart, is matched by name only, with no type filter. It holds
            ' a subset of ListPart's columns, lacking Idb, TipEU, InoTip, the TipoviStr and Oznaka
            ' fields, the Konto fields, RokPlacanja, Iban and Swift. Its Post_broj is 7 characters
            ' against 10 in ListPart, so a postal value of 8 to 10 characters fits ListPart but
            ' not ListPartTemp.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableLPT, TConnStr) <> "5" Then
                    MsgBox("ListPartTemp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' ListPartTemp is created fresh only when missing. Nothing in this routine empties
                ' an existing ListPartTemp, so rows already there remain.
                If DAcc.obaviSQLkomanduLok(ImeTableLPT, TConnStr) <> 5 Then
                    MsgBox("ListPartTemp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Dummy

            Dim ImeTableDUMMY As String = _
                "USE " & TIMELIST & vbCrLf & _
                "IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Dummy' AND TYPE = 'u')" & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "CREATE TABLE Dummy (Counter bigint IDENTITY,Text NVarChar(100),Text1 NVarChar(100),Text2 NVarChar(100)," & _
                "Text3 NVarChar(100),Text4 NVarChar(100),Text5 NVarChar(100),Text6 NVarChar(100),Text7 NVarChar(100)," & _
                "Text8 NVarChar(100),Text9 NVarChar(100),Text10 NVarChar(100),Text11 NVarChar(100),Text12 NVarChar(100)," & _
                "Text13 NVarChar(100),Text14 NVarChar(100),Text15 NVarChar(100),Text16 NVarChar(100),Text17 NVarChar(100)," & _
                "Text18 NVarChar(100),Text19 NVarChar(100),Text20 NVarChar(100),Text21 NVarChar(100),Text22 NVarChar(100)," & _
                "Text23 NVarChar(100),Text24 NVarChar(100),Text25 NVarChar(100),Text26 NVarChar(100),Text27 NVarChar(100)," & _
                "Text28 NVarChar(100),Text29 NVarChar(100),Text30 NVarChar(100)," & _
                "Text31 NVarChar(100),Text32 NVarChar(100),Text33 NVarChar(100),Text34 NVarChar(100),Text35 NVarChar(100)," & _
                "Text36 NVarChar(100),Text37 NVarChar(100),Text38 NVarChar(100),Text39 NVarChar(100),Text40 NVarChar(100)," & _
                "Text41 NVarChar(100),Text42 NVarChar(100),Text43 NVarChar(100),Text44 NVarChar(100),Text45 NVarChar(100)," & _
                "Broj1 double precision,Broj2 double precision,Broj3 double precision,Broj4 double precision,Broj5 double precision," & _
                "Broj6 double precision,Broj7 double precision,Broj8 double precision,Broj9 double precision,Broj10 double precision," & _
                "Broj11 double precision,Broj12 double precision,Broj13 double precision,Broj14 double precision,Broj15 double precision," & _
                "Broj16 double precision,Broj17 double precision,Broj18 double precision,Broj19 double precision,Broj20 double precision," & _
                "Broj21 double precision,Broj22 double precision,Broj23 double precision,Broj24 double precision,Broj25 double precision," & _
                "Broj26 double precision,Broj27 double precision,Broj28 double precision,Broj29 double precision,Broj30 double precision," & _
                "Broj31 double precision,Memo NVarChar(3000)," & _
                "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
                "END"

            ' Dummy is a generic row of slots: Text plus Text1 to Text45 (46 text columns of 100
            ' characters), Broj1 to Broj31 as double precision, and Memo of 3000 characters. Each
            ' continuation piece of its text ends with a comma so the pieces join into one column
            ' list, and removing a piece must keep that comma pattern.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableDUMMY, TConnStr) <> "5" Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local route sends the same Dummy batch; a failure here shows its message and
                ' the routine continues with Postava.
                If DAcc.obaviSQLkomanduLok(ImeTableDUMMY, TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' Declared as Object but holding a String. Under Option Strict Off it is passed to
            ' both calls below and converted implicitly, as are the Roba, ListGrp, ListUsl and
            ' Naplate batches.
            Dim ImeTablePostava As Object = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Postava' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Postava (Counter bigint IDENTITY,Red_br int,ImeFirme NVarChar(80) NOT NULL,Adresa NVarChar(100),Grad NVarChar(50),Sifra NVarChar(4)," & _
"Ziroracun NVarChar(100),GradZirRac NVarChar(80),MaticniBr NVarChar(20),Sifradjel NVarChar(30),Nazivdjel NVarChar(30),NadlPorUp NVarChar(80),Opcina NVarChar(50),Zupanija NVarChar(50)," & _
"Telefon NVarChar(50),Fax NVarChar(50),Post_broj NVarChar(10),Drzava NVarChar(15),Email NVarChar(50),Mobilni NVarChar(50),OIB NVarChar(50),PORBr NVarChar(50),Banka NVarChar(30)," & _
"RBMIO NVarChar(15),TekSkladiste NVarChar(80),SklBroj NVarChar(10),Godina NVarChar(10),Jedinica NVarChar(10),JedStr NVarChar(80),Odjel NVarChar(10)," & _
"OdjStr NVarChar(80),Www NVarChar(50),Paritet NVarChar(50),NacinPlac NVarChar(50),OsigurPlac NVarChar(50),NarPotp NVarChar(50)," & _
"MestoIzdavanja NVarChar(50),RobuIzdao NVarChar(50),RacunIzdao NVarChar(50),OdgovornoLice NVarChar(50)" & _
",RobuPrimio NVarChar(50),RacunPrimio NVarChar(50),PozivNaBroj NVarChar(50),Vlasnik NVarChar(30),JMBGVlasnika NVarChar(30)," & _
"NazivPorZast NVarChar(80),MjestPorZast NVarChar(40),AdresaPorZast NVarChar(100),OIBPorZast NVarChar(30)," & _
"CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' Postava is the only table whose CREATE text marks a column NOT NULL, namely
            ' ImeFirme. Any insert into Postava must supply ImeFirme or the server rejects the
            ' row.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTablePostava, TConnStr) <> "5" Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' As with ListPart, ZDummy and GenVirm, the message joins the table name to the
                ' fixed sentence with no space.
                If DAcc.obaviSQLkomanduLok(ImeTablePostava, TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'ZiroRni
            Dim ImeTableZiroRni As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ZiroRni' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE ZiroRni (Counter bigint IDENTITY,Broj int,RbTip int,Naziv NVarChar(20),Razdoblje NVarChar(30)," & _
"Konto NVarChar(15),Rbr int,CONSTRAINT [ZN_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' ZiroRni and Blagajne share Broj, Naziv, Razdoblje, Konto and Rbr with identical
            ' types and sizes. ZiroRni adds RbTip, while Blagajne adds Valuta, ValutaStr and PocSt
            ' instead.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableZiroRni, TConnStr) <> "5" Then
                    MsgBox("ZiroRni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableZiroRni, TConnStr) <> 5 Then
                    MsgBox("ZiroRni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'ListTBR
            Dim ImeTableTBR As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListTbr' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE ListTbr (Counter bigint IDENTITY,Red_br Int,Tbr NVarChar(5),StopaPDV double precision,StopaPPotr double precision,Konto NVarChar(30),Iznos double precision,Porez double precision,CONSTRAINT [LT_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' ListTbr keeps Tbr as NVarChar(5) and StopaPDV and StopaPPotr as double precision,
            ' the same definitions those columns have in Roba, so values move between the two
            ' tables without a type change.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableTBR, TConnStr) <> "5" Then
                    MsgBox("ListTbr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableTBR, TConnStr) <> 5 Then
                    MsgBox("ListTbr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' Roba is the widest table here. Besides the item fields, it holds TekKol, TekSaldN
            ' and TekSaldP for each index from 0 to 50: 51 triples, 153 columns, split across two
            ' string pieces between indexes 31 and 32. Code that builds these names from an index
            ' must stay within 0 to 50, because no TekKol51 is created.
            Dim ImeTableRoba As Object = _
                "USE " & TIMELIST & vbCrLf & _
                "IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Roba' AND TYPE = 'u')" & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "CREATE TABLE Roba (Counter bigint IDENTITY,Rb bigint,Sifra NVarChar(30),Naziv NVarChar(100),BarKod NVarChar(15),Artikl NVarChar(50),Spec NVarChar(50),SifraGrupe NVarChar(15),Jed_mj NVarChar(5),Sifradjel NVarChar(30),PC double precision,MPC double precision,PCVal double precision,Tbr NVarChar(5),StopaPDV double precision,StopaPPotr double precision,PCsaPDV double precision,TipPoreza NVarChar(50),TipPorezaN int,Opis VarChar(4000),Normativ int,GotProizv int,Status int,FPUpd int,Proizvodac NVarChar(30),Drzava NVarChar(20),Rabat1 double precision,Rabat2 double precision,Rabat3 double precision,Rabat4 double precision,Rabat5 double precision,FiktStanje double precision,KolUJmj double precision,MinKol double precision,MRabat1 double precision,MRabat2 double precision,MRabat3 double precision,MRabat4 double precision,MRabat5 double precision,CarnStopa double precision,Mjera double precision,TKol double precision,SifrNum double precision,DodanArt int,Oznaka int,RobUsl int,RekapPVsaPDV double precision,TekKol0 double precision,TekSaldN0 double precision,TekSaldP0 double precision,TekKol1 double precision,TekSaldN1 double precision,TekSaldP1 double precision,TekKol2 double precision,TekSaldN2 double precision,TekSaldP2 double precision,TekKol3 double precision,TekSaldN3 double precision,TekSaldP3 double precision,TekKol4 double precision,TekSaldN4 double precision,TekSaldP4 double precision,TekKol5 double precision,TekSaldN5 double precision,TekSaldP5 double precision,TekKol6 double precision,TekSaldN6 double precision,TekSaldP6 double precision,TekKol7 double precision,TekSaldN7 double precision,TekSaldP7 double precision,TekKol8 double precision,TekSaldN8 double precision,TekSaldP8 double precision,TekKol9 double precision,TekSaldN9 double precision,TekSaldP9 double precision,TekKol10 double precision,TekSaldN10 double precision,TekSaldP10 double precision,TekKol11 double precision,TekSaldN11 double precision,TekSaldP11 double precision,TekKol12 double precision,TekSaldN12 double precision,TekSaldP12 double precision,TekKol13 double precision,TekSaldN13 double precision,TekSaldP13 double precision,TekKol14 double precision,TekSaldN14 double precision,TekSaldP14 double precision,TekKol15 double precision,TekSaldN15 double precision,TekSaldP15 double precision,TekKol16 double precision,TekSaldN16 double precision,TekSaldP16 double precision,TekKol17 double precision,TekSaldN17 double precision,TekSaldP17 double precision,TekKol18 double precision,TekSaldN18 double precision,TekSaldP18 double precision,TekKol19 double precision,TekSaldN19 double precision,TekSaldP19 double precision,TekKol20 double precision,TekSaldN20 double precision,TekSaldP20 double precision,TekKol21 double precision,TekSaldN21 double precision,TekSaldP21 double precision,TekKol22 double precision,TekSaldN22 double precision,TekSaldP22 double precision,TekKol23 double precision,TekSaldN23 double precision,TekSaldP23 double precision,TekKol24 double precision,TekSaldN24 double precision,TekSaldP24 double precision,TekKol25 double precision,TekSaldN25 double precision,TekSaldP25 double precision,TekKol26 double precision,TekSaldN26 double precision,TekSaldP26 double precision,TekKol27 double precision,TekSaldN27 double precision,TekSaldP27 double precision,TekKol28 double precision,TekSaldN28 double precision,TekSaldP28 double precision,TekKol29 double precision,TekSaldN29 double precision,TekSaldP29 double precision,TekKol30 double precision,TekSaldN30 double precision,TekSaldP30 double precision,TekKol31 double precision,TekSaldN31 double precision,TekSaldP31 double precision" & _
                ",TekKol32 double precision,TekSaldN32 double precision,TekSaldP32 double precision,TekKol33 double precision,TekSaldN33 double precision,TekSaldP33 double precision,TekKol34 double precision,TekSaldN34 double precision,TekSaldP34 double precision,TekKol35 double precision,TekSaldN35 double precision,TekSaldP35 double precision,TekKol36 double precision,TekSaldN36 double precision,TekSaldP36 double precision,TekKol37 double precision,TekSaldN37 double precision,TekSaldP37 double precision,TekKol38 double precision,TekSaldN38 double precision,TekSaldP38 double precision,TekKol39 double precision,TekSaldN39 double precision,TekSaldP39 double precision,TekKol40 double precision,TekSaldN40 double precision,TekSaldP40 double precision,TekKol41 double precision,TekSaldN41 double precision,TekSaldP41 double precision,TekKol42 double precision,TekSaldN42 double precision,TekSaldP42 double precision,TekKol43 double precision,TekSaldN43 double precision,TekSaldP43 double precision,TekKol44 double precision,TekSaldN44 double precision,TekSaldP44 double precision,TekKol45 double precision,TekSaldN45 double precision,TekSaldP45 double precision,TekKol46 double precision,TekSaldN46 double precision,TekSaldP46 double precision,TekKol47 double precision,TekSaldN47 double precision,TekSaldP47 double precision,TekKol48 double precision,TekSaldN48 double precision,TekSaldP48 double precision,TekKol49 double precision,TekSaldN49 double precision,TekSaldP49 double precision,TekKol50 double precision,TekSaldN50 double precision,TekSaldP50 double precision" & _
                ",TekKolUk double precision,RekapKolicina double precision,RekapNV double precision,RekapPV double precision,TarifOznaka NVarChar(20),Ambalaza Int,Razlika double precision,RazlikaKol double precision,CO2 NVarChar(10),OpMarza int,NumKol double precision,Napomena1 NVarChar(300),Napomena2 NVarChar(300),ZavTr double precision,Gramaza double precision,MPCVal double precision" & _
                ",CONSTRAINT [RB_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
                "END"

            ' The second and third pieces of the Roba text each begin with a comma, because the
            ' piece before ends on a column definition. That leading comma joins TekSaldP31 to
            ' TekKol32 and TekSaldP50 to TekKolUk, and dropping it would merge two definitions
            ' into invalid SQL.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableRoba, TConnStr) <> "5" Then
                    MsgBox("Roba Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableRoba, TConnStr) <> 5 Then
                    MsgBox("Roba Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'grupe
            Dim ImeTableGrupe As Object = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListGrp' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE ListGrp (Counter bigint IDENTITY,Sifra NVarChar(15),Naziv NVarChar(30),Oznaka int" & _
",CONSTRAINT [LG_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' ListGrp stores Sifra as NVarChar(15), the same size as SifraGrupe in Roba and
            ' Vlasnik, so a group code longer than 15 characters fits none of them.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableGrupe, TConnStr) <> "5" Then
                    MsgBox("ListGrp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableGrupe, TConnStr) <> 5 Then
                    MsgBox("ListGrp Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'usluge
            Dim ImeTableUsluge As Object = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListUsl' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE ListUsl (Counter bigint IDENTITY,Red_br int,Naziv NVarChar(3000),Jed_mj NVarChar(5),PCsaPDV double precision,PCbezPDV double precision" & _
",TipPoreza NVarChar(30),StopaPDV double precision,Oznaka int,MPC double precision,CONSTRAINT [LU_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' ListUsl allows Naziv up to 3000 characters, while Naziv in Roba holds at most 100,
            ' so a name stored here can be longer than one that fits in Roba.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableUsluge, TConnStr) <> "5" Then
                    MsgBox("ListUsl Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableUsluge, TConnStr) <> 5 Then
                    MsgBox("ListUsl Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Dodatne naplate
            Dim ImeTableNaplate As Object = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Naplate' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Naplate (Counter bigint IDENTITY,Red_br int,Sifra NVarChar(20),Naziv NVarChar(30)" & _
",RabatPost double precision,Tip int,TipStr NVarChar(20),Iznos double precision,CONSTRAINT [NP_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Red_br, where a table has it, has no default and no identity in any batch here, so
            ' its values come only from the inserting code. Counter is the only column the server
            ' fills by itself.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableNaplate, TConnStr) <> "5" Then
                    MsgBox("Naplate Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableNaplate, TConnStr) <> 5 Then
                    MsgBox("Naplate Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Normativ
            Dim ImeTableNormativ As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Normativ' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Normativ (Counter bigint IDENTITY,Red_br Int,SifrNorm NVarChar(30)," & _
"Sifra NVarChar(30),Naziv NVarChar(80),Jed_mj NVarChar(5),RbSort Int,Kolicina double precision,CONSTRAINT [NRM_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Normativ and Rastavnica both pair a second code column (SifrNorm, SifraRast) with an
            ' item Sifra of 30 characters, the size of Sifra in Roba, and both keep Kolicina as
            ' double precision.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableNormativ, TConnStr) <> "5" Then
                    MsgBox("Normativ Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableNormativ, TConnStr) <> 5 Then
                    MsgBox("Normativ Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Porezi i doprinosi
            Dim ImeTablePorDopr As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'PorDopr' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE PorDopr (Counter bigint IDENTITY,Red_br Int,ID Int,Tip Int,Zdrav Int,Naziv NVarChar(80),Stopa double precision" & _
",Iznos double precision,ZaUplatu double precision,CONSTRAINT [PRDPR_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' PorDopr has an ID column as well as the identity Counter. Only Counter carries a
            ' constraint, so the table accepts duplicate ID values.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTablePorDopr, TConnStr) <> "5" Then
                    MsgBox("PorDopr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTablePorDopr, TConnStr) <> 5 Then
                    MsgBox("PorDopr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Plate konstante
            Dim ImeTablePlaKonst As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'PlaKonstante' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE PlaKonstante (Counter bigint IDENTITY,Red_br Int,Sifra NVarChar(10),Naziv NVarChar(50)" & _
",Iznos double precision,CONSTRAINT [PlaKonst_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' PlaKonstante limits Sifra to 10 characters and Naziv to 50. Like the other tables,
            ' it gets no rows from this routine, only its structure.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTablePlaKonst, TConnStr) <> "5" Then
                    MsgBox("PlaKonstante Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTablePlaKonst, TConnStr) <> 5 Then
                    MsgBox("PlaKonstante Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Opstine
            Dim ImeTableOpstine As String = _
                "USE " & TIMELIST & vbCrLf & _
                "IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Opstine' AND TYPE = 'u')" & vbCrLf & _
                "BEGIN" & vbCrLf & _
                "CREATE TABLE Opstine (Counter bigint IDENTITY,Red_br Int,Rbr Int,Sifra NVarChar(15),Naziv NVarChar(80)" & _
                ",Iznos double precision,StopaPrir double precision,CONSTRAINT [OPST_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
                "END"
            ' Opstine carries both Red_br and Rbr as separate int columns. Neither is unique nor
            ' generated by the server, so keeping them consistent is up to the inserting code.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableOpstine, TConnStr) <> "5" Then
                    MsgBox("Opstine Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableOpstine, TConnStr) <> 5 Then
                    MsgBox("Opstine Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Banke
            Dim ImeTableBanke As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Banke' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE Banke (Counter bigint IDENTITY,Red_br Int,Sifra NVarChar(15),Naziv NVarChar(80)" & _
",MaticniBroj NVarChar(30),Adresa NVarChar(200),CONSTRAINT [BANK_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' Banke is keyed on Counter only. Sifra, limited to 15 characters, has no unique
            ' constraint, so duplicate codes are accepted.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableBanke, TConnStr) <> "5" Then
                    MsgBox("Banke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableBanke, TConnStr) <> 5 Then
                    MsgBox("Banke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'ZDummy
            Dim ImeTableZDUMMY As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ZDummy' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE ZDummy (Counter bigint IDENTITY,Text NVarChar(150),Text1 NVarChar(150),Text2 NVarChar(150)," & _
"Text3 NVarChar(150),Text4 NVarChar(150),Text5 NVarChar(150),Text6 NVarChar(150),Text7 NVarChar(150)," & _
"Text8 NVarChar(150),Text9 NVarChar(150),Text10 NVarChar(150),Text11 NVarChar(150),Text12 NVarChar(150)," & _
"Text13 NVarChar(150),Text14 NVarChar(150),Text15 NVarChar(150),Text16 NVarChar(150),Text17 NVarChar(150)," & _
"Text18 NVarChar(150),Text19 NVarChar(150),Text20 NVarChar(150),Text21 NVarChar(150),Text22 NVarChar(150)," & _
"Text23 NVarChar(150),Text24 NVarChar(150),Text25 NVarChar(150),Text26 NVarChar(150),Text27 NVarChar(150)," & _
"Text28 NVarChar(150),Text29 NVarChar(150),Text30 NVarChar(150),Broj1 double precision,Broj2 double precision,Broj3 double precision," & _
"Broj4 double precision,Broj5 double precision,Broj6 double precision,Broj7 double precision,Broj8 double precision,Broj9 double precision," & _
"Broj10 double precision,Broj11 double precision,Broj12 double precision,Broj13 double precision,Broj14 double precision,Broj15 double precision," & _
"Broj16 double precision,Broj17 double precision,Broj18 double precision,Broj19 double precision,Broj20 double precision,Broj21 double precision," & _
"Broj22 double precision,Broj23 double precision,Broj24 double precision,Broj25 double precision,Broj26 double precision,Broj27 double precision," & _
"Broj28 double precision,Broj29 double precision,Broj30 double precision,Memo NVarChar(3000)" & _
",CONSTRAINT [ZDummy_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' ZDummy has the same slot layout as Dummy with wider and fewer slots: Text plus Text1
            ' to Text30 at 150 characters, Broj1 to Broj30, and Memo. Code that fills both tables
            ' by slot name must stop at Text30 and Broj30 here, whereas Dummy goes up to Text45
            ' and Broj31.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableZDUMMY, TConnStr) <> "5" Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableZDUMMY, TConnStr) <> 5 Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'TipoviObrcauna
            Dim ImeTableTipoviObr As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'TipoviObracuna' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & _
"CREATE TABLE TipoviObracuna (Counter bigint IDENTITY,IDTipa Int,Red_br Int,Naziv NVarChar(30),Opis VarChar(4000)" & _
",NormTroskPostoji BIT,NormTroskStopa double precision,StvTroskPostoji BIT,StvTroskIznos double precision" & _
",PorezPostoji BIT,PorezStopa double precision,UmanjPorezaPostoji BIT,UmanjPorezaStopa double precision,UmanjOsnPostoji BIT" & _
",UmanjOsnStopa double precision,PorezUplRac NVarChar(30),PorOslPostoji BIT,PorOslIznos double precision,MaxOsnPostoji BIT" & _
",MaxOsnIznos double precision,MinOsnPostoji BIT,MinOsnIznos double precision,PIO1Postoji BIT,PIO1Stopa double precision" & _
",PIO1UplRac NVarChar(30),Zdr1Postoji BIT,Zdr1Stopa double precision,Zdr1UplRac NVarChar(30),Nezap1Postoji BIT,Nezap1Stopa double precision" & _
",Nezap1UplRac NVarChar(30),PIO2Postoji BIT,PIO2Stopa double precision,PIO2UplRac NVarChar(30)" & _
",Zdr2Postoji BIT,Zdr2Stopa double precision,Zdr2UplRac NVarChar(30),Nezap2Postoji BIT,Nezap2Stopa double precision" & _
",Nezap2UplRac NVarChar(30),Oznaka Int,CONSTRAINT [TipoviObracuna_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' TipoviObracuna pairs each BIT column ending in Postoji with a rate or amount column.
            ' For Porez and for PIO, Zdr and Nezap in variants 1 and 2, it also adds a payment
            ' account NVarChar(30). With no defaults anywhere, a new row leaves any flag it does
            ' not set as NULL, not 0.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableTipoviObr, TConnStr) <> "5" Then
                    MsgBox("TipoviObracuna Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableTipoviObr, TConnStr) <> 5 Then
                    MsgBox("TipoviObracuna Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Lista komercijalista
            Dim ImeTableLstKomerc As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListaKomercijalista' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE ListaKomercijalista (Counter bigint IDENTITY,ID bigint,Red_br Int,ImePrezima NVarChar(80)" & _
",CONSTRAINT [LSTKM_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' ListaKomercijalista, like PorDopr and ZiroRacuniFirme, has an ID column beside
            ' Counter, and only Counter is constrained.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableLstKomerc, TConnStr) <> "5" Then
                    MsgBox("ListaKomercijalista Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableLstKomerc, TConnStr) <> 5 Then
                    MsgBox("ListaKomercijalista Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Lista kupac/dobavljac-konto
            Dim ImeTableLstKDKonto As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListaKupDobKonta' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE ListaKupDobKonta (Counter bigint IDENTITY,Idb bigint,Broj bigint,Konto NVarChar(30)" & _
",KonStr NVarChar(100),Opis NVarChar(100),Bilj NVarChar(500),CONSTRAINT [LKPDBKNT_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' ListaKupDobKonta repeats KonPlan's Konto, KonStr, Opis and Bilj columns at the same
            ' sizes (30, 100, 100 and 500), so account text copied between them keeps its length
            ' limits.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableLstKDKonto, TConnStr) <> "5" Then
                    MsgBox("ListaKupDobKonta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableLstKDKonto, TConnStr) <> 5 Then
                    MsgBox("ListaKupDobKonta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' ListaRastavnica uses SifraRast NVarChar(30), the same definition as in Rastavnica,
            ' and SifraArt NVarChar(30), the size of Sifra in Roba.
            Dim ImeTableListaRastavnica As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ListaRastavnica' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE ListaRastavnica (Counter bigint IDENTITY,Idb bigint,Rb bigint,SifraRast NVarChar(30)" & _
",Naziv NVarChar(100),Jed_mj NVarChar(5),SifraArt NVarChar(30),NazivArt NVarChar(100)" & _
",CONSTRAINT [LSTRAST_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            ' The web route tests the string "5" and the local route the number 5. Both branches
            ' must be kept in step, including the table name in the message, whenever a table is
            ' added or renamed.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableListaRastavnica, TConnStr) <> "5" Then
                    MsgBox("ListaRastavnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableListaRastavnica, TConnStr) <> 5 Then
                    MsgBox("ListaRastavnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' Rastavnica has no Idb column, unlike ListaRastavnica. No table in this routine
            ' declares a foreign key, so links such as the shared SifraRast are kept only by the
            ' code that writes the rows.
            Dim ImeTableRastavnica As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Rastavnica' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE Rastavnica (Counter bigint IDENTITY,Red_br Int,SifraRast NVarChar(30),Sifra NVarChar(30)" & _
",Naziv NVarChar(100),Jed_mj NVarChar(5),Kolicina double precision,Jed_cj double precision" & _
",CONSTRAINT [RSTVN_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableRastavnica, TConnStr) <> "5" Then
                    MsgBox("Rastavnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableRastavnica, TConnStr) <> 5 Then
                    MsgBox("Rastavnica Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Blagajne
            Dim ImeTableBL As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Blagajne' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE Blagajne (Counter bigint IDENTITY,Broj int,Naziv NVarChar(20),Razdoblje NVarChar(30)" & _
",Konto NVarChar(15),Valuta NVarChar(10),ValutaStr NVarChar(10)" & _
",PocSt double precision,Rbr int,CONSTRAINT [BL_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Each CREATE ends with "(Counter))" followed directly by END. The closing parenthesis
            ' separates the tokens, so no line break is needed before END.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableBL, TConnStr) <> "5" Then
                    MsgBox("Blagajne Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableBL, TConnStr) <> 5 Then
                    MsgBox("Blagajne Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Etikete
            Dim ImeTableEtikete As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Etikete' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE Etikete (Counter bigint IDENTITY,Red_br int,Tip int,BrKom int" & _
",Tekst1 NVarChar(70),Tekst2 NVarChar(70),Tekst3 NVarChar(70),Tekst4 NVarChar(70),Tekst5 NVarChar(70)" & _
",Tekst6 NVarChar(70),Tekst7 NVarChar(70),Tekst8 NVarChar(70),Tekst9 NVarChar(70),Tekst10 NVarChar(70)" & _
",Tekst11 NVarChar(70),Tekst12 NVarChar(70),Tekst13 NVarChar(70),Tekst14 NVarChar(70),Tekst15 NVarChar(70)" & _
",Tekst16 NVarChar(70),Tekst17 NVarChar(70),Tekst18 NVarChar(70),Tekst19 NVarChar(70),Tekst20 NVarChar(70)" & _
",CONSTRAINT [ETK_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Etikete holds twenty text lines, Tekst1 to Tekst20, of 70 characters each, plus the
            ' integers Tip and BrKom.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableEtikete, TConnStr) <> "5" Then
                    MsgBox("Etikete Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableEtikete, TConnStr) <> 5 Then
                    MsgBox("Etikete Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Vlasnici
            Dim ImeTableVlasnici As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Vlasnik' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE Vlasnik (Counter bigint IDENTITY,Red_br int,IdArt bigint,IdPartn bigint,Sifra NVarChar(30),Naziv NVarChar(100),BarKod NVarChar(15),Artikl NVarChar(50),Spec NVarChar(50),SifraGrupe NVarChar(15),Ime_partnera NVarChar(100),UCDbroj NVarChar(15),Marka NVarChar(20),TipAuta NVarChar(20),Model NVarChar(20),Boja NVarChar(20),BojaG NVarChar(40),SifraBoje NVarChar(10),BrojSasije NVarChar(20),OblikKaroserije Int,BrojVrata Int,GodinaProizvodnje Int,MjestaZaSjedenje Int,Masa Int,Snaga Int,Obujam Int,RegistBroj NVarChar(10),DatumReg NVarChar(60),DatumUCD NVarChar(20),Napomena1 NVarChar(300),Napomena2 NVarChar(300)" & _
",CONSTRAINT [Vlasnik_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            ' Vlasnik stores DatumReg and DatumUCD as text, not as date types, so their format is
            ' whatever the inserting code writes. GodinaProizvodnje, Masa, Snaga and Obujam are
            ' ints.
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableVlasnici, TConnStr) <> "5" Then
                    MsgBox("Vlasnik Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableVlasnici, TConnStr) <> 5 Then
                    MsgBox("Vlasnik Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' Proizvodjaci's Naziv (30) and Drzava (20) have the same sizes as Proizvodac and
            ' Drzava in Roba. Its Red_br is bigint, where most tables use Int.
            Dim ImeTableProizv As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'Proizvodjaci' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE Proizvodjaci (Counter bigint IDENTITY,Idb bigint,Red_br bigint,Naziv NVarChar(30)" & _
",Drzava NVarChar(20),CONSTRAINT [Proizvodjaci_COUNTER] PRIMARY KEY CLUSTERED(Counter))" & _
"END"

            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableProizv, TConnStr) <> "5" Then
                    ' This message names no table on either route and matches the local failure
                    ' text of the database step word for word. The two can be told apart only by
                    ' where they appear in the sequence.
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableProizv, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' GenVirm keeps Iznos as NVarChar(20) rather than a number, so any sum or numeric
            ' comparison on it needs a conversion in the code that reads it.
            Dim ImeTableGenVirm As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'GenVirm' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE GenVirm (Counter bigint IDENTITY" & _
",VirmText NVarChar(100),Iznos NVarChar(20),VirmanBroj Int,ZiroRn NVarChar(100),UKorist NVarChar(100)" & _
",PNB1 NVarChar(100),PNB2 NVarChar(100),CONSTRAINT [GV_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableGenVirm, TConnStr) <> "5" Then
                    MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableGenVirm, TConnStr) <> 5 Then
                    MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            ' ZiroRacuniFirme allows 30 characters for Iban and SwiftCode, the same as Iban and
            ' Swift in ListPart, and 30 for ZirRacun.
            Dim ImeTableRacuniFirme As String = "USE " & TIMELIST & vbCrLf & _
"IF NOT EXISTS (SELECT * FROM " & TIMELIST & ".dbo.sysobjects WHERE Name = 'ZiroRacuniFirme' AND TYPE = 'u')" & vbCrLf & _
"BEGIN" & vbCrLf & "CREATE TABLE ZiroRacuniFirme (Counter bigint IDENTITY,ID bigint,RbFirme Int,Red_br Int,NazivBanke NVarChar(50)" & _
",SwiftCode NVarChar(30),Iban NVarChar(30),ZirRacun NVarChar(30)" & _
",CONSTRAINT [ZRNFRM_Counter] PRIMARY KEY CLUSTERED(Counter))" & _
"END"
            If PREKO_WEB_SERVISA = True Then
                objAdccS.PreAuthenticate = True
                objAdccS.Credentials = mrezniP
                objAdccS.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If objAdccS.obaviSQLkomandu(ImeTableRacuniFirme, TConnStr) <> "5" Then
                    MsgBox("ZiroRacuniFirme Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(ImeTableRacuniFirme, TConnStr) <> 5 Then
                    MsgBox("ZiroRacuniFirme Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' NIMELIST is set only after every table step has run, whatever each one reported. If
            ' an earlier step throws, control jumps to the Catch and NIMELIST keeps its previous
            ' value.
            NIMELIST = TIMELIST
            'KREIRANJE TABELE ZA DODATNA POLJA
            Call DodajTablePolja()
            ' ImeFajlaSch and ImeBazeSch are shared fields set before the form is constructed, and
            ' the form's constructor takes no arguments.
            ImeFajlaSch = "ListeSch"
            ' ImeBazeSch receives the same validated name that was used for the database and all
            ' its tables.
            ImeBazeSch = TIMELIST

            ' The folder is fixed and the file name has no extension, so the check looks for
            ' exactly c:\NordazaSchemeZ\ListeSch. The form runs only when that file is absent. An
            ' existing file is kept as it is, even after the tables above have gained columns.
            Dim SchemeTekst As Object = "c:\NordazaSchemeZ\" + ImeFajlaSch
            ' File.Exists returns False not only for a missing file but also when the path cannot
            ' be checked, for example without permission, so the form opens in that case too.
            If System.IO.File.Exists(SchemeTekst) = False Then
                Dim SSch As New frmFormirajSchemu
                ' ShowDialog blocks until the form closes, so the routine does not return before
                ' the user is done with it.
                SSch.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so Dispose is
                ' called here to release it.
                SSch.Dispose()
            End If
        Catch ex As Exception
            ' Only the exception's message is shown, not which step failed. Batches that ran
            ' before the failure stay applied, because each was sent on its own with no
            ' transaction spanning them.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
End Module
