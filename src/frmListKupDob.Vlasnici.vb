' Handles owner and vehicle data for the partner list on this form. It opens a ListPart report
' chosen in the list box, copies owner fields from a Vlasnik table into the rows of ListPartDV,
' and switches the matching grid columns on or off. It also exports partners to a fixed-width text
' file. UpisiVlasnike loads the Vlasnik table only while DsVlasnikUCITAN is False, and its row
' loop relies on the VlasnikDV and VlasnikCM built in that load. Strng pads and cuts each export
' value to its column width. _findRowLike2 finds a row with a word that starts with the given text
' and moves the currency manager to it.
Option Explicit On 

Imports C1.Win.C1TrueDBGrid
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BHBut
Imports System.IO
Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports Proizvodnja.RensaVia
Imports System.Net
Imports System.Runtime.InteropServices

Partial Public Class frmListKupDob
    Inherits System.Windows.Forms.Form

    'ListPartDV

    Private Sub mnuOtvoriReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click
        ' The report path goes two directory levels up from the application base, or from
        ' MrezniReportiDir when MREZNIREPORTI is True, then into \Knjig\KnjigReporti. The file
        ' name is ListPart plus the list index + 1, so the first entry opens ListPart1.rpt; Trim
        ' drops the leading space Str puts before positive numbers.
        Try
            Dim PCKnjig As String
            Dim BaseDir As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Dim BaseDir1 As Object, RootDir As String
            BaseDir1 = BaseDir
            If MREZNIREPORTI = True Then BaseDir1 = MrezniReportiDir
            RootDir = Directory.GetParent(BaseDir1).FullName 'root diretory za aplikaciju to je NORDAZA
            RootDir = Directory.GetParent(RootDir).FullName 'root diretory za Visual Studio To je Visual Basic
            PCKnjig = RootDir & "\Knjig"
            ImeReporta = "ListPart"
            Oblik = ListBox1.SelectedIndex + 1
            ImeFajlReport = ImeReporta + Trim(Str(Oblik)) + ".rpt"
            PunoImeReporta = PCKnjig + "\KnjigReporti\" + ImeReporta + Trim(Str(Oblik)) + ".rpt"
            OtvoriReport(PunoImeReporta)
        Catch ex As Exception
            ' Any failure in building the path or opening the report is only shown to the user as
            ' a message.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first row whose field value has a space and whose first word, or
    ''' any text after a space, starts with trrijec, ignoring case. It returns -1 if there is no
    ''' such row. The same index is then written to TCM.Position. A value with no space never enters
    ''' the inner loop, so it never matches.
    ''' </summary>
    Public Function _findRowLike2(ByVal trrijec As String, ByVal field As String, ByVal TCM As CurrencyManager)
        Dim ireturn As Integer = -1
        Dim browlist As ComponentModel.IBindingList = TCM.List
        Dim IPropertyDescriptor As ComponentModel.PropertyDescriptor = TCM.GetItemProperties()(field)
        Dim found As Object = False
        Dim trimiranarijec, a, b, number, string1, string2, redoukojemstring, ulastring As Object
        Dim i As Integer
        For i = 0 To (browlist.Count - 1)
            'prvenstveno gleda rijec koja sadrzava jedan razmak

            redoukojemstring = IPropertyDescriptor.GetValue(browlist(i))
            ' DBNull or Nothing becomes "", which has no space, so that row is skipped.
            If IsDBNull(redoukojemstring) OrElse redoukojemstring Is Nothing Then redoukojemstring = ""
            trimiranarijec = redoukojemstring
            a = InStr(redoukojemstring, " ")
            b = redoukojemstring
            number = a - 1
            ' string1 is always the text before the current space, starting from the beginning of
            ' the value, so it tests the first word. string2 is everything after that space, so
            ' each later word gets its turn as the loop advances.
            Do While a <> 0
                string1 = Strings.Left(redoukojemstring, a - 1)
                string2 = Strings.Right(redoukojemstring, Len(redoukojemstring) - a)
                If IsDBNull(string1) = False Then
                    If UCase(Strings.Left(string1, Len(trrijec))) = UCase(trrijec) Then
                        ireturn = i
                        found = True
                        GoTo exitloop
                    End If
                End If
                If IsDBNull(string2) = False Then
                    If UCase(Strings.Left(string2, Len(trrijec))) = UCase(trrijec) Then
                        ireturn = i
                        found = True
                        GoTo exitloop
                    End If
                End If
                ' Swapping the space just tested for "*" lets InStr find the next one. For "A B C"
                ' searched with "c": at the first space, "A" and "B C" fail; on "A*B C" the next
                ' space gives string2 "C", which matches.
                string1 = Strings.Left(redoukojemstring, a - 1)
                string2 = Strings.Right(redoukojemstring, Len(redoukojemstring) - a)
                ulastring = string1 + "*" + string2
                redoukojemstring = ulastring
                a = InStr(ulastring, " ")
            Loop
