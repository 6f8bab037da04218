Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Partial Module Funkcije

    ''' <summary>
    ''' Makes sure the database named by TIMELIST and its twelve tables exist, then opens the schema
    ''' dialog if the schema file is absent. Every statement is guarded with IF NOT EXISTS, so the
    ''' routine can run again on an existing database. It never alters or drops anything that is
    ''' already there. A failed execute call only raises a message box and does not stop the later
    ''' steps. Only a thrown exception ends the run early.
    ''' </summary>
    Public Sub FormirajBazuUraIra(ByVal TIMELIST As String)
        ' Everything from building the names to the schema dialog sits in this one Try. The first
        ' exception from any step, including constructing the proxy or the NetworkCredential,
        ' therefore also stops every later batch and the file check. No step inside retries: a
        ' batch whose call raises is not sent again. Because the IF NOT EXISTS guards make a
        ' second run harmless, calling the routine again is how a partly finished run gets
        ' completed.
        Try
            ' TIMELIST becomes a bracket-delimited identifier for CREATE DATABASE and USE.
            ' Doubling "]" keeps a bracket inside the name from ending the identifier early, so
            ' Firma]1 becomes [Firma]]1]. The server rejects an empty name and one longer than 128
            ' characters.
            Dim ImeBaze As String = "[" & Replace(TIMELIST, "]", "]]") & "]"
            ' This is the same name as a string literal for the sysdatabases lookup, with a single
            ' quote doubled, so Firma's becomes Firma''s. Both forms must describe the same name,
            ' or the check and the CREATE DATABASE would look at different databases.
            Dim ImeBazeTekst As String = Replace(TIMELIST, "'", "''")
            ' Worked through for TIMELIST = Firma2024, ImeBaze is [Firma2024] and ImeBazeTekst is
            ' Firma2024. The batch then reads IF NOT EXISTS (SELECT * FROM master..sysdatabases
            ' WHERE Name = 'Firma2024') BEGIN CREATE DATABASE [Firma2024] END, with each part on
            ' its own line joined by vbCrLf. The name test follows the server collation, so under
            ' a case-insensitive collation an existing FIRMA2024 satisfies the check and no second
            ' database is created.
            Dim SQLkredForm As String
            ' master..sysdatabases is named with its database, so the check works whatever
            ' database the connection starts in. The new database gets the server's defaults for
            ' files and collation. If this step fails, each later USE fails too, so a single
            ' missing database shows up as one message box per table.
            SQLkredForm = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & ImeBazeTekst & "')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE DATABASE " & ImeBaze & vbCrLf _
                & "END"
            ' The proxy is built on both paths, but its calls are made only when PREKO_WEB_SERVISA
            ' is True.
            Dim Servis As New RensaVia.FenmeFen()
            ' One credential object is shared by every request below.
            Dim CrdntLokDB As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ' Every With block in the routine targets this same Servis instance, so whatever Url,
            ' Credentials and PreAuthenticate hold after one block is still in place at the next.
            ' The local branches never call Servis. They go through DAcc with the same TConnStr
            ' that the web path passes to the service together with the batch.
            With Servis
                ' PreAuthenticate makes the proxy send the credentials with the first request,
                ' where the authentication scheme allows it, instead of waiting for a 401
                ' challenge.
                .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                ' The credential values come from CrdntKorisnIme and CrdntLozinka, which this
                ' routine reads but never sets. Whatever those fields hold when the routine starts
                ' is what every web request of this run carries, because CrdntLokDB is built once
                ' and reused.
                .Credentials = CrdntLokDB
                ' The routine never writes PREKO_WEB_SERVISA. Each With block below reads it again
                ' just before its own call, and the choice made here applies to the database batch
                ' only.
                If PREKO_WEB_SERVISA = True Then
                    ' Only this first block sets PreAuthenticate and Credentials ahead of the
                    ' branch. Every later block sets them inside the web branch alone, so on the
                    ' local path those later blocks leave the proxy exactly as this block
                    ' configured it.
                    .PreAuthenticate = True ' ovo doljecak i ne trebaju
                    .Credentials = CrdntLokDB ' ovo dolje i ne trebaju
                    ' The path on the server is fixed, and only the host part comes from
                    ' IP_webservisa. The scheme is always http.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' When the result is not "5", the box shows what the call returned. Execution
                    ' then moves on to the next batch either way.
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm, TConnStr)
                    ' Odgovor is a String, so this is a plain string comparison and only the exact
                    ' text 5 passes. Replies such as 05, or 5 followed by a space, open the box. A
                    ' reply of Nothing compares as an empty string, so it also fails the test and
                    ' shows an empty message box.
                    If Odgovor <> "5" Then MsgBox(Odgovor)
                Else
                    ' The local path compares against the number 5 and shows only a fixed text
                    ' with no detail from the server. The text says the database could not be
                    ' opened on SQL Server or MSDE.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm, TConnStr) <> 5 Then MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            ' Dummy has Counter, then Text and Text1 to Text100, which makes 101 NVarChar(100)
            ' columns, then Broj1 to Broj31 and a single Memo of up to 3,000 characters. Code that
            ' fills Dummy by column position has to count Text as the first text slot, ahead of
            ' Text1.
            Dim SQLkredForm1 As String
            ' Every table batch starts with USE so that the unqualified CREATE TABLE lands in the
            ' new database. Without it, the table would go into the default database of TConnStr,
            ' which all batches share. The existence check names ImeBaze.dbo.sysobjects in full
            ' and tests TYPE = 'u', so only a user table of that name counts. The column fragments
            ' are joined with no line breaks, so each must end with a comma or two names run
            ' together. ")END" parses only because the closing parenthesis already separates the
            ' tokens.
            SQLkredForm1 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'Dummy' AND TYPE = 'u')" & vbCrLf _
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
            & "Text46 NVarChar(100)," _
            & "Text47 NVarChar(100)," _
            & "Text48 NVarChar(100)," _
            & "Text49 NVarChar(100)," _
            & "Text50 NVarChar(100)," _
            & "Text51 NVarChar(100)," _
            & "Text52 NVarChar(100)," _
            & "Text53 NVarChar(100)," _
            & "Text54 NVarChar(100)," _
            & "Text55 NVarChar(100)," _
            & "Text56 NVarChar(100)," _
            & "Text57 NVarChar(100)," _
            & "Text58 NVarChar(100)," _
            & "Text59 NVarChar(100)," _
            & "Text60 NVarChar(100)," _
            & "Text61 NVarChar(100)," _
            & "Text62 NVarChar(100)," _
            & "Text63 NVarChar(100)," _
            & "Text64 NVarChar(100)," _
            & "Text65 NVarChar(100)," _
            & "Text66 NVarChar(100)," _
            & "Text67 NVarChar(100)," _
            & "Text68 NVarChar(100)," _
            & "Text69 NVarChar(100)," _
            & "Text70 NVarChar(100)," _
            & "Text71 NVarChar(100)," _
            & "Text72 NVarChar(100)," _
            & "Text73 NVarChar(100)," _
            & "Text74 NVarChar(100)," _
            & "Text75 NVarChar(100)," _
            & "Text76 NVarChar(100)," _
            & "Text77 NVarChar(100)," _
            & "Text78 NVarChar(100)," _
            & "Text79 NVarChar(100)," _
            & "Text80 NVarChar(100)," _
            & "Text81 NVarChar(100)," _
            & "Text82 NVarChar(100)," _
            & "Text83 NVarChar(100)," _
            & "Text84 NVarChar(100)," _
            & "Text85 NVarChar(100)," _
            & "Text86 NVarChar(100)," _
            & "Text87 NVarChar(100)," _
            & "Text88 NVarChar(100)," _
            & "Text89 NVarChar(100)," _
            & "Text90 NVarChar(100)," _
            & "Text91 NVarChar(100)," _
            & "Text92 NVarChar(100)," _
            & "Text93 NVarChar(100)," _
            & "Text94 NVarChar(100)," _
            & "Text95 NVarChar(100)," _
            & "Text96 NVarChar(100)," _
            & "Text97 NVarChar(100)," _
            & "Text98 NVarChar(100)," _
            & "Text99 NVarChar(100)," _
            & "Text100 NVarChar(100)," _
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
            & "Broj31 double precision," _
            & "Memo NVarChar(3000)," _
            & "CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' Each table batch repeats the web settings before its call. In the web branch they
            ' hold the same values as in the first block, so every batch goes to the same service
            ' with the same credentials.
            With Servis
                ' The Url is rebuilt from IP_webservisa in every block, while the credentials come
                ' from CrdntLokDB, which was built once before the first batch. If IP_webservisa
                ' changed during the run, the later batches would follow the new host. A change to
                ' CrdntKorisnIme or CrdntLozinka would not reach them.
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    ' IP_webservisa is inserted as typed between the scheme and the fixed path. A
                    ' value such as srv:8080 therefore places the port in the address ahead of
                    ' /RensaVia, and nothing here checks or trims the value.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' The prefix names the table whose batch failed. As with the database batch, a
                    ' result other than "5" is shown as the text after the prefix.
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm1, TConnStr)
                    If Odgovor <> "5" Then MsgBox("Dummy " & Odgovor)
                Else
                    ' On the local path the box names the table and then shows the same fixed text
                    ' as the database batch, including the double space after Ne. It tells the
                    ' user which table's batch failed but gives no cause from the server.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm1, TConnStr) <> 5 Then MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            ' SQLkredForm2 is declared As Object but only ever holds the batch string. Option
            ' Strict Off lets it be passed to the execute calls without an explicit conversion.
            Dim SQLkredForm2 As Object
            ' Because this batch runs only when UraIraZ is missing, a column added to this list
            ' reaches new databases only. An existing UraIraZ keeps its old columns, as does every
            ' other table here. Each PRIMARY KEY constraint name, here Gl_Counter, must differ
            ' from those of the other tables, because SQL Server keeps constraint names unique
            ' within a schema.
            SQLkredForm2 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'UraIraZ' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE UraIraZ (" _
            & "Counter bigint IDENTITY," _
            & "Ime_firme NVarChar(100)," _
            & "Idb bigint," _
            & "IdOtp bigint," _
            & "Jedinica Int," _
            & "JedStr NVarChar(80)," _
            & "Odjel Int," _
            & "OdStr NVarChar(80)," _
            & "Tip NVarChar(2)," _
            & "TipRn Int," _
            & "TipEU Int," _
            & "TipRnRU Int," _
            & "TipRnRUStr NVarChar(10)," _
            & "RBTip Int," _
            & "Avans Int," _
            & "TipAvansa Int," _
            & "IdbKonRn bigint," _
            & "RbAvUpl int," _
            & "Uvoz Int," _
            & "Polj Int," _
            & "Dok NVarChar(30)," _
            & "Odn Int," _
            & "Rbr bigint," _
            & "UkRbr bigint," _
            & "RbrRn bigint," _
            & "RbRn bigint," _
            & "RbrSK bigint," _
            & "KontoZir NVarChar(30)," _
            & "Datum smalldatetime," _
            & "Godina int," _
            & "RbTK double precision," _
            & "Opis NVarChar(100)," _
            & "Firma NVarChar(100)," _
            & "SifraFirme NVarChar(30)," _
            & "IDPartn int," _
            & "DVO smalldatetime," _
            & "Iznos double precision," _
            & "Valuta smalldatetime," _
            & "IznUpl double precision," _
            & "DatUpl smalldatetime," _
            & "BrIzv int," _
            & "Zatvoreno NVarChar(7)," _
            & "UkDug double precision," _
            & "UkPotr double precision," _
            & "Konto NVarChar(30)," _
            & "Veza NVarChar(5)," _
            & "PretSaldo double precision," _
            & "Saldo double precision," _
            & "Promet double precision," _
            & "RBVeze int," _
            & "TipVeze int," _
            & "TipVezeD int," _
            & "Oznaka int," _
            & "PP double precision," _
            & "DatUplP smalldatetime," _
            & "PorStts int," _
            & "PorSttsStr NVarChar(20)," _
            & "RbRob bigint," _
            & "Pretp1 double precision," _
            & "Pretp2 double precision," _
            & "Matbr NVarChar(15)," _
            & "Sjediste NVarChar(100)," _
            & "StrBroj NVarChar(80)," _
            & "IznosBezP double precision," _
            & "NePodOp double precision," _
            & "OsPIzv double precision," _
            & "OsPOst double precision," _
            & "OpPOOsn double precision," _
            & "OpPOPor double precision," _
            & "OPKPOsn double precision," _
            & "OpKPPor double precision," _
            & "Obr bit," _
            & "ObrStr NVarChar(3)," _
            & "Storno bit," _
            & "StornoInt int," _
            & "Skladiste int," _
            & "ImeSkl NVarChar(100)," _
            & "KontSkl NVarChar(30)," _
            & "NazivTroska NVarChar(100)," _
            & "KontTrosk NVarChar(30)," _
            & "OdnosiSeNa NVarChar(10)," _
            & "IznSt0 double precision," _
            & "OpisGl VarChar(4000)," _
            & "BrStr int," _
            & "DatZat smalldatetime," _
            & "DatPDV smalldatetime," _
            & "Devizna bit," _
            & "IznosUkU double precision," _
            & "Val NVarChar(10)," _
            & "Tecaj double precision," _
            & "ValIzn double precision," _
            & "IznosUDin double precision," _
            & "ValBr int," _
            & "IznosUkI int," _
            & "Proknj NVarChar(10)," _
            & "StornoStr NVarChar(10)," _
            & "OsnOpst double precision," _
            & "OsnPos double precision," _
            & "PDVOpst double precision," _
            & "PDVPos double precision," _
            & "OslPor1 double precision," _
            & "OslPor2 double precision," _
            & "OslPorRob1 double precision," _
            & "OslPorRob2 double precision," _
            & "OslPorUsl1 double precision," _
            & "OslPorUsl2 double precision," _
            & "IznOpst double precision," _
            & "IznPos double precision," _
            & "Odrediste int," _
            & "ObvPDVa int," _
            & "Poljoprivrednik int," _
            & "SaldoV double precision," _
            & "PretSaldoV double precision," _
            & "OdbOpst double precision," _
            & "OdbPos double precision," _
            & "PDVOpst2 double precision," _
            & "PDVPos2 double precision," _
            & "PP2 double precision," _
            & "PPUk double precision," _
            & "IznPDVOdb double precision," _
            & "IznPDVNOdb double precision," _
            & "Kln8 double precision," _
            & "Kln9 double precision," _
            & "Kln10 double precision," _
            & "Kln11 double precision," _
            & "Kln12 double precision," _
            & "Kln15 double precision," _
            & "Kln16 double precision," _
            & "Kln17 double precision," _
            & "Kln18 double precision," _
            & "DatUpisa smalldatetime," _
            & "RbObrzc bigint," _
            & "UkOpstRob double precision," _
            & "OsnOpstRob1 double precision," _
            & "OsnOpstRob2 double precision," _
            & "PDVOpstRob1 double precision," _
            & "PDVOpstRob2 double precision," _
            & "UkOpstUsl double precision," _
            & "OsnOpstUsl1 double precision," _
            & "OsnOpstUsl2 double precision," _
            & "PDVOpstUsl1 double precision," _
            & "PDVOpstUsl2 double precision," _
            & "UkPosRob double precision," _
            & "OsnPosRob1 double precision," _
            & "OsnPosRob2 double precision," _
            & "PDVPosRob1 double precision," _
            & "PDVPosRob2 double precision," _
            & "UkPosUsl double precision," _
            & "OsnPosUsl1 double precision," _
            & "OsnPosUsl2 double precision," _
            & "PDVPosUsl1 double precision," _
            & "PDVPosUsl2 double precision," _
            & "OslPor double precision," _
            & "BrojNarudzbe NVarChar(30)," _
            & "DatNar smalldatetime," _
            & "RabKatPartnera int," _
            & "TipRabPartnera BIT," _
            & "RabatPartnera double precision," _
            & "OpisKnj NVarChar(50)," _
            & "Dok2 NVarChar(50)," _
            & "Duguje double precision," _
            & "Potrazuje double precision," _
            & "DokGodina NVarChar(50)," _
            & "BrIzn int," _
            & "IdbDok bigint," _
            & "TipIzbDok NVarChar(5)," _
            & "AvRazlika double precision," _
            & "Paritet NVarChar(50)," _
            & "NacinPlac NVarChar(50)," _
            & "OsigurPlac NVarChar(50)," _
            & "NarPotp NVarChar(50)," _
            & "IdbDodTekst int," _
            & "DodTekst NVarChar(3000)," _
            & "ImeDodTekst NVarChar(30)," _
            & "MestoIzdavanja NVarChar(50)," _
            & "RobuIzdao NVarChar(50)," _
            & "RacunIzdao NVarChar(50)," _
            & "OdgovornoLice NVarChar(50)," _
            & "RobuPrimio NVarChar(50)," _
            & "RacunPrimio NVarChar(50)," _
            & "PozivNaBroj NVarChar(50)," _
            & "AvIznBPDVOpst double precision," _
            & "AvPDVOpst double precision," _
            & "AvIznBPDVPos double precision," _
            & "AvPDVPos double precision," _
            & "AvOslPor double precision," _
            & "TipUplate int," _
            & "Obrc NVarChar(5)," _
            & "NacinNaplate int," _
            & "RbProdavca int," _
            & "Prodavac NVarChar(100)," _
            & "BrojOtp NVarChar(30)," _
            & "UkOpstRobKP double precision," _
            & "OsnOpstRob1KP double precision," _
            & "PDVOpstRob1KP double precision," _
            & "UkOpstUslKP double precision," _
            & "OsnOpstUsl1KP double precision," _
            & "PDVOpstUsl1KP double precision," _
            & "UkPosRobKP double precision," _
            & "OsnPosRob1KP double precision," _
            & "PDVPosRob1KP double precision," _
            & "UkPosUslKP double precision," _
            & "OsnPosUsl1KP double precision," _
            & "PDVPosUsl1KP double precision," _
            & "OslPorIzvRob double precision," _
            & "OslPorIzvUsl double precision," _
            & "OslPorIzv double precision," _
            & "OslPorUTuzemRob double precision," _
            & "OslPorUTuzemUsl double precision," _
            & "OslPorUTuzem double precision," _
            & "OslPorOstRob double precision," _
            & "OslPorOstUsl double precision," _
            & "OslPorOst double precision," _
            & "NePodOpRob double precision," _
            & "NePodOpUsl double precision," _
            & "IznSt0Rob double precision," _
            & "IznSt0Usl double precision," _
            & "StopaPDV double precision," _
            & "StopaPDVP double precision," _
            & "Osn22 double precision," _
            & "Osn23 double precision," _
            & "Pretp1_22 double precision," _
            & "Pretp1_23 double precision," _
            & "Pretp2_22 double precision," _
            & "Pretp2_23 double precision," _
            & "RokPlacanja int," _
            & "DospZaDana Int," _
            & "Naplaceno double precision," _
            & "Nenaplaceno double precision," _
            & "Dosp1  double precision," _
            & "Dosp2  double precision," _
            & "Dosp3 double precision," _
            & "Dosp4 double precision," _
            & "Dosp5 double precision," _
            & "Dosp6 double precision," _
            & "Kash1 double precision," _
            & "Kash2 double precision," _
            & "Kash3 double precision," _
            & "Kash4 double precision," _
            & "Kash5 double precision," _
            & "Kash6 double precision," _
            & "Kash7 double precision," _
            & "Kash8 double precision," _
            & "Kash9 double precision," _
            & "TIznUpl double precision," _
            & "Adresa NVarChar(100)," _
            & "Post_broj NVarChar(10)," _
            & "R1R2 int," _
            & "DatIzd smalldatetime," _
            & "UkSpecRob  double precision," _
            & "OsnSpecRob1  double precision," _
            & "OsnSpecRob2  double precision," _
            & "PDVSpecRob1  double precision," _
            & "PDVSpecRob2  double precision," _
            & "UkSpecUsl  double precision," _
            & "OsnSpecUsl1  double precision," _
            & "OsnSpecUsl2  double precision," _
            & "PDVSpecUsl1  double precision," _
            & "PDVSpecUsl2  double precision," _
            & "OsnSpec  double precision," _
            & "PDVSpec  double precision," _
            & "IznSpec  double precision," _
            & "PDVSpec2  double precision," _
            & "Pretp3 double precision," _
            & "OdbSpec double precision," _
            & "PP3 double precision," _
            & "UkSpecRobKP double precision," _
            & "OsnSpecRob1KP double precision," _
            & "PDVSpecRob1KP double precision," _
            & "UkSpecUslKP double precision," _
            & "OsnSpecUsl1KP double precision," _
            & "PDVSpecUsl1KP double precision," _
            & "AvIznBPDVSpec double precision," _
            & "AvPDVSpec double precision," _
            & "PovNakn int," _
            & "PovNaknIznos double precision," _
            & "NazivBanke NVarChar(50)," _
            & "SwiftCode NVarChar(30)," _
            & "Iban NVarChar(30)," _
            & "ZiroRacun NVarChar(30)," _
            & "PD_TuzemniPrijenosRob  double precision," _
            & "PD_TuzemniPrijenosUsl  double precision," _
            & "PD_IspDobrDrugDrz  double precision," _
            & "PD_UnutarEURob  double precision," _
            & "PD_UnutarEURob2 double precision," _
            & "PD_UnutarEURob3 double precision," _
            & "PD_UnutarEUUsl double precision," _
            & "PD_ObUslBezSjedEU  double precision," _
            & "PD_SastPostDrugDrzRob  double precision," _
            & "PD_SastPostDrugDrzUsl  double precision," _
            & "PD_IspNPSEU  double precision," _
            & "PD_UTuzemRob  double precision," _
            & "PD_UTuzemUsl  double precision," _
            & "PD_IzvIspRob  double precision," _
            & "PD_IzvIspUsl  double precision," _
            & "PD_OstOslRob  double precision," _
            & "PD_OstOslUsl  double precision," _
            & "OsnPor int," _
            & "CONSTRAINT [Gl_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' UraIraZ is created only in this block. Its check requires both the name and type
            ' 'u'. If another kind of object, such as a view, already carries the name UraIraZ,
            ' the check finds no user table and CREATE TABLE runs. It then fails on the taken
            ' name, and that failure is reported below like any other.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    ' Counter is bigint IDENTITY with no seed or step given, so numbering starts
                    ' at 1 and rises by 1. An insert must leave Counter out unless IDENTITY_INSERT
                    ' is switched on. An insert that fails after drawing a value still uses that
                    ' value up, so gaps in Counter are normal.
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    ' The smalldatetime columns, such as Datum, DVO, Valuta and DatUpl, keep
                    ' minutes only. Seconds are rounded: 29.998 seconds or less rounds down and
                    ' anything more rounds up, so a time of 10:15:40 is stored as 10:16.
                    .Credentials = CrdntLokDB
                    ' OpisGl is VarChar(4000), the only non-Unicode text column in UraIraZ.
                    ' Characters outside the column's code page are not stored as written there,
                    ' while every other text column of this table is NVarChar and keeps them.
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' The label UraIra in this box refers to the UraIraZ batch.
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm2, TConnStr)
                    If Odgovor <> "5" Then MsgBox("UraIra " & Odgovor)
                Else
                    ' Obr, Storno, Devizna and TipRabPartnera are bit. They accept 0, 1 or NULL,
                    ' and SQL Server turns any other nonzero number written to them into 1. The
                    ' amounts are double precision, about 15 significant digits, so a sum such as
                    ' 0.1 + 0.2 is not exactly 0.3.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm2, TConnStr) <> 5 Then MsgBox("UraIra Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' Postava stores Godina, Jedinica and Odjel as NVarChar(10), while UraIraZ declares
            ' the same names as int. Comparing or joining those columns across the two tables
            ' needs a conversion, and a text value that is not a number makes that conversion
            ' fail.
            Dim SQLkredForm3 As Object
            ' In Postava, ImeFirme is the only column besides Counter declared NOT NULL, so every
            ' insert into this table must supply a company name.
            SQLkredForm3 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'Postava' AND TYPE = 'u')" & vbCrLf _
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
                & "CONSTRAINT [PS_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' In Postava, Sifra holds at most four characters and Post_broj seven. With
            ' ANSI_WARNINGS on, which is the usual setting for client connections, an insert or
            ' update with a longer value is rejected with a truncation error instead of being cut.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    ' Postava's last block of columns, from NazivPorZast to OIBPorZast, has no
                    ' counterpart in UraIraZ. The Paritet through PozivNaBroj fields, however,
                    ' repeat UraIraZ's names and NVarChar(50) widths, so values can move between
                    ' them without a length check.
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm3, TConnStr)
                    ' The label here has no trailing space, so a reply of Error x is shown as
                    ' PostavaError x.
                    If Odgovor <> "5" Then MsgBox("Postava" & Odgovor)
                Else
                    ' The local text is joined to the label in the same way and reads PostavaNe
                    ' followed by the rest of the fixed message.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm3, TConnStr) <> 5 Then MsgBox("PostavaNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            ' UplPor's T001 to T040 and TN001 to TN080 are text, so ORDER BY on them sorts
            ' character by character. The value 9 then sorts after 10 and 100, because the
            ' character 9 is greater than the character 1.
            Dim SQLkredForm4 As String
            ' UplPor keeps all its T, TN and form fields as NVarChar, so amounts are stored as
            ' text of at most 50 characters and any arithmetic on them needs a conversion. The
            ' received date is split into DatPrimDan, DatPrimMj and DatPrimGod, of 2, 2 and 4
            ' characters.
            SQLkredForm4 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'UplPor' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE UplPor (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "SifraDjel NVarChar(30)," _
                & "NadlPorUp NVarChar(100)," _
                & "Datum smalldatetime," _
                & "TDatum smalldatetime," _
                & "Konto NVarChar(50)," _
                & "Razdoblje NVarChar(30)," _
                & "Godina int," _
                & "TOd1 NVarChar(10)," _
                & "TOd2 NVarChar(10)," _
                & "TDo1 NVarChar(10)," _
                & "TDo2 NVarChar(10)," _
                & "TGod NVarChar(10)," _
                & "OrgJed NVarChar(30)," _
                & "OIB1 NVarChar(20)," _
                & "OIB2 NVarChar(20)," _
                & "Adresa1 NVarChar(100)," _
                & "Adresa2 NVarChar(100)," _
                & "Adresa3 NVarChar(100)," _
                & "Adresa4 NVarChar(100)," _
                & "T001 NVarChar(50)," _
                & "T002 NVarChar(50)," _
                & "T003 NVarChar(50)," _
                & "T004 NVarChar(50)," _
                & "T005 NVarChar(50)," _
                & "T006 NVarChar(50)," _
                & "T007 NVarChar(50)," _
                & "T008 NVarChar(50)," _
                & "T009 NVarChar(50)," _
                & "T010 NVarChar(50)," _
                & "T011 NVarChar(50)," _
                & "T012 NVarChar(50)," _
                & "T013 NVarChar(50)," _
                & "T014 NVarChar(50)," _
                & "T015 NVarChar(50)," _
                & "T016 NVarChar(50)," _
                & "T017 NVarChar(50)," _
                & "T018 NVarChar(50)," _
                & "T019 NVarChar(50)," _
                & "T020 NVarChar(50)," _
                & "T021 NVarChar(50)," _
                & "T022 NVarChar(50)," _
                & "T023 NVarChar(50)," _
                & "T024 NVarChar(50)," _
                & "T025 NVarChar(50)," _
                & "T026 NVarChar(50)," _
                & "T027 NVarChar(50)," _
                & "T028 NVarChar(50)," _
                & "T029 NVarChar(50)," _
                & "T030 NVarChar(50)," _
                & "T031 NVarChar(50)," _
                & "T032 NVarChar(50)," _
                & "T033 NVarChar(50)," _
                & "T034 NVarChar(50)," _
                & "T035 NVarChar(50)," _
                & "T036 NVarChar(50)," _
                & "T037 NVarChar(50)," _
                & "T038 NVarChar(50)," _
                & "T039 NVarChar(50)," _
                & "T040 NVarChar(50)," _
                & "TN001 NVarChar(50)," _
                & "TN002 NVarChar(50)," _
                & "TN003 NVarChar(50)," _
                & "TN004 NVarChar(50)," _
                & "TN005 NVarChar(50)," _
                & "TN006 NVarChar(50)," _
                & "TN007 NVarChar(50)," _
                & "TN008 NVarChar(50)," _
                & "TN009 NVarChar(50)," _
                & "TN010 NVarChar(50)," _
                & "TN011 NVarChar(50)," _
                & "TN012 NVarChar(50)," _
                & "TN013 NVarChar(50)," _
                & "TN014 NVarChar(50)," _
                & "TN015 NVarChar(50)," _
                & "TN016 NVarChar(50)," _
                & "TN017 NVarChar(50)," _
                & "TN018 NVarChar(50)," _
                & "TN019 NVarChar(50)," _
                & "TN020 NVarChar(50)," _
                & "TN021 NVarChar(50)," _
                & "TN022 NVarChar(50)," _
                & "TN023 NVarChar(50)," _
                & "TN024 NVarChar(50)," _
                & "TN025 NVarChar(50)," _
                & "TN026 NVarChar(50)," _
                & "TN027 NVarChar(50)," _
                & "TN028 NVarChar(50)," _
                & "TN029 NVarChar(50)," _
                & "TN030 NVarChar(50)," _
                & "TN031 NVarChar(50)," _
                & "TN032 NVarChar(50)," _
                & "TN033 NVarChar(50)," _
                & "TN034 NVarChar(50)," _
                & "TN035 NVarChar(50)," _
                & "TN036 NVarChar(50)," _
                & "TN037 NVarChar(50)," _
                & "TN038 NVarChar(50)," _
                & "TN039 NVarChar(50)," _
                & "TN040 NVarChar(50)," _
                & "TN041 NVarChar(50)," _
                & "TN042 NVarChar(50)," _
                & "TN043 NVarChar(50)," _
                & "TN044 NVarChar(50)," _
                & "TN045 NVarChar(50)," _
                & "TN046 NVarChar(50)," _
                & "TN047 NVarChar(50)," _
                & "TN048 NVarChar(50)," _
                & "TN049 NVarChar(50)," _
                & "TN050 NVarChar(50)," _
                & "TN051 NVarChar(50)," _
                & "TN052 NVarChar(50)," _
                & "TN053 NVarChar(50)," _
                & "TN054 NVarChar(50)," _
                & "TN055 NVarChar(50)," _
                & "TN056 NVarChar(50)," _
                & "TN057 NVarChar(50)," _
                & "TN058 NVarChar(50)," _
                & "TN059 NVarChar(50)," _
                & "TN060 NVarChar(50)," _
                & "TN061 NVarChar(50)," _
                & "TN062 NVarChar(50)," _
                & "TN063 NVarChar(50)," _
                & "TN064 NVarChar(50)," _
                & "TN065 NVarChar(50)," _
                & "TN066 NVarChar(50)," _
                & "TN067 NVarChar(50)," _
                & "TN068 NVarChar(50)," _
                & "TN069 NVarChar(50)," _
                & "TN070 NVarChar(50)," _
                & "TN071 NVarChar(50)," _
                & "TN072 NVarChar(50)," _
                & "TN073 NVarChar(50)," _
                & "TN074 NVarChar(50)," _
                & "TN075 NVarChar(50)," _
                & "TN076 NVarChar(50)," _
                & "TN077 NVarChar(50)," _
                & "TN078 NVarChar(50)," _
                & "TN079 NVarChar(50)," _
                & "TN080 NVarChar(50)," _
                & "Povrat0 NVarChar(1)," _
                & "Povrat1 NVarChar(10)," _
                & "Predujam0 NVarChar(1)," _
                & "Predujam1 NVarChar(10)," _
                & "Ustup0 NVarChar(1)," _
                & "Ustup1 NVarChar(10)," _
                & "ObrSast NVarChar(30)," _
                & "PorZast NVarChar(30)," _
                & "Kontakt NVarChar(30)," _
                & "DatPrimDan NVarChar(2)," _
                & "DatPrimMj NVarChar(2)," _
                & "DatPrimGod NVarChar(4)," _
                & "TN045_05 NVarChar(50)," _
                & "TN045_13 NVarChar(50)," _
                & "TN045_25 NVarChar(50)," _
                & "TN046_05 NVarChar(50)," _
                & "TN046_13 NVarChar(50)," _
                & "TN046_25 NVarChar(50)," _
                & "TN049_05 NVarChar(50)," _
                & "TN049_13 NVarChar(50)," _
                & "TN049_25 NVarChar(50)," _
                & "TN050_05 NVarChar(50)," _
                & "TN050_13 NVarChar(50)," _
                & "TN050_25 NVarChar(50)," _
                & "TN051_05 NVarChar(50)," _
                & "TN051_13 NVarChar(50)," _
                & "TN051_25 NVarChar(50)," _
                & "TN052_05 NVarChar(50)," _
                & "TN052_13 NVarChar(50)," _
                & "TN052_25 NVarChar(50)," _
                & "TN053_05 NVarChar(50)," _
                & "TN053_13 NVarChar(50)," _
                & "TN053_25 NVarChar(50)," _
                & "TN054_05 NVarChar(50)," _
                & "TN054_13 NVarChar(50)," _
                & "TN054_25 NVarChar(50)," _
                & "TN034_0 NVarChar(50)," _
                & "TN035_0 NVarChar(50)," _
                & "CONSTRAINT [UP_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' The suffixed fields come in threes, _05, _13 and _25, for TN045, TN046 and TN049 to
            ' TN054, followed by TN034_0 and TN035_0. Code that walks them by name cannot build
            ' the names from a single running number.
            With Servis
                ' Povrat0, Predujam0 and Ustup0 each take one character, and Povrat1, Predujam1
                ' and Ustup1 take up to ten. A longer value in either is rejected under
                ' ANSI_WARNINGS rather than shortened.
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm4, TConnStr)
                    If Odgovor <> "5" Then MsgBox("UplPor " & Odgovor)
                Else
                    ' DatPrimDan, DatPrimMj and DatPrimGod are plain text limited to 2, 2 and 4
                    ' characters. The database checks only those lengths, so a day written as 7
                    ' and one written as 07 are different values to any comparison.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm4, TConnStr) <> 5 Then MsgBox("UplPor Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            ' Column names are matched under the database collation. PUraIra spells OpPoOsn and
            ' OpPoPor, while UraIraZ has OpPOOsn and OpPOPor, so statements that move data by name
            ' treat them as the same column only under a case-insensitive collation.
            Dim SQLkredForm5 As String
            ' PUraIra holds only numeric columns, and their names repeat amount columns of
            ' UraIraZ.
            SQLkredForm5 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'PUraIra' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE PUraIra (" _
            & "Counter bigint IDENTITY," _
            & "Iznos double precision," _
            & "NePodOp double precision," _
            & "OsPIzv double precision," _
            & "OsPOst double precision," _
            & "IznSt0 double precision," _
            & "OpPoOsn double precision," _
            & "OpPoPor double precision," _
            & "OpKPOsn double precision," _
            & "OpKPPor double precision," _
            & "Pretp1 double precision," _
            & "Pretp2 double precision," _
            & "OsnOpst double precision," _
            & "PDVOpst double precision," _
            & "PDVOpst2 double precision," _
            & "PDVPos double precision," _
            & "PDVPos2 double precision," _
            & "OsnPos double precision," _
            & "OslPor double precision," _
            & "OslPor1 double precision," _
            & "OslPor2 double precision," _
            & "IznOpst double precision," _
            & "IznPos double precision," _
            & "Osn22 double precision," _
            & "Osn23 double precision," _
            & "Pretp1_22 double precision," _
            & "Pretp1_23 double precision," _
            & "Pretp2_22 double precision," _
            & "Pretp2_23 double precision," _
            & "IznosUkU double precision," _
            & "OslPorIzv double precision," _
            & "OslPorUTuzem double precision," _
            & "OslPorOst double precision," _
            & "OsnSpec double precision," _
            & "PDVSpec double precision," _
            & "PDVSpec2 double precision," _
            & "PD_TuzemniPrijenosRob  double precision," _
            & "PD_TuzemniPrijenosUsl  double precision," _
            & "PD_IspDobrDrugDrz  double precision," _
            & "PD_UnutarEURob  double precision," _
            & "PD_UnutarEURob2  double precision," _
            & "PD_UnutarEURob3  double precision," _
            & "PD_UnutarEUUsl  double precision," _
            & "PD_ObUslBezSjedEU  double precision," _
            & "PD_SastPostDrugDrzRob  double precision," _
            & "PD_SastPostDrugDrzUsl  double precision," _
            & "PD_IspNPSEU  double precision," _
            & "PD_UTuzemRob  double precision," _
            & "PD_UTuzemUsl  double precision," _
            & "PD_IzvIspRob  double precision," _
            & "PD_IzvIspUsl  double precision," _
            & "PD_OstOslRob  double precision," _
            & "PD_OstOslUsl  double precision," _
            & "CONSTRAINT [PUI_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' Apart from Counter, PUraIra has no key, text or date column. Nothing in its schema
            ' refers to a row of UraIraZ, and its Counter numbering is independent of UraIraZ's:
            ' Counter 5 in one table and Counter 5 in the other come from separate IDENTITY
            ' sequences.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm5, TConnStr)
                    ' For PUraIra the web path still puts the service reply after the label and a
                    ' space, as the blocks before it do.
                    If Odgovor <> "5" Then MsgBox("PUraIra " & Odgovor)
                Else
                    ' This local failure names PUraIra first. In a run where several tables fail,
                    ' one box opens per table, in the order the batches are sent.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm5, TConnStr) <> 5 Then MsgBox("PUraIra Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            ' ListaIzvoda's ObrStr is NVarChar(4), while UraIraZ's ObrStr is NVarChar(3). A
            ' four-character value copied from here into UraIraZ is one character too long for the
            ' target column.
            Dim SQLkredForm6 As Object
            ' Idb and IdbTrgKnj are bigint, like UraIraZ's Idb and IdbKonRn, and RbTip is int as
            ' in UraIraZ. No foreign key ties them to anything, so the database accepts any value
            ' in these columns.
            SQLkredForm6 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'ListaIzvoda' AND TYPE = 'u')" & vbCrLf _
                & "BEGIN" & vbCrLf _
                & "CREATE TABLE ListaIzvoda (" _
                & "Counter bigint IDENTITY," _
                & "Red_br int," _
                & "Idb bigint," _
                & "IdbTrgKnj bigint," _
                & "RbTip int," _
                & "Datum smalldatetime," _
                & "PretSaldo double precision," _
                & "Saldo double precision," _
                & "ObrStr NVarChar(4)," _
                & "Obr bit," _
                & "CONSTRAINT [LIZ_Counter] PRIMARY KEY CLUSTERED(Counter))" _
                & "END"
            ' ListaIzvoda is the last table whose web failure shows the service's reply. The next
            ' blocks replace it with fixed text.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    Dim Odgovor As String = .obaviSQLkomandu(SQLkredForm6, TConnStr)
                    If Odgovor <> "5" Then MsgBox("ListaIzvoda " & Odgovor)
                Else
                    ' The local path here behaves like every other table: the box shows the label,
                    ' and the routine then goes on to the ListUlNar batch.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm6, TConnStr) <> 5 Then MsgBox("ListaIzvoda Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            'ListUlNar'
            Dim SQLkredForm7 As Object
            ' ListUlNar and ListPred share most of their columns. ListPred adds the Devizna,
            ' document text, bank and vehicle-total fields.
            SQLkredForm7 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'ListUlNar' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE ListUlNar (" _
            & "Counter bigint IDENTITY," _
            & "Idb bigint," _
            & "RbSort double precision," _
            & "Red_br int," _
            & "RbTrgKnj int," _
            & "RbTrgKnj2 int," _
            & "BrSkl int," _
            & "Tip int," _
            & "TipRn Int," _
            & "RbTK double precision," _
            & "Dok NVarChar(30)," _
            & "Opis NVarChar(30)," _
            & "Datum smalldatetime," _
            & "NazivPartnera NVarChar(100)," _
            & "SifraPartnera NVarChar(30)," _
            & "IDPartn int," _
            & "Matbr NVarChar(15)," _
            & "Sjediste NVarChar(100)," _
            & "StrBroj NVarChar(80)," _
            & "Dokument NVarChar(50)," _
            & "UlIznNV double precision," _
            & "UlIznPV double precision," _
            & "PVBPDV double precision," _
            & "PVSaPDV double precision," _
            & "PDV double precision," _
            & "PV double precision," _
            & "UlPVBPDV double precision," _
            & "UlPDV double precision," _
            & "DatNar smalldatetime," _
            & "DatVal smalldatetime," _
            & "DatDPO smalldatetime," _
            & "DatIsp smalldatetime," _
            & "BrojNarudzbe NVarChar(30)," _
            & "OsnOpst double precision," _
            & "OsnPos double precision," _
            & "PDVOpst double precision," _
            & "PDVPos double precision," _
            & "OslPor1 double precision," _
            & "OslPor2 double precision," _
            & "IznOpst double precision," _
            & "IznPos double precision," _
            & "Iznos double precision," _
            & "Val NVarChar(10)," _
            & "Tecaj double precision," _
            & "ValIzn double precision," _
            & "ValBr int," _
            & "RbVal int," _
            & "Obr int," _
            & "Upl int," _
            & "Adresa NVarChar(30)," _
            & "Post_broj NVarChar(10)," _
            & "CONSTRAINT [LISTULNAR_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"

            ' ListUlNar's Adresa is NVarChar(30), against NVarChar(100) in UraIraZ. Copying a
            ' 40-character address from UraIraZ into ListUlNar is rejected with a truncation error
            ' when ANSI_WARNINGS is on.
            With Servis
                ' Obr and Upl are int in ListUlNar, whereas UraIraZ keeps Obr as bit. A value such
                ' as 2 is kept here but becomes 1 if it is written into UraIraZ.Obr.
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' From here on, a failed web call shows a fixed text instead of the service's
                    ' reply, and the batch is sent only once.
                    If .obaviSQLkomandu(SQLkredForm7, TConnStr) <> "5" Then MsgBox("ListUlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    ' Since the web path now also shows fixed text, both transports report a
                    ' ListUlNar failure with the same wording, and the box alone does not tell
                    ' which path was taken.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm7, TConnStr) <> 5 Then MsgBox("ListUlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' UlNar's Naziv allows 3,000 characters, far beyond its other text fields. Its
            ' Post_broj is NVarChar(30), against NVarChar(10) in ListUlNar and UraIraZ.
            Dim SQLkredForm8 As Object
            ' UlNar and ListUlNar both carry an Idb bigint column, but no foreign key joins them.
            ' Nothing in the schema requires an Idb value in one table to appear in the other.
            SQLkredForm8 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'UlNar' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE UlNar (" _
            & "Counter bigint IDENTITY," _
            & "Idb bigint," _
            & "Ids NVarChar(15)," _
            & "Red_br int," _
            & "Rb int," _
            & "RbSort int," _
            & "RbRn int," _
            & "RbOt int," _
            & "BrSkl int," _
            & "Tip int," _
            & "RbTK double precision," _
            & "RobUsl int," _
            & "Datum smalldatetime," _
            & "Sadrzaj NVarChar(100)," _
            & "Sifra NVarChar(30)," _
            & "Naziv NVarChar(3000)," _
            & "BarKod NVarChar(15)," _
            & "Artikl NVarChar(50)," _
            & "Spec NVarChar(50)," _
            & "Jed_mj NVarChar(5)," _
            & "Mjera double precision," _
            & "Kolicina double precision," _
            & "NarucKol double precision," _
            & "OstaloKol double precision," _
            & "Jed_cj double precision," _
            & "Jed_cjVal double precision," _
            & "PVVal double precision," _
            & "NC double precision," _
            & "StopaPDV double precision," _
            & "RabatPost double precision," _
            & "Rabat double precision," _
            & "Vrednost double precision," _
            & "VrednostVal double precision," _
            & "NV double precision," _
            & "MarzaPost double precision," _
            & "MarzaIzn double precision," _
            & "PC double precision," _
            & "PCbezPDV double precision," _
            & "PV double precision," _
            & "PVbezPDV double precision," _
            & "TipPoreza NVarChar(30)," _
            & "PDV double precision," _
            & "PorezNaplacen NVarChar(30)," _
            & "JcjVal double precision," _
            & "NazivPartnera NVarChar(100)," _
            & "SifraPartnera NVarChar(30)," _
            & "IDPartn int," _
            & "TipPresl int," _
            & "IdbPresl bigint," _
            & "Stanje double precision," _
            & "PocPC double precision," _
            & "PocStanje double precision," _
            & "Val NVarChar(10)," _
            & "Tecaj double precision," _
            & "ValIzn double precision," _
            & "ValBr int," _
            & "RbVal int," _
            & "ZaPoslati double precision," _
            & "Obr int," _
            & "Upl int," _
            & "Dok NVarChar(30)," _
            & "Adresa NVarChar(30)," _
            & "Post_broj NVarChar(30)," _
            & "Sjediste NVarChar(30)," _
            & "RbNalj int," _
            & "Oznaka int," _
            & "CONSTRAINT [ULNAR_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' RbSort is int in UlNar but double precision in ListUlNar. A fractional RbSort such
            ' as 2.5, converted into UlNar's int column, is cut to 2, so two rows can end up with
            ' the same sort value.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    If .obaviSQLkomandu(SQLkredForm8, TConnStr) <> "5" Then MsgBox("UlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    ' As with the other tables, a local failure here still lets the routine go on
                    ' to ListPred.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm8, TConnStr) <> 5 Then MsgBox("UlNar Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' ListPred runs before Predracuni despite its higher variable number. No table here
            ' declares a foreign key, so the order of the table batches does not matter. Only the
            ' database batch has to come first.
            Dim SQLkredForm10 As Object
            ' ListPred leaves out ListUlNar's Obr, Upl, Adresa and Post_broj. A query written for
            ' ListUlNar that names any of those four columns fails when it is pointed at ListPred.
            SQLkredForm10 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'ListPred' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE ListPred (" _
            & "Counter bigint IDENTITY," _
            & "Idb bigint," _
            & "RbSort double precision," _
            & "Red_br int," _
            & "RbTrgKnj int," _
            & "RbTrgKnj2 int," _
            & "BrSkl int," _
            & "Tip int," _
            & "TipRn Int," _
            & "RbTK double precision," _
            & "Devizna bit," _
            & "Dok NVarChar(30)," _
            & "Opis NVarChar(30)," _
            & "Datum smalldatetime," _
            & "NazivPartnera NVarChar(100)," _
            & "SifraPartnera NVarChar(30)," _
            & "IDPartn int," _
            & "Matbr NVarChar(15)," _
            & "Sjediste NVarChar(100)," _
            & "StrBroj NVarChar(80)," _
            & "Dokument NVarChar(50)," _
            & "UlIznNV double precision," _
            & "UlIznPV double precision," _
            & "PVBPDV double precision," _
            & "PVSaPDV double precision," _
            & "PDV double precision," _
            & "PV double precision," _
            & "UlPVBPDV double precision," _
            & "UlPDV double precision," _
            & "DatNar smalldatetime," _
            & "DatVal smalldatetime," _
            & "DatDPO smalldatetime," _
            & "DatIsp smalldatetime," _
            & "BrojNarudzbe NVarChar(30)," _
            & "OsnOpst double precision," _
            & "OsnPos double precision," _
            & "PDVOpst double precision," _
            & "PDVPos double precision," _
            & "OslPor1 double precision," _
            & "OslPor2 double precision," _
            & "IznOpst double precision," _
            & "IznPos double precision," _
            & "Iznos double precision," _
            & "Val NVarChar(10)," _
            & "Tecaj double precision," _
            & "ValIzn double precision," _
            & "ValBr int," _
            & "RbVal int," _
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
            & "IdbDodTekst int," _
            & "DodTekst NVarChar(3000)," _
            & "ImeDodTekst NVarChar(30)," _
            & "Vozila int," _
            & "UkUkMPC double precision," _
            & "NazivBanke NVarChar(50)," _
            & "SwiftCode NVarChar(30)," _
            & "Iban NVarChar(30)," _
            & "ZiroRacun NVarChar(30)," _
            & "CONSTRAINT [LISTPRED_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"
            ' ListPred's NazivBanke, SwiftCode, Iban and ZiroRacun match UraIraZ in both names and
            ' widths, 50, 30, 30 and 30 characters, so these values can move between the two
            ' tables without a length check.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    If .obaviSQLkomandu(SQLkredForm10, TConnStr) <> "5" Then MsgBox("ListPred Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    ' ListPred's batch completes before Predracuni's is sent. If this batch fails,
                    ' Predracuni is still attempted.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm10, TConnStr) <> 5 Then MsgBox("ListPred Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' Predracuni's vehicle fields, such as Masa, Snaga, Obujam and BrojVrata, are all
            ' NVarChar, so comparisons on them compare text. A Snaga of 90 sorts after one of 110.
            Dim SQLkredForm9 As Object
            ' Predracuni repeats the UlNar columns, except ZaPoslati through Oznaka, and adds MPC,
            ' UkMPC and the vehicle fields.
            SQLkredForm9 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'Predracuni' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE Predracuni (" _
            & "Counter bigint IDENTITY," _
            & "Idb bigint," _
            & "Ids NVarChar(15)," _
            & "Red_br int," _
            & "Rb int," _
            & "RbSort int," _
            & "RbRn int," _
            & "RbOt int," _
            & "BrSkl int," _
            & "Tip int," _
            & "RbTK double precision," _
            & "RobUsl int," _
            & "Datum smalldatetime," _
            & "Sadrzaj NVarChar(100)," _
            & "Sifra NVarChar(30)," _
            & "Naziv NVarChar(3000)," _
            & "BarKod NVarChar(15)," _
            & "Artikl NVarChar(50)," _
            & "Spec NVarChar(50)," _
            & "Jed_mj NVarChar(5)," _
            & "Mjera double precision," _
            & "Kolicina double precision," _
            & "NarucKol double precision," _
            & "OstaloKol double precision," _
            & "Jed_cj double precision," _
            & "Jed_cjVal double precision," _
            & "PVVal double precision," _
            & "NC double precision," _
            & "StopaPDV double precision," _
            & "RabatPost double precision," _
            & "Rabat double precision," _
            & "Vrednost double precision," _
            & "VrednostVal double precision," _
            & "NV double precision," _
            & "MarzaPost double precision," _
            & "MarzaIzn double precision," _
            & "PC double precision," _
            & "PCbezPDV double precision," _
            & "PV double precision," _
            & "PVbezPDV double precision," _
            & "TipPoreza NVarChar(30)," _
            & "PDV double precision," _
            & "PorezNaplacen NVarChar(30)," _
            & "JcjVal double precision," _
            & "NazivPartnera NVarChar(100)," _
            & "SifraPartnera NVarChar(30)," _
            & "IDPartn int," _
            & "TipPresl int," _
            & "IdbPresl bigint," _
            & "Stanje double precision," _
            & "PocPC double precision," _
            & "PocStanje double precision," _
            & "Val NVarChar(10)," _
            & "Tecaj double precision," _
            & "ValIzn double precision," _
            & "ValBr int," _
            & "RbVal int," _
            & "MPC double precision," _
            & "UkMPC double precision," _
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
            & "Oprema NVarChar(50)," _
            & "CONSTRAINT [PREDRACUNI_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"

            ' DatumReg and DatumUCD are text, not smalldatetime, so the database checks neither
            ' their format nor that they hold dates. Any sorting or range filter on them works on
            ' characters.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    If .obaviSQLkomandu(SQLkredForm9, TConnStr) <> "5" Then MsgBox("Predracuni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    ' The local failure text for Predracuni follows the same label, space and
                    ' fixed message pattern as ListUlNar, UlNar and ListPred.
                    If DAcc.obaviSQLkomanduLok(SQLkredForm9, TConnStr) <> 5 Then MsgBox("Predracuni Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' PDVUplate has twenty-one text slots, Clmn0 to Clmn20, and one int Tip. Nothing in
            ' the schema says which slot holds what, so code that writes this table and code that
            ' reads it must agree on the positions.
            Dim SQLkredForm11 As Object
            ' Clmn0 to Clmn20 are all text of at most 30 characters, so numbers kept here are
            ' stored as text.
            SQLkredForm11 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'PDVUplate' AND TYPE = 'u')" & vbCrLf _
            & "BEGIN" & vbCrLf _
            & "CREATE TABLE PDVUplate (" _
            & "Counter bigint IDENTITY," _
            & "Tip int," _
            & "Clmn0 NVarChar(30)," _
            & "Clmn1 NVarChar(30)," _
            & "Clmn2 NVarChar(30)," _
            & "Clmn3 NVarChar(30)," _
            & "Clmn4 NVarChar(30)," _
            & "Clmn5 NVarChar(30)," _
            & "Clmn6 NVarChar(30)," _
            & "Clmn7 NVarChar(30)," _
            & "Clmn8 NVarChar(30)," _
            & "Clmn9 NVarChar(30)," _
            & "Clmn10 NVarChar(30)," _
            & "Clmn11 NVarChar(30)," _
            & "Clmn12 NVarChar(30)," _
            & "Clmn13 NVarChar(30)," _
            & "Clmn14 NVarChar(30)," _
            & "Clmn15 NVarChar(30)," _
            & "Clmn16 NVarChar(30)," _
            & "Clmn17 NVarChar(30)," _
            & "Clmn18 NVarChar(30)," _
            & "Clmn19 NVarChar(30)," _
            & "Clmn20 NVarChar(30)," _
            & "CONSTRAINT [PDVU_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"

            ' The names of all twelve PRIMARY KEY constraints differ, from DM_Counter to
            ' ZDummy_Counter, so no table batch fails on a constraint name used by another.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    If .obaviSQLkomandu(SQLkredForm11, TConnStr) <> "5" Then MsgBox("PDVUplate Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    If DAcc.obaviSQLkomanduLok(SQLkredForm11, TConnStr) <> 5 Then MsgBox("PDVUplate Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With
            'ZDummy'
            Dim SQLkredForm12 As String
            ' ZDummy differs from Dummy: it has thirty text columns of 150 characters and thirty
            ' numbers, against Dummy's hundred text columns of 100 and thirty-one numbers. Code
            ' written for one table's column count does not fit the other.
            SQLkredForm12 = "USE " & ImeBaze & vbCrLf _
            & "IF NOT EXISTS (SELECT * FROM " & ImeBaze & ".dbo.sysobjects WHERE Name = 'ZDummy' AND TYPE = 'u')" & vbCrLf _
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
            & "CONSTRAINT [ZDummy_Counter] PRIMARY KEY CLUSTERED(Counter))" _
            & "END"

            ' Text plus Text1 to Text30 gives ZDummy 31 text columns of up to 150 characters,
            ' followed by Broj1 to Broj30 and Memo. Positions from Broj1 onward therefore differ
            ' from Dummy's.
            With Servis
                If PREKO_WEB_SERVISA = True Then
                    .PreAuthenticate = True ' ovo su mi vjerojatno credentiali web servisa
                    .Credentials = CrdntLokDB
                    .Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' ZDummy's label has no space before Ne in either branch, so the box starts
                    ' with ZDummyNe.
                    If .obaviSQLkomandu(SQLkredForm12, TConnStr) <> "5" Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Else
                    If DAcc.obaviSQLkomanduLok(SQLkredForm12, TConnStr) <> 5 Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End With

            ' Both shared fields are set before the file check, so they hold this database's
            ' values after the call even when no dialog opens.
            ImeFajlaSch = "UraIraSch"
            ' ImeBazeSch receives TIMELIST as passed, without the bracket and quote escaping used
            ' in the SQL. For a name Firma]1 it holds Firma]1, not [Firma]]1].
            ImeBazeSch = TIMELIST
            ' pFile is declared Object but only ever holds the path string. Option Strict Off lets
            ' File.Exists receive it through a run-time conversion.
            Dim pFile As Object
            ' The file name has no extension, and File.Exists looks for exactly this name in the
            ' fixed folder on drive C. File.Exists also returns False when the path cannot be
            ' read, which opens the dialog as well.
            pFile = "c:\NordazaSchemeZ\" + ImeFajlaSch
            ' The path does not depend on TIMELIST, because ImeFajlaSch is always UraIraSch. Once
            ' that file exists, the dialog no longer opens for any database name passed to this
            ' routine.
            If System.IO.File.Exists(pFile) = False Then
                ' The form's constructor takes no arguments. ImeFajlaSch and ImeBazeSch, set just
                ' above, are the only values this routine prepares before the dialog opens.
                Dim frmSch As New frmFormirajSchemu()
                ' The dialog is modal, so the routine returns only after it closes. Dispose is
                ' needed because a form shown with ShowDialog is not disposed when it closes.
                frmSch.ShowDialog()
                frmSch.Dispose()
            End If
        Catch ex As Exception
            ' Only exceptions land here, such as a failed HTTP request or an error raised by the
            ' dialog. Batches that ran before the exception stay in place, and the remaining ones
            ' are skipped. A result other than 5 is handled at each call and does not come here.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Module
