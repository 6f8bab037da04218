' Creates SQL Server databases, tables and columns on demand, each only when it is not already
' there. Every public routine builds one T-SQL batch guarded by IF NOT EXISTS, quoting names
' through SqlIme and text through SqlLiteral. PREKO_WEB_SERVISA then decides whether the batch
' runs through the FenmeFen web service or locally through DAcc. A reply other than 5 is shown in
' a message box, and any exception is caught and shown too, so callers get no error back. Because
' each step checks first, the routines can be called again without harm, in the order database,
' table, column.
Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports DataAccessLayer
Partial Module Funkcije

    ''' <summary>
    ''' Runs the batches locally when PREKO_WEB_SERVISA is False, and is shared by all routines in
    ''' the module.
    ''' </summary>
    Private WithEvents DAcc As New DataAccess()
    Dim ws As New RensaVia.FenmeFen

    Public Function Test(ByVal rijec) As Object
        ' rijec is untyped, so + joins strings when it holds text; for example "ab" gives "abAAA".
        rijec = rijec + "AAA"
        Return (rijec)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a T-SQL string literal; for example
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlLiteral(ByVal vrijednost As Object) As String
        Return Replace(CStr(vrijednost), "'", "''")
    End Function

    ''' <summary>
    ''' Wraps a name in brackets and doubles any closing bracket inside it; for example a]b becomes
    ''' [a]]b].
    ''' </summary>
    Private Function SqlIme(ByVal ime As Object) As String
        Return "[" & Replace(CStr(ime), "]", "]]") & "]"
    End Function

    Public Sub DodajBazu(ByVal TBAZA)
        Try
            Dim strWhereBaza As Object
            ' The trailing parenthesis closes the "(SELECT" that the batch below opens.
            strWhereBaza = "WHERE Name = '" + SqlLiteral(TBAZA) + "')"
            Dim strBaza As Object
            strBaza = "CREATE DATABASE " + SqlIme(TBAZA)
            Dim SQL As String
            ' The name is looked up in master..sysdatabases, so CREATE DATABASE runs only for a
            ' database that is not listed there.
            SQL = "IF NOT EXISTS (SELECT * FROM master..sysdatabases " & strWhereBaza & vbCrLf & "BEGIN" & vbCrLf & strBaza & vbCrLf & "END"
            Dim IP As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As System.Net.NetworkCredential = _
                New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                IP.PreAuthenticate = True
                IP.Credentials = nc

                IP.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' The web service returns its result as text, so "5" is compared as a string here,
                ' while the local path below compares a number.
                Dim odgovor As String = IP.obaviSQLkomandu(SQL, TConnStr)
                If odgovor <> "5" Then
                    MsgBox("Greska sa SQL serverom " + odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, TConnStr) <> 5 Then
                    MsgBox("Greska sa SQL serverom")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub DodajTablicu(ByVal TBAZA, ByVal TTablica)
        Try
            ' If the database does not exist, the routine returns silently, with no message.
            If BazaPostoji(TBAZA) = False Then Exit Sub
            Dim SQL As String
            ' USE switches to the target database. The table is created only when sysobjects has
            ' no user table (type 'u') of that name, and it gets one placeholder column, Prvi,
            ' because CREATE TABLE needs at least one column.
            SQL = "USE " _
              & SqlIme(TBAZA) _
              & vbCrLf _
              & "IF NOT EXISTS (SELECT * FROM " + SqlIme(TBAZA) + ".dbo.sysobjects " _
              & "WHERE Name = '" + SqlLiteral(TTablica) + "' " _
              & "AND TYPE = 'u')" _
              & vbCrLf & "BEGIN" _
              & vbCrLf & "CREATE TABLE " + SqlIme(TTablica) _
              & "(" & "Prvi Int NOT NULL)" _
              & vbCrLf & "END"
            Dim IP As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As System.Net.NetworkCredential = _
                New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                IP.PreAuthenticate = True
                IP.Credentials = nc

                IP.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = IP.obaviSQLkomandu(SQL, TConnStr)
                If odgovor <> "5" Then
                    MsgBox(odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub DodajPolje(ByVal TBAZA, ByVal TTablica, ByVal TPolje, ByVal TTip)
        Try
            Dim strWhereBaza As Object
            strWhereBaza = ""
            ' Authent 1 selects Windows authentication, and any other value uses LoginID and
            ' Password. This connection string serves only the DoesFieldExist check, while the
            ' batch itself goes through TConnStr.
            If Authent = 1 Then
                strWhereBaza = "Server=" + ImeServera + "; DataBase=" + TBAZA + ";Integrated Security=SSPI"
            Else
                strWhereBaza = "Server=" + ImeServera + "; DataBase=" + TBAZA + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If
            If DoesFieldExist(TTablica, TPolje, strWhereBaza) = True Then
                Exit Sub
            End If
            Dim SQL As String
            ' ALTER TABLE sits inside exec('...'), so names are bracketed first and then
            ' quote-doubled, and exec strips one level of quotes. For example, a'b appears as
            ' [a''b] in the batch and runs as [a'b]. TTip is inserted unchanged as the column
            ' type.
            SQL = "USE " _
              & SqlIme(TBAZA) _
              & vbCrLf _
              & "IF NOT EXISTS (SELECT 1 FROM syscolumns " _
            & "WHERE id=object_id('" _
            + SqlLiteral(TTablica) _
            + "')" & "AND NAME = '" _
            + SqlLiteral(TPolje) _
            + "')" _
            & vbCrLf & "BEGIN" _
            & vbCrLf & "exec('ALTER TABLE [dbo]." + SqlLiteral(SqlIme(TTablica)) + " ADD " _
            & SqlLiteral(SqlIme(TPolje)) + " " _
            + TTip + "')" _
            & "END"
            Dim IP As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As System.Net.NetworkCredential = _
                New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                IP.PreAuthenticate = True
                IP.Credentials = nc

                IP.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = IP.obaviSQLkomandu(SQL, TConnStr)
                If odgovor <> "5" Then
                    MsgBox(odgovor)
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SQL, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub DodajPoljePrimaryKey(ByVal TBAZA, ByVal TTablica, ByVal TPoljeConstr, ByVal TPolje)
        Try

            Dim SQL As String
            ' Adds the column as bigint IDENTITY and then a clustered primary key named
            ' TPoljeConstr on it, and skips both when the column already exists. Each ALTER runs
            ' in its own exec, so the second one is compiled only after the first has added the
            ' column.
            SQL = "USE " _
                 & SqlIme(TBAZA) _
                 & vbCrLf _
                 & "IF NOT EXISTS (SELECT 1 FROM syscolumns " _
               & "WHERE id=object_id('" _
               + SqlLiteral(TTablica) _
               + "')" & "AND NAME = '" _
               + SqlLiteral(TPolje) _
               + "')" _
               & vbCrLf & "BEGIN" _
               & vbCrLf & "exec('ALTER TABLE [dbo]." + SqlLiteral(SqlIme(TTablica)) + " ADD " _
               & SqlLiteral(SqlIme(TPolje)) + " " _
               + "bigint IDENTITY" + "')" _
               & "exec('ALTER TABLE [dbo]." + SqlLiteral(SqlIme(TTablica)) + " ADD CONSTRAINT " + SqlLiteral(SqlIme(TPoljeConstr)) + " PRIMARY KEY CLUSTERED (" _
            + SqlLiteral(SqlIme(TPolje)) + ")" + "')" _
            & " END"
            Dim IP As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As System.Net.NetworkCredential = _
                New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                IP.PreAuthenticate = True
                IP.Credentials = nc

                IP.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                Dim odgovor As String = IP.obaviSQLkomandu(SQL, TConnStr)
                If odgovor <> "5" Then
                    MsgBox(odgovor)
                End If
            Else
                ' The outcome check matches the other routines, but a failure here shows a fixed
                ' message without the server's details.
                If DAcc.obaviSQLkomanduLok(SQL, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


End Module
