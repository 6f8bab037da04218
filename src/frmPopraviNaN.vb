' Finds cells whose text reads as NaN or a similar non-number in SQL Server tables and sets them
' to 0. btnIspitaj checks one table named on the form and shows the last bad cell in labels.
' Button1 then zeroes that cell through IspraviPodatak. btnIspitajPopravi lists the tables of the
' database picked in ComboBox1 with UcitajTabliceIzBaze, then runs IspitajTablicu on each; that
' method zeroes every matching cell and adds to BrojGrešaka. Loads and updates go through the
' FenmeFen web service when PREKO_WEB_SERVISA is True and through DataAccess otherwise, using
' connection strings from SastaviConnStr.
Imports System.Xml.XPath

Imports System.Data
Imports System.Data.SqlClient

Public Class frmPopraviNaN
    ''' <summary>
    ''' Holds the connection string for the database being loaded or updated; SastaviConnStr
    ''' rebuilds it before each call that uses it.
    ''' </summary>
    Dim TConnStr2

    ''' <summary>
    ''' Shared service proxy for loading tables; IspraviPodatak declares its own local proxy instead
    ''' of this one.
    ''' </summary>
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Dim TTablicaP = ""
    Dim TIdbP = ""
    Dim TBazaP = ""
    Dim gBaza = ""
    Dim ImeBazeG = ""
    ''' <summary>
    ''' Count of table names UcitajTabliceIzBaze stored, so btnIspitajPopravi walks slots 1 to UkBr.
    ''' </summary>
    Dim UkBr
    ''' <summary>
    ''' Slots from 1 up are used and index 0 stays empty. UcitajTabliceIzBaze fills one slot per
    ''' table and grows the arrays when needed.
    ''' </summary>
    Dim StrSQLP(100) As String
    Dim ImenaTablica(100) As String
    ''' <summary>
    ''' Grows across runs of btnIspitajPopravi and goes back to 0 only when the ComboBox1 selection
    ''' changes.
    ''' </summary>
    Dim BrojGrešaka = 0

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The cell fixed is the one btnIspitaj last put into lblTNazivPolja and lblTID, so
        ' btnIspitaj has to run first.
        IspraviPodatak(txtBaza.Text, TextBox1.Text, lblTNazivPolja.Text, lblTID.Text)
    End Sub

    Private Sub frmPopraviNaN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtBaza.Text = IMEMDB
        Dim IImeKnjigovodstvo
        IImeKnjigovodstvo = PrefiksBaza + "KnjigZ"
        ' The accounting database name gets the EXT_ form only when TImeKrsnk is "Primjer";
        ' otherwise it stays PrefiksBaza + "KnjigZ".
        If TImeKrsnk <> "Primjer" Then
            IImeKnjigovodstvo = PrefiksBaza + "KnjigZ"
        Else
            IImeKnjigovodstvo = PrefiksBaza + "EXT_KnjigZ"
        End If

        ' These four databases are the choices for a full check, with IMEMDB preselected.
        ComboBox1.Items.Add(IMEMDB)
        ComboBox1.Items.Add(IMELISTMDB)
        ComboBox1.Items.Add(IMEUIMDB)
        ComboBox1.Items.Add(IImeKnjigovodstvo)
        ComboBox1.Text = IMEMDB

        lblGreske.Text = ""
        lblTTablica.Text = ""
        lblTNazivPolja2.Text = ""

        Prevedi(Me, 0, JEZIK)

    End Sub

    Private Sub btnIspitaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIspitaj.Click
        Try
            TBazaP = txtBaza.Text
            TTablicaP = TextBox1.Text
            TIdbP = TextBox2.Text

            ' Only slot 1 is filled, with the single table typed in TextBox1.
            StrSQLP(1) = "SELECT * FROM " + ImeUZagradama(CStr(TTablicaP))
            ImenaTablica(1) = CStr(TTablicaP)

            TConnStr2 = SastaviConnStr(CStr(TBazaP))
            DodajTableAdres.DAcc = New DataAccessLayer.DataAccess
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + Proizvodnja.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Merge adds the loaded rows to whatever dsPopraviNaN already holds, and this form
                ' never clears it.
                dsPopraviNaN.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                dsPopraviNaN.Merge(DodajTableAdres.DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If

            Dim BNPostoji = False

            ' Columns are walked outermost, so the labels end up showing the last "NaN" of the
            ' last column that has one. Every row must have Idb and Counter columns; otherwise the
            ' exception goes to the Catch message.
            For Each col As System.Data.DataColumn In dsPopraviNaN.Tables(TTablicaP).Columns
                Dim tmpRead = ""
                tmpRead = col.ColumnName
                For Each row As System.Data.DataRow In dsPopraviNaN.Tables(TTablicaP).Rows
                    Dim statust
                    Dim tmpID, tmpIdb

                    statust = row(col)

                    If statust.ToString = "NaN" Then
                        tmpIdb = row("Idb")
                        tmpID = row("Counter")
                        BNPostoji = True

                        lblTNazivPolja.Text = tmpRead
                        lblTID.Text = tmpID.ToString
                    End If
                Next
            Next

            If BNPostoji = False Then
                MsgBox("U toj tablici nema grešaka.")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub IspraviPodatak(ByVal CBaza, ByVal CTablica, ByVal CPolje, ByVal CCounter)
        Try
            TConnStr2 = SastaviConnStr(CStr(CBaza))
            ' For table a]b, field X and lblTID "7" this gives: Update [a]]b] set [X] = 0 where
            ' Counter = 7. The row comes from lblTID, not from CCounter.
            Dim Read_str = "Update " + ImeUZagradama(CStr(CTablica)) + " set " & ImeUZagradama(CStr(CPolje)) & " = 0 where Counter = " + lblTID.Text

            DodajTableAdres.DAcc = New DataAccessLayer.DataAccess
            Dim ws As New RensaVia.FenmeFen
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + Proizvodnja.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Any result other than 5 is reported as a SQL server error and ends the sub.
                If ws.obaviSQLkomandu(Read_str, TConnStr2) <> 5 Then
                    MsgBox("Greska sa SQL serverom")
                    Exit Sub
                End If
            Else
                If DodajTableAdres.DAcc.obaviSQLkomanduLok(Read_str, TConnStr2) <> 5 Then
                    MsgBox("Greska sa SQL serverom")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Sub UcitajTabliceIzBaze()
        dsDataset.Clear()
        ' information_schema.tables lists the tables and views of the catalog named by ImeBazeG.
        Dim Read_str1 = "select * from information_schema.tables"

        ' TConnStr is pointed at the database checked; the program's own is put back at the end.
        Dim StariConnStr = TConnStr
        TConnStr = SastaviConnStr(CStr(ImeBazeG))

        Dim SqLConnection1 As SqlConnection
        Dim command1 As SqlCommand
        Dim i

        SqLConnection1 = New SqlConnection(TConnStr)
        command1 = New SqlCommand(Read_str1, SqLConnection1)
        Dim reader1 As SqlDataReader = Nothing

        Try
            SqLConnection1.Open()
            reader1 = command1.ExecuteReader()

            i = 1
            Dim imeTablice1 As String

            While reader1.Read()
                imeTablice1 = Trim(reader1("Table_name").ToString)
                ' Only these two names are skipped; every other name is stored.
                If imeTablice1 <> "sysconstraints" And imeTablice1 <> "syssegments" Then
                    ' Arrays grow by doubling. When i reaches 101 with an upper bound of 100, both
                    ' arrays are resized to 202 and keep the names already stored.
                    If CInt(i) > UBound(StrSQLP) Then
                        ReDim Preserve StrSQLP(CInt(i) * 2)
                        ReDim Preserve ImenaTablica(CInt(i) * 2)
                    End If
                    StrSQLP(CInt(i)) = "SELECT * FROM " + ImeUZagradama(imeTablice1)
                    ImenaTablica(CInt(i)) = imeTablice1
                    i = i + 1
                End If

            End While
            ' i ends one past the last slot used. Three names give i = 4 and UkBr = 3, while no
            ' names give 0, so the loop in btnIspitajPopravi does not run.
            UkBr = i - 1
        Finally
            If reader1 IsNot Nothing Then reader1.Close()
            SqLConnection1.Close()
            TConnStr = StariConnStr
        End Try
    End Sub

    Private Sub btnIspitajPopravi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIspitajPopravi.Click
        ImeBazeG = ComboBox1.Text
        UcitajTabliceIzBaze()

        For I = 1 To UkBr
            lblTTablica.Text = ImenaTablica(I)
            ' Refresh repaints the label right away, so the current table name shows while this
            ' loop holds the UI thread.
            lblTTablica.Refresh()
            IspitajTablicu(ImeBazeG, ImenaTablica(I))
        Next

        lblTTablica.Text = ""

        If BrojGrešaka > 0 Then
            lblGreske.Text = "Ispravljeno " & BrojGrešaka.ToString & " grešaka"
        Else
            lblGreske.Text = "U ovoj bazi nije bilo grešaka."
        End If
    End Sub

    Public Sub IspitajTablicu(ByVal cBaza2, ByVal cTablica2)
        Try
            TBazaP = cBaza2
            TTablicaP = cTablica2
            TIdbP = TextBox2.Text

            ' Slot 1 is rewritten with the current table. btnIspitajPopravi's loop is already past
            ' slot 1, so the names it still has to read stay intact.
            StrSQLP(1) = "SELECT * FROM " + ImeUZagradama(CStr(TTablicaP))
            ImenaTablica(1) = CStr(TTablicaP)

            TConnStr2 = SastaviConnStr(CStr(TBazaP))
            DodajTableAdres.DAcc = New DataAccessLayer.DataAccess
            If PREKO_WEB_SERVISA = True Then
                Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)

                ws.PreAuthenticate = True
                ws.Credentials = nc
                ws.Url = "http://" + Proizvodnja.IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsPopraviNaN.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, TBazaP, TConnStr2))
            Else
                dsPopraviNaN.Merge(DodajTableAdres.DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, TBazaP, TConnStr2))
            End If

            Dim BNPostoji = False

            For Each col As System.Data.DataColumn In dsPopraviNaN.Tables(TTablicaP).Columns
                Dim tmpRead = ""
                tmpRead = col.ColumnName
                For Each row As System.Data.DataRow In dsPopraviNaN.Tables(TTablicaP).Rows
                    Dim statust
                    Dim tmpID

                    statust = row(col)

                    ' Four texts count as bad here, against only "NaN" in btnIspitaj. Each match
                    ' is zeroed and counted at once, so one row can add several to BrojGrešaka.
                    If statust.ToString = "NaN" Or statust.ToString = "+beskonačnost" Or statust.ToString = "-beskonačnost" Or _
                    statust.ToString = "PNull-Null" Then
                        tmpID = row("Counter")
                        BNPostoji = True

                        lblTNazivPolja2.Text = tmpRead
                        lblTID.Text = tmpID.ToString

                        ' IspraviPodatak builds its WHERE from lblTID, which was set to this row's
                        ' Counter just above.
                        IspraviPodatak(cBaza2, TTablicaP, tmpRead, tmpID)
                        BrojGrešaka += 1
                    End If
                Next
            Next

            lblTNazivPolja2.Text = ""

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function ImeUZagradama(ByVal ime As String) As String
        ' Wraps the name in square brackets and doubles any "]" so SQL Server reads it as one
        ' identifier, for example "a]b" becomes "[a]]b]".
        Return "[" + Replace(ime, "]", "]]") + "]"
    End Function

    Private Function SastaviConnStr(ByVal baza As String) As String
        Dim csb As New SqlConnectionStringBuilder()
        csb.DataSource = CStr(ImeServera)
        csb.InitialCatalog = baza
        ' Authent = 1 uses the Windows login; any other value uses LoginID and Password as a SQL
        ' login.
        If Authent = 1 Then
            csb.IntegratedSecurity = True
        Else
            csb.UserID = CStr(LoginID)
            csb.Password = CStr(Password)
        End If
        Return csb.ConnectionString
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Clears the result text and count so the next full check of the newly chosen database
        ' starts from zero.
        lblGreske.Text = ""
        BrojGrešaka = 0
    End Sub

End Class
