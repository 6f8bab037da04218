Option Explicit On
Imports System
Imports System.IO.Directory
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Net
Imports System.Data
Imports System.Data.DataTable
Imports Proizvodnja.Helper
Imports Ionic.Zip
Imports DataAccessLayer


Partial Module Funkcije
    ''' <summary>
    ''' Refreshes one table of the DataSet tds from the source chosen by PREKO_WEB_SERVISA. The
    ''' parameters have no declared type, so tds is reached only through its Tables and Merge
    ''' members, and noviDs is whatever object the fetch returns.
    ''' </summary>
    Public Sub RefreshTable(ByVal tds, ByVal imetable, ByVal TConS, ByVal TIMEMDB, ByVal tStrSQL)
        Try
        ' Both arrays run from 0 to 1, but only index 1 is filled: the SQL text goes in s and the
        ' table name in v. Index 0 stays Nothing.
        Dim s(0 To 1) As String
        Dim v(0 To 1) As String
        Dim noviDs As Object
        s(1) = tStrSQL
        v(1) = imetable
        Dim d As New Proizvodnja.RensaVia.FenmeFen
        ' DAcc is replaced with a new instance on every call. The table-building routines below
        ' use DAcc in their local branch without assigning it.
        DAcc = New DataAccess
        If PREKO_WEB_SERVISA = True Then
            Dim Credentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            d.PreAuthenticate = True
            d.Credentials = Credentials
            d.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
            ' The web branch and the local branch receive the same arguments. Only the transport
            ' differs: the web branch goes through the proxy with credentials and a URL built from
            ' IP_webservisa.
            noviDs = d.XMLDataSet(1, s, v, TIMEMDB, TConS)
        Else
            noviDs = DAcc.XMLDataSetLok(1, s, v, TIMEMDB, TConS)
        End If
        ' The new data is fetched before this Clear, so a failed fetch jumps to the Catch and
        ' leaves the old rows in place. Clearing keeps the DataTable and its columns, so existing
        ' references to it stay valid.
        If tds.Tables.Contains(imetable) Then
            tds.Tables(imetable).Clear()
        End If
        ' Merge adds the fetched rows to the cleared table. Without the Clear, rows deleted at the
        ' source would stay, and rows Merge cannot match by key would be added a second time.
        tds.Merge(noviDs)
        Catch ex As Exception
            ' Any failure only shows its message. The caller is not told, and tds keeps whatever
            ' state it had reached.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the database TIMELIST if it is missing, then ListPart and Dummy inside it. Each step
    ''' reports its own failure through a return code and does not stop the next step. An exception
    ''' skips every later step.
    ''' </summary>
    Public Sub FormirajBazuListPart(ByVal TIMELIST As String)
        Dim T3Str As String
        Dim Credentials As NetworkCredential
        Try
            ' ImeLit doubles single quotes for use inside a string literal, and ImeId doubles
            ' closing brackets inside a bracketed identifier. For a name a'b]c, ImeLit is a''b]c
            ' and ImeId is [a'b]]c].
            Dim ImeLit As String = Replace(TIMELIST, "'", "''")
            Dim ImeId As String = "[" & Replace(TIMELIST, "]", "]]") & "]"
            ' IF NOT EXISTS makes this a no-op when the database already exists, so the routine
            ' can be run again safely on an existing database.
            T3Str = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & ImeLit & "')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE DATABASE " & ImeId & vbCrLf & _
            "END"
            Dim WebServis As New Proizvodnja.RensaVia.FenmeFen
            ' The credentials are set on the proxy before the branch, and each web branch sets
            ' them again. The local branch never uses them.
            Credentials = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            WebServis.PreAuthenticate = True
            WebServis.Credentials = Credentials

            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The service reports success as the string "5". Any other reply is shown as it
                ' is.
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox(odgovor)
                End If
            Else
                ' The local call reports success as the number 5. When creation fails the routine
                ' continues, and each table batch below then fails at its USE step and shows its
                ' own message.
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' USE switches to the new database, because TConnStr also created it and so does not
            ' point inside it. This ListPart check matches sysobjects by name only, without TYPE =
            ' 'u'. This ListPart has no TipEU, Konto, Iban or Swift columns.
            T3Str = "USE " & ImeId & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & ImeId & ".dbo.sysobjects WHERE Name = 'ListPart') BEGIN" & vbCrLf & "CREATE TABLE ListPart (Counter bigint IDENTITY,Idb bigint,Broj Int,StrBroj NVarChar(20),ime_firme NVarChar(80),Tip Int,Ime_partnera NVarChar(100),Sjediste " & _
            "NVarChar(30),Adresa NVarChar(100),Ziroracun NVarChar(100),Tel NVarChar(20),Fax NVarChar(30),Ime_osobe NVarChar(30),Matbr NVarChar(15),Post_broj NVarChar(10),Drzava " & _
            "NVarChar(15),Banka NVarChar(60),RacBank NVarChar(100),RabKat int,TipRab BIT,Rabat double precision,NacinPlac NVarChar(30),OsigurPlac NVarChar(20),PocSt double precision,Opis " & _
            "VarChar(4000),Email NVarChar(50),Banka2 NVarChar(70),Www NVarChar(50),RBkom Int,NazivKom NVarChar(30),RegBroj NVarChar(20),Sifradjel NVarChar(30),ObvPDVa BIT,Poljoprivrednik " & _
            "BIT,InoTip Int,OIB NVarChar(20),PDVBr NVarChar(20),CONSTRAINT [PA_Counter] PRIMARY KEY CLUSTERED(Counter))END"

            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox("ListPart" & odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("ListPartNe  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' This Dummy has Text and Text1 to Text45, but only Broj1 to Broj20. DM_Counter must
            ' be the only constraint with that name in the database.
            T3Str = "USE " & ImeId & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & ImeId & ".dbo.sysobjects WHERE Name = 'Dummy' AND TYPE = 'u')" & _
            vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Dummy (Counter bigint IDENTITY,Text NVarChar(100),Text1 NVarChar(100),Text2 NVarChar(100),Text3 NVarChar(100),Text4 NVarChar(100),Text5 NVarChar(100),Text6 NVarChar(100),Text7 NVarChar(100)," & _
            "Text8 NVarChar(100),Text9 NVarChar(100),Text10 NVarChar(100),Text11 NVarChar(100),Text12 NVarChar(100),Text13 NVarChar(100),Text14 NVarChar(100),Text15 NVarChar(100)," & _
            "Text16 NVarChar(100),Text17 NVarChar(100),Text18 NVarChar(100),Text19 NVarChar(100),Text20 NVarChar(100),Text21 NVarChar(100),Text22 NVarChar(100),Text23 NVarChar(100)," & _
            "Text24 NVarChar(100),Text25 NVarChar(100),Text26 NVarChar(100),Text27 NVarChar(100),Text28 NVarChar(100),Text29 NVarChar(100),Text30 NVarChar(100),Text31 NVarChar(100)," & _
            "Text32 NVarChar(100),Text33 NVarChar(100),Text34 NVarChar(100),Text35 NVarChar(100),Text36 NVarChar(100),Text37 NVarChar(100),Text38 NVarChar(100),Text39 NVarChar(100)," & _
            "Text40 NVarChar(100),Text41 NVarChar(100),Text42 NVarChar(100),Text43 NVarChar(100),Text44 NVarChar(100),Text45 NVarChar(100),Broj1 double precision,Broj2 double precision" & _
            ",Broj3 double precision,Broj4 double precision,Broj5 double precision,Broj6 double precision,Broj7 double precision,Broj8 double precision,Broj9 double precision,Broj10 double precision,Broj11 double precision" & _
            ",Broj12 double precision,Broj13 double precision,Broj14 double precision,Broj15 double precision,Broj16 double precision,Broj17 double precision,Broj18 double precision,Broj19 double precision,Broj20 double precision" & _
            ",Memo NVarChar(3000),CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED(Counter))END"

            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox("Dummy " & odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            ' An exception skips all remaining steps, whereas failures reported through return
            ' codes skip nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same sequence as FormirajBazuListPart, creating the database, then Roba and
    ''' Dummy. Each step is guarded by an existence check and reports its own failure.
    ''' </summary>
    Public Sub FormirajBazuListArt(ByVal TIMEBAZE As String)
        Dim T3Str As String
        Try
            Dim Credentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            Dim ImeLit As String = Replace(TIMEBAZE, "'", "''")
            Dim ImeId As String = "[" & Replace(TIMEBAZE, "]", "]]") & "]"
            T3Str = "IF NOT EXISTS (SELECT * FROM master..sysdatabases WHERE Name = '" & ImeLit & "')" & vbCrLf & _
            "BEGIN" & vbCrLf & _
            "CREATE DATABASE " & ImeId & vbCrLf & _
            "END"
            Dim WebServis As New Proizvodnja.RensaVia.FenmeFen
            WebServis.PreAuthenticate = True
            WebServis.Credentials = Credentials

            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox(odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' This Roba keeps a single TekKol, TekSaldN and TekSaldP instead of indexed stock
            ' columns. Its check includes TYPE = 'u', so only a user table named Roba blocks
            ' creation.
            T3Str = "USE " & ImeId & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & ImeId & ".dbo.sysobjects WHERE Name = 'Roba' AND TYPE = 'u')" & _
            vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Roba (Counter bigint IDENTITY,Sifra NVarChar(30),Naziv NVarChar(100),BarKod NVarChar(15),Artikl NVarChar(50),Spec NVarChar(50),SifraGrupe NVarChar(15),Jed_mj NVarChar(5),Sifradjel NVarChar(30),TekKol double precision,TekSaldN double precision,TekSaldP double precision,PC double precision" & _
            ",MPC double precision,PCVal double precision,Tbr NVarChar(5),StopaPDV double precision,PCsaPDV double precision,TipPoreza NVarChar(50),TipPorezaN int,Opis VarChar(4000)" & _
            ",Normativ int,GotProizv int,Status int,Proizvodac NVarChar(30),Rabat1 double precision,Rabat2 double precision,Rabat3 double precision,Rabat4 double precision" & _
            ",Rabat5 double precision,FiktStanje double precision,KolUJmj double precision,MinKol double precision,MRabat1 double precision,MRabat2 double precision,MRabat3 double precision" & _
            ",MRabat4 double precision,MRabat5 double precision,CarnStopa double precision,Mjera double precision,TKol double precision,SifrNum double precision,DodanArt int,Oznaka int" & _
            ",RobUsl int,CONSTRAINT [RB_Counter] PRIMARY KEY CLUSTERED(Counter))END"
            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox("Roba " & odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("Roba Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

            ' The Dummy definition is the same as in FormirajBazuListPart, so whichever routine
            ' runs first decides the table's shape.
            T3Str = "USE " & ImeId & vbCrLf & "IF NOT EXISTS (SELECT * FROM " & ImeId & ".dbo.sysobjects WHERE Name = 'Dummy' AND TYPE = 'u')" & _
            vbCrLf & "BEGIN" & vbCrLf & "CREATE TABLE Dummy (Counter bigint IDENTITY,Text NVarChar(100),Text1 NVarChar(100),Text2 NVarChar(100),Text3 NVarChar(100),Text4 NVarChar(100),Text5 NVarChar(100),Text6 NVarChar(100),Text7 NVarChar(100)," & _
            "Text8 NVarChar(100),Text9 NVarChar(100),Text10 NVarChar(100),Text11 NVarChar(100),Text12 NVarChar(100),Text13 NVarChar(100),Text14 NVarChar(100),Text15 NVarChar(100)," & _
            "Text16 NVarChar(100),Text17 NVarChar(100),Text18 NVarChar(100),Text19 NVarChar(100),Text20 NVarChar(100),Text21 NVarChar(100),Text22 NVarChar(100),Text23 NVarChar(100)," & _
            "Text24 NVarChar(100),Text25 NVarChar(100),Text26 NVarChar(100),Text27 NVarChar(100),Text28 NVarChar(100),Text29 NVarChar(100),Text30 NVarChar(100),Text31 NVarChar(100)," & _
            "Text32 NVarChar(100),Text33 NVarChar(100),Text34 NVarChar(100),Text35 NVarChar(100),Text36 NVarChar(100),Text37 NVarChar(100),Text38 NVarChar(100),Text39 NVarChar(100)," & _
            "Text40 NVarChar(100),Text41 NVarChar(100),Text42 NVarChar(100),Text43 NVarChar(100),Text44 NVarChar(100),Text45 NVarChar(100),Broj1 double precision,Broj2 double precision" & _
            ",Broj3 double precision,Broj4 double precision,Broj5 double precision,Broj6 double precision,Broj7 double precision,Broj8 double precision,Broj9 double precision,Broj10 double precision,Broj11 double precision" & _
            ",Broj12 double precision,Broj13 double precision,Broj14 double precision,Broj15 double precision,Broj16 double precision,Broj17 double precision,Broj18 double precision,Broj19 double precision,Broj20 double precision" & _
            ",Memo NVarChar(3000),CONSTRAINT [DM_Counter] PRIMARY KEY CLUSTERED(Counter))END"
            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = WebServis.obaviSQLkomandu(T3Str, TConnStr)
                If odgovor <> "5" Then
                    MsgBox("Dummy " & odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(T3Str, TConnStr) <> 5 Then
                    MsgBox("Dummy Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Function FinPostoji()
        FinPostoji = Nothing
        Try
            Dim NazivBaze As Object
            ' TImeKrsnk picks the middle part of the name: Extol gives EXT_Fin, BRALAREN gives
            ' BRALAREN_Fin, and any other value gives FinZ. For RbFirme 3, the default case yields
            ' PrefiksBaza, then FinZ3_, then GODINA.
            If TImeKrsnk = "Extol" Then
                NazivBaze = PrefiksBaza + "EXT_Fin" + RbFirme.ToString + "_" + GODINA.ToString
            ElseIf TImeKrsnk = "BRALAREN" Then
                NazivBaze = PrefiksBaza + "BRALAREN_Fin" + RbFirme.ToString + "_" + GODINA.ToString
            Else
                NazivBaze = PrefiksBaza + "FinZ" + RbFirme.ToString + "_" + GODINA.ToString
            End If
            Dim WebServis As New Proizvodnja.RensaVia.FenmeFen
            Dim Credentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            WebServis.PreAuthenticate = True
            WebServis.Credentials = Credentials

            Dim vr As Object
            Dim vr1 As Object
            If PREKO_WEB_SERVISA = True Then
                WebServis.PreAuthenticate = True
                WebServis.Credentials = Credentials
                WebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' The web reply is compared as a string. "5" becomes vr = 5 and any other reply
                ' becomes vr = 0, so the web path reduces to exists or missing.
                vr1 = WebServis.BazaPostoji(NazivBaze, TConnStr)
                If vr1 <> "5" Then
                    vr = 0
                Else
                    vr = 5
                End If
            Else
                ' The local call returns its number directly, and only the test below interprets
                ' it.
                vr = DAcc.BazaPostojiLok(NazivBaze, TConnStr)
            End If

            FinPostoji = False
            ' A value of 0 or 1 means missing, and every other value means present. For example, a
            ' web reply of "5" gives vr = 5 and True, while a local result of 1 gives False.
            If vr = 0 Or vr = 1 Then
                FinPostoji = False
            Else
                FinPostoji = True
            End If

        Catch ex As Exception
            ' The message is shown and the function ends. The result stays Nothing, because the
            ' exception occurred before the result was set to a Boolean.
            MessageBox.Show(ex.Message)
        End Try
    End Function


End Module
