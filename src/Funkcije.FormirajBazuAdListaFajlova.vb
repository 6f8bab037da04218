' Sets up a database named by the caller with a ListaFajlova table, and checks the primary screen
' resolution. FormirajBazuAdListaFajlova builds two guarded T-SQL batches: one creates the
' database if it is missing, the next creates the table inside it. PREKO_WEB_SERVISA chooses
' whether each batch runs through the RensaVia.FenmeFen web service or through
' DAcc.obaviSQLkomanduLok, both given TConnStr. A result of 5 counts as success. ScreenResolution
' records the screen width in TScreenWidth and returns the resolution as text.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports C1.Win.C1TrueDBGrid
Imports C1.C1Excel
Imports System.Math
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports Proizvodnja.ZDekl
Imports Proizvodnja.Mats.MeniF
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Tar
Imports ICSharpCode.SharpZipLib.BZip2
Imports ICSharpCode.SharpZipLib.GZip
Imports System.Data.SqlTypes
Imports ADODB
Imports JRO
Imports C1.Win.C1Command
Imports C1.Win.C1Input
Imports System.Net

Partial Module Funkcije

    ''' <summary>
    ''' The database step must run before the table step, because the second batch switches to that
    ''' database with USE. If the database step fails, only a message is shown and the table step
    ''' still runs. If the table step fails, the method stops.
    ''' </summary>
    Public Sub FormirajBazuAdListaFajlova(ByVal TInit)

        Dim SQLKomStr As String
        Dim DEST_Inst_Str As String
        Dim rez As String

        Try

            ' Doubling ] keeps the name a single bracketed identifier, so a]b becomes [a]]b].
            Dim BazaIme As String = "[" & Replace(CStr(TInit), "]", "]]") & "]"
            ' Doubling the apostrophe makes the name safe inside a string literal, so O'X becomes
            ' O''X for the sysdatabases lookup.
            Dim BazaNaziv As String = Replace(CStr(TInit), "'", "''")

            ' The NOT EXISTS guard makes repeated calls harmless when the database already exists.
            DEST_Inst_Str = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & _
                       "WHERE Name = '" + BazaNaziv + "')" & vbCrLf & _
                       "BEGIN" & vbCrLf & _
                       "CREATE DATABASE " + BazaIme + "" & vbCrLf & _
                       "END"


            Dim CrdntlsWSCheck As New RensaVia.FenmeFen
            Dim SetCrdntlsWSCheck As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)

            CrdntlsWSCheck.PreAuthenticate = True
            CrdntlsWSCheck.Credentials = SetCrdntlsWSCheck

            Select Case PREKO_WEB_SERVISA
                Case True
                    CrdntlsWSCheck.PreAuthenticate = True
                    CrdntlsWSCheck.Credentials = SetCrdntlsWSCheck
                    CrdntlsWSCheck.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    rez = CrdntlsWSCheck.obaviSQLkomandu(DEST_Inst_Str, TConnStr)
                    ' The web service returns text, so success is compared with the string "5".
                    ' The local call is compared with the number 5.
                    If rez <> "5" Then
                        MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    End If
                Case Else

                    If DAcc.obaviSQLkomanduLok(DEST_Inst_Str, TConnStr) <> 5 Then
                        MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    End If

            End Select


            ' The sysobjects check means the table is created only once. Counter is the identity
            ' column and the clustered primary key. ID has no uniqueness constraint.
            SQLKomStr = "USE " + BazaIme + "" & vbCrLf & _
                    "IF NOT EXISTS (SELECT * FROM " + BazaIme + ".dbo.sysobjects " & _
                    "WHERE Name = 'ListaFajlova') " & _
                    "BEGIN" & vbCrLf & _
                    "CREATE TABLE ListaFajlova (" & _
                    "Counter bigint IDENTITY," & _
                    "ID BigInt," & _
                    "RBSort double precision," & _
                    "Tip Int," & _
                    "ModulTip Int," & _
                    "Modul NVarChar(10)," & _
                    "BIzvDir NVarChar(200)," & _
                    "BOdrDir NVarChar(200)," & _
                    "RBSortStr NVarChar(100)," & _
                    "CONSTRAINT [ID_Counter] PRIMARY KEY CLUSTERED" & _
                    "(Counter))" & "END"

            Select Case PREKO_WEB_SERVISA
                Case True
                    CrdntlsWSCheck.PreAuthenticate = True
                    CrdntlsWSCheck.Credentials = SetCrdntlsWSCheck
                    CrdntlsWSCheck.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Unlike the database step, a failure here ends the method, so nothing runs
                    ' after it.
                    If CrdntlsWSCheck.obaviSQLkomandu(SQLKomStr, TConnStr) <> "5" Then

                        MsgBox("Ne mogu formirati tablicu AdListaFajlova/ListaFajlova.")
                        Exit Sub
                    End If


                Case Else


                    If DAcc.obaviSQLkomanduLok(SQLKomStr, TConnStr) <> 5 Then
                        MsgBox("Ne mogu formirati tablicu AdListaFajlova/ListaFajlova.")
                        Exit Sub
                    End If


            End Select

        Catch ex As Exception
            ' Any exception from either step is shown as a message and then swallowed.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Besides returning text such as "800 X 600", this sets the module-level TScreenWidth as a
    ''' side effect.
    ''' </summary>
    Public Function ScreenResolution()

        Dim ScreenWidth As Integer
        Dim ScreenHeight As Integer
        ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        ScreenHeight = Screen.PrimaryScreen.Bounds.Height
        TScreenWidth = ScreenWidth
        Dim Rezolucija As String = ScreenWidth & " X " & ScreenHeight
        Dim Poruka As Object

        ' Only the width is tested. A screen of 1280x720 passes, while 800x600 shows the warning.
        ' The text is returned in both cases.
        If TScreenWidth < 1024 Then 'provera Rezolucije programa na toliko da ne bi slucajno nestao deo..
            Poruka = "Rezolucija vašeg ekrana je neodgovarajuća za Nordaza.net programe. (" & Rezolucija & ")" & Chr(13) & _
                                   "Podesite rezoluciju na najmanje 1024x768." & Chr(13) & "PODEŠAVANJE: Control Panel/Display/Settings/Screen resolution"
            MsgBox(Poruka, , "Nordaza")
        End If
        Return Rezolucija
    End Function

End Module
