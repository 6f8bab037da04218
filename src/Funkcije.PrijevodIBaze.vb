Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid

Imports System.Data.OleDb
Imports BHBut
Imports System.IO

Imports DataAccessLayer.DataAccess
Imports DataAccessLayer.TestEvvetiaDbDataSet
Imports DataAccessLayer.TestEvvetiaDbDataSetTableAdapters

Imports System.Web.Services.Protocols
Imports Proizvodnja.RensaVia.SqlQuery

Partial Module Funkcije


    ''' <summary>
    ''' Translates a piece of interface text through the in-memory Rjecnik table: a row is found by
    ''' exact match in the source-language column and its target-language column returned, otherwise
    ''' the cleaned input comes back.
    ''' </summary>
    Public Function PrevediRijec(ByVal TRijec As Object, ByVal fJezik As Object, _
    ByVal tJezik As Object) As Object
        Dim dtv As DataView
        Dim ps As Integer
        Dim PolaznaBaza, Lijevo, Desno As Object
        Dim i As Object
        Dim ProvjeriAmp As Boolean


        ' Before the dictionary is loaded the input is returned untouched, untrimmed and with any
        ' & still in it.
        If RJECNIKUCITAN = False Then
            PrevediRijec = TRijec
            Exit Function
        End If

        If TImeKrsnk = "Extol" Then
            PolaznaBaza = PrefiksBaza + "EXT_KnjigZ"
        Else
            If TImeKrsnk = "BRALAREN" Then
                PolaznaBaza = PrefiksBaza + "BRALAREN_Knjig"
            Else
                PolaznaBaza = PrefiksBaza + "KnjigZ"
            End If
        End If

        ' The target column name defaults to HRV, so a tJezik equal to none of the seven constants
        ' reads the Croatian column.
        Dim TZiF As Object = "HRV"
        If tJezik = HRV Then TZiF = "HRV"
        If tJezik = ENG Then TZiF = "ENG"
        If tJezik = GER Then TZiF = "GER"
        If tJezik = ITA Then TZiF = "ITA"
        If tJezik = ESP Then TZiF = "ESP"
        If tJezik = SLO Then TZiF = "SLO"
        If tJezik = ALB Then TZiF = "ALB"


        ' The source column is chosen the same way and becomes the sort key that Find searches.
        Dim odZiF As Object = "HRV"
        If fJezik = HRV Then odZiF = "HRV"
        If fJezik = ENG Then odZiF = "ENG"
        If fJezik = GER Then odZiF = "GER"
        If fJezik = ITA Then odZiF = "ITA"
        If fJezik = ESP Then odZiF = "ESP"
        If fJezik = SLO Then odZiF = "SLO"
        If fJezik = ALB Then odZiF = "ALB"

        ' Blank or whitespace-only text returns an empty string, not the input.
        If Trim(TRijec) = "" Then
            PrevediRijec = ""
            Exit Function
        End If


        ' Sorting on one column makes Find search that column for an exact value and return the
        ' row index, or -1.
        dtv = New DataView
        With dtv
            .Table = ZDekl.dsRjecnik.Tables("Rjecnik")
            .Sort = odZiF
            .RowFilter = ""
        End With

        Dim RijecRjecnik As Object

        ps = InStr(TRijec, "&")
        'Princip rada: Najprije se pozicioniramo na prvi znak "&" koji je vidljiv.
        'Zatim u Lijevo kopiramo sve znakove od prvog slovnog znaka do znaka ispred & znaka.
        'U Desno kopiramo sve znakove od & do kraja stringa.
        'Na ovaj način ćemo u Lijevo dobiti sve znakove od početka do & koje treba zamijeniti sa slovom
        'poslije & znaka i tako napraviti djelomičnu zamjenu već prevedenog stringa u Lijevo.
        ProvjeriAmp = False
        ' Only the first & is removed, and both lookup and fallback use the text without it:
        ' "&Spremi" gives ps 1, Lijevo "", Desno "Spremi", TRijec "Spremi"; in "A&&B" the second &
        ' stays.
        If ps <> 0 Then
            Lijevo = Left(TRijec, ps - 1)
            Desno = Right(TRijec, Len(TRijec) - ps)
            TRijec = Lijevo + Desno
        End If

        TRijec = Trim(TRijec)
        RijecRjecnik = TRijec
        i = dtv.Find(TRijec)

        ' A missing row, or a target cell that is DBNull or empty, falls back to the cleaned
        ' input: "  &Spremi " with no entry gives ps 3, then "  Spremi " and after Trim "Spremi".
        If i > -1 Then
            RijecRjecnik = dtv.Item(i)(TZiF)
        End If

        PrevediRijec = RijecRjecnik
        If IsDBNull(PrevediRijec) = True Then
            PrevediRijec = TRijec
        End If

        If PrevediRijec = "" Then
            PrevediRijec = TRijec
        End If


    End Function
    ''' <summary>
    ''' Translates by dictionary code rather than by text: the row is found in the Code column and
    ''' its bJezik column returned, else that row's HRV text, else rijec when no row has the code.
    ''' </summary>
    Public Function PrevediCode(ByVal rijec As Object, ByVal tCode As Object, _
    ByVal bJezik As Object) As Object
        Dim dtv As DataView
        Dim PolaznaBaza As Object
        Dim SourceConn As Object
        Dim TZiF As Object
        Dim HRV_Rjec As Object
        Dim Prijevod As Object



        If RJECNIKUCITAN = False Then
            PrevediCode = rijec
            Exit Function
        End If

        ' The knowledge database name depends on the client: Extol gets EXT_KnjigZ, BRALAREN gets
        ' BRALAREN_Knjig, all others KnjigZ, each after PrefiksBaza.
        If TImeKrsnk = "Extol" Then
            PolaznaBaza = PrefiksBaza + "EXT_KnjigZ"
        Else
            If TImeKrsnk = "BRALAREN" Then
                PolaznaBaza = PrefiksBaza + "BRALAREN_Knjig"
            Else
                PolaznaBaza = PrefiksBaza + "KnjigZ"
            End If
        End If

        If Authent = 1 Then
            SourceConn = "Server=" + ImeServera + _
             "; DataBase=" + PolaznaBaza + ";Integrated Security=SSPI"
        Else
            SourceConn = "Server=" + ImeServera + _
             "; DataBase=" + PolaznaBaza + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        ' The connection string is built only to ask TablicaPostoji whether that database holds
        ' Rjecnik; without it rijec is returned.
        If TablicaPostoji(PolaznaBaza, "Rjecnik", SourceConn) = False Then
            PrevediCode = rijec
            Exit Function
        End If

        TZiF = "HRV"
        If bJezik = HRV Then TZiF = "HRV"
        If bJezik = ENG Then TZiF = "ENG"
        If bJezik = GER Then TZiF = "GER"
        If bJezik = ITA Then TZiF = "ITA"
        If bJezik = ESP Then TZiF = "ESP"
        If bJezik = SLO Then TZiF = "SLO"
        If bJezik = ALB Then TZiF = "ALB"

        dtv = New DataView
        With dtv
            .Table = ZDekl.dsRjecnik.Tables("Rjecnik")
            ' The search still runs on ZDekl.dsRjecnik in memory; the database check above only
            ' decides whether to search.
            .Sort = "Code" 'ovo ovdje inace glasi TZiF
            .RowFilter = ""
        End With
        Prijevod = ""
        HRV_Rjec = ""
        Dim i As Object
        i = dtv.Find(tCode)
        ' A found code whose target cell is DBNull gives Prijevod "" and then the row's HRV text;
        ' an unknown code gives rijec.
        If i > -1 Then
            Prijevod = dtv.Item(i)(TZiF)
            HRV_Rjec = dtv(i).Item("HRV")
        Else
            HRV_Rjec = rijec
        End If

        If IsDBNull(Prijevod) = True Then
            Prijevod = ""
        End If

        If Prijevod = "" Then
            Prijevod = HRV_Rjec
        End If

        PrevediCode = Prijevod

    End Function

    ''' <summary>
    ''' Translates from Croatian into the current JEZIK through PrevediRijec; the database routines
    ''' below use it for their messages.
    ''' </summary>
    Public Function prc(ByVal tekst As Object) As Object
        prc = PrevediRijec(tekst, HRV, JEZIK)

    End Function


    ''' <summary>
    ''' Takes a database offline through master; rollback immediate rolls back other connections'
    ''' open transactions instead of waiting. DAcc is replaced by a new DataAccess on each call.
    ''' </summary>
    Public Sub OtkopcajBazu(ByVal ImeBaze As Object)

        DAcc = New DataAccessLayer.DataAccess

        Dim NewQuery As String
        ' The name is escaped twice, ] as ]] for the bracketed identifier and ' as '' for the exec
        ' string literal that Chr(39) closes: a]b'c becomes [a]]b''c].
        NewQuery = "USE master BEGIN" + Chr(13) + Chr(10) & _
        "exec('alter database [" + Replace(Replace(ImeBaze, "]", "]]"), "'", "''") + "] set offline with rollback immediate; " + Chr(39) + ")" & _
        "END"

        Dim wsSrv As New RensaVia.FenmeFen
        If PREKO_WEB_SERVISA = True Then

            Dim MyCredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            wsSrv.PreAuthenticate = True
            wsSrv.Credentials = MyCredentials

            wsSrv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

            If wsSrv.obaviSQLkomandu(NewQuery, TConnStr) <> "5" Then
                MsgBox(prc("Restauriranje neuspešno."))
            End If
        Else

            If DAcc.obaviSQLkomanduLok(NewQuery, TConnStr) <> 5 Then
                MsgBox(prc("Restauriranje neuspešno."))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of OtkopcajBazu that brings the named database back online, with the same
    ''' escaping and the same success check of 5.
    ''' </summary>
    Public Sub SpojiBazu(ByVal ImeBaze As Object)

        DAcc = New DataAccessLayer.DataAccess

        Dim NewQuery As String
        NewQuery = "USE master BEGIN" + Chr(13) + Chr(10) & _
        "exec('alter database [" + Replace(Replace(ImeBaze, "]", "]]"), "'", "''") + "] set online with rollback immediate; " + Chr(39) + ")" & _
        "END"

        Dim wsSrv As New RensaVia.FenmeFen
        If PREKO_WEB_SERVISA = True Then

            Dim MyCredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            wsSrv.PreAuthenticate = True
            wsSrv.Credentials = MyCredentials

            wsSrv.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

            If wsSrv.obaviSQLkomandu(NewQuery, TConnStr) <> "5" Then
                MsgBox(prc("Restauriranje neuspješno."))
            End If
        Else

            If DAcc.obaviSQLkomanduLok(NewQuery, TConnStr) <> 5 Then
                MsgBox(prc("Restauriranje neuspješno."))
            End If
        End If
    End Sub


    ''' <summary>
    ''' True in demo mode or when VRZ_SIFRAPDV2 is set, False when STATDOZV is 3; otherwise it looks
    ''' for adpdvn.evvetia one level above the system directory and answers True without a dialog if
    ''' the file is there.
    ''' </summary>
    Public Function KontrolaPDVSifreN() As Object
        If DEMORENT = True Then
            KontrolaPDVSifreN = True
            Exit Function
        End If

        If VRZ_SIFRAPDV2 = True Then
            KontrolaPDVSifreN = True
            Exit Function
        End If

        If STATDOZV = 3 Then
            KontrolaPDVSifreN = False
            Exit Function
        End If
        KontrolaPDVSifreN = False

        Dim strDirectory As Object
        strDirectory = System.IO.Path.GetDirectoryName(Environment.SystemDirectory)

        If System.IO.File.Exists(strDirectory + "\" + "adpdvn.evvetia") = False Then
            Dim intFrmUpisiSifruZaPDV As New frmUpisiSifruZaPDVN
            ' The dialog is modal; PONISTI is read only after it closes and is disposed, True
            ' there giving a False result.
            intFrmUpisiSifruZaPDV.ShowDialog()
            intFrmUpisiSifruZaPDV.Dispose()

            If PONISTI = True Then
                KontrolaPDVSifreN = False
            Else
                KontrolaPDVSifreN = True
            End If

        Else
            KontrolaPDVSifreN = True
        End If

    End Function
    ''' <summary>
    ''' Renames a table inside TBAZA with sp_rename; it overwrites the shared TConnStr with a
    ''' connection to TBAZA, so later routines that send TConnStr, such as ProsiriPolje or
    ''' OtkopcajBazu, get this connection too.
    ''' </summary>
    Public Sub PreimenujTablu(ByVal TBAZA As Object, ByVal StaroIme As Object, ByVal NovoIme As Object)
        'NAJPRIJE OTKRIJMO KOJI NI BAZE ODABRANA
        Dim txtUpit As String

        'UKOLIKO BAZA NE POSTOJI, IZLAZIMO ODMAH IZ RUTINE
        If BazaPostoji(TBAZA) = False Then Exit Sub

        If Authent = 1 Then
            TConnStr = "Server=" + ImeServera + _
            "; DataBase=" + TBAZA + ";Integrated Security=SSPI"
        Else
            TConnStr = "Server=" + ImeServera + _
            "; DataBase=" + TBAZA + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
        End If

        ' A missing database or a table TablicaPostoji does not find ends the routine with no
        ' message.
        If TablicaPostoji(StaroIme, TBAZA, TConnStr) = False Then Exit Sub

        ' The database name is bracketed with ] doubled and both table names quoted with '
        ' doubled, so Ra'd is sent as 'Ra''d'.
        txtUpit = "USE [" & Replace(TBAZA, "]", "]]") & "]" & Chr(13) + Chr(10) & "BEGIN" & Chr(13) + Chr(10) & _
        "EXEC sp_rename '" + Replace(StaroIme, "'", "''") + "', '" + Replace(NovoIme, "'", "''") + "' " & "END"

        If ZDekl.PREKO_WEB_SERVISA = True Then
            Dim MyCredentials As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = MyCredentials

            ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"


            If ws.obaviSQLkomandu(txtUpit, TConnStr) <> "5" Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Exit Sub
            End If
        Else
            If DAcc.obaviSQLkomanduLok(txtUpit, TConnStr) <> 5 Then
                MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same checks as KontrolaPDVSifreN, driven instead by VRZ_SIFRAPDV3, the file adpdv3.evvetia
    ''' and the frmUpisiSifruZaPDVN3 dialog.
    ''' </summary>
    Public Function KontrolaPDVSifre3() As Object
        If DEMORENT = True Then
            KontrolaPDVSifre3 = True
            Exit Function
        End If

        If VRZ_SIFRAPDV3 = True Then
            KontrolaPDVSifre3 = True
            Exit Function
        End If

        If STATDOZV = 3 Then
            KontrolaPDVSifre3 = False
            Exit Function
        End If
        KontrolaPDVSifre3 = False

        Dim strDirectory As Object
        strDirectory = System.IO.Path.GetDirectoryName(Environment.SystemDirectory)

        If System.IO.File.Exists(strDirectory + "\" + "adpdv3.evvetia") = False Then
            Dim intFrmUpisiSifruZaPDV As New frmUpisiSifruZaPDVN3
            intFrmUpisiSifruZaPDV.ShowDialog()
            intFrmUpisiSifruZaPDV.Dispose()

            If PONISTI = True Then
                KontrolaPDVSifre3 = False
            Else
                KontrolaPDVSifre3 = True
            End If

        Else
            KontrolaPDVSifre3 = True
        End If

    End Function

    ''' <summary>
    ''' Returns True when any display column in the first split of the late-bound grid has a
    ''' DataField equal to naziv; On Error Resume Next keeps errors from reaching the caller.
    ''' </summary>
    Function ColumnExists(ByVal Tbgd As Object, ByVal naziv As Object) As Object
        Dim ColumnReturn As Object
        Dim DisplayColumnObject As C1DisplayColumn

        ColumnReturn = False
        On Error Resume Next
        For Each DisplayColumnObject In Tbgd.Splits(0).DisplayColumns
            If DisplayColumnObject.DataColumn.DataField = naziv Then
                ColumnReturn = True
            End If
        Next

        ColumnExists = ColumnReturn

    End Function

End Module
