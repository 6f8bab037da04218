Imports System.Data.OleDb
Imports System.Net

''' <summary>
''' Copies into the current list the articles of an old Nordaza program's Access database (*.mdb)
''' whose Sifra is not yet in the list. frmUcitListPartnAd does the same for partners.
''' </summary>
Public Class frmUcitListArtAd
    ''' <summary>
    ''' Created only when the save goes to the database directly instead of through the web service.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Table and key name are Protected, and PostaviNoviRed is Overridable, so a derived form can
    ''' reuse the copy for another list.
    ''' </summary>
    Protected Tablica As String = "Roba"
    Protected Kljuc As String = "Sifra"

    Private Sub frmUcitListArtAd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnPromeniDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPromeniDir.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Access (*.mdb)|*.mdb"
        ' The chosen path is kept in lblDir, which btnPrekopiraj checks and opens.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then lblDir.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Reads the whole table from the chosen file and loads the current list. It adds only the rows
    ''' whose key is new, then saves through the web service or locally.
    ''' </summary>
    Private Sub btnPrekopiraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrekopiraj.Click
        If Not IO.File.Exists(lblDir.Text) Then
            MsgBox(prc("Taj direktorij / fajl ne postoje."))
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim Stara As New DataTable
            Dim csb As New OleDbConnectionStringBuilder
            ' The provider follows the process bitness: ACE under 64-bit, Jet under 32-bit.
            csb.Provider = If(Environment.Is64BitProcess, "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0")
            csb.DataSource = lblDir.Text
            Using da As New OleDbDataAdapter("SELECT * FROM " & Tablica, csb.ConnectionString)
                da.Fill(Stara)
            End Using

            Dim StrSQL As String = "SELECT * FROM " & Tablica
            Dim TConnStr3 As String
            If Authent = 1 Then
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
            Else
                TConnStr3 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If
            Dim ds As New DataSet
            RefreshTable(ds, Tablica, TConnStr3, IMELISTMDB, StrSQL)
            Dim Nova As DataTable = ds.Tables(Tablica)
            If Nova Is Nothing Then
                MsgBox(prc("Ne mogu učitati listu."))
                Exit Sub
            End If

            ' Keys are compared as strings, so a numeric 12 in one table and the text "12" in the
            ' other count as the same item.
            Dim Postoje As New HashSet(Of String)
            For Each r As DataRow In Nova.Rows
                Postoje.Add(r(Kljuc).ToString)
            Next
            Dim Broj As Integer = 0
            For Each r As DataRow In Stara.Rows
                ' Rows with a null key or a key already in the list are skipped. Each copied key
                ' is added to the set, so a key repeated in the old file is copied once.
                If IsDBNull(r(Kljuc)) OrElse Postoje.Contains(r(Kljuc).ToString) Then Continue For
                Dim Novi As DataRow = Nova.NewRow()
                For Each col As DataColumn In Stara.Columns
                    ' Counter is never copied, and columns missing from the new table are ignored.
                    If col.ColumnName <> "Counter" AndAlso Nova.Columns.Contains(col.ColumnName) Then Novi(col.ColumnName) = r(col)
                Next
                PostaviNoviRed(Nova, Novi)
                Nova.Rows.Add(Novi)
                Postoje.Add(r(Kljuc).ToString)
                Broj += 1
                lblRB.Text = Broj.ToString
                lblRB.Refresh()
            Next

            ' When nothing new was found, no update is sent.
            If Broj = 0 Then
                MsgBox(prc("U toj bazi nema novih stavki za kopiranje."))
                Exit Sub
            End If
            If PREKO_WEB_SERVISA = True Then
                Dim ws As New RensaVia.FenmeFen
                ws.PreAuthenticate = True
                ws.Credentials = New NetworkCredential(CStr(CrdntKorisnIme), CStr(CrdntLozinka))
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQL, IMELISTMDB, Tablica, ds, TConnStr3)
            Else
                DAcc = New DataAccessLayer.DataAccess
                DAcc.UpdateDstLok(StrSQL, IMELISTMDB, Tablica, ds, TConnStr3)
            End If
            ' After the update, PROMJENA flags the change, and the button is disabled so the same
            ' file cannot be copied twice.
            ds.AcceptChanges()
            PROMJENA = True
            MsgBox(prc("Gotovo. Prekopirano stavki:") & " " & Broj, , Me.Text)
            btnPrekopiraj.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the fields of a copied row that belong to this installation rather than to the old data.
    ''' </summary>
    Protected Overridable Sub PostaviNoviRed(ByVal Nova As DataTable, ByVal Novi As DataRow)
        Novi(GTekKol) = 0
        Novi(GTekSaldN) = 0
        Novi(GTekSaldP) = 0
        Novi("TKol") = 0
        Novi("FPUpd") = 1
        ' Rb is computed before Rows.Add, so with 10 rows already present the new row gets 11.
        Novi("Rb") = Nova.Rows.Count + 1
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        Me.Close()
    End Sub
End Class
