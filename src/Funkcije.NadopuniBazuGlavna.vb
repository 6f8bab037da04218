' Brings the program's SQL Server databases up to the schema the rest of the code expects, in one
' pass that runs only when the Girme check and the company database check both allow it. Past
' those two exits it shows a top-most status window and then works through a long fixed sequence.
' DodajPolje and ProsiriPolje calls name a database, a table, a column and an SQL type. Between
' them sit T-SQL batches that create a table only when sysobjects lists no user table of that
' name. Each batch goes to the web service ws or to DAcc locally, depending on PREKO_WEB_SERVISA,
' and a result other than 5 only raises a message box before the sequence carries on. All inputs
' are shared state read from ZDekl and module-level values, and the pass ends by closing the
' window and calling NadopuniBazuVirmani.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System
Imports System.Net
Imports Microsoft.VisualBasic
Imports Ionic.Zip

Partial Module Funkcije
    ''' <summary>
    ''' Takes no arguments and returns nothing. Every input is shared state: ZDekl fields plus
    ''' module-level values such as IMELISTMDB, IMEUIMDB, TConnStr, IP_webservisa,
    ''' PREKO_WEB_SERVISA, VRZ_AUTOSERVIS and the ws and DAcc objects. Failures never come back as a
    ''' result. A batch that does not report 5 only shows a message box, and an exception passes out
    ''' to the caller, because the Try below has a Finally but no Catch.
    ''' </summary>
    Public Sub NadopuniBazuGlavna()
        Dim KonStrKnjigZ As Object = ""
        ' Only an Authent value of exactly 1 selects Windows authentication. Every other value, 0
        ' included, builds a SQL Server login string from LoginID and Password instead.
        If ZDekl.Authent = 1 Then
            ' With ImeServera SRV and PrefiksBaza P_, this yields "Server=SRV;
            ' DataBase=P_KnjigZ;Integrated Security=SSPI". The database part is always the prefix
            ' followed by KnjigZ, with no separator added.
            KonStrKnjigZ = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.PrefiksBaza + "KnjigZ" + ";Integrated Security=SSPI"
        Else
            ' The same Server and DataBase parts as the SSPI branch, followed by User Id= and the
            ' LoginID text, then Password= and the Password text. Each pair ends in a semicolon,
            ' and the values are inserted as they stand.
            KonStrKnjigZ = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.PrefiksBaza + "KnjigZ" + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If
        ' When Girme already exists in the KnjigZ database, the method returns before any change.
        ' This check always reads PrefiksBaza + "KnjigZ" through KonStrKnjigZ, even when BazaFirme
        ' below points at the EXT_KnjigZ database. KonStrKnjigZ is used only for this check.
        If TablicaPostoji("Girme", "KnjigZ", KonStrKnjigZ) = True Then
            ' This exit comes before the status window is created and before the final
            ' NadopuniBazuVirmani call, so a database that already has Girme gets neither.
            Exit Sub
        End If
        ' Declared as Object and given one of two strings below. It is then passed as the database
        ' argument of DodajPolje for Firme and spliced into the USE and sysobjects text of the
        ' KamStope and MailPodaci batches.
        Dim BazaFirme As Object
        ' BazaFirme picks the company database that receives the Firme columns and the KamStope and
        ' MailPodaci tables. The comparison is against the exact text "Jalnedor"; any other value
        ' selects PrefiksBaza + "KnjigZ", and that value selects PrefiksBaza + "EXT_KnjigZ".
        If ZDekl.TImeKrsnk <> "Jalnedor" Then
            ' With PrefiksBaza P_ this gives P_KnjigZ, the same database the Girme check reads.
            BazaFirme = ZDekl.PrefiksBaza + "KnjigZ"
        Else
            ' With PrefiksBaza P_ this gives P_EXT_KnjigZ, so here the Girme check and the Firme,
            ' KamStope and MailPodaci work address two different databases.
            BazaFirme = ZDekl.PrefiksBaza + "EXT_KnjigZ"
        End If
        ' A missing company database ends the method with no message. No status window appears,
        ' nothing changes in IMELISTMDB or IMEUIMDB, and NadopuniBazuVirmani is not called, even
        ' though most of the work below targets those other databases.
        If BazaPostoji(BazaFirme) = False Then Exit Sub
        ' The window is created before the Try, and its Close sits in the Finally. So once Show
        ' has run, every way out of the sequence below closes it again.
        Dim Stanje As New frmStatus
        ' TopMost keeps the status window above the program's other windows during the long run of
        ' schema calls.
        Stanje.TopMost = True
        Dim PorukaStatab As New Object
        PorukaStatab = "Provjeravam baze podataka ..."
        ' PrevediCode gets the default text, a short lookup code and ZDekl.JEZIK, and its result
        ' replaces the text. The same pattern repeats for the two lines below with their own
        ' codes.
        PorukaStatab = PrevediCode(PorukaStatab, "pbp", ZDekl.JEZIK)
        Dim PorukaStatab2 As New Object
        PorukaStatab2 = "Ovo može potrajati nekoliko minuta."
        PorukaStatab2 = PrevediCode(PorukaStatab2, "omp", ZDekl.JEZIK)
        Dim PorukaStatab3 As New Object
        PorukaStatab3 = "(obavlja se samo jednom)"
        PorukaStatab3 = PrevediCode(PorukaStatab3, "oss", ZDekl.JEZIK)
        ' Chr(13) is a carriage return only. With translated parts A, B and C, the window gets A,
        ' CR, CR, B, CR, C, so a blank line separates the first part from the other two.
        Stanje.Show(PorukaStatab + Chr(13) + Chr(13) + PorukaStatab2 + Chr(13) + PorukaStatab3)
        ' Everything from here to Finally is one straight run. An exception from any call skips
        ' all remaining schema steps and the NadopuniBazuVirmani call after End Try, but the
        ' window is still closed.
        Try

        ' Each DodajPolje call passes a database name, a table, a column name and the SQL type
        ' text. This first one runs before the credential object below is built, and its arguments
        ' do not involve it.
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TarifOznaka", "NVarChar(20)")

        ' One credential object, built once from CrdntKorisnIme and CrdntLozinka and reused for
        ' every web-service call below.
        Dim Credentials As System.Net.NetworkCredential
        Credentials = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
        Dim UpitBanke As String
        ' With IMELISTMDB equal to L, the batch reads USE L, newline, IF NOT EXISTS (SELECT * FROM
        ' L.dbo.sysobjects WHERE Name = 'Banke' AND TYPE = 'u'), newline, BEGIN, newline, CREATE
        ' TABLE Banke (...) END. TYPE 'u' restricts the test to user tables. A second run
        ' therefore finds Banke and skips the CREATE. Counter is an identity bigint and the
        ' clustered primary key.
        UpitBanke = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'Banke' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE Banke (" & "Counter bigint IDENTITY," & "Red_br Int," & "Sifra NVarChar(15)," & "Naziv NVarChar(80)," & "MaticniBroj NVarChar(30)," & "Adresa NVarChar(200)," & "CONSTRAINT [BANK_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        ' This guard covers only the Banke batch. The DodajPolje calls after it run whatever
        ' BazaPostoji returns.
        If BazaPostoji(IMELISTMDB) = True Then
            ' The route is chosen per batch, not once. Each later CREATE block repeats this same
            ' test of PREKO_WEB_SERVISA.
            If PREKO_WEB_SERVISA = True Then
                ' Every remote block sets PreAuthenticate, Credentials and Url again before its
                ' call, so each one works even if something between the calls changed these
                ' properties on ws.
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The remote result is compared as the text "5". Any other answer shows this
                ' untranslated message and the method continues with the next step.
                If ws.obaviSQLkomandu(UpitBanke, TConnStr) <> "5" Then
                    MsgBox("Banke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' The local result is compared as the number 5. As on the remote path, a mismatch
                ' only shows a message box.
                If DAcc.obaviSQLkomanduLok(UpitBanke, TConnStr) <> 5 Then
                    MsgBox("Banke Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        End If
        ' Sifra, MaticniBroj and Adresa are also in the Banke CREATE list above, so a Banke table
        ' built by that batch already has these three columns when these calls run.
        DodajPolje(ZDekl.IMELISTMDB, "Banke", "Sifra", "NVarChar(10)")
        DodajPolje(ZDekl.IMELISTMDB, "Banke", "MaticniBroj", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "Banke", "Adresa", "NVarChar(200)")
        ' From here the calls alternate between IMELISTMDB and IMEUIMDB. Roba, ListPart, Naplate
        ' and KonPlan always go to IMELISTMDB, while UraIraZ, Predracuni and ListPred always go to
        ' IMEUIMDB.
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "FiktStanje", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Obrc", "NVarChar(5)")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "Iznos", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "TipoviStr1", "NVarChar(200)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "TipoviStr2", "NVarChar(200)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "OznakaTip1", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "OznakaTip2", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "OznakaPoslMail", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "OznakaPrimMail", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "NacinNaplate", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "RbProdavca", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Prodavac", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto1", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto11", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto2", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto3", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto33", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Konto4", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "RokPlacanja", "int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "TIPEU", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "GotProizv", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "SlikaArtiklaPath", "NVarChar(300)")
        ' KonPlan gets seven partner-style columns in a row. IDPartn is bigint and Tip is int,
        ' while the rest are NVarChar of the lengths given.
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "Ime_partnera", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "Sjediste", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "Post_broj", "NVarChar(10)")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "Adresa", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "OIB", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "IDPartn", "bigint")
        DodajPolje(ZDekl.IMELISTMDB, "KonPlan", "Tip", "int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "Razlika", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "RazlikaKol", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "Drzava", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "Oznaka", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "MPC", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "UkMPC", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "Vozila", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "UkUkMPC", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "OpMarza", "Int")
        ' Postava receives JMBGVlasnika in IMELISTMDB here and again in IMEUIMDB two calls later,
        ' so the table is addressed in both databases with the same column and type.
        DodajPolje(ZDekl.IMELISTMDB, "Postava", "JMBGVlasnika", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "NumKol", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Postava", "JMBGVlasnika", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Drzava", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "RekapPVsaPDV", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "R1R2", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "IznArtRob", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "IznArtUsl", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "IznArt", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "IznUsl", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "IznSvRobUsl", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Normativ", "RbSort", "int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "Napomena1", "NVarChar(300)")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "Napomena2", "NVarChar(300)")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ZavTr", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "ONEN", "double precision")
        ' ProsiriPolje takes the same four arguments as DodajPolje but is a separate routine. Only
        ' these two calls use it, for ListPart.Tel at NVarChar(100) and Naplate.Naziv at
        ' NVarChar(30).
        ProsiriPolje(ZDekl.IMELISTMDB, "ListPart", "Tel", "NVarChar(100)")
        ProsiriPolje(ZDekl.IMELISTMDB, "Naplate", "Naziv", "NVarChar(30)")
    
        ' The vehicle columns for Roba, Predracuni and ListPred are requested only when
        ' VRZ_AUTOSERVIS is True. With the flag off, none of the calls inside this block run.
        If VRZ_AUTOSERVIS = True Then
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "UCDbroj", "NVarChar(15)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Marka", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipAuta", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Model", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Boja", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "BojaG", "NVarChar(40)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "SifraBoje", "NVarChar(10)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "BrojSasije", "NVarChar(20)")
            ' In Roba, OblikKaroserije, BrojVrata, GodinaProizvodnje, MjestaZaSjedenje, Masa,
            ' Snaga and Obujam are Int. The Predracuni calls below use NVarChar(20) for the same
            ' names.
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "OblikKaroserije", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "BrojVrata", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "GodinaProizvodnje", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "MjestaZaSjedenje", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Masa", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Snaga", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Obujam", "Int")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "RegistBroj", "NVarChar(10)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "DatumReg", "NVarChar(60)")
            ' Predracuni gets the same vehicle names as Roba plus DatumUCD and CO2. The
            ' numeric-looking ones are text here.
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "UCDbroj", "NVarChar(15)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Marka", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "TipAuta", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Model", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Boja", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "BojaG", "NVarChar(40)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "SifraBoje", "NVarChar(10)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "BrojSasije", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "OblikKaroserije", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "BrojVrata", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "GodinaProizvodnje", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "MjestaZaSjedenje", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Masa", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Snaga", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Obujam", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "RegistBroj", "NVarChar(10)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "DatumReg", "NVarChar(60)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "DatumUCD", "NVarChar(20)")
            DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "CO2", "NVarChar(10)")
        
            ' ListPred gets owner columns: IDVlasnik as bigint and the name, address, city and OIB
            ' as NVarChar.
            DodajPolje(ZDekl.IMEUIMDB, "ListPred", "IDVlasnik", "bigint")
            DodajPolje(ZDekl.IMEUIMDB, "ListPred", "Vlasnik", "NVarChar(100)")
            DodajPolje(ZDekl.IMEUIMDB, "ListPred", "AdresaVlasnika", "NVarChar(100)")
            DodajPolje(ZDekl.IMEUIMDB, "ListPred", "GradVlasnika", "NVarChar(40)")
            DodajPolje(ZDekl.IMEUIMDB, "ListPred", "OIBVlasnika", "NVarChar(20)")
        
            ' Roba also gets the three Idb columns, DatumUCD, CO2, Oprema and Opcija, all as
            ' NVarChar, still only under VRZ_AUTOSERVIS.
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "IdbMarke", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "IdbTipa", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "IdbModela", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "DatumUCD", "NVarChar(20)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "CO2", "NVarChar(10)")
        
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Oprema", "NVarChar(50)")
            DodajPolje(ZDekl.IMELISTMDB, "Roba", "Opcija", "NVarChar(50)")
        End If
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "NacinNaplate", "Int")
        ' Normativ gets MPC and UkMPC as double precision, matching the names and type used on
        ' Predracuni earlier.
        DodajPolje(ZDekl.IMELISTMDB, "Normativ", "MPC", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Normativ", "UkMPC", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "Gramaza", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "MPCVal", "double precision")
        ' Firme columns go to the company database chosen through BazaFirme, not to IMELISTMDB or
        ' IMEUIMDB.
        DodajPolje(BazaFirme, "Firme", "JMBGVlasnika", "NVarChar(30)")
        DodajPolje(BazaFirme, "Firme", "SifSjedFirme", "NVarChar(10)")
        ' ListPred gets NacinNaplate, RbProdavca and Prodavac with the same types as the UraIraZ
        ' calls earlier in the sequence.
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "NacinNaplate", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "RbProdavca", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "Prodavac", "NVarChar(100)")
        ' UraIraZ gets DospZaDana, Naplaceno and Nenaplaceno, then six Dosp columns and nine Kash
        ' columns, all double precision except DospZaDana as Int.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "DospZaDana", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Naplaceno", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Nenaplaceno", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp4", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp5", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Dosp6", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash4", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash5", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash6", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash7", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash8", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Kash9", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "TIznUpl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Adresa", "NVarChar(100)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Post_broj", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "DatIzd", "smalldatetime")
        ' The four PorZast columns requested here for Firme are later requested under the same
        ' names for Postava in both IMEUIMDB and IMELISTMDB.
        DodajPolje(BazaFirme, "Firme", "NazivPorZast", "NVarChar(80)")
        DodajPolje(BazaFirme, "Firme", "MjestPorZast", "NVarChar(40)")
        DodajPolje(BazaFirme, "Firme", "AdresaPorZast", "NVarChar(100)")
        DodajPolje(BazaFirme, "Firme", "OIBPorZast", "NVarChar(30)")
        DodajPolje(BazaFirme, "Firme", "Ispostava", "NVarChar(30)")
        DodajPolje(BazaFirme, "Firme", "SifraOpcine", "NVarChar(15)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OslPorN", "double precision")
        Dim UpitListaKupDobKonta As String
        ' Same IF NOT EXISTS pattern as Banke, for ListaKupDobKonta in IMELISTMDB. Idb and Broj
        ' are bigint and Bilj is the widest text column at NVarChar(500).
        UpitListaKupDobKonta = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'ListaKupDobKonta' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE ListaKupDobKonta (" & "Counter bigint IDENTITY," & "Idb bigint," & "Broj bigint," & "Konto NVarChar(30)," & "KonStr NVarChar(100)," & "Opis NVarChar(100)," & "Bilj NVarChar(500)," & "CONSTRAINT [LKPDBKNT_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        ' As with Banke, the existence check on IMELISTMDB guards only this one batch.
        If BazaPostoji(IMELISTMDB) = True Then
            If PREKO_WEB_SERVISA = True Then
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(UpitListaKupDobKonta, TConnStr) <> "5" Then MsgBox("ListaKupDobKonta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(UpitListaKupDobKonta, TConnStr) <> 5 Then MsgBox("ListaKupDobKonta Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        Dim UpitBlagajne As String
        ' The Blagajne batch already declares ValutaStr. PocSt is double precision and Broj is
        ' int.
        UpitBlagajne = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'Blagajne' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE Blagajne (" & "Counter bigint IDENTITY," & "Broj int," & "Naziv NVarChar(20)," & "Razdoblje NVarChar(30)," & "Konto NVarChar(15)," & "Valuta NVarChar(10)," & "ValutaStr NVarChar(10)," & "PocSt double precision," & "CONSTRAINT [BL_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        If BazaPostoji(IMELISTMDB) = True Then
            If PREKO_WEB_SERVISA = True Then
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(UpitBlagajne, TConnStr) <> "5" Then MsgBox("Blagajne Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(UpitBlagajne, TConnStr) <> 5 Then MsgBox("Blagajne Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        ' This call follows the Blagajne batch, so on a fresh database the table exists by the
        ' time ValutaStr is named here, provided that batch returned 5.
        DodajPolje(ZDekl.IMELISTMDB, "Blagajne", "ValutaStr", "NVarChar(10)")
        Dim UpitEtikete As String
        ' Etikete has Red_br, Tip and BrKom as int, followed by twenty text columns Tekst1 to
        ' Tekst20, each NVarChar(70).
        UpitEtikete = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'Etikete' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE Etikete (" & "Counter bigint IDENTITY," & "Red_br int," & "Tip int," & "BrKom int," & "Tekst1 NVarChar(70)," & "Tekst2 NVarChar(70)," & "Tekst3 NVarChar(70)," & "Tekst4 NVarChar(70)," & "Tekst5 NVarChar(70)," & "Tekst6 NVarChar(70)," & "Tekst7 NVarChar(70)," & "Tekst8 NVarChar(70)," & "Tekst9 NVarChar(70)," & "Tekst10 NVarChar(70)," & "Tekst11 NVarChar(70)," & "Tekst12 NVarChar(70)," & "Tekst13 NVarChar(70)," & "Tekst14 NVarChar(70)," & "Tekst15 NVarChar(70)," & "Tekst16 NVarChar(70)," & "Tekst17 NVarChar(70)," & "Tekst18 NVarChar(70)," & "Tekst19 NVarChar(70)," & "Tekst20 NVarChar(70)," & "CONSTRAINT [ETK_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        If BazaPostoji(IMELISTMDB) = True Then
            If PREKO_WEB_SERVISA = True Then
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(UpitEtikete, TConnStr) <> "5" Then MsgBox("Etikete Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(UpitEtikete, TConnStr) <> 5 Then MsgBox("Etikete Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        Dim UpitKamStope As String
        ' KamStope is created in the company database BazaFirme, not in IMELISTMDB. From here on the
        ' CREATE blocks run without a BazaPostoji check, so a second run depends on IF NOT EXISTS
        ' inside the batch.
        UpitKamStope = "USE " + BazaFirme + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + BazaFirme + ".dbo.sysobjects " & "WHERE Name = 'KamStope' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE KamStope (" & "Counter bigint IDENTITY," & "Red_br int," & "TipStopa int," & "PocDat smalldatetime," & "ZavDat smalldatetime," & "BrDan int," & "Objava NVarChar(20)," & "GodSt double precision," & "MjSt double precision," & "DnSt double precision," & "CONSTRAINT [KAMST_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        If PREKO_WEB_SERVISA = True Then
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(UpitKamStope, TConnStr) <> "5" Then MsgBox("KamStope Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If DAcc.obaviSQLkomanduLok(UpitKamStope, TConnStr) <> 5 Then MsgBox("KamStope Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If
        ' Vlasnik is created only with VRZ_AUTOSERVIS True, like the Roba vehicle columns. It is
        ' also built with no BazaPostoji check on IMELISTMDB.
        If VRZ_AUTOSERVIS = True Then
            Dim UpitVlasnik As String
            ' Vlasnik repeats the Roba vehicle columns with the same types, with Int for the body,
            ' door, year, seat, mass, power and volume columns. It adds IdArt and IdPartn as
            ' bigint plus item and partner text, but has no CO2, Oprema or Opcija.
            UpitVlasnik = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'Vlasnik' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE Vlasnik (" & "Counter bigint IDENTITY," & "Red_br int," & "IdArt bigint," & "IdPartn bigint," & "Sifra NVarChar(30)," & "Naziv NVarChar(100)," & "BarKod NVarChar(15)," & "Artikl NVarChar(50)," & "Spec NVarChar(50)," & "SifraGrupe NVarChar(15)," & "Ime_partnera NVarChar(100)," & "UCDbroj NVarChar(15)," & "Marka NVarChar(20)," & "TipAuta NVarChar(20)," & "Model NVarChar(20)," & "Boja NVarChar(20)," & "BojaG NVarChar(40)," & "SifraBoje NVarChar(10)," & "BrojSasije NVarChar(20)," & "OblikKaroserije Int," & "BrojVrata Int," & "GodinaProizvodnje Int," & "MjestaZaSjedenje Int," & "Masa Int," & "Snaga Int," & "Obujam Int," & "RegistBroj NVarChar(10)," & "DatumReg NVarChar(60)," & "DatumUCD NVarChar(20)," & "CONSTRAINT [Vlasnik_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
            If PREKO_WEB_SERVISA = True Then
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(UpitVlasnik, TConnStr) <> "5" Then MsgBox("Vlasnik Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(UpitVlasnik, TConnStr) <> 5 Then MsgBox("Vlasnik Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        Dim UpitGenVirm As String
        ' GenVirm stores Iznos as NVarChar(20), not as a number. VirmanBroj is the only Int
        ' besides the identity Counter.
        UpitGenVirm = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'GenVirm' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE GenVirm (" & "Counter bigint IDENTITY," & "VirmText NVarChar(100)," & "Iznos NVarChar(20)," & "VirmanBroj Int," & "ZiroRn NVarChar(100)," & "UKorist NVarChar(100)," & "PNB1 NVarChar(100)," & "PNB2 NVarChar(100)," & "CONSTRAINT [GV_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        If PREKO_WEB_SERVISA = True Then
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(UpitGenVirm, TConnStr) <> "5" Then MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If DAcc.obaviSQLkomanduLok(UpitGenVirm, TConnStr) <> 5 Then MsgBox("GenVirmNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If
        Dim UpitZiroRacuniFirme As String
        ' ZiroRacuniFirme is created in IMELISTMDB, not in BazaFirme. Its account number column is
        ' spelled ZirRacun.
        UpitZiroRacuniFirme = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'ZiroRacuniFirme' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE ZiroRacuniFirme (" & "Counter bigint IDENTITY," & "ID bigint," & "RbFirme Int," & "Red_br Int," & "NazivBanke NVarChar(50)," & "SwiftCode NVarChar(30)," & "Iban NVarChar(30)," & "ZirRacun NVarChar(30)," & "CONSTRAINT [ZRNFRM_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        If PREKO_WEB_SERVISA = True Then
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(UpitZiroRacuniFirme, TConnStr) <> "5" Then MsgBox("ZiroRacuniFirme Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If DAcc.obaviSQLkomanduLok(UpitZiroRacuniFirme, TConnStr) <> 5 Then MsgBox("ZiroRacuniFirme Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If
        ' Adresa and Sjediste are not in the GenVirm CREATE list. These calls come after that
        ' batch, so on a fresh database they name a table that already exists when the batch
        ' succeeded.
        DodajPolje(ZDekl.IMELISTMDB, "GenVirm", "Adresa", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "GenVirm", "Sjediste", "NVarChar(30)")
        ' StopaPPotr is requested with the same double precision type on ListTbr, Roba and
        ' ListUsl.
        DodajPolje(ZDekl.IMELISTMDB, "ListTbr", "StopaPPotr", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "StopaPPotr", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "ListUsl", "StopaPPotr", "double precision")
        ' The Skladista columns from Fiskalizirano to DatPoc have counterparts in the
        ' ListFiskSklad batch further down with the same lengths. The one exception is DatPoc,
        ' which is smalldatetime here but NVarChar(30) there.
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "Fiskalizirano", "NVarChar(5)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "OIBSkl", "NVarChar(11)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "OznPoslProst", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "Ulica", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "KucBroj", "NVarChar(4)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "DodKucBroj", "NVarChar(4)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "BrojPoste", "NVarChar(12)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "Naselje", "NVarChar(35)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "Opcina", "NVarChar(35)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "RadVr", "NVarChar(1000)")
        DodajPolje(ZDekl.IMELISTMDB, "Skladista", "DatPoc", "smalldatetime")
        DodajPolje(ZDekl.IMELISTMDB, "Zaposleni", "OIB", "NVarChar(11)")
        ' The UraIraZ Spec columns come in goods and services pairs (Rob, Usl) with base and tax
        ' parts, and a KP variant of the first pair. PUraIra later gets only OsnSpec, PDVSpec and
        ' PDVSpec2.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "UkSpecRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecRob1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecRob2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecRob1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecRob2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "UkSpecUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecUsl1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecUsl2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecUsl1", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecUsl2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "IznSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpec2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Pretp3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OdbSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PP3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "UkSpecRobKP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecRob1KP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecRob1KP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "UkSpecUslKP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnSpecUsl1KP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PDVSpecUsl1KP", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "AvIznBPDVSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "AvPDVSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "OsnSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PDVSpec", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PDVSpec2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PovNakn", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PovNaknIznos", "double precision")
        ' Swift and Iban go to Firme in BazaFirme and to ListPart in IMELISTMDB, each as
        ' NVarChar(30).
        DodajPolje(BazaFirme, "Firme", "Swift", "NVarChar(30)")
        DodajPolje(BazaFirme, "Firme", "Iban", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Swift", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Iban", "NVarChar(30)")
        ' The four bank columns on UraIraZ and ListPred reuse the ZiroRacuniFirme names and
        ' lengths, except that the account column here is ZiroRacun, not ZirRacun.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "NazivBanke", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "SwiftCode", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "Iban", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "ZiroRacun", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "NazivBanke", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "SwiftCode", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "Iban", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "ListPred", "ZiroRacun", "NVarChar(30)")
        ' StopaTros is requested on Roba and Predracuni, and Predracuni also gets Trosarina and
        ' Opcija. Opcija is outside the VRZ_AUTOSERVIS block here, unlike the Roba Opcija call.
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "StopaTros", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "StopaTros", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Trosarina", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Predracuni", "Opcija", "NVarChar(50)")
        ' Dummy in IMEUIMDB gets Text61 to Text63. This is a different table from ZDummy, which is
        ' created further down.
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Text61", "NVarChar(100)")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Text62", "NVarChar(100)")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Text63", "NVarChar(100)")
        ' UraIraZ gets seventeen PD_ columns, all double precision. The next block requests the
        ' same seventeen names on PUraIra, so adding one to either list means adding it to both to
        ' keep them in step.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_TuzemniPrijenosRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_TuzemniPrijenosUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_IspDobrDrugDrz", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UnutarEURob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UnutarEURob2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UnutarEURob3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UnutarEUUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_ObUslBezSjedEU", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_SastPostDrugDrzRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_SastPostDrugDrzUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_IspNPSEU", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UTuzemRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_UTuzemUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_IzvIspRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_IzvIspUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_OstOslRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "PD_OstOslUsl", "double precision")
        ' TIPEU on UraIraZ uses the same name and int type as the ListPart TIPEU call near the
        ' start.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "TIPEU", "int")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_TuzemniPrijenosRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_TuzemniPrijenosUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_IspDobrDrugDrz", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UnutarEURob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UnutarEURob2", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UnutarEURob3", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UnutarEUUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_ObUslBezSjedEU", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_SastPostDrugDrzRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_SastPostDrugDrzUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_IspNPSEU", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UTuzemRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_UTuzemUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_IzvIspRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_IzvIspUsl", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_OstOslRob", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "PUraIra", "PD_OstOslUsl", "double precision")
        ' The four PorZast columns are requested for Postava in IMEUIMDB and then in IMELISTMDB,
        ' matching the Firme columns of the same names.
        DodajPolje(ZDekl.IMEUIMDB, "Postava", "NazivPorZast", "NVarChar(80)")
        DodajPolje(ZDekl.IMEUIMDB, "Postava", "MjestPorZast", "NVarChar(40)")
        DodajPolje(ZDekl.IMEUIMDB, "Postava", "AdresaPorZast", "NVarChar(100)")
        DodajPolje(ZDekl.IMEUIMDB, "Postava", "OIBPorZast", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "Postava", "NazivPorZast", "NVarChar(80)")
        DodajPolje(ZDekl.IMELISTMDB, "Postava", "MjestPorZast", "NVarChar(40)")
        DodajPolje(ZDekl.IMELISTMDB, "Postava", "AdresaPorZast", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "Postava", "OIBPorZast", "NVarChar(30)")
        ' PDVUplate gets Clmn21 to Clmn25, each NVarChar(30).
        DodajPolje(ZDekl.IMEUIMDB, "PDVUplate", "Clmn21", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "PDVUplate", "Clmn22", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "PDVUplate", "Clmn23", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "PDVUplate", "Clmn24", "NVarChar(30)")
        DodajPolje(ZDekl.IMEUIMDB, "PDVUplate", "Clmn25", "NVarChar(30)")
        ' UplPor gets eighty numbered columns, TN001 to TN080 with three-digit zero-padded
        ' numbers, every one NVarChar(50).
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN001", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN002", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN003", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN004", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN005", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN006", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN007", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN008", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN009", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN010", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN011", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN012", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN013", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN014", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN015", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN016", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN017", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN018", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN019", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN020", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN021", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN022", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN023", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN024", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN025", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN026", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN027", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN028", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN029", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN030", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN031", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN032", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN033", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN034", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN035", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN036", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN037", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN038", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN039", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN040", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN041", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN042", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN043", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN044", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN045", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN046", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN047", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN048", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN049", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN050", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN051", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN052", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN053", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN054", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN055", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN056", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN057", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN058", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN059", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN060", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN061", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN062", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN063", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN064", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN065", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN066", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN067", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN068", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN069", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN070", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN071", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN072", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN073", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN074", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN075", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN076", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN077", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN078", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN079", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN080", "NVarChar(50)")
        ' Adresa4 and OIB2 follow the numbered run as the only UplPor columns here with other
        ' lengths, NVarChar(100) and NVarChar(20).
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "Adresa4", "NVarChar(100)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "OIB2", "NVarChar(20)")
        ' Eight of the numbered columns (045, 046 and 049 to 054) each get three suffixed
        ' companions, _05, _13 and _25, making twenty-four calls, all NVarChar(50).
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN045_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN045_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN045_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN046_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN046_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN046_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN049_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN049_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN049_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN050_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN050_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN050_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN051_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN051_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN051_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN052_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN052_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN052_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN053_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN053_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN053_25", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN054_05", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN054_13", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN054_25", "NVarChar(50)")
        ' TN034_0 and TN035_0 carry a single _0 suffix, unlike the three-way suffixes above.
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN034_0", "NVarChar(50)")
        DodajPolje(ZDekl.IMEUIMDB, "UplPor", "TN035_0", "NVarChar(50)")
        ' KodDrzave is requested with NVarChar(20) on ListPart in IMELISTMDB and on UraIraZ in
        ' IMEUIMDB.
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "KodDrzave", "NVarChar(20)")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "KodDrzave", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "Naplate", "Trosarina", "double precision")
        ' These four names and lengths already appear in the ZiroRacuniFirme CREATE list, so a
        ' table built by that batch has them before these calls.
        DodajPolje(ZDekl.IMELISTMDB, "ZiroRacuniFirme", "NazivBanke", "NVarChar(50)")
        DodajPolje(ZDekl.IMELISTMDB, "ZiroRacuniFirme", "SwiftCode", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ZiroRacuniFirme", "Iban", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ZiroRacuniFirme", "ZirRacun", "NVarChar(30)")
        ' Roba gets five Int TipTros columns and one double IznosTros, then ONEN and ONEN1 to
        ' ONEN5, all double precision.
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipTros1", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipTros2", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipTros3", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipTros4", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "TipTros5", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "IznosTros", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN1", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN2", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN3", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN4", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Roba", "ONEN5", "double precision")
        ' RbTip and ObrTip on UraIraZ are Int.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "RbTip", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "ObrTip", "Int")
        Dim UpitListFiskSklad As String
        ' ListFiskSklad repeats the Skladista fiscal columns with RedBrSkl, ImeSkl, Datum and
        ' Red_br in front. UUID is NVarChar(36), the length of a GUID written as 32 hex digits
        ' with four hyphens.
        UpitListFiskSklad = "USE " + ZDekl.IMELISTMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMELISTMDB + ".dbo.sysobjects " & "WHERE Name = 'ListFiskSklad' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE ListFiskSklad (" & "Counter bigint IDENTITY," & "ID bigint," & "RedBrSkl Int," & "ImeSkl NVarChar(100)," & "Datum smalldatetime," & "Red_br Int," & "OIBSkl NVarChar(11)," & "OznPoslProst NVarChar(20)," & "Ulica NVarChar(100)," & "KucBroj NVarChar(4)," & "DodKucBroj NVarChar(4)," & "BrojPoste NVarChar(12)," & "Naselje NVarChar(35)," & "Opcina NVarChar(35)," & "RadVr NVarChar(1000)," & "DatPoc NVarChar(30)," & "UUID NVarChar(36)," & "CONSTRAINT [LFSKL_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        ' No BazaPostoji check precedes this batch, so it is sent whether or not IMELISTMDB was
        ' found.
        If PREKO_WEB_SERVISA = True Then
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(UpitListFiskSklad, TConnStr) <> "5" Then MsgBox("ListFiskSklad Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If DAcc.obaviSQLkomanduLok(UpitListFiskSklad, TConnStr) <> 5 Then MsgBox("ListFiskSklad Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If
        Dim UpitMailPodaci As String
        ' MailPodaci, like KamStope, is created in the company database BazaFirme.
        UpitMailPodaci = "USE " + BazaFirme + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + BazaFirme + ".dbo.sysobjects " & "WHERE Name = 'MailPodaci' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE MailPodaci (" & "Counter bigint IDENTITY," & "ID bigint," & "SMTPServer NVarChar(200)," & "AccountName NVarChar(200)," & "Password NVarChar(200)," & "FromMail NVarChar(200)," & "CONSTRAINT [MLPDC_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        ' Like KamStope, this batch is sent without checking that BazaFirme exists here. That
        ' database was already required by the early exit, so it existed when the method started.
        If PREKO_WEB_SERVISA = True Then
            ws.PreAuthenticate = True
            ws.Credentials = Credentials
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            If ws.obaviSQLkomandu(UpitMailPodaci, TConnStr) <> "5" Then MsgBox("MailPodaci Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        Else
            If DAcc.obaviSQLkomanduLok(UpitMailPodaci, TConnStr) <> 5 Then MsgBox("MailPodaci Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
        End If
    
        Dim UpitZDummy As String
        ' ZDummy in IMEUIMDB holds Text plus Text1 to Text30 (thirty-one NVarChar(150) columns),
        ' Broj1 to Broj30 as double precision, and one Memo NVarChar(3000).
        UpitZDummy = "USE " + ZDekl.IMEUIMDB + "" & vbNewLine & "IF NOT EXISTS (SELECT * FROM " + ZDekl.IMEUIMDB + ".dbo.sysobjects " & "WHERE Name = 'ZDummy' " & "AND TYPE = 'u')" & vbNewLine & "BEGIN" & vbNewLine & "CREATE TABLE ZDummy (" & "Counter bigint IDENTITY," & "Text NVarChar(150)," & "Text1 NVarChar(150)," & "Text2 NVarChar(150)," & "Text3 NVarChar(150)," & "Text4 NVarChar(150)," & "Text5 NVarChar(150)," & "Text6 NVarChar(150)," & "Text7 NVarChar(150)," & "Text8 NVarChar(150)," & "Text9 NVarChar(150)," & "Text10 NVarChar(150)," & "Text11 NVarChar(150)," & "Text12 NVarChar(150)," & "Text13 NVarChar(150)," & "Text14 NVarChar(150)," & "Text15 NVarChar(150)," & "Text16 NVarChar(150)," & "Text17 NVarChar(150)," & "Text18 NVarChar(150)," & "Text19 NVarChar(150)," & "Text20 NVarChar(150)," & "Text21 NVarChar(150)," & "Text22 NVarChar(150)," & "Text23 NVarChar(150)," & "Text24 NVarChar(150)," & "Text25 NVarChar(150)," & "Text26 NVarChar(150)," & "Text27 NVarChar(150)," & "Text28 NVarChar(150)," & "Text29 NVarChar(150)," & "Text30 NVarChar(150)," & "Broj1 double precision," & "Broj2 double precision," & "Broj3 double precision," & "Broj4 double precision," & "Broj5 double precision," & "Broj6 double precision," & "Broj7 double precision," & "Broj8 double precision," & "Broj9 double precision," & "Broj10 double precision," & "Broj11 double precision," & "Broj12 double precision," & "Broj13 double precision," & "Broj14 double precision," & "Broj15 double precision," & "Broj16 double precision," & "Broj17 double precision," & "Broj18 double precision," & "Broj19 double precision," & "Broj20 double precision," & "Broj21 double precision," & "Broj22 double precision," & "Broj23 double precision," & "Broj24 double precision," & "Broj25 double precision," & "Broj26 double precision," & "Broj27 double precision," & "Broj28 double precision," & "Broj29 double precision," & "Broj30 double precision," & "Memo NVarChar(3000)," & "CONSTRAINT [ZDummy_Counter] PRIMARY KEY CLUSTERED" & "(Counter))" & "END"
        ' This batch is guarded by BazaPostoji on IMEUIMDB, unlike the batches just before it,
        ' which target IMELISTMDB or BazaFirme without a check.
        If BazaPostoji(IMEUIMDB) = True Then
            If PREKO_WEB_SERVISA = True Then
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(UpitZDummy, TConnStr) <> "5" Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            Else
                If DAcc.obaviSQLkomanduLok(UpitZDummy, TConnStr) <> 5 Then MsgBox("ZDummyNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
            End If
        End If
        ' Broj21 to Broj30 are requested for the Dummy table in IMELISTMDB and then in IMEUIMDB,
        ' ten calls per database.
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj21", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj22", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj23", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj24", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj25", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj26", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj27", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj28", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj29", "double precision")
        DodajPolje(ZDekl.IMELISTMDB, "Dummy", "Broj30", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj21", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj22", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj23", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj24", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj25", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj26", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj27", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj28", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj29", "double precision")
        DodajPolje(ZDekl.IMEUIMDB, "Dummy", "Broj30", "double precision")
        ' These ListPart columns run whatever VRZ_AUTOSERVIS is. They cover item fields and a
        ' subset of the vehicle fields, with SifraGrupe at NVarChar(30), while the same name is
        ' NVarChar(15) in Vlasnik.
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Sifra", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Naziv", "NVarChar(100)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "BarKod", "NVarChar(15)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Artikl", "NVarChar(50)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Spec", "NVarChar(50)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "SifraGrupe", "NVarChar(30)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "UCDbroj", "NVarChar(15)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Marka", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "TipAuta", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Model", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "BojaG", "NVarChar(40)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "SifraBoje", "NVarChar(10)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "BrojSasije", "NVarChar(20)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "GodinaProizvodnje", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Masa", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Snaga", "Int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "Obujam", "int")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "RegistBroj", "NVarChar(10)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "DatumReg", "NVarChar(60)")
        DodajPolje(ZDekl.IMELISTMDB, "ListPart", "DatumUCD", "NVarChar(20)")
        ' OsnPor is Int and IdRef is BigInt on UraIraZ.
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "OsnPor", "Int")
        DodajPolje(ZDekl.IMEUIMDB, "UraIraZ", "IdRef", "BigInt")
    
        ' ListGrp Oznaka is the last step inside the Try. A throw anywhere before it leaves this
        ' and every later call unrun.
        DodajPolje(ZDekl.IMELISTMDB, "ListGrp", "Oznaka", "Int")
        ' The window is closed before NadopuniBazuVirmani, so that step runs without this status
        ' window; it is closed also when a call throws.
        Finally
            ' Close runs on both a normal finish and an exception. An exception still leaves the
            ' method after this, so execution never reaches the call below.
            Stanje.Close()
        End Try
        ' Reached only when the whole Try ran without an exception, and only when neither early
        ' exit fired. The Girme exit and the missing-database exit both skip it.
        NadopuniBazuVirmani()
    End Sub
End Module
