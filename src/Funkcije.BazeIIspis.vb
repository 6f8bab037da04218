Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports System.Net
Imports System.IO
Imports C1.Win.C1TrueDBGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ionic.Zip
Imports Proizvodnja.Halper

Partial Module Funkcije
    ''' <summary>
    ''' Completes a partner name while the user types. Atekst1 keeps the typed prefix between
    ''' keystrokes; the first name in KupDobci(1 to MaxKD) that starts with it, ignoring case, fills
    ''' the box, and the completed tail stays selected. It returns True on a match and nothing on
    ''' the early exits.
    ''' </summary>
    Public Function DopuniText(Znak As Char, ZText As TextBox)
        On Error Resume Next
        ' An empty box starts a new prefix with this key.
        If Len(ZText.Text) <= 0 Then
            Atekst1 = Znak
            Exit Function
        End If
        ' For Backspace (Chr 8) or a dot, when the completed tail is selected the box is cut back
        ' to the text before the selection; otherwise the prefix only loses its last character.
        If Znak = Chr(8) Or Znak = "." Then
            If ZText.SelectedText <> "" Then
                ZText.Text = Left(Atekst1, ZText.SelectionStart)
                Atekst1 = ZText.Text
                SendKeys.Send("{END}")
                Exit Function
            Else
                Atekst1 = Left(ZText.Text, Len(ZText.Text) - 1)
                Exit Function
            End If
        End If

        If ZText.SelectedText = "" Then
            Atekst1 = Atekst1 & Znak
        Else
            ' When the whole text is selected, the key replaces it and starts a new prefix.
            If ZText.SelectedText = ZText.Text Then
                Atekst1 = Znak
            Else
                Atekst1 = Atekst1 & Znak
            End If
        End If

        Dim ipom, Pronadjen, IspravnaRijec
        Pronadjen = False
        For ipom = 1 To MaxKD
            ' For example, with the prefix ab and the names Abra and Abel in that order, Abra is
            ' taken, since the first match ends the search.
            If UCase(Atekst1) = UCase(Left(KupDobci(ipom), Len(Atekst1))) Then
                Pronadjen = True
                IspravnaRijec = KupDobci(ipom)
                Exit For
            Else
                Pronadjen = False
            End If
        Next ipom

        If Pronadjen = False Then Exit Function

        If ZText.SelectedText <> "" Then
            ZText.Text = Left(Atekst1, ZText.SelectionStart)
        End If

        If UCase(Atekst1) = UCase(Left(IspravnaRijec, Len(Atekst1))) Then
            ' The box keeps the user's own case for the typed part and takes the rest from the
            ' name, so ab with Abra becomes abra.
            ZText.Text = Atekst1 & Right(IspravnaRijec, Len(IspravnaRijec) - Len(Atekst1))
        Else
            ZText.Text = Atekst1
        End If

        Znak = ""
        ' The caret goes after the typed prefix and the completed tail is selected, so the next
        ' key overwrites it.
        ZText.SelectionStart = Len(Atekst1)
        ZText.SelectionLength = Len(IspravnaRijec) - 1
        Return Pronadjen
    End Function
    ''' <summary>
    ''' Fills KupDobci from index 1, one entry per row of pCl, and sets MaxKD to the number of rows;
    ''' an empty table gives MaxKD 0, and DopuniText then finds no name.
    ''' </summary>
    Public Sub PartnUPolje(pCl As DataTable)
        Dim Mr As DataRow
        Dim Pom1 As Object = 1
        For Each Mr In pCl.Rows
            KupDobci(Pom1) = CStr(Mr("Ime_partnera"))
            Pom1 = Pom1 + 1
        Next
        MaxKD = Pom1 - 1
    End Sub
    ''' <summary>
    ''' Runs a command like DAcc.obaviSQLkomanduLok but shows the error text itself. It returns 5 on
    ''' success, 0 on a SqlException and 1 on any other exception; the While body exits after one
    ''' pass.
    ''' </summary>
    Public Function obaviSQLkomanduPrivr(ByVal TekSqlString As String, ByVal T_CONNECTION_STRING As String) As Integer
        Dim Gotovo As Boolean = False

        Dim KonStr = T_CONNECTION_STRING
        Dim Sf = TekSqlString
        Dim Konekcija As SqlClient.SqlConnection
        Dim Komanda As SqlClient.SqlCommand
        Dim b As Integer
        Dim Gr As Boolean = True
        While Gr = True
            Try
                Konekcija = New SqlClient.SqlConnection(KonStr)
                Komanda = New SqlClient.SqlCommand(Sf, Konekcija)
                Konekcija.Open()
                Komanda.ExecuteNonQuery()

                Konekcija.Close()
                Gr = False
                b = 5
            Catch ex As SqlException
                MsgBox(ex.Message, vbCritical)
                b = 0
            Catch ex As Exception
                MsgBox(ex.Message, vbCritical)
                b = 1
            End Try
            Exit While
        End While
        Return b
    End Function
    ''' <summary>
    ''' Makes the image of each control placed directly on the form transparent; On Error Resume
    ''' Next passes over controls with no Image or no bitmap. Controls nested inside panels or group
    ''' boxes are not reached.
    ''' </summary>
    Public Sub SrediDugmadImages(frm As System.Windows.Forms.Form)
        On Error Resume Next
        Dim Ix As Object
        For Ix = 0 To frm.Controls.Count - 1
            Dim o = DirectCast(frm.Controls.Item(Ix).Image, Bitmap)
            o.MakeTransparent()
        Next
    End Sub
    ''' <summary>
    ''' In the demo nothing is shown. Otherwise the report file at PunoImeReporta must exist before
    ''' frmReport opens as a dialog, and the status window closes on both paths.
    ''' </summary>
    Public Sub stampajReportNaEkran(TOblikT)
        If DEMO = True Then
            MsgBox("U DEMO verziji nema štampanja.")
            Exit Sub
        End If
        Dim frstatus As New frmStatus
        frstatus.Show("Kreiram report ...")
        Dim frReport2 As New frmReport
        ' Backslashes become the platform's directory separator, so on Windows the path is
        ' unchanged.
        PunoImeReporta = PunoImeReporta.Replace("\"c, Path.DirectorySeparatorChar)
        If File.Exists(PunoImeReporta) = False Then
            MsgBox("Nema reporta." & vbCr & vbCr & "Nedostaje fajl:" & vbCr & "(" + PunoImeReporta + ")")
            frstatus.Close()
            Exit Sub
        Else
            ReportFormula = ReportFormula
            frReport2.ShowDialog()
            frReport2.Dispose()
            frstatus.Close()
        End If
    End Sub
    ''' <summary>
    ''' With STATDOZV 3 the method leaves without printing and without any message.
    ''' </summary>
    Public Sub stampajReportNaPapir(TOblik)
        If STATDOZV = 3 Then
            Exit Sub
        End If
        Dim frstatus As New frmStatus
        frstatus.Show("Kreiram report ...")
        Dim frReport2 As New frmReport
        PunoImeReporta = PunoImeReporta.Replace("\"c, Path.DirectorySeparatorChar)
        If File.Exists(PunoImeReporta) = False Then
            MsgBox("Nema reporta." & vbCr & vbCr & "Nedostaje fajl:" & vbCr & "(" + PunoImeReporta + ")")
            frstatus.Close()
            Exit Sub
        Else
            ReportFormula = ReportFormula

            Dim rpt = New ReportDocument
            rpt.Load(PunoImeReporta)
            ' The report takes its data from dsRPT and its row filter from ReportFormula, so both
            ' must be set before the call.
            rpt.SetDataSource(dsRPT)
            rpt.RecordSelectionFormula = ReportFormula
            ' This prints one copy, collated; start and end page 0 print every page, straight to
            ' the printer without a preview.
            rpt.PrintToPrinter(1, True, 0, 0)
            rpt.Close()
            rpt.Dispose()
            frstatus.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the Firme table of the database chosen by TImeKrsnk and adds a row numbered 1 named
    ''' Probna firma, then writes it back through the web service or directly.
    ''' </summary>
    Public Sub DodajProbnuFirmu()
        Dim p As DataRow
        Dim dst = New DataSet
        Dim TabeleCitanje() As String = New String(1) {}
        Dim NazivTabele() As String = New String(1) {}

        Dim Mydbase
        ' Two particular TImeKrsnk values get their own database name; every other value uses
        ' PrefiksBaza plus KnjigZ.
        If TImeKrsnk = "Extol" Then
            Mydbase = PrefiksBaza + "EXT_KnjigZ"
        ElseIf TImeKrsnk = "BRALAREN" Then
            Mydbase = PrefiksBaza + "BRALAREN_Knjig"
        Else
            Mydbase = PrefiksBaza + "KnjigZ"
        End If

        Dim MyWebServis = New Proizvodnja.RensaVia.FenmeFen()
        TabeleCitanje(1) = "SELECT * FROM Firme"

        NazivTabele(1) = "Firme"
        DAcc = New DataAccessLayer.DataAccess()

        Dim KonStrFirme
        If Authent = 1 Then
            KonStrFirme = "Server=" + ImeServera + _
            "; DataBase=" + Mydbase + _
            ";Integrated Security=SSPI"
        Else
            KonStrFirme = "Server=" + ImeServera + _
            "; DataBase=" + Mydbase + _
            ";User Id=" + LoginID + ";" + _
            "Password=" + Password + ";"
        End If

        ' citanje
        If PREKO_WEB_SERVISA = True Then
            Dim myCredential = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            MyWebServis.PreAuthenticate = True
            MyWebServis.Credentials = myCredential
            MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dst.Merge(MyWebServis.XMLDataSet(1, TabeleCitanje, NazivTabele, Mydbase, KonStrFirme))
        Else
            dst.Merge(DAcc.XMLDataSetLok(1, TabeleCitanje, NazivTabele, Mydbase, KonStrFirme))
        End If

        p = dst.Tables("Firme").NewRow()
        p("Rbr") = 1
        p("Naziv") = "Probna firma"

        dst.Tables("Firme").Rows.Add(p)
        p.EndEdit()
        If dst.HasChanges = True Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If PREKO_WEB_SERVISA = True Then
                Dim myCredential3 = New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                MyWebServis.PreAuthenticate = True
                MyWebServis.Credentials = myCredential3
                MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                MyWebServis.UpdateDst(TabeleCitanje(1), Mydbase, "Firme", dst, KonStrFirme)
            Else
                DAcc.UpdateDstLok(TabeleCitanje(1), Mydbase, "Firme", dst, KonStrFirme)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drops the named database. USE master moves the connection off it, SET SINGLE_USER WITH
    ''' ROLLBACK IMMEDIATE ends other sessions and rolls back their open transactions, and DROP
    ''' DATABASE removes it. GlobalGRESKA stays False only when this succeeds.
    ''' </summary>
    Public Sub BrisiBazu(ByVal ImeBazeB)
        Dim SqlKomanda As String
        Try
            GlobalGRESKA = False
            Dim ImeBazeTekst As String = Convert.ToString(ImeBazeB).Replace("'", "''")
            ' Quotes are doubled for the name as text and closing brackets inside the brackets, so
            ' a quote or bracket in the name stays part of it.
            Dim ImeBazeIdent As String = "[" & Convert.ToString(ImeBazeB).Replace("]", "]]") & "]"
            SqlKomanda = "USE master IF EXISTS (SELECT * FROM master..sysdatabases " & _
            "WHERE Name = '" + ImeBazeTekst + "')" & vbCrLf & _
            "ALTER DATABASE " + ImeBazeIdent + " " & _
            "SET SINGLE_USER WITH ROLLBACK IMMEDIATE " & _
            "DROP DATABASE " + ImeBazeIdent + ""

            Dim MyWebServis As New Proizvodnja.RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim myCredential3 As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                MyWebServis.PreAuthenticate = True
                MyWebServis.Credentials = myCredential3
                MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If MyWebServis.obaviSQLkomandu(SqlKomanda, TConnStr) <> "5" Then
                    GlobalGRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                ' This batch contains ALTER DATABASE and DROP DATABASE, so the local call clears
                ' the program's pooled connections before running it.
                If DAcc.obaviSQLkomanduLok(SqlKomanda, TConnStr) <> 5 Then
                    GlobalGRESKA = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            GlobalGRESKA = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the answer is 5. The web path treats any text other than 5 as
    ''' missing, and the local codes 0 (server unreachable) and 1 (no such database) both give
    ''' False.
    ''' </summary>
    Public Function BazaPostoji(ByVal ImeBaze)
        Dim GlobalGRESKA1 As Object = 0
        Dim fbaz
        Dim MyWebServis As New Proizvodnja.RensaVia.FenmeFen
        If PREKO_WEB_SERVISA = True Then
            Dim myCredential3 As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            MyWebServis.PreAuthenticate = True
            MyWebServis.Credentials = myCredential3
            MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

            Dim varPostoji As Object
            varPostoji = MyWebServis.BazaPostoji(ImeBaze, TConnStr)
            If varPostoji <> "5" Then
                GlobalGRESKA1 = 0
            Else
                GlobalGRESKA1 = 5
            End If
        Else
            GlobalGRESKA1 = DAcc.BazaPostojiLok(ImeBaze, TConnStr)
        End If
        If GlobalGRESKA1 = 0 Or GlobalGRESKA1 = 1 Then
            fbaz = False
        Else
            fbaz = True
        End If
        Return fbaz
    End Function
    ''' <summary>
    ''' Checks that the server in ImeServera answers by asking whether master exists; DataBase is
    ''' left empty in the connection string, so the login's default database is used.
    ''' </summary>
    Public Function ImaLiSQLServer()
        Dim T_CONNECTION_STRING As String = "Server=" + ImeServera + ";" & "DataBase=;"
        If Authent = 1 Then
            T_CONNECTION_STRING = T_CONNECTION_STRING + "Integrated Security=SSPI"
        Else
            T_CONNECTION_STRING = T_CONNECTION_STRING + "User Id=" + LoginID + ";" + _
        "Password=" + Password + ";"
        End If

        Dim SqlServerPostoji As Boolean
        If PREKO_WEB_SERVISA = True Then
            Dim MyWebServis As New Proizvodnja.RensaVia.FenmeFen()
            Dim myCredential3 As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            MyWebServis.PreAuthenticate = True
            MyWebServis.Credentials = myCredential3
            MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            Dim varPostoji As Object = MyWebServis.BazaPostoji("master", T_CONNECTION_STRING)
            If varPostoji <> "5" Then
                SqlServerPostoji = False
                ImaLiSQLServer = SqlServerPostoji
                ' On the web path, the returned value itself is shown to the user before the
                ' method returns False.
                MsgBox(varPostoji)
                Exit Function
            End If
            SqlServerPostoji = True
        Else
            Dim varPostoji As Object = DAcc.BazaPostojiLok("master", T_CONNECTION_STRING)
            If varPostoji = 0 Or varPostoji = 1 Then
                SqlServerPostoji = False
                Return SqlServerPostoji
            End If
            SqlServerPostoji = True
        End If
        Return SqlServerPostoji
    End Function
    ''' <summary>
    ''' Sends the command text DISCONNECT ALL over tcn; any result other than 5 shows the same
    ''' message the other routines use.
    ''' </summary>
    Public Sub OdSpoji(ByVal tcn)
        Dim SqlKomanda As String


        Try
            SqlKomanda = "DISCONNECT ALL"
            Dim MyWebServis As New Proizvodnja.RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim myCredential3 As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                MyWebServis.PreAuthenticate = True
                MyWebServis.Credentials = myCredential3
                MyWebServis.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                If MyWebServis.obaviSQLkomandu(SqlKomanda, tcn) <> "5" Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    Exit Sub
                End If
            Else
                If DAcc.obaviSQLkomanduLok(SqlKomanda, tcn) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Module
