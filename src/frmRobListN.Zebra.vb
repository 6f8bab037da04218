' Fills a label template with the current item's values, saves it to a work file and sends it to
' the printer through one of three output routes. A second routine writes a fixed label template
' whose placeholders match those that StampajZebru replaces. The form also sums five rates, passes
' the codes of the selected grid rows to two dialogs through ZDekl, and writes a text listing of
' those items that appear in this store's document rows.
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms.DataGrid

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    Public Sub StampajZebru()
        ' The variables are untyped, so string and InStr results are held as Object, and any
        ' runtime error jumps to err1.
        Dim i, loka, rijed, tmp2, str3, tmp1
        On Error GoTo err1
        tmp2 = ""
        ' The loop runs from 0 to BrRdk inclusive, so the template needs BrRdk + 1 entries in
        ' tZebra.
        For i = 0 To BrRdk
            str3 = tZebra(i)
            ' Each tag is handled the same way and only its first occurrence on a line is
            ' replaced. For "AB<SIFRA1>CD", InStr gives 3, Left takes 2 characters ("AB") and
            ' Right takes 12 - 3 - 8 + 1 = 2 characters ("CD"), giving "AB" + etSifra1 + "CD".
            tmp1 = InStr(str3, "<SIFRA1>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                ' The lowercase tag has the same length as the searched uppercase one, so the
                ' arithmetic still removes the whole tag.
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<sifra1>") + 1)
                str3 = rijed + etSifra1 + loka
            End If
            tmp1 = InStr(str3, "<SIFRA2>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<sifra2>") + 1)
                str3 = rijed + etSifra2 + loka
            End If
            tmp1 = InStr(str3, "<GRAMAZA>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<GRAMAZA>") + 1)
                str3 = rijed + etGramaza + loka
            End If
            tmp1 = InStr(str3, "<SPEC>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<SPEC>") + 1)
                str3 = rijed + etSpec + loka
            End If
            tmp1 = InStr(str3, "<CJNVAL>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<CJNVAL>") + 1)
                str3 = rijed + etCjnVal + loka
            End If
            tmp1 = InStr(str3, "<CJNKN>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<CJNKN>") + 1)
                str3 = rijed + etCjnKn + loka
            End If

            tmp1 = InStr(str3, "<BARKOD>")
            If tmp1 <> 0 Then
                rijed = Microsoft.VisualBasic.Left(str3, tmp1 - 1)
                loka = Microsoft.VisualBasic.Right(str3, Len(str3) - tmp1 - Len("<BARKOD>") + 1)
                str3 = rijed + etBarKod + loka
            End If
            ' Lines are joined with a line feed so that RichTextBox1.Lines splits them again in
            ' spremitekst2.
            tmp2 = tmp2 + str3 + Chr(10)
        Next
        RichTextBox1.Text = tmp2
        ' spremitekst2 catches its own errors, so the printing branches below still run even if
        ' the file could not be written.
        spremitekst2()
        ZDekl.GPrinterName = ZDekl.TPrinterNameNalj

        ' NACINSTAMPANJA selects the route: 2 sends the file raw to the named printer, 1 goes
        ' through the port dialog and 0 through the Windows print dialog. Any other value saves
        ' the file but prints nothing.
        If Dekl.NACINSTAMPANJA = 2 Then
            RawPrinterHelper.SendFileToPrinter(ZDekl.GPrinterName, TekPath + "\ZEBRA_T.DAT")
        End If
        If Dekl.NACINSTAMPANJA = 1 Then
            Dekl.tPathFajlZaStampu = TekPath + "\ZEBRA_T.DAT"
            Dekl.GLPT = Dekl.PORTNALJ
            Dim CCRF As New frmStampajLPT
            CCRF.ShowDialog()
            CCRF.Dispose()
        End If
        If Dekl.NACINSTAMPANJA = 0 Then
            Dekl.tPathFajlZaStampu = TekPath + "\ZEBRA_T.DAT"
            Dim CCRF As New frmStampajWin
            CCRF.ShowDialog()
            CCRF.Dispose()
        End If
        Exit Sub
