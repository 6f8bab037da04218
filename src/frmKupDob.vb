Imports System.Net

''' <summary>
''' Edits one ListPart row. NOVI True adds a partner with Idb IDPartnPartnera, Broj RBPartnera and
''' Tip TIPP, named ImePartnera; otherwise the row with Idb IDPartnPartnera is edited. Spremi saves
''' it, sets PROMJENA, clears PONISTI and leaves the name in ImePartnera; Odustani leaves PONISTI True.
''' </summary>
Public Class frmKupDob
    ''' <summary>
    ''' DAcc stays Nothing until btnSpremi creates it, and that happens only on the local path, when
    ''' PREKO_WEB_SERVISA is False.
    ''' </summary>
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' The same query text loads the table in Load and is passed again to the update call in
    ''' btnSpremi, so both work against the whole ListPart table.
    ''' </summary>
    Dim StrSQLP As String = "SELECT * FROM ListPart"
    Dim TConnStr2 As String
    Dim dsPartneri As New DataSet
    Dim Red As DataRow
    ''' <summary>
    ''' Polja and Stupci are parallel arrays of 12 entries: the text box at index i shows and saves
    ''' the column named at index i. Adding a field means adding both at the same position.
    ''' </summary>
    Dim Polja() As TextBox
    Dim Stupci() As String = {"StrBroj", "Ime_partnera", "Adresa", "Post_broj", "Sjediste", "Drzava", "OIB", "Matbr", "Ziroracun", "Iban", "Tel", "Email"}

    Private Sub frmKupDob_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any close other than a successful save leaves PONISTI True and PROMJENA False, which the
        ' caller reads as cancel.
        PONISTI = True
        PROMJENA = False
        Polja = New TextBox() {txtStrBroj, txtNaziv, txtAdresa, txtPostBroj, txtSjediste, txtDrzava, txtOIB, txtMatbr, txtZiroracun, txtIban, txtTel, txtEmail}
        ' Authent 1 uses Windows authentication. Any other value puts LoginID and Password into
        ' the connection string.
        If Authent = 1 Then
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";Integrated Security=SSPI"
        Else
            TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMELISTMDB & ";User Id=" & LoginID & ";" & "Password=" & Password & ";"
        End If
        RefreshTable(dsPartneri, "ListPart", TConnStr2, IMELISTMDB, StrSQLP)
        ' If no ListPart table comes back from the load, the form closes before any control is
        ' filled.
        If dsPartneri.Tables("ListPart") Is Nothing Then
            MsgBox(prc("Ne mogu učitati listu partnera."))
            Me.Close()
            Exit Sub
        End If
        ' For a new partner the type comes from TIPP. For an existing one it is replaced by the
        ' row's own Tip.
        Dim Tip As Object = TIPP
        If NOVI = True Then
            ' Format pads Broj to three digits, so 7 shows as "007", while 1234 keeps all four
            ' digits.
            txtStrBroj.Text = Format(Val(RBPartnera), "000")
            txtNaziv.Text = ImePartnera
        Else
            ' The row is found by Idb, and only the first match is used.
            Dim Nadjeni() As DataRow = dsPartneri.Tables("ListPart").Select("Idb = " & CLng(IDPartnPartnera))
            If Nadjeni.Length = 0 Then
                MsgBox(prc("Partner nije pronađen."))
                Me.Close()
                Exit Sub
            End If
            ' Red stays Nothing for a new partner. btnSpremi relies on that to decide between
            ' adding a row and editing one.
            Red = Nadjeni(0)
            For i As Integer = 0 To Polja.Length - 1
                If Not IsDBNull(Red(Stupci(i))) Then Polja(i).Text = Red(Stupci(i))
            Next
            Tip = Red("Tip")
        End If
        ' Concatenating with "" turns DBNull or Nothing into "", and Val of "" is 0. So a type of
        ' 2 picks Dobavljac, 3 picks KupDob, and 1, 0 or null picks Kupac.
        Select Case Val("" & Tip)
            Case 2 : rbtDobavljac.Checked = True
            Case 3 : rbtKupDob.Checked = True
            Case Else : rbtKupac.Checked = True
        End Select
        ' STATDOZV 3 leaves the form view-only: Save is disabled.
        btnSpremi.Enabled = STATDOZV <> 3
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub btnSpremi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpremi.Click
        Try
            ' A name made only of spaces counts as empty and stops the save.
            If Trim(txtNaziv.Text) = "" Then
                MsgBox(prc("Niste upisali naziv partnera."))
                txtNaziv.Focus()
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' The new row is created and added on the first save only, with Idb and Broj taken
            ' from the shared fields set by the caller.
            If Red Is Nothing Then
                Red = dsPartneri.Tables("ListPart").NewRow()
                Red("Idb") = IDPartnPartnera
                Red("Broj") = RBPartnera
                dsPartneri.Tables("ListPart").Rows.Add(Red)
            End If
            ' Every field is written trimmed, including empty ones, so a cleared box stores ""
            ' rather than DBNull.
            For i As Integer = 0 To Polja.Length - 1
                Red(Stupci(i)) = Trim(Polja(i).Text)
            Next
            ' This mapping mirrors the one in Load: Dobavljac is 2, KupDob is 3 and anything else
            ' is 1.
            If rbtDobavljac.Checked Then
                Red("Tip") = 2
            ElseIf rbtKupDob.Checked Then
                Red("Tip") = 3
            Else
                Red("Tip") = 1
            End If
            Red.EndEdit()
            If PREKO_WEB_SERVISA = True Then
                Dim ws As New RensaVia.FenmeFen
                ws.PreAuthenticate = True
                ws.Credentials = New NetworkCredential(CStr(CrdntKorisnIme), CStr(CrdntLozinka))
                ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQLP, IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
            Else
                DAcc = New DataAccessLayer.DataAccess
                DAcc.UpdateDstLok(StrSQLP, IMELISTMDB, "ListPart", dsPartneri, TConnStr2)
            End If
            ' Changes are accepted only after the update call returns.
            dsPartneri.AcceptChanges()
            ' The shared fields are read back from the row, so the caller gets the trimmed name
            ' and the final Idb.
            ImePartnera = Red("Ime_partnera")
            StrBrojPartnera = Red("StrBroj")
            IDPartnPartnera = Red("Idb")
            ' These flags are set only after a successful update. An exception leaves PONISTI True
            ' and keeps the form open.
            PROMJENA = True
            PONISTI = False
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        Me.Close()
    End Sub
End Class
