' Updates retail prices, VAT rates and tax groups across the article list and propagates the new
' prices into normative rows, then saves the data set. It also toggles grid editing and prints
' Zebra labels. For printing, each selected article's fields are copied into shared et* variables.
' The ZEBRA.DAT template is then read into the tZebra line array through a RichTextBox before each
' label is printed. The price updates switch RobaDV to a Sifra sort so that RobaDV.Find can locate
' articles by code, and they restore the previous sort afterwards.
Imports C1.Win.C1TrueDBGrid
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Printing
Imports System.IO.StringWriter
Imports System.IO.TextReader
Imports System.IO.File
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the grid and its add, delete and open controls between editable and read-only
    ''' states. Because Splits(0).Locked is set just before the marquee check, the unchecked branch
    ''' always ends with HighlightCell. The checked branch chooses the marquee from the current
    ''' column's lock. The STATDOZV = 3 block runs after both branches, so it disables adding even
    ''' when editing was just enabled.
    ''' </summary>
    Private Sub chkOmogIzm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOmogIzm.CheckedChanged
        If chkOmogIzm.Checked = True Then
            C1TrueDBGrid1.AllowUpdate = True
            C1TrueDBGrid1.Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0).Locked = False
            Dim varCol As Object = C1TrueDBGrid1.Col
            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            ElseIf C1TrueDBGrid1.Splits(0).DisplayColumns(varCol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
            C1TrueDBGrid1.AllowAddNew = True
            C1TrueDBGrid1.Splits(0).Style.BackColor = Color.White
            btnNovi.Enabled = True
            btnDodaj.Enabled = True
            btnBrisi.Enabled = True
            btnOtvori.Enabled = True
            mnuDodaj.Enabled = True
            mnuBrisi.Enabled = True
        Else
            C1TrueDBGrid1.AllowUpdate = False
            C1TrueDBGrid1.Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0).Locked = True
            Dim varCol As Object = C1TrueDBGrid1.Col
            If C1TrueDBGrid1.Splits(0).Locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            ElseIf C1TrueDBGrid1.Splits(0).DisplayColumns(varCol).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
            End If
            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.Splits(0).Style.BackColor = Color.Gainsboro
            btnNovi.Enabled = False
            btnDodaj.Enabled = False
            btnBrisi.Enabled = False
            btnOtvori.Enabled = False
            mnuDodaj.Enabled = False
            mnuBrisi.Enabled = False
        End If
        If STATDOZV = 3 Then
            btnDodaj.Enabled = False
            btnNovi.Enabled = False
            BouncingHoverButton4.Enabled = False
            C1TrueDBGrid1.AllowAddNew = False
        End If

    End Sub

    ''' <summary>
    ''' Replaces old VAT rates with new ones on every article that has a rate, recomputing PCsaPDV
    ''' and MPC as the PromjPDVvel and PromjPDVmal flags allow. It then copies the new MPC into
    ''' every normative row and saves.
    ''' </summary>
    Public Sub UpisiPDVove()

        ' An error in any row stops the update; the status form is closed and the data set is not
        ' saved.
        On Error GoTo Greska
        Dim frm As New frmStatus
        frm.Show("Računa i upisujem ..." & vbCrLf & vbCrLf & "Pričekajte... ")

        Dim rowView As DataRowView
        Dim row As DataRow
        Dim rowViewTbr As DataRowView
        Dim rowTbr As DataRow
        Dim pc
        Dim mpc
        Dim stopa
        Dim imamtbr
        Dim tbrlng
        Dim sifra
        Dim niz
        Dim pozTB
        Dim UkMPC
        Dim mpcset
        Dim pcpdvset
        Dim PCmanjeprvi
        Dim pdvcijena
        Dim bezpdvcijena
        Dim MPCbezPDV
        Dim MPCsaPDV
        Dim staripdv

        'PDV se racuna i upisuje unazad... pocetna MPC idu natrag npr 20% od 100 je 20 ukupno 120 iliti 20% od 120 je 24 stare cijene
        For Each rowView In RobaDV
            row = rowView.Row
            ' An article without a rate has no VAT to move.
            If IsDBNull(row("StopaPDV")) Then Continue For
            pc = row("PC")

            If PromjPDVvel = True Then
                If row("StopaPDV") = StpPDV1St Then
                    If IsDBNull(pc) Then
                        pc = 0
                    End If
                    ' Example: PC 100 with new rate 20 gives 100 + 0.20 * 100 = 120. A null PC is
                    ' treated as 0, so PCsaPDV becomes 0.
                    pcpdvset = pc + (((StpPDV1Nv) / 100) * pc)
                    row("PCsaPDV") = pcpdvset
                End If
                If row("StopaPDV") = StpPDV2St Then
                    If IsDBNull(pc) Then
                        pc = 0
                    End If
                    pcpdvset = pc + (((StpPDV2Nv) / 100) * pc)
                    row("PCsaPDV") = pcpdvset
                End If


            End If


            mpc = row("MPC")
            If IsDBNull(mpc) Then
                mpc = 0
            End If
            stopa = row("StopaPDV")
            ' The net price is taken out with the still-unchanged old rate. For example, MPC 125
            ' at 25% gives 100, and a new rate of 20 then makes MPC 120.
            bezpdvcijena = mpc / (1 + ((stopa) / 100))
            If PromjPDVmal = True Then
                If row("StopaPDV") = StpPDV1St Then
                    mpcset = bezpdvcijena + ((StpPDV1Nv / 100) * bezpdvcijena)
                    row("MPC") = mpcset
                End If

                If row("StopaPDV") = StpPDV2St Then
                    mpcset = bezpdvcijena + ((StpPDV2Nv / 100) * bezpdvcijena)
                    row("MPC") = mpcset
                End If

            End If

            ' The rate is replaced only after both prices are computed, since they need the old
            ' rate. ElseIf keeps a row from being converted twice when one new rate equals the
            ' other old rate.
            If row("StopaPDV") = StpPDV1St Then
                row("StopaPDV") = StpPDV1Nv
            ElseIf row("StopaPDV") = StpPDV2St Then
                row("StopaPDV") = StpPDV2Nv
            End If

            ' Looks up the tax group for the new rate in ListTbrDV. A position above -1 moves
            ' ListTbrCM there and copies its Tbr. With no match the row keeps its old Tbr.
            niz = _findRowJedanPoJedan0(row("StopaPDV"), "StopaPDV", ListTbrCM, ListTbrDV)
            If niz > -1 Then
                ListTbrCM.Position = niz
                rowViewTbr = CType(ListTbrCM.Current, DataRowView)
                rowTbr = rowViewTbr.Row
                imamtbr = rowTbr("Tbr")
                row("Tbr") = imamtbr
            End If
            row.EndEdit()
        Next rowView

        ' RobaDV.Find searches by the sort key, so the view must be sorted by Sifra while
        ' normative codes are looked up. The old sort is put back afterwards, including in the
        ' error handler.
        Dim stariSort As Object = RobaDV.Sort


        RobaDV.Sort = "Sifra"

        ' Clearing the filter makes every normative row take part, not only the ones currently
        ' shown.
        NormativDV.RowFilter = ""

        'UPisivanje ukupnih mpc u normative gdje je normativ
        For Each rowView In NormativDV
            row = rowView.Row
            sifra = row("Sifra")
            pozTB = RobaDV.Find(sifra)
            If pozTB > -1 Then
                ' The index from RobaDV.Find is used as RobaCM's position, which relies on RobaCM
                ' listing rows in RobaDV's current order.
                RobaCM.Position = pozTB
                rowView = CType(RobaCM.Current, DataRowView)
                mpc = rowView("MPC")
                row("MPC") = mpc
                ' Example: MPC 12.50 and Kolicina 4 give UkMPC 50.
                row("UkMPC") = mpc * row("Kolicina")
                row.EndEdit()
            End If
        Next rowView

        RobaDV.Sort = stariSort

        frm.Close()
        ' Saving happens only on the error-free path; the handler below just restores the sort,
        ' closes the status form and reports.
        SpremiDataSet()
        C1TrueDBGrid1.Focus()
        MsgBox("Gotovo.")
        Exit Sub