err1:
        ' Only the error number is shown, and the routine ends without retrying.
        MsgBox("Greška sa stampanjem..." + Chr(13) + "(Broj " + Str(Err.Number) + " )")
        Exit Sub
    End Sub

    Public Sub spremitekst2()
        Try


            ' FileMode.Create truncates an existing file, so the Seek to the end below lands at
            ' position 0.
            Dim fs As New FileStream(CType((TekPath + "\ZEBRA_T.DAT"), String), FileMode.Create, FileAccess.Write)

            ' StreamWriter with Encoding.UTF8 writes a byte order mark at the start of the file.
            Using sw As New StreamWriter(fs, System.Text.Encoding.UTF8)

            sw.BaseStream.Seek(0, SeekOrigin.End)
            Dim sHTML As Object
            Dim iCnt As Object
            Dim myString As String
            sHTML = ""
            iCnt = 0
            ' Each line of the text box becomes one line in the file. The Format call passes the
            ' text through unchanged, and iCnt only counts lines.
            For Each myString In RichTextBox1.Lines
                sHTML = myString.ToString
                sHTML = String.Format("{0}", sHTML)
                sw.WriteLine(CStr(sHTML))
                iCnt = iCnt + 1

            Next
            sw.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub FormirajZebru()
        ' The template is always written to ZEBRA.DAT, replacing what was there. The file is
        ' closed at the end, but an exception before that leaves it open.
        Dim fs As New FileStream(CType((TekPath + "\ZEBRA.DAT"), String), FileMode.Create, FileAccess.Write)
        Dim sw As New StreamWriter(fs)
        sw.BaseStream.Seek(0, SeekOrigin.End)

        sw.WriteLine("^XA")
        sw.WriteLine("^MD15^FS")
        ' The placeholders in these lines are the tags that StampajZebru substitutes. <BARKOD>
        ' appears on two separate lines, so both get the value.
        sw.WriteLine("^A0R,30,30^FO429,46^FV<SIFRA2>^FS")
        sw.WriteLine("^A0R,30,30^FO350,38^FV<CJNVAL>^FS")
        sw.WriteLine("^A0R,30,30^FO468,24^FV<SIFRA1>^FS")
        sw.WriteLine("^A0R,30,22^FO510,16^FV<CJNKN> KN^FS")
        sw.WriteLine("^A0N,30,22^FO390,23^FVGR.<GRAMAZA> <SPEC>^FS")
        sw.WriteLine("^BY3,2.7^FO41,29^B2N,64,N,N,N^FV<BARKOD>^FS")
        sw.WriteLine("^A0N,30,30^FO83,100^FV<BARKOD>^FS")
        sw.WriteLine("^PQ2,0,1,Y")
        sw.WriteLine("^XZ")
        sw.Close()
    End Sub

    Public Function izrStopuTrosarine()
        On Error Resume Next
        ' With On Error Resume Next, an error here leaves the function returning its default
        ' Object value instead of raising.
        izrStopuTrosarine = ZDekl.TStopaTros1 + ZDekl.TStopaTros2 + ZDekl.TStopaTros3 + ZDekl.TStopaTros4 + ZDekl.TStopaTros5

    End Function

    Private Sub btnTraziUDrugom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTraziUDrugom.Click
        If C1TrueDBGrid1.SelectedRows.Count = 0 Then
            MsgBox("Niste označili ni jedan redak.", , "Nordaza")
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        Dim RBTRAZI As Object
        RBTRAZI = 0
        ' The upper bound is Count + 1, so Count + 2 slots are created, and the loop blanks
        ' indexes 0 through Count.
        ZDekl.SSifre = New String(RobaDV.Count + 1) {}
        For RBTRAZI = 0 To RobaDV.Count
            ZDekl.SSifre(RBTRAZI) = ""
        Next
        ' After the loop RBTRAZI is Count + 1, so with 5 rows UkRbSif becomes 6, no matter how
        ' many rows are selected.
        ZDekl.UkRbSif = RBTRAZI
        Dim IndexReda As Object
        Dim rw As DataRowView
        Dim ro As DataRow
        RBTRAZI = 0
        ' The selected row indexes are used as positions in RobaDV, so the grid must show RobaDV
        ' in the same order. Codes are packed from slot 0.
        For Each IndexReda In C1TrueDBGrid1.SelectedRows
            rw = RobaDV(IndexReda)
            ro = rw.Row
            ZDekl.SSifre(RBTRAZI) = ro("Sifra")
            RBTRAZI = RBTRAZI + 1
        Next
        Dim CCFOS As New frmOdredSkl
        CCFOS.ShowDialog()
        CCFOS.Dispose()
        ' frmOdredSkl sets ZDekl.PONISTI to cancel, and then the search dialog is not opened.
        If ZDekl.PONISTI = True Then
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If
        Dim frmPA As New frmPronArt
        frmPA.ShowDialog()
        frmPA.Dispose()


    End Sub
    Private Sub Button1_Click_5(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim PRT(3) As String
        Dim TABELA(3) As String
        Dim WSif

        ' Only the document rows of the current store (Dekl.SklBroj) are loaded, and they are
        ' merged into whatever dsKartica already holds.
        WSif = " WHERE BrSkl=" + Str(Dekl.SklBroj)
        PRT(1) = "SELECT * FROM DokStavke" + WSif
        TABELA(1) = "DokStavke"

        ' Authent = 1 selects Windows integrated login. Otherwise the stored user and password go
        ' into the connection string.
        If ZDekl.Authent = 1 Then
            TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
        Else
            TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
        End If

        dsKartica.Merge(DAcc.XMLDataSetLok(1, PRT, TABELA, ZDekl.IMEMDB, TConnStr2))
        Dim Kartica As New DataView
        With Kartica
            .Table = dsKartica.Tables("DokStavke")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "RbTK, RnNivSort"

        End With
        Dim cm As CurrencyManager = Me.BindingContext(Kartica)
        Dim fs As New FileStream("D:\VBNET04\Privr\Syteto\listart.txt", FileMode.Create, FileAccess.Write)
        Using sw As New StreamWriter(fs)
        sw.BaseStream.Seek(0, SeekOrigin.End)
        sw.WriteLine("Lista artikala Syteto")
        sw.WriteLine(Strng("Sifra", 10, 1) + Strng("Naziv", 30, 1) + Strng("Jedmj", 6, 1) + Strng("PDV", 5, 2) + Strng("MPC", 10, 2) + Strng("Stanje", 10, 2) + "  " + Strng("Barkod", 15, 1))
        sw.WriteLine("")
        Dim brojac
        brojac = 0
        For Each rw As DataRowView In RobaDV
            Dim ro As DataRow
            ro = rw.Row
            Dim sfr
            sfr = ""
            If Not IsDBNull(ro("Sifra")) Then sfr = ro("Sifra")
            ' Single quotes are doubled for the filter expression, so the code O'K becomes
            ' Sifra='O''K'.
            Kartica.RowFilter = "Sifra='" + Replace(sfr, "'", "''") + "'"

            If Kartica.Count = 0 Then
                ' The Gramaza column is overwritten with a 0/1 flag, 1 when the item has at least
                ' one document row. The second pass reads that flag, so its earlier value is lost.
                ro("Gramaza") = 0
            Else
                ro("Gramaza") = 1
            End If
            ro.EndEdit()
            brojac = brojac + 1
            Label12.Text = brojac
        Next

        ' The message box pauses between the marking pass and the writing pass.
        MsgBox("Ajde")

        brojac = 0
        For Each rw As DataRowView In RobaDV
            Dim ro As DataRow
            ro = rw.Row
            If ro("Gramaza") = 1 Then
                Dim xsf
                xsf = ""
                If Not IsDBNull(ro("Sifra")) Then xsf = ro("Sifra")
                Dim xNzv
                Dim xJed
                Dim xPDV
                Dim xMPC
                Dim xSTANJE
                Dim xBKod
                xNzv = ""
                If Not IsDBNull(ro("Naziv")) Then xNzv = ro("Naziv")
                xJed = ""
                If Not IsDBNull(ro("Jed_mj")) Then xJed = ro("Jed_mj")
                xPDV = 0
                If Not IsDBNull(ro("StopaPDV")) Then xPDV = ro("StopaPDV")
                xMPC = 0
                If Not IsDBNull(ro("MPC")) Then xMPC = ro("MPC")
                xSTANJE = 0
                ' The quantity column is chosen at run time by name through ZDekl.GTekKol.
                If Not IsDBNull(ro.Item(ZDekl.GTekKol)) Then xSTANJE = ro.Item(ZDekl.GTekKol)
                xBKod = ""
                If Not IsDBNull(ro("BarKod")) Then xBKod = ro("BarKod")
                ' Numbers are formatted with two decimals before being passed to Strng, so a rate
                ' of 5 becomes "5.00".
                sw.WriteLine(Strng(xsf, 10, 1) + Strng(xNzv, 30, 1) + Strng(xJed, 6, 1) + Strng(Trim(Format(xPDV, "0.00")), 5, 2) + Strng(Trim(Format(xMPC, "0.00")), 10, 2) + Strng(Trim(Format(xSTANJE, "0.00")), 10, 2) + "  " + Strng(xBKod, 15, 1))
                brojac = brojac + 1
                Label12.Text = brojac
            End If
        Next
        sw.WriteLine()
        MsgBox("ok")

        sw.Close()
        End Using

    End Sub


#End Region


End Class
