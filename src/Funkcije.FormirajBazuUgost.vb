' Creates a SQL Server database whose name is built from two integers and ZDekl.TImeKrsnk, fills
' it with a fixed set of tables, and then makes sure a schema file exists, opening a dialog when
' it does not. FormirajBazuUgost works in one fixed order: the database batch first, then one
' CREATE TABLE batch per table, each starting with USE on the new name so the table lands inside
' that database. Each batch goes either to the FenmeFen web service or to DAcc.obaviSQLkomanduLok,
' chosen by ZDekl.PREKO_WEB_SERVISA. Each batch is wrapped in an existence check, so the routine
' can be run again over an existing database. ZDekl supplies the connection string, credentials
' and service host, and receives the schema file name and database name at the end.
Imports DataAccessLayer.DAcc
Imports DataAccessLayer.AdcRutine
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports System.Drawing.Printing
Imports System.Net

Partial Module Funkcije

    ''' <summary>
    ''' Rbf and TGOD are used only to form the database name, which goes into the batches without
    ''' brackets, so both should be non-negative: a minus sign would leave a name that CREATE
    ''' DATABASE and USE cannot parse. The Sub returns nothing and does not rethrow. Every failure
    ''' ends up as a message box, so a caller cannot learn from the call whether the database and
    ''' its tables now exist.
    ''' </summary>
    Public Sub FormirajBazuUgost(ByVal Rbf As Integer, ByVal TGOD As Integer)
        ' SQL and StrSql are used interchangeably: each block fills one of them and passes that
        ' same one to the executor. When editing a block, keep the two in step, because passing
        ' the other variable would resend the previous batch instead of the new one.
        Dim SQL As String
        ' Each assignment replaces the whole text, so nothing from an earlier batch carries over
        ' into the next.
        Dim StrSql As String
        ' TB ends up in three places per batch: the quoted literal of an existence check, the bare
        ' name after CREATE DATABASE or USE, and the three-part name TB.dbo.sysobjects. All three
        ' must agree, so change the name only where TB is assigned.
        Dim TB As String
        ' Any exception raised inside this block skips all remaining batches and the schema step
        ' and lands in the handler at the bottom. A non-success result from an executor, by
        ' contrast, only shows a message and lets the next batch run.
        Try
            ' This is the default form; for example, Rbf 12 and TGOD 2024 give UgostZ12_2024, and
            ' the If below may replace it.
            TB = "UgostZ" & Rbf.ToString & "_" & TGOD.ToString
            ' Two customer names get their own prefix. For example, Extol with the values above
            ' gives "EXT_Ugost7_25" and BRALAREN gives "BRALAREN_Ugost7_25". Every other value of
            ' TImeKrsnk keeps the UgostZ form.
            If ZDekl.TImeKrsnk = "Extol" Then
                TB = "EXT_Ugost" & Rbf.ToString & "_" & TGOD.ToString
            ElseIf ZDekl.TImeKrsnk = "BRALAREN" Then
                TB = "BRALAREN_Ugost" & Rbf.ToString & "_" & TGOD.ToString
            Else
                ' This gives the same name as the default assignment, so after this If TB is
                ' settled for the rest of the routine.
                TB = "UgostZ" & Rbf.ToString & "_" & TGOD.ToString
            End If

            'Formiranje tablica za bazu Ugosti
            SQL = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " _
            + "WHERE Name = '" & TB & "')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE DATABASE " & TB & "" _
            & vbCrLf & "END"
            ' One proxy object serves every web call in the routine. It is created even when the
            ' local path is used, and its Url and Credentials are reassigned before each call,
            ' always to the same values taken from ZDekl.
            Dim AdcServ As New RensaVia.FenmeFen
            ' Both branches send identical text with the same ZDekl.TConnStr, so the connection
            ' string decides which server and login create the database. The flag only picks the
            ' transport and is read again before every batch.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' Credentials come from ZDekl.CrdntKorisnIme and ZDekl.CrdntLozinka; a new
                ' NetworkCredential is built for each batch, but it carries the same pair each
                ' time.
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ' With PreAuthenticate set, after the first authenticated request the proxy sends
                ' the credentials with later requests up front instead of waiting for a challenge,
                ' which matters here because the routine makes many calls in a row.
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                ' The endpoint is plain http on the host held in ZDekl.IP_webservisa, with a fixed
                ' service path; the credentials are sent to whatever host that value names.
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' The web method returns text, and success is read as the exact string 5. Anything
                ' else, including an empty or differently formatted reply, counts as failure.
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    ' Only a message is shown and the routine goes on. Every later batch begins
                    ' with USE on this database name, so those batches depend on this one having
                    ' succeeded or on the database already existing.
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local executor returns a number compared with 5: the same success convention
                ' as the web branch, checked as a number instead of as text.
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("1Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica DnPrmti
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'DnPrmti' " _
            + "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE DnPrmti (" _
            & "Counter bigint IDENTITY," _
            & "Datum smalldatetime," _
            & "PDV double precision," _
            & "PV double precision," _
            & "Obavljen NVarChar(12)," _
            & "Status int," _
            & "Azur int," _
            & "RBZAP int," _
            & "Skladiste int," _
            & "CONSTRAINT [DP_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' The batch switches to TB with USE so that the unqualified CREATE TABLE creates the
            ' table there, while the existence test reads TB.dbo.sysobjects directly and TYPE =
            ' 'u' limits the match to user tables. When DnPrmti already exists nothing is touched,
            ' even if its columns differ from the list above, so adding a column here only affects
            ' databases created from now on. Its nine columns end with Skladiste, and Counter, a
            ' bigint identity, is the clustered primary key, a pattern every table in this routine
            ' follows.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                ' The credential and Url setup is repeated unchanged in every web branch, so a
                ' change to how the service is reached has to be made in each copy.
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' The batch text has a line break only after USE and after the existence test;
                ' everything else is joined without spaces. It still parses because commas and
                ' parentheses separate the tokens, and the closing (Counter))END works the same
                ' way.
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    ' The table name in front of the message tells the user which batch failed.
                    ' Most blocks follow this pattern, while the database, Dozvole and DozvTemp
                    ' batches use the digits 1, 3 and 4 instead.
                    MsgBox("DnPrmti Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' Locally the same batch goes through ZDekl.TConnStr, so that login needs rights
                ' to create the database and to switch into it, since every later batch starts
                ' with USE on it.
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DnPrmti Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica Dozvole za Ugosti
            SQL = "USE " & TB & "" _
          & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
          & "WHERE Name = 'Dozvole' " _
          & "AND TYPE = 'u')" _
          & vbCrLf & "BEGIN" _
          & vbCrLf & "CREATE TABLE Dozvole (" _
          & "Counter bigint IDENTITY," _
          & "RedBrZap Int," _
          & "Info BIT," _
          & "Firme BIT," _
          & "Skladista BIT," _
          & "Zaposleni BIT," _
          & "Valute BIT," _
          & "ListaTBR BIT," _
          & "Art BIT," _
          & "Grupe BIT," _
          & "ZavTr BIT," _
          & "ArtPreg BIT," _
          & "Komerc BIT," _
          & "Naplate BIT," _
          & "KupDob BIT," _
          & "OpcijeMlp BIT," _
          & "Fiskprint BIT," _
          & "Popisi BIT," _
          & "PocSt BIT," _
          & "Primke BIT," _
          & "Kalk BIT," _
          & "Prodaja BIT," _
          & "Otpis BIT," _
          & "Povratnice BIT," _
          & "Medjusklasnice BIT," _
          & "IntIzd BIT," _
          & "Nivelacije BIT," _
          & "Komisija BIT," _
          & "KomLager BIT," _
          & "Rezervacije BIT," _
          & "Racuni BIT," _
          & "Obracuni BIT," _
          & "TrgKnj BIT," _
          & "EvTbr BIT," _
          & "Rekap BIT," _
          & "RekapProd BIT," _
          & "PohUkProm BIT," _
          & "ZakljGod BIT," _
          & "BrisiGod BIT," _
          & "Arhiviranje BIT," _
          & "Poravnanje BIT," _
          & "Skladiste BIT," _
          & "Kartice BIT," _
          & "Godina BIT," _
          & "Opcije BIT," _
          & "Kopija BIT," _
          & "XML BIT," _
          & "CONSTRAINT [DZ_Counter] PRIMARY KEY CLUSTERED" _
          & "(Counter))" _
          & "END"
            ' Dozvole holds an int RedBrZap and one BIT column per option, with no defaults
            ' declared. A new option needs a new BIT column here, and because of the existence
            ' check it only appears in databases created afterwards.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' Each batch is its own call with no transaction around the set. A failure halfway
                ' leaves the database with only the earlier tables, and a rerun adds the missing
                ' ones because existing tables are skipped.
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("3Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("3Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica DozvTemp za Ugosti
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'DozvTemp' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE DozvTemp (" _
            & "Counter bigint IDENTITY," _
            & "IDZap Int," _
            & "Sifra NVarChar(20)," _
            & "Opcija NVarChar(100)," _
            & "Dozvola BIT," _
            & "CONSTRAINT [OD_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' DozvTemp stores options as rows instead of columns: IDZap, a code in Sifra, text in
            ' Opcija and a single Dozvola BIT. Its key constraint is OD_Counter. Primary key
            ' constraints are schema-scoped objects in SQL Server, so every table here needs a
            ' constraint name no other object in the database uses, or its CREATE TABLE fails and
            ' the message below appears.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("4Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Tablica Dummy
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'Dummy' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE Dummy (" _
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
            & "Text46 NVarChar(100)," _
            & "Text47 NVarChar(100)," _
            & "Text48 NVarChar(100)," _
            & "Text49 NVarChar(100)," _
            & "Text50 NVarChar(100)," _
            & "Text51 NVarChar(100)," _
            & "Text52 NVarChar(100)," _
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
            & "Memo2 NVarChar(3000)," _
            & "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' Dummy has generic columns: Text and Text1 to Text52 as NVarChar(100), Broj1 to
            ' Broj20 as double precision, and two NVarChar(3000) memo columns. 3000 stays within
            ' the 4000-character limit of a sized nvarchar. Nothing in the schema ties these
            ' columns to fixed meanings, so the code that fills them decides what each holds.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' At more than seventy columns this batch is still one string in one call, and it
                ' stays well under the 1024-column limit SQL Server sets for an ordinary table.
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica Postava
            SQL = "USE " & TB & "" _
           & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
           & "WHERE Name = 'Postava' " _
           & "AND TYPE = 'u')" _
           & vbCrLf & "BEGIN" _
           & vbCrLf & "CREATE TABLE Postava (" _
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
           & "Opcina NVarChar(30)," _
           & "Zupanija NVarChar(30)," _
           & "Telefon NVarChar(30)," _
           & "Fax NVarChar(30)," _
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
            ' Postava is the only table in this routine with a NOT NULL column, ImeFirme, so any
            ' insert into it has to supply that value or fail. Every other column of every table
            ' is declared without a nullability clause.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica EvidTbr
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'EvidTbr' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE EvidTbr (" _
            & "Counter bigint IDENTITY," _
            & "Tbr NVarChar(5)," _
            & "Zaduzenje double precision," _
            & "PDVZ double precision," _
            & "RnStavke double precision," _
            & "PDVP double precision," _
            & "Stanje double precision," _
            & "PDVS double precision," _
            & "CONSTRAINT [ET_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' EvidTbr has a Tbr column at NVarChar(5), the same width Tbr has in InvListe,
            ' DokStavke, RnStavke, Promet and Prodaje. Values copied between these tables fit only
            ' because the widths match, so widen them together. Each of its three amount columns
            ' is followed by a matching PDV column.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("EvidTbr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("EvidTbr Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica InvListe 
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'InvListe' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE InvListe (" _
            & "Counter bigint IDENTITY," _
            & "BrSkl int," _
            & "Idb bigint," _
            & "Red_br bigint," _
            & "Rb int," _
            & "Tbr NVarChar(5)," _
            & "Sifra NVarChar(30)," _
            & "Naziv NVarChar(100)," _
            & "BarKod NVarChar(15)," _
            & "Artikl NVarChar(50)," _
            & "Spec NVarChar(50)," _
            & "SifraGrupe NVarChar(15)," _
            & "Jed_mj NVarChar(5)," _
            & "PC double precision," _
            & "MPC double precision," _
            & "TekKol double precision," _
            & "TekSaldN double precision," _
            & "TekSaldP double precision," _
            & "InvStanje double precision," _
            & "InvSaldo double precision," _
            & "Razlika double precision," _
            & "CONSTRAINT [IL_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' InvListe carries the same item columns with the same widths as DokStavke, RnStavke
            ' and Promet: Sifra 30, Naziv 100, BarKod 15, Artikl 50, Spec 50, SifraGrupe 15 and
            ' Jed_mj 5. Repeat a width change in one of them in the others, since longer text from
            ' a wider column does not fit a narrower one. Its remaining columns are double
            ' precision figures ending with Razlika.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("InvListe Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica  ListKup
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'ListKup' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE ListKup (" _
            & "Counter bigint IDENTITY," _
            & "Red_br bigint," _
            & "SifrNapl int," _
            & "ImeKupca NVarChar(100)," _
            & "Saldo double precision," _
            & "CONSTRAINT [LK_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' ListKup is small: a bigint Red_br, an int SifrNapl, a 100-character ImeKupca
            ' matching ImeKupca in ListaRn, and a double Saldo.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListKup Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListKup Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica Obracuni
            SQL = "USE " & TB & "" _
             & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
             & "WHERE Name = 'Obracuni' " _
             & "AND TYPE = 'u')" _
             & vbCrLf & "BEGIN" _
             & vbCrLf & "CREATE TABLE Obracuni (" _
             & "Counter bigint IDENTITY," _
             & "Skladiste int," _
             & "Datum smalldatetime," _
             & "PDV double precision," _
             & "PV double precision," _
             & "Obavljen NVarChar(12)," _
             & "Status int," _
             & "Azur int," _
             & "RbZap bigint," _
             & "CONSTRAINT [OB_Counter] PRIMARY KEY CLUSTERED" _
             & "(Counter))" _
             & "END"
            ' Obracuni has the same nine columns as DnPrmti in a different order, with Skladiste
            ' second and RbZap as bigint where DnPrmti has RBZAP as int. Rows copied from DnPrmti
            ' fit, but values copied back could exceed int. Column order does not matter to
            ' statements that name their columns, but it does for INSERT without a column list or
            ' for SELECT *.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Obracuni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Obracuni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica TrgKnj
            StrSql = "USE " & TB & "" _
         & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
         & "WHERE Name = 'TrgKnj' " _
         & "AND TYPE = 'u')" _
         & vbCrLf & "BEGIN" _
         & vbCrLf & "CREATE TABLE TrgKnj (" _
         & "Counter bigint IDENTITY," _
         & "Idb bigint," _
         & "RbSort double precision," _
         & "Red_br int," _
         & "Brstr int," _
         & "RbGod bigint," _
         & "RbDn bigint," _
         & "RBKR bigint," _
         & "RbTrgKnj int," _
         & "RbTrgKnj2 int," _
         & "PVirm int," _
         & "BrSkl int," _
         & "ImeSkl1 NVarChar(80)," _
         & "BrSkl2 int," _
         & "ImeSkl2 NVarChar(80)," _
         & "TipSkl2 int," _
         & "IDBPRIM bigint," _
         & "Tip int," _
         & "RbTK double precision," _
         & "RedBrKalk double precision," _
         & "SlobVez int," _
         & "Komision bit," _
         & "VezniIdb bigint," _
         & "IdbFin bigint," _
         & "IdbSzr bigint," _
         & "IdbRacuna bigint," _
         & "Devizna int," _
         & "Val NVarChar(10)," _
         & "Tecaj double precision," _
         & "ValIzn double precision," _
         & "ValBr int," _
         & "DatumUCD smalldatetime," _
         & "DatumZaklj smalldatetime," _
         & "BrojUCD NVarChar(30)," _
         & "BrojZaklj NVarChar(30)," _
         & "Opis NVarChar(30)," _
         & "Datum smalldatetime," _
         & "NazivPartnera NVarChar(100)," _
         & "SifraPartnera NVarChar(30)," _
         & "IDPartn int," _
         & "Dokument NVarChar(50)," _
         & "IdbZPC bigint," _
         & "NivRbRacuna bigint," _
         & "NivIdbRacuna bigint," _
         & "AutomatskaNiv int," _
         & "UlIznNV double precision," _
         & "UlIznPV double precision," _
         & "PVBPDV double precision," _
         & "PVSaPDV double precision," _
         & "PDV double precision," _
         & "PV double precision," _
         & "UlPVBPDV double precision," _
         & "UlPDV double precision," _
         & "NV double precision," _
         & "RabKat int," _
         & "DatUplZiro smalldatetime," _
         & "IznUplZiro double precision," _
         & "Marza double precision," _
         & "Rabat double precision," _
         & "RabKatPartnera int," _
         & "TipRabPartnera BIT," _
         & "RabatPartnera double precision," _
         & "UkZavtr double precision," _
         & "IznRob double precision," _
         & "IznUsl double precision," _
         & "PDVUsl double precision," _
         & "PDVRob double precision," _
         & "Obavljen NVarChar(20)," _
         & "Azur BIT," _
         & "Obr int," _
         & "Prebaceno NVarChar(20)," _
         & "Preb int," _
         & "Rucna int," _
         & "BrojNaplate int," _
         & "NazivNaplate NVarChar(30)," _
         & "TipNaplate int," _
         & "BrojRacuna NVarChar(20)," _
         & "ImeKupca1 NVarChar(50)," _
         & "ImeKupca2 NVarChar(50)," _
         & "AdrKupca1 NVarChar(50)," _
         & "AdrKupca2 NVarChar(50)," _
         & "MatbrKupca NVarChar(20)," _
         & "RabatKupca double precision," _
         & "IznRobPVbRab double precision," _
         & "IznUslPVbRab double precision," _
         & "RedBrZap int," _
         & "ImeZap NVarChar(100)," _
         & "UkIsplKom double precision," _
         & "UkVracVr double precision," _
         & "RucnaNiv int," _
         & "RucnaAutom NVarChar(15)," _
         & "BrojIzvoda int," _
         & "Obrc NVarChar(5)," _
         & "DodTekst NVarChar(3000)," _
         & "eUKPV double precision," _
         & "eUKMARZ double precision," _
         & "eUKPDV double precision," _
         & "eUKPDVOpst double precision," _
         & "eUKPDVPos double precision," _
         & "eUkZavTr double precision," _
         & "eUkNVbPDV double precision," _
         & "eUkUlPDVOpst double precision," _
         & "eUkUlPDVPos double precision," _
         & "eUkUlPDVPolj double precision," _
         & "eUkUlPdv double precision," _
         & "eUkNVSaPDV double precision," _
         & "PLGotovina double precision," _
         & "PLKartica double precision," _
         & "PLCek double precision," _
         & "PLVirman double precision," _
         & "PLOstalo double precision," _
         & "Snimljen NVarChar(5)," _
         & "Oznaka int," _
         & "IntOzn NVarChar(30)," _
         & "AmbKol double precision," _
         & "AmbJcj double precision," _
         & "AmbIzn double precision," _
         & "Vozila int," _
         & "Servis int," _
         & "ZiroRacun NVarChar(30)," _
         & "NazivBanke NVarChar(30)," _
         & "SwiftCode NVarChar(30)," _
         & "Iban NVarChar(30)," _
         & "PVbezRab double precision," _
         & "Kilometraza NVarChar(20)," _
         & "StpPdv1 double precision," _
         & "StpPdv2 double precision," _
         & "StpPdv3 double precision," _
         & "EmailKorisnika NVarChar(40)," _
         & "TelKorisnika NVarChar(100)," _
         & "RedBrRN bigint," _
         & "CONSTRAINT [TRGKNJ_Counter] PRIMARY KEY CLUSTERED" _
         & "(Counter))" _
         & "END"
            ' TrgKnj is the widest table, mixing bigint links such as Idb, VezniIdb, IdbFin,
            ' IdbSzr and IdbRacuna with double precision amounts, text fields and several
            ' smalldatetime dates. smalldatetime keeps only whole minutes and covers a narrower
            ' range than datetime, so values outside it make an insert fail. Azur is BIT here but
            ' int in DnPrmti and Obracuni, so copying it across turns any non-zero int into 1.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' TRGKNJ_Counter and DokStavke_Counter are longer than the short prefixes used
                ' elsewhere; any constraint name works as long as no other object in the database
                ' already has it.
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("TrgKnj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica ListaRn
            StrSql = "USE " & TB & "" _
             & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
             & "WHERE Name = 'ListaRn' " _
             & "AND TYPE = 'u')" _
             & vbCrLf & "BEGIN" _
             & vbCrLf & "CREATE TABLE ListaRn (" _
             & "Counter bigint IDENTITY," _
             & "Idb bigint," _
             & "Tip int," _
             & "Red_br bigint," _
             & "RbGod bigint," _
             & "RbDn bigint," _
             & "RbSort double precision," _
             & "RbTK double precision," _
             & "Datum smalldatetime," _
             & "Dobavljac NVarChar(100)," _
             & "Zaposleni NVarChar(100)," _
             & "ImeNaplate NVarChar(20)," _
             & "BrojNaplate int," _
             & "UkVr double precision," _
             & "UkPDV double precision," _
             & "ObStatus int," _
             & "RbKupca int," _
             & "ImeKupca NVarChar(100)," _
             & "IznRob double precision," _
             & "IznUsl double precision," _
             & "PDVUsl double precision," _
             & "RBZap int," _
             & "RabatPost double precision," _
             & "Skladiste int," _
             & "NazKupca NVarChar(100)," _
             & "AdrKupca NVarChar(100)," _
             & "NazivPartnera NVarChar(100)," _
             & "SifraPartnera NVarChar(30)," _
             & "IDPartn int," _
             & "CONSTRAINT [DK_Counter] PRIMARY KEY CLUSTERED" _
             & "(Counter))" _
             & "END"
            ' ListaRn reuses several names with different types or widths: Zaposleni is
            ' NVarChar(100) here but int in RnStavke, and ImeNaplate is NVarChar(20) here but
            ' NVarChar(12) in RnStavke. Code moving these values between the two tables has to
            ' convert or shorten them. Its partner columns match TrgKnj, DokStavke and ZavTrosk:
            ' NazivPartnera 100, SifraPartnera 30 and IDPartn int.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListaRn Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListaRn Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica DokStavke
            StrSql = "USE " & TB & "" _
         & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
         & "WHERE Name = 'DokStavke' " _
         & "AND TYPE = 'u')" _
         & vbCrLf & "BEGIN" _
         & vbCrLf & "CREATE TABLE DokStavke (" _
         & "Counter bigint IDENTITY," _
         & "Idb bigint," _
         & "IdbZPCDok bigint," _
         & "Ids NVarChar(15)," _
         & "Red_br int," _
         & "RbGod bigint," _
         & "RbDn bigint," _
         & "Rb int," _
         & "Rrb int," _
         & "BrSkl int," _
         & "Tip int," _
         & "RbTK double precision," _
         & "Komision bit," _
         & "RBKR bigint," _
         & "RbrKomision NVarChar(30)," _
         & "DatumPrijema smalldatetime," _
         & "Firma NVarChar(100)," _
         & "Datum smalldatetime," _
         & "Sadrzaj NVarChar(100)," _
         & "Sifra NVarChar(30)," _
         & "Naziv NVarChar(100)," _
         & "BarKod NVarChar(15)," _
         & "Artikl NVarChar(50)," _
         & "Spec NVarChar(50)," _
         & "SifraGrupe NVarChar(15)," _
         & "Jed_mj NVarChar(5)," _
         & "StopaPDV double precision," _
         & "Mjera double precision," _
         & "Kolicina double precision," _
         & "PocJed_cj double precision," _
         & "Jed_cj double precision," _
         & "Jed_cjVal double precision," _
         & "NabJcj double precision," _
         & "NC double precision," _
         & "NV double precision," _
         & "UlPDVPost double precision," _
         & "UlPDV double precision," _
         & "UlIznos double precision," _
         & "RabatPost double precision," _
         & "Rabat double precision," _
         & "PVbPDV double precision," _
         & "Vrednost double precision," _
         & "VrednostVal double precision," _
         & "ZavTrPost double precision," _
         & "ZavTrIzn double precision," _
         & "MarzaPost double precision," _
         & "MarzaIzn double precision," _
         & "PC double precision," _
         & "MPC double precision," _
         & "VPC double precision," _
         & "Tbr NVarChar(5)," _
         & "PDV double precision," _
         & "PVsaPDV double precision," _
         & "PV double precision," _
         & "NSaldo double precision," _
         & "PSaldo double precision," _
         & "Ulaz double precision," _
         & "Izlaz double precision," _
         & "Stanje double precision," _
         & "PocPC double precision," _
         & "PocStanje double precision," _
         & "IdbZPC bigint," _
         & "NazivPartnera NVarChar(100)," _
         & "SifraPartnera NVarChar(30)," _
         & "IDPartn int," _
         & "StJed_cj double precision," _
         & "StIznos double precision," _
         & "NovJed_cj double precision," _
         & "NovIznos double precision," _
         & "Povisenje double precision," _
         & "Snizenje double precision," _
         & "Razlika double precision," _
         & "DugujeN double precision," _
         & "DugujeP double precision," _
         & "PotrazujeN double precision," _
         & "PotrazujeP double precision," _
         & "FiktStanje double precision," _
         & "Oznaka int," _
         & "RnNivSort double precision," _
         & "PCbRab double precision," _
         & "PVbRab double precision," _
         & "Obr int," _
         & "RobUsl int," _
         & "RjMj NVarChar(5)," _
         & "ROdnos double precision," _
         & "RKolicina double precision," _
         & "RJedCj double precision," _
         & "TipNaplate int," _
         & "Ambalaza Int," _
         & "TipPresl int," _
         & "CONSTRAINT [DokStavke_Counter] PRIMARY KEY CLUSTERED" _
         & "(Counter))" _
         & "END"
            ' DokStavke holds the shared item columns plus dozens of double precision figures.
            ' Those carry binary floating point rounding, so totals summed from them need rounding
            ' in code before comparison or display. Komision is a bit, and DatumPrijema and Datum
            ' are smalldatetime with the limits noted for TrgKnj.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DokStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica RnStavke
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'RnStavke' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE RnStavke (" _
            & "Counter bigint IDENTITY," _
            & "Idb bigint," _
            & "Red_br BIGint," _
            & "RbGod bigint," _
            & "RbDn bigint," _
            & "Rb int," _
            & "BrSkl int," _
            & "RbTK double precision," _
            & "Skladiste int," _
            & "Datum smalldatetime," _
            & "RecNum bigint," _
            & "Sifra NVarChar(30)," _
            & "Naziv NVarChar(100)," _
            & "BarKod NVarChar(15)," _
            & "Artikl NVarChar(50)," _
            & "Spec NVarChar(50)," _
            & "SifraGrupe NVarChar(15)," _
            & "RobUsl int," _
            & "Normativ int," _
            & "GotProizv int," _
            & "Jed_mj NVarChar(5)," _
            & "Tbr NVarChar(5)," _
            & "TipPoreza NVarChar(30)," _
            & "StopaPDV double precision," _
            & "PDV double precision," _
            & "Kolicina double precision," _
            & "PC double precision," _
            & "PCbezRab double precision," _
            & "PocPC double precision," _
            & "MPC double precision," _
            & "PV double precision," _
            & "PVbezRab double precision," _
            & "Zaposleni int," _
            & "ImeNaplate NVarChar(12)," _
            & "BrojNaplate int," _
            & "TipNaplate int," _
            & "DodRedak int," _
            & "RbKupca int," _
            & "RabatPost double precision," _
            & "Rabat double precision," _
            & "Obr int," _
            & "TipArt int," _
            & "MPC2 double precision," _
            & "PCbRab double precision," _
            & "PVbRab double precision," _
            & "RedBrZap int," _
            & "IznRobBPDV double precision," _
            & "IznUslBPDV double precision," _
            & "IznBPDV double precision," _
            & "IznPDVRob double precision," _
            & "IznPDVUsl double precision," _
            & "IznPDV double precision," _
            & "PocStanje double precision," _
            & "Ambalaza Int," _
            & "Oznaka int," _
            & "UCDbroj NVarChar(15)," _
            & "Marka NVarChar(20)," _
            & "TipAuta NVarChar(20)," _
            & "Model  NVarChar(20)," _
            & "Boja NVarChar(20)," _
            & "BojaG NVarChar(40)," _
            & "SifraBoje NVarChar(10)," _
            & "BrojSasije NVarChar(20)," _
            & "OblikKaroserije NVarChar(20)," _
            & "BrojVrata NVarChar(20)," _
            & "GodinaProizvodnje NVarChar(20)," _
            & "MjestaZaSjedenje NVarChar(20)," _
            & "Masa NVarChar(20)," _
            & "Snaga NVarChar(20)," _
            & "Obujam NVarChar(20)," _
            & "RegistBroj NVarChar(10)," _
            & "DatumReg NVarChar(60)," _
            & "Drzava NVarChar(20)," _
            & "DatumUCD NVarChar(20)," _
            & "CO2 NVarChar(10)," _
            & "Napomena1 NVarChar(300)," _
            & "Napomena2 NVarChar(300)," _
            & "CONSTRAINT [PJ_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' RnStavke declares Red_br as BIGint, which T-SQL reads the same as bigint because
            ' keywords ignore case. Its later columns, from UCDbroj to Napomena2, are all
            ' NVarChar, including DatumReg, DatumUCD and GodinaProizvodnje, so those values are
            ' stored as text with no date checking. TrgKnj keeps DatumUCD as smalldatetime, so
            ' moving it between the two tables needs an explicit conversion.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("RnStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("RnStavke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica Promet
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'Promet' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE Promet (" _
            & "Counter bigint IDENTITY," _
            & "Tip int," _
            & "TipStr NVarChar(5)," _
            & "Skladiste int," _
            & "Datum smalldatetime," _
            & "RB bigint," _
            & "Red_br bigint," _
            & "Rrb int," _
            & "Sifra NVarChar(30)," _
            & "Naziv NVarChar(100)," _
            & "BarKod NVarChar(15)," _
            & "Artikl NVarChar(50)," _
            & "Spec NVarChar(50)," _
            & "SifraGrupe NVarChar(15)," _
            & "Jed_mj NVarChar(5)," _
            & "Tbr NVarChar(5)," _
            & "StopaPDV double precision," _
            & "Kolicina double precision," _
            & "Jed_cj double precision," _
            & "Iznos double precision," _
            & "RabatPost double precision," _
            & "Rabat double precision," _
            & "Faktvr double precision," _
            & "ZavTrosk double precision," _
            & "MarzaPost double precision," _
            & "Marza double precision," _
            & "PrVrBPDV double precision," _
            & "PDV double precision," _
            & "PVSaPDV double precision," _
            & "PrVrSaPDV double precision," _
            & "PC double precision," _
            & "Dobavljac NVarChar(100)," _
            & "Dokument NVarChar(30)," _
            & "StJed_cj double precision," _
            & "StIznos double precision," _
            & "NovJed_cj double precision," _
            & "NovIznos double precision," _
            & "Povisenje double precision," _
            & "Opis NVarChar(30)," _
            & "Ulaz double precision," _
            & "Izlaz double precision," _
            & "Stanje double precision," _
            & "Saldo double precision," _
            & "Oznaka int," _
            & "Prod int," _
            & "TipZap int," _
            & "Duguje double precision," _
            & "Potrazuje double precision," _
            & "PocMPC double precision," _
            & "CONSTRAINT [PM_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' Promet stores Tip both as int and as the five-character TipStr. Its Dokument is
            ' NVarChar(30) where TrgKnj uses NVarChar(50), so a longer document reference from
            ' TrgKnj does not fit here. The table ends with Duguje, Potrazuje and PocMPC as double
            ' precision.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Promet Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Promet Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica UredTab
            SQL = "USE " & TB & "" _
           & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
           & "WHERE Name = 'UredTab') " _
           & "BEGIN" _
           & vbCrLf & "CREATE TABLE UredTab (" _
           & "Counter bigint IDENTITY," _
           & "Red_br Int," _
           & "Ime NVarChar(30)," _
           & "Naslov NVarChar(50)," _
           & "Oznaka NVarChar(3)," _
           & "CONSTRAINT [URT_Counter] PRIMARY KEY CLUSTERED" _
           & "(Counter))" _
           & "END"
            ' The UredTab test has no TYPE filter, and BEGIN follows the closing parenthesis on
            ' the same line, which T-SQL accepts. Without the filter, any object named UredTab, a
            ' view for example, also counts as present and the table is not created. Failures here
            ' show a message that names the table instead of using a prefix.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu UredTab.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu UredTab.")
                End If
            End If

            'Tablica ListUsl
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'ListUsl' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE ListUsl (" _
            & "Counter bigint IDENTITY," _
            & "Red_br int," _
            & "Naziv NVarChar(3000)," _
            & "Jed_mj NVarChar(5)," _
            & "PCsaPDV double precision," _
            & "PCbezPDV double precision," _
            & "TipPoreza NVarChar(30)," _
            & "StopaPDV double precision," _
            & "Oznaka int," _
            & "CONSTRAINT [LU_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' ListUsl allows 3000 characters in Naziv, far beyond the 100 of the item tables. It
            ' stores PCsaPDV, PCbezPDV and StopaPDV independently, and the schema declares no
            ' check that keeps the three consistent.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListUsl Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListUsl Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica ZavTrosk
            StrSql = "USE " & TB & "" _
             & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
             & "WHERE Name = 'ZavTrosk' " _
             & "AND TYPE = 'u')" _
             & vbCrLf & "BEGIN" _
             & vbCrLf & "CREATE TABLE ZavTrosk (" _
             & "Counter bigint IDENTITY," _
             & "Idb bigint," _
             & "Naziv NVarChar(30)," _
             & "NazivPartnera NVarChar(100)," _
             & "SifraPartnera NVarChar(30)," _
             & "IDPartn int," _
             & "Dokument NVarChar(30)," _
             & "IznTr double precision," _
             & "CONSTRAINT [ZT_Counter] PRIMARY KEY CLUSTERED" _
             & "(Counter))" _
             & "END"
            ' ZavTrosk points to a parent row through Idb, a bigint like the Idb columns
            ' elsewhere, without a foreign key. No table in this routine declares one, so deleting
            ' parent rows leaves these rows in place.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ZavTrosk Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZavTrosk Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
            'Tablica ObrisaneStavke
            SQL = "USE " & TB & "" _
             & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
             & "WHERE Name = 'ObrisaneStavke') " _
             & "BEGIN" _
             & vbCrLf & "CREATE TABLE ObrisaneStavke (" _
             & "Counter bigint IDENTITY," _
             & "Idb bigint," _
             & "Datum smalldatetime," _
             & "Sifra NVarChar(30)," _
             & "Kolicina double precision," _
             & "PV double precision," _
             & "CONSTRAINT [OBS_Counter] PRIMARY KEY CLUSTERED" _
             & "(Counter))" _
             & "END"
            ' ObrisaneStavke, like UredTab and Prodaje, is checked by name only without a TYPE
            ' filter. It keeps just Idb, Datum, Sifra, Kolicina and PV per row.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu ObrisaneStavke.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu ObrisaneStavke.")
                End If
            End If
            'Tablica Prodaje
            SQL = "USE " & TB & "" _
             & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
             & "WHERE Name = 'Prodaje') " _
             & "BEGIN" _
             & vbCrLf & "CREATE TABLE Prodaje (" _
             & "Counter bigint IDENTITY," _
             & "Idb bigint," _
             & "Red_br int," _
             & "Opis NVarChar(30)," _
             & "Tbr NVarChar(5)," _
             & "Iznos double precision," _
             & "PDVPost double precision," _
             & "PDV double precision," _
             & "CONSTRAINT [PRD_Counter] PRIMARY KEY CLUSTERED" _
             & "(Counter))" _
             & "END"
            ' Prodaje also skips the TYPE filter. It keeps Iznos, PDVPost and PDV next to an Idb,
            ' a Red_br and a Tbr of NVarChar(5).
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne mogu formirati tablicu Prodaje.")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne mogu formirati tablicu Prodaje.")
                End If
            End If
            'Tablica ListJedMj
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'ListJedMj' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE ListJedMj (" _
            & "Counter bigint IDENTITY," _
            & "Broj int," _
            & "Jed_mj NVarChar(5)," _
            & "CONSTRAINT [LMJ_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' ListJedMj pairs an int Broj with Jed_mj at NVarChar(5), the width Jed_mj has in
            ' every table that holds it, so unit text longer than five characters fits none of
            ' them.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("ListJedMj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ListJedMj Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica DodTekstovi
            SQL = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'DodTekstovi' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE DodTekstovi (" _
            & "Counter bigint IDENTITY," _
            & "DodTekst NVarChar(3000)," _
            & "CONSTRAINT [DT_COUNTER] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' DodTekstovi holds only Counter and a 3000-character DodTekst. Its constraint
            ' DT_COUNTER differs from DodTekst's DTR_Counter, as the uniqueness of constraint
            ' names within the database requires.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ' This block's message has no table name or number in front of it, unlike the
                ' other blocks.
                If AdcServ.obaviSQLkomandu(SQL, ZDekl.TConnStr) <> "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, ZDekl.TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            'Tablica DodTekst
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'DodTekst' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE DodTekst (" _
            & "Counter bigint IDENTITY," _
            & "Tip bigint," _
            & "Idb bigint," _
            & "Red_br int," _
            & "Ime NVarChar(30)," _
            & "Tekst NVarChar(3000)," _
            & "CONSTRAINT [DTR_Counter] PRIMARY KEY CLUSTERED" _
            & "(Counter))" _
            & "END"
            ' DodTekst attaches text to other rows through Tip, which is bigint here, plus Idb and
            ' Red_br. It has a 30-character Ime and up to 3000 characters in Tekst.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    MsgBox("DodTekst Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("DodTekst Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' Tablica ZDummy
            StrSql = "USE " & TB & "" _
            & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & TB & ".dbo.sysobjects " _
            & "WHERE Name = 'ZDummy' " _
            & "AND TYPE = 'u')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "CREATE TABLE ZDummy (" _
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
            ' ZDummy follows Dummy's generic layout with fewer but wider text columns: Text and
            ' Text1 to Text30 at NVarChar(150), Broj1 to Broj30 as double precision, and a single
            ' Memo. Code switching between the two tables must respect both the column counts and
            ' the widths.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim c As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                AdcServ.PreAuthenticate = True
                AdcServ.Credentials = c
                AdcServ.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                If AdcServ.obaviSQLkomandu(StrSql, ZDekl.TConnStr) <> "5" Then
                    ' This is the last batch; whatever its outcome, control moves on to the schema
                    ' file step.
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(StrSql, ZDekl.TConnStr) <> 5 Then
                    MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' These two ZDekl fields are set only after every table batch has been sent, whether
            ' or not those batches succeeded, and before the dialog opens. Anything reading them
            ' while the dialog runs sees the fixed file name UgostSch and this database's name.
            ZDekl.ImeFajlaSch = "UgostSch"
            ZDekl.ImeBazeSch = TB
            ' The path joins a fixed folder on drive C with the file name, without an extension,
            ' and does not include TB.
            Dim Putanja = "c:\NordazaSchemeZ\" & ZDekl.ImeFajlaSch
            ' Because the path does not depend on TB, the check is per machine: once the file
            ' exists, later calls for other databases skip the dialog, and removing the file makes
            ' the next call show it again.
            If Not System.IO.File.Exists(Putanja) Then
                Dim SchemeForm As New frmFormirajSchemu
                ' ShowDialog blocks until the user closes the form, so the routine returns only
                ' after that.
                SchemeForm.ShowDialog()
                ' A form shown with ShowDialog is hidden, not disposed, when it closes, so Dispose
                ' releases it here.
                SchemeForm.Dispose()
            End If

        Catch ex As Exception
            ' Only the exception text is shown and the exception is not rethrown. Batches already
            ' executed stay in effect with no rollback, and every step after the failing one is
            ' skipped.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