exitloop:
            ' Stops at the first matching row, so an earlier row wins over a later one.
            If found = True Then Exit For
        Next

        _findRowLike2 = ireturn
        TCM.Position = ireturn
    End Function

    Sub UpisiVlasnike()
        'Ova rutina puni vlasnike


        If DsVlasnikUCITAN = False Then
            ' Only index 1 of each array is filled, matching the count of 1 given to both loaders.
            Dim strTQuery(1), strTAquery(1) As String
            'desni dio Data Seta
            strTQuery(1) = "SELECT * FROM Vlasnik"
            strTAquery(1) = "Vlasnik"
            ' Authent = 1 uses Windows integrated security; any other value uses the stored SQL
            ' login and password.
            If Authent = 1 Then TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI" Else TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            DAcc = New DataAccessLayer.DataAccess
            ' The Vlasnik rows come from the web service when PREKO_WEB_SERVISA is True, otherwise
            ' from the local data layer. Both results are merged into dsVlasnik.
            If PREKO_WEB_SERVISA = True Then
                Dim myCredential As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = myCredential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                'Merge web servisom
                dsVlasnik.Merge(ws.XMLDataSet(1, strTQuery, strTAquery, IMELISTMDB, TConnStr2))
            Else
                'Merge Lokalno
                dsVlasnik.Merge(DAcc.XMLDataSetLok(1, strTQuery, strTAquery, CStr(IMELISTMDB), CStr(TConnStr2)))
            End If

            VlasnikDV = New DataView
            With VlasnikDV
                .Table = dsVlasnik.Tables("Vlasnik")
                .Sort = "Sifra"
            End With
            ' VlasnikCM comes from the form's BindingContext for VlasnikDV, so Position and
            ' Current follow the RowFilter set in the loop below.
            VlasnikCM = BindingContext(VlasnikDV)
        End If
        ' The flag is set after the load, so later calls reuse dsVlasnik. If the load throws, the
        ' flag stays False.
        DsVlasnikUCITAN = True
        Dim rv As DataRowView
        Dim r As DataRow
        Dim Idp As Object

        For Each rv In ListPartDV
            r = rv.Row
            Idp = r("Idb")
            ' Matches owners by IdPartn against the partner's Idb, compared as a quoted string.
            ' The filter stays on the last partner after the loop ends.
            VlasnikDV.RowFilter = "IdPartn='" & Idp.ToString & "'"
            ' Fields are copied only when exactly one owner matches. Rows with zero or several
            ' matches keep their current values.
            If VlasnikDV.Count = 1 Then
                VlasnikCM.Position = 0
                Dim ROWws As DataRowView
                ROWws = VlasnikCM.Current
                ' preslSifra is overwritten on every match, so after the loop it holds the Sifra
                ' of the last matched partner.
                preslSifra = ROWws("Sifra")
                r("Sifra") = ROWws("Sifra")
                r("Naziv") = ROWws("Naziv")
                r("Marka") = ROWws("Marka")
                r("TipAuta") = ROWws("TipAuta")
                r("Model") = ROWws("Model")
                r("BojaG") = ROWws("BojaG")
                r("BrojSasije") = ROWws("BrojSasije")
                r("GodinaProizvodnje") = ROWws("GodinaProizvodnje")
                r("Masa") = ROWws("Masa")
                r("Snaga") = ROWws("Snaga")
                r("Obujam") = ROWws("Obujam")
                r("RegistBroj") = ROWws("RegistBroj")
                r("DatumReg") = ROWws("DatumReg")
                ' Commits the copied values on the partner row.
                r.EndEdit()
            End If
        Next


    End Sub

    Sub PrikaziVlasnike()
        ' The visibility of Sifra decides the toggle, and all fourteen columns take the opposite
        ' state. Each column name must exist in split 0, or Item fails.
        If C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra").Visible = True Then
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Naziv artikla").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Marka").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("TipAuta").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Model").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BojaG").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("GodinaProizvodnje").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Masa").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Snaga").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Obujam").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BrojSasije").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("RegistBroj").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("DatumReg").Visible = False
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BrojVrata").Visible = False
        Else
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Sifra").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Naziv artikla").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Marka").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("TipAuta").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Model").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BojaG").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("GodinaProizvodnje").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Masa").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Snaga").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("Obujam").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BrojSasije").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("RegistBroj").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("DatumReg").Visible = True
            C1TrueDBGrid1.Splits.Item(0).DisplayColumns.Item("BrojVrata").Visible = True
        End If
    End Sub

    Private Sub lblVlasnici_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVlasnici.Click
        PrikaziVlasnike()
    End Sub

    Private Sub lblUpisiVlasnike_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUpisiVlasnike.Click

        ' Answering No leaves the partner rows untouched.
        If MessageBox.Show("Upisujete vlasnike?" & Chr(13) & "Jeste li sigurni da želite?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If
        UpisiVlasnike()

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' FileMode.Create empties the file, so the Seek to the end stays at position 0 and the
        ' header starts the file.
        Dim fs As New FileStream("D:\VBNET04\Privr\Syteto\partneri.txt", FileMode.Create, FileAccess.Write)
        Dim r As DataRow
        Dim sw As New StreamWriter(fs)
        Dim rv As DataRowView
        sw.BaseStream.Seek(0, SeekOrigin.End)
        sw.WriteLine("Lista partnera Syteto")
        ' Column widths are 5, 10, 40, 40, 15 and 20 characters, separated by two spaces. Every
        ' row uses the same widths, so it lines up under the header.
        sw.WriteLine(Strng("Tip", 5, 1) + "  " + Strng("Broj", 10, 1) + "  " + Strng("Naziv", 40, 1) + "  " + Strng("Adresa", 40, 1) + "  " + Strng("Sjediste", 15, 1) + "  " + Strng("OIB", 20, 1))
        sw.WriteLine("")

        Dim Tip, StrBroj, Ime_partnera, Adresa, Sjediste, OIB
        For Each rv In ListPartDV 'ovo je Listpart View
            r = rv.Row
            Tip = ""
            If IsDBNull(r("Tip")) = False Then Tip = r("Tip")
            StrBroj = ""
            If IsDBNull(r("StrBroj")) = False Then StrBroj = r("StrBroj")

            Ime_partnera = ""
            If IsDBNull(r("Ime_partnera")) = False Then Ime_partnera = r("Ime_partnera")

            Adresa = ""
            If IsDBNull(r("Adresa")) = False Then Adresa = r("Adresa")

            Sjediste = ""
            If IsDBNull(r("Sjediste")) = False Then Sjediste = r("Sjediste")

            ' A null OIB is written as 0, unlike the other fields, which become blank.
            OIB = 0
            If IsDBNull(r("OIB")) = False Then OIB = r("OIB")

            sw.WriteLine(Strng(Tip, 5, 1) + "  " + Strng(StrBroj, 10, 1) + "  " + Strng(Ime_partnera, 40, 1) + "  " + Strng(Adresa, 40, 1) + "  " + Strng(Sjediste, 15, 1) + "  " + Strng(OIB, 20, 1))
        Next
        sw.WriteLine()
        ' The writer is closed only after the message box is dismissed, so the file stays open
        ' until then.
        MsgBox("ok")
        sw.Close()
    End Sub

    ''' <summary>
    ''' Returns rijec fitted to UKUPNO characters. ALLIGN 1 pads on the right, ALLIGN 2 pads on the
    ''' left, and any other value adds no padding. For example, Strng("Zagreb",10,1) gives "Zagreb"
    ''' followed by four spaces, and Strng("12",5,2) gives three spaces followed by "12".
    ''' </summary>
    Function Strng(ByVal rijec, ByVal UKUPNO, ByVal ALLIGN)
        Dim buk, nova, i, broj, LenUKUPNO
        Dim PROBrijec As String
        If IsDBNull(rijec) = True Then rijec = ""
        rijec = CStr(rijec)
        LenUKUPNO = Len(rijec)
        broj = 1
        ' With NACINSTAMPANJA = 1, each Croatian letter becomes one ASCII symbol, so "Čakovec"
        ' becomes "^akovec". Because each character maps to exactly one, the length stays equal to
        ' LenUKUPNO and the padding below still comes out right.
        If NACINSTAMPANJA = 1 Then

            For i = broj To LenUKUPNO

                ' Trim turns a single space into "", which the Case "" branch writes back as a
                ' space, so spaces inside the text are kept.
                buk = Trim(Mid(rijec, i, 1))
                Select Case buk
                    Case "Ž"
                        PROBrijec = PROBrijec + "@"
                    Case "Š"
                        PROBrijec = PROBrijec + "["
                    Case "Đ"
                        PROBrijec = PROBrijec + "\"
                    Case "Ć"
                        PROBrijec = PROBrijec + "]"
                    Case "Č"
                        PROBrijec = PROBrijec + "^"
                    Case "ž"
                        PROBrijec = PROBrijec + "`"
                    Case "š"
                        PROBrijec = PROBrijec + "{"
                    Case "đ"
                        PROBrijec = PROBrijec + "|"
                    Case "ć"
                        PROBrijec = PROBrijec + "}"
                    Case "č"
                        PROBrijec = PROBrijec + "~"
                    Case ""
                        PROBrijec = PROBrijec + " "
                    Case Else
                        PROBrijec = PROBrijec + buk
                End Select
            Next
        Else
            PROBrijec = rijec
        End If

        If ALLIGN = 1 Then 'poravnava lijevo, slijeva udesno
            ' When the text is already at or over the width, this loop does not run.
            For i = 1 To UKUPNO - LenUKUPNO
                PROBrijec = PROBrijec + " "
            Next
        End If

        If ALLIGN = 2 Then 'poravnava desno, sldesna ulijevo
            For i = 1 To UKUPNO - LenUKUPNO
                nova = nova + " "
            Next
            PROBrijec = nova + PROBrijec
        End If

        ' Text longer than the width is cut, so a 45-character name in a 40-wide column keeps its
        ' first 40 characters.
        If Len(rijec) > UKUPNO Then PROBrijec = Strings.Left(PROBrijec, UKUPNO)
        Strng = PROBrijec
    End Function

    ''' <summary>
    ''' This handler has no body, so removing a control from the grid triggers nothing here.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles C1TrueDBGrid1.ControlRemoved

    End Sub
End Class