Greska:
        ' If the error came before the sort was saved, stariSort is still Nothing and the sort is
        ' left unchanged.
        If stariSort IsNot Nothing Then RobaDV.Sort = stariSort
        If frm IsNot Nothing Then frm.Close()
        MsgBox("Greška: " & Err.Description)

    End Sub

    ''' <summary>
    ''' Runs only the normative step of UpisiPDVove: for each normative row it copies the article's
    ''' current MPC, recomputes UkMPC as MPC times Kolicina, then saves. Rates and article prices
    ''' are left unchanged.
    ''' </summary>
    Public Sub UpisiCijeneNormativa()
        On Error GoTo Greska
        Dim frm As New frmStatus
        frm.Show("Računam i upisujem ..." & vbCrLf & vbCrLf & "Pričekajte... ")

        Dim rowView As DataRowView
        Dim row As DataRow

        Dim imamtbr
        Dim tbrlng
        Dim sifra
        Dim niz
        Dim pozTB
        Dim UkMPC
        Dim mpcset
        Dim pcpdvset
        Dim PCmanjeprvi
        Dim pdvcijena
        Dim bezpdvcijena
        Dim MPCbezPDV
        Dim MPCsaPDV
        Dim staripdv
        Dim mpc

        Dim stariSort As Object = RobaDV.Sort


        RobaDV.Sort = "Sifra"

        NormativDV.RowFilter = ""


        'UPisivanje ukupnih mpc u normative gdje je normativ
        For Each rowView In NormativDV
            row = rowView.Row
            sifra = row("Sifra")
            pozTB = RobaDV.Find(sifra)
            If pozTB > -1 Then
                RobaCM.Position = pozTB
                rowView = CType(RobaCM.Current, DataRowView)
                mpc = rowView("MPC")
                row("MPC") = mpc
                row("UkMPC") = mpc * row("Kolicina")
                row.EndEdit()
            End If
        Next rowView

        RobaDV.Sort = stariSort

        frm.Close()
        SpremiDataSet()
        C1TrueDBGrid1.Focus()
        MsgBox("Gotovo.")
        Exit Sub
Greska:
        If stariSort IsNot Nothing Then RobaDV.Sort = stariSort
        If frm IsNot Nothing Then frm.Close()
        MsgBox("Greška: " & Err.Description)

    End Sub

    ''' <summary>
    ''' Selects every row by adding indices 0 to Count - 1, which assumes grid row indices match
    ''' RobaDV positions.
    ''' </summary>
    Private Sub mnuOznSve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOznSve.Click
        Dim s As Integer
        For s = 0 To RobaDV.Count - 1
            C1TrueDBGrid1.SelectedRows.Add(s)
        Next
    End Sub

    ''' <summary>
    ''' Prints one Zebra label per selected grid row after the frmIspis dialog. PONISTI, read after
    ''' the dialog closes, cancels the run.
    ''' </summary>
    Private Sub btnEtiketeZebra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiketeZebra.Click

        Dim frm As New frmIspis
        frm.ShowDialog()
        frm.Dispose()

        If PONISTI = True Then
            Exit Sub
        End If

        ' The template is created by FormirajZebru only when it is missing, so an existing
        ' ZEBRA.DAT is reused as is.
        Dim putanjaZebre = TekPath + "\ZEBRA.DAT"
        If File.Exists(putanjaZebre) = False Then
            FormirajZebru()
        End If


        If C1TrueDBGrid1.SelectedRows.Count = 0 Then
            MsgBox("Niste označili ni jedan redak.", , "Nordaza")
            C1TrueDBGrid1.Focus()
            Exit Sub
        End If

        Dim c
        Dim rv As DataRowView
        Dim r As DataRow
        Dim jm
        Dim rbr
        Dim sif0

        sif0 = ""

        ' Each selected index is used directly as a RobaDV position.
        For Each d As Long In C1TrueDBGrid1.SelectedRows
            rv = RobaDV(d)
            r = rv.Row
            ' The shared label fields are cleared for every row so that a null column does not
            ' carry over the previous article's value.
            etSifra1 = ""
            etSifra2 = ""
            etGramaza = ""
            etSpec = ""
            etCjnVal = ""
            etCjnKn = ""
            etBarKod = ""
            sif0 = r("Sifra")
            ' Splits the code at the first space. For example, "AB 12 X" gives etSifra1 "AB" and
            ' etSifra2 "12 X", while a code without a space goes entirely into etSifra1.
            c = InStr(sif0, " ")
            If c > 0 Then
                etSifra1 = Strings.Left(sif0, c - 1)
                etSifra2 = Strings.Right(sif0, Len(sif0) - c)
            Else
                etSifra1 = sif0
                etSifra2 = ""
            End If
            If IsDBNull(r("Gramaza")) = False Then
                etGramaza = Trim(r("Gramaza"))
            End If
            If IsDBNull(r("Spec")) = False Then
                etSpec = r("Spec")
            End If
            If IsDBNull(r("Mpc")) = False Then
                etCjnKn = Trim(r("Mpc"))
            End If
            If IsDBNull(r("MPCVal")) = False Then
                etCjnVal = Trim(r("MPCVal"))
            End If
            If IsDBNull(r("BarKod")) = False Then
                etBarKod = Trim(r("BarKod"))
            End If

            ' The template is read again before every label, then printed from the et* values just
            ' set.
            ProcitajZebru()
            StampajZebru()

        Next

    End Sub

    Private Sub btnZebra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZebra.Click

        ' Opens frmZebra modally and disposes it once it closes.
        Dim frm As New frmZebra
        frm.ShowDialog()
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Loads ZEBRA.DAT into RichTextBox1 and copies its lines into tZebra from index 0. BrRdk ends
    ''' as the last used index, so a three-line file fills tZebra(0) to tZebra(2) and sets BrRdk to
    ''' 2. A missing file shows a message and leaves tZebra and BrRdk untouched.
    ''' </summary>
    Public Sub ProcitajZebru()
        Dim pos As Object = ""
        Dim putanja = TekPath + "\ZEBRA.DAT"
        If File.Exists(putanja) = False Then
            MsgBox("Ne postoji file " + putanja)
            Exit Sub
        End If
        Dim i As Object = 1
        TFajlZaPrikaz = putanja 'samo ocu: dekareirao sam u modulu dekl
        uzmitext(putanja)
        Dim ln As String
        Dim line
        line = ""

        i = 0
        For Each ln In RichTextBox1.Lines
            line = ln.ToString
            line = String.Format(line)
            tZebra(i) = line
            i = i + 1
        Next

        BrRdk = i - 1

    End Sub
    ''' <summary>
    ''' Shows a status form while the file text is loaded into RichTextBox1 with the FFONT font and
    ''' tPathFajlZaStampu is set to the path. A read error, reported through poruka, or a missing
    ''' file only shows a message.
    ''' </summary>
    Public Sub uzmitext(ByVal PutanjaFajla)

        Dim poruka As String = ""
        Dim frma As New frmStatus
        frma.Show("Uzimam tekst ...")

        If File.Exists(PutanjaFajla) Then
            Dim sideContents = GetFileContents(PutanjaFajla, poruka)
            If poruka = "" Then
                tPathFajlZaStampu = PutanjaFajla
                RichTextBox1.Text = GetFileContents(PutanjaFajla, poruka)
                RichTextBox1.Font = FFONT
            Else
                MsgBox("Error retrieving file: " & poruka)
            End If
        Else
            MsgBox("Nema fajla " + PutanjaFajla)
        End If

        frma.Close()


    End Sub

    ''' <summary>
    ''' Reads the whole file as text. On any exception the message goes into ErrInfo, which is
    ''' passed ByRef, and the function returns Nothing, so callers must check ErrInfo rather than
    ''' the result.
    ''' </summary>
    Public Function GetFileContents(ByVal FullPath As String,
                          Optional ByRef ErrInfo As String = "") As String

        Dim strContents As String
        Dim objReader As StreamReader
        Try

            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents

        Catch Ex As Exception
            ErrInfo = Ex.Message

        End Try

    End Function

End Class
