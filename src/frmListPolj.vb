Imports Proizvodnja.DodajTableAdres
''' <summary>
''' Form for choosing which report columns are marked in each of seven layouts ("oblik") and for
''' editing extra flag and text values per layout. The marks are kept as strings of "1"/"0"
''' characters in LISTET1..LISTET7, and the extras in LISTETDOD1..LISTETDOD7. The UredTab table
''' holds one row per column of the loaded grid layout.
''' </summary>
Public Class frmListPolj

    Dim LayOutFile
    ''' <summary>
    ''' UredTabDV is the UredTab view sorted by Red_br, so mask characters map to rows in Red_br
    ''' order; UredTabCM is its currency manager, used in Load to walk and delete rows.
    ''' </summary>
    Dim UredTabDV As DataView, UredTabCM As CurrencyManager
    Public glForm As frmGlavna
    ''' <summary>
    ''' Element 1 of each array holds the select statement and the table name; the load and save
    ''' calls pass a count of 1 with them.
    ''' </summary>
    Dim StrSQLP(1) As String, ImenaTablica(1) As String

    Dim TConn2 As Object
    ''' <summary>
    ''' Connection string built in Load and reused by SpremiDataSet, so Load must run before any
    ''' save.
    ''' </summary>
    Dim TConnStr2 As Object

    ''' <summary>
    ''' Web service proxy used only by Load; SpremiDataSet creates its own instance.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen

    ''' <summary>
    ''' Copies the final checkbox and text box state into the shared ETdod, BrojDodEt and ETtext
    ''' values on every close, whether cancelled or saved. Example: boxes 1 and 3 checked gives
    ''' ETdod1 = 1, ETdod3 = 1, the other flags 0 and BrojDodEt = 2.
    ''' </summary>
    Private Sub frmListPolj_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ETdod1 = 0 : ETdod2 = 0 : ETdod3 = 0 : ETdod4 = 0 : ETdod5 = 0 : ETdod6 = 0 : ETdod7 = 0
        BrojDodEt = 0
        ' In a single-line If, both statements before Else run only when the box is checked, so
        ' BrojDodEt counts the checked boxes.
        If CheckBox1.Checked Then ETdod1 = 1 : BrojDodEt += 1 Else ETdod1 = 0
        If CheckBox2.Checked Then ETdod2 = 1 : BrojDodEt += 1 Else ETdod2 = 0
        If CheckBox3.Checked Then ETdod3 = 1 : BrojDodEt += 1 Else ETdod3 = 0
        If CheckBox4.Checked Then ETdod4 = 1 : BrojDodEt += 1 Else ETdod4 = 0
        If CheckBox5.Checked Then ETdod5 = 1 : BrojDodEt += 1 Else ETdod5 = 0
        If CheckBox6.Checked Then ETdod6 = 1 : BrojDodEt += 1 Else ETdod6 = 0
        If CheckBox7.Checked Then ETdod7 = 1 : BrojDodEt += 1 Else ETdod7 = 0

        ETtext5 = TextBox1.Text
        ETtext6 = TextBox2.Text
        ETtext7 = TextBox3.Text
    End Sub

    ''' <summary>
    ''' Loads UredTab, clears its rows, rebuilds one row per column of the layout grid, then fills
    ''' the list box. Selecting the first item at the end raises SelectedIndexChanged, which
    ''' overwrites the marks and the extra values with those stored for layout 1.
    ''' </summary>
    Private Sub frmListPolj_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DAcc = New DataAccessLayer.DataAccess

            Dim ImeBaza = PrefiksBaza + "KnjigZ"
            ' A TImeKrsnk equal to the compared value selects the EXT_ database; any other value
            ' keeps the default name from the line above.
            If Not TImeKrsnk = "Extol" Then
                ImeBaza = PrefiksBaza + "KnjigZ"
            Else
                ImeBaza = PrefiksBaza + "EXT_KnjigZ"
            End If

            ' Authent = 1 uses Windows integrated security; any other value puts LoginID and
            ' Password into the string.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + ImeBaza + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + ImeBaza + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If


            StrSQLP(1) = "SELECT * FROM UredTab"
            ImenaTablica(1) = "UredTab"

            If PREKO_WEB_SERVISA = True Then
                Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                ' Both branches merge the returned set into the shared dsKnjig rather than
                ' replacing it, so the table keeps any rows it already had until the loop below
                ' removes them.
                dsKnjig.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ImeBaza, TConnStr2))
            Else

                dsKnjig.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ImeBaza, TConnStr2))
            End If

            UredTabDV = New DataView()
            With UredTabDV
                .Table = dsKnjig.Tables("UredTab")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting by Red_br makes view order equal column order, which both mask routines
                ' rely on.
                .Sort = "Red_br"
            End With


            UredTabCM = Me.BindingContext(UredTabDV)
            C1TrueDBGrid2.SetDataBinding(UredTabDV, "", True)

            'ako zelim u svakom retku imati drugi value item
            With C1TrueDBGrid2.Columns("Oznaka").ValueItems
                .Translate = True
                .CycleOnClick = True
                .Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.CheckBox
                .Values.Clear()
                .Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("0", False))
                .Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("1", True))
            End With


            ' Each Delete removes the current row from the view, so the current position moves on;
            ' the count taken before the loop empties the whole view.
            For a As Integer = 0 To UredTabDV.Count - 1
                Dim newRow As DataRowView = UredTabCM.Current
                newRow.Delete()
            Next

            'Layoutajem preko cijele tabele
            C1TrueDBGrid1.LoadLayout(LayoutPath)

            ' When the list box has no selection, SelectedIndex is -1, OBLIK becomes 0, no branch
            ' matches, and POM keeps LISTET1.
            Dim POM As Object = LISTET1
            OBLIK = ListBox1.SelectedIndex + 1
            If OBLIK = 1 Then POM = LISTET1
            If OBLIK = 2 Then POM = LISTET2
            If OBLIK = 3 Then POM = LISTET3
            If OBLIK = 4 Then POM = LISTET4
            If OBLIK = 5 Then POM = LISTET5
            If OBLIK = 6 Then POM = LISTET6
            If OBLIK = 7 Then POM = LISTET7

            'ovo radim kako bih provjerio samo oznaku, u varijablu pom2 ne stavljam jer sam pretpostavio da bude prazna ako nema nijednog oznacenog  polja
            'ovo pomocu brojeva koje je zapisalno na prazno mjesto
            Dim StringLijeveZnam As Object = 0
            ' Adds one row per layout column: Red_br is its 1-based position, Ime its data field,
            ' Naslov its caption, and Oznaka the next character of POM. Example: POM "101" and
            ' five columns give marks 1, 0, 1, 0, 0, because an emptied POM yields 0.
            For ii As Integer = 0 To C1TrueDBGrid1.Columns.Count - 1

                Dim ImePolja
                ImePolja = C1TrueDBGrid1.Columns.Item(ii).DataField
                Dim row As System.Data.DataRow = dsKnjig.Tables("UredTab").NewRow

                row.Item("Red_br") = ii + 1
                row.Item("Ime") = ImePolja
                row.Item("Naslov") = C1TrueDBGrid1.Columns.Item(ii).Caption
                ' The mark character is taken before the field check below, so a column that is
                ' skipped still uses up its position in POM.
                If POM <> "" Then
                    StringLijeveZnam = Microsoft.VisualBasic.Left(POM, 1)
                    POM = Microsoft.VisualBasic.Right(POM, Microsoft.VisualBasic.Len(POM) - 1)
                Else
                    StringLijeveZnam = 0
                End If

                row.Item("Oznaka") = StringLijeveZnam

                ' Defaults to True, so every column is added when VRZ_AUTOSERVIS is True;
                ' otherwise the vehicle-related field names listed below are left out.
                Dim redakKojiNedostaje As Object = True
                If VRZ_AUTOSERVIS = False Then
                    Select Case ImePolja
                        Case "UCDbroj", "Marka", "TipAuta", "Model", "BojaG", "BrojSasije", "RegistBroj", "BrojVrata", "GodinaProizvodnje", "MjestaZaSjedenje", "DatumReg", "DatumUCD", _
                    "RegistBroj", "Masa"
                            redakKojiNedostaje = False
                        Case Else
                            redakKojiNedostaje = True
                    End Select
                End If

                If redakKojiNedostaje = True Then
                    dsKnjig.Tables("UredTab").Rows.Add(row)
                    ' EndEdit commits the new row; the row stays in the Added state until
                    ' SpremiDataSet saves it.
                    row.EndEdit()
                End If
            Next


            ' VrstaET = 2 hides the extra-values group and shrinks the form to fit.
            If VrstaET = 2 Then
                grpDodPod.Visible = False
                Panel1.Top = 318
                Me.Height = 413
            End If

            ' Only sets boxes that are flagged; the selection below can still change them from
            ' LISTETDOD1.
            If ETdod1 = 1 Then CheckBox1.Checked = True
            If ETdod2 = 1 Then CheckBox2.Checked = True
            If ETdod3 = 1 Then CheckBox3.Checked = True
            If ETdod4 = 1 Then CheckBox4.Checked = True
            If ETdod5 = 1 Then CheckBox5.Checked = True
            If ETdod6 = 1 Then CheckBox6.Checked = True
            If ETdod7 = 1 Then CheckBox7.Checked = True

            ListBox1.Items.Add("1.oblik")
            ListBox1.Items.Add("2.oblik")
            ListBox1.Items.Add("3.oblik")
            ListBox1.Items.Add("4.oblik")
            ListBox1.Items.Add("5.oblik")
            ListBox1.Items.Add("6.oblik")
            ListBox1.Items.Add("7.oblik")
            ListBox1.SetSelected(0, True)

            ' PONISTI stays True (cancelled) unless a successful save through btnListEt clears it.
            PONISTI = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a cell edit, such as toggling an Oznaka box, so the stored mask for the selected
    ''' layout follows the grid.
    ''' </summary>
    Private Sub C1TrueDBGrid2_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.AfterColUpdate
        Try
            NapisiListEtove()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click

    End Sub

    ''' <summary>
    ''' Locked cells get the whole-cell highlight and editable cells get a border, so the user can
    ''' see which cells accept input.
    ''' </summary>
    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        Try
            Dim NewColIdx As Object = C1TrueDBGrid2.Col
            Dim FieldName As Object = C1TrueDBGrid2.Splits(0).DisplayColumns.Item(NewColIdx).DataColumn.DataField
            If C1TrueDBGrid2.Splits(0, 0).DisplayColumns.Item(FieldName).locked = True Then
                C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NapisiListEtove()
    End Sub

    'sluzi za upis oznaka u datagridu u jedan string, kao bitova
    Public Sub NapisiListEtove()
        Dim MyStr As Object = ""
        Dim tmpStr2 As Object = ""
        For Each dr As DataRowView In UredTabDV
            Dim row As DataRow
            row = dr.Row
            tmpStr2 = row("Oznaka")

            If tmpStr2 = "1" Then
                MyStr = MyStr + tmpStr2
            Else
                MyStr = MyStr + "0"
            End If
        Next

        OBLIK = ListBox1.SelectedIndex + 1

        If OBLIK = 1 Then LISTET1 = MyStr
        If OBLIK = 2 Then LISTET2 = MyStr
        If OBLIK = 3 Then LISTET3 = MyStr
        If OBLIK = 4 Then LISTET4 = MyStr
        If OBLIK = 5 Then LISTET5 = MyStr
        If OBLIK = 6 Then LISTET6 = MyStr
        If OBLIK = 7 Then LISTET7 = MyStr

        LISTETUK = LISTET1 + " " + LISTET2 + " " + LISTET3 + " " + LISTET4 + " " + LISTET5 + " " + LISTET6 + " " + LISTET7
    End Sub


    ''' <summary>
    ''' Reloads the grid marks and the extra-value controls from the strings stored for the layout
    ''' just selected.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        UpisiListEtUTablicu()
        UpisiDodVrijednosti()
    End Sub

    ''' <summary>
    ''' Does the reverse of NapisiListEtove: hands out one character of the selected mask per row in
    ''' view order. Rows beyond the mask length get 0. Example: mask "10" over three rows gives "1",
    ''' "0", 0.
    ''' </summary>
    Public Sub UpisiListEtUTablicu()
        Dim StringLijeveZnam As Object = 0
        Dim FeldStr As Object = ""
        Dim DodPolje As Object = ""

        OBLIK = ListBox1.SelectedIndex + 1
        If OBLIK = 1 Then FeldStr = LISTET1
        If OBLIK = 2 Then FeldStr = LISTET2
        If OBLIK = 3 Then FeldStr = LISTET3
        If OBLIK = 4 Then FeldStr = LISTET4
        If OBLIK = 5 Then FeldStr = LISTET5
        If OBLIK = 6 Then FeldStr = LISTET6
        If OBLIK = 7 Then FeldStr = LISTET7

        For Each dr As DataRowView In UredTabDV
            Dim row As DataRow
            row = dr.Row

            'ovo radim kako bih provjerio samo oznaku, u varijablu pom2 ne stavljam jer sam pretpostavio da bude prazna ako nema nijednog oznacenog  polja
            'ovo pomocu brojeva koje je zapisalno na prazno mjesto
            If FeldStr <> "" Then
                StringLijeveZnam = Microsoft.VisualBasic.Left(FeldStr, 1)
                FeldStr = Microsoft.VisualBasic.Right(FeldStr, Microsoft.VisualBasic.Len(FeldStr) - 1)
            Else
                StringLijeveZnam = 0
            End If

            row("Oznaka") = StringLijeveZnam
            row.EndEdit()
        Next
    End Sub

    ''' <summary>
    ''' Parses the selected LISTETDOD string, built by NapisiListEtDodove: 7 flag characters, then a
    ''' 50-character field for TextBox1, another 50 for TextBox2, and the remainder for TextBox3.
    ''' </summary>
    Public Sub UpisiDodVrijednosti()
        Dim DodSDesne = 0
        Dim DodStr As Object = ""
        Dim TStr As Object = ""
        Dim TStrDod As Object = ""
        Dim DodStrDod As Object = ""
        Dim DodStrLFT As Object = ""

        OBLIK = ListBox1.SelectedIndex + 1
        If OBLIK = 1 Then DodStr = LISTETDOD1
        If OBLIK = 2 Then DodStr = LISTETDOD2
        If OBLIK = 3 Then DodStr = LISTETDOD3
        If OBLIK = 4 Then DodStr = LISTETDOD4
        If OBLIK = 5 Then DodStr = LISTETDOD5
        If OBLIK = 6 Then DodStr = LISTETDOD6
        If OBLIK = 7 Then DodStr = LISTETDOD7

        TStr = ""
        ' An empty string leaves the checkboxes and ETdod flags as they are; the text boxes are
        ' still emptied below.
        If DodStr <> "" Then
            TStr = Microsoft.VisualBasic.Left(DodStr, 7)
            Dim Znak1 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            Dim Znak2 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            Dim Znak3 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            Dim Znak4 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            Dim Znak5 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            Dim Znak6 As Object = Microsoft.VisualBasic.Left(TStr, 1)
            TStr = Microsoft.VisualBasic.Right(TStr, Microsoft.VisualBasic.Len(TStr) - 1)

            ' Whatever is left after six single-character cuts becomes the seventh flag, so it
            ' compares equal to "1" only when exactly that character is left.
            Dim Znak7 As Object = TStr
            ETdod1 = 0 : ETdod2 = 0 : ETdod3 = 0 : ETdod4 = 0 : ETdod5 = 0 : ETdod6 = 0 : ETdod7 = 0
            If Znak1 = "1" Then ETdod1 = 1
            If Znak2 = "1" Then ETdod2 = 1
            If Znak3 = "1" Then ETdod3 = 1
            If Znak4 = "1" Then ETdod4 = 1
            If Znak5 = "1" Then ETdod5 = 1
            If Znak6 = "1" Then ETdod6 = 1
            If Znak7 = "1" Then ETdod7 = 1

            If Znak1 = "1" Then CheckBox1.Checked = True Else CheckBox1.Checked = False
            If Znak2 = "1" Then CheckBox2.Checked = True Else CheckBox2.Checked = False
            If Znak3 = "1" Then CheckBox3.Checked = True Else CheckBox3.Checked = False
            If Znak4 = "1" Then CheckBox4.Checked = True Else CheckBox4.Checked = False
            If Znak5 = "1" Then CheckBox5.Checked = True Else CheckBox5.Checked = False
            If Znak6 = "1" Then CheckBox6.Checked = True Else CheckBox6.Checked = False
            If Znak7 = "1" Then CheckBox7.Checked = True Else CheckBox7.Checked = False
        End If


        DodSDesne = 0
        ' Strips the 7 flag characters. Example: a 157-character string leaves 150, which splits
        ' below into 50 for TextBox1, 50 for TextBox2 and 50 for TextBox3.
        If Microsoft.VisualBasic.Len(DodStr) - 7 < 0 Then DodStr = "" Else DodStr = Microsoft.VisualBasic.Right(DodStr, Microsoft.VisualBasic.Len(DodStr) - 7)
        If Microsoft.VisualBasic.Len(DodStr) - 50 < 0 Then DodSDesne = 0 Else DodSDesne = Microsoft.VisualBasic.Len(DodStr) - 50

        DodStrDod = Microsoft.VisualBasic.Left(DodStr, 50)
        If Microsoft.VisualBasic.Len(DodStr) - 50 < 0 Then DodSDesne = 0 Else DodSDesne = Microsoft.VisualBasic.Len(DodStr) - 50

        ' Keeps what follows the first 50 characters; DodSDesne is 0 when fewer than 50 remain, so
        ' the later fields come out empty.
        DodStr = Microsoft.VisualBasic.Right(DodStr, DodSDesne)
        DodStrLFT = Microsoft.VisualBasic.Left(DodStr, 50)
        If Microsoft.VisualBasic.Len(DodStr) - 50 < 0 Then DodSDesne = 0 Else DodSDesne = Microsoft.VisualBasic.Len(DodStr) - 50
        DodStr = Microsoft.VisualBasic.Right(DodStr, DodSDesne)
        ' The third field is everything after the first 100 characters, with no length limit.
        TStrDod = DodStr

        'kod izvjestaja vadio polja iz Listeta i dodListeta
        TextBox1.Text = DodStrDod
        TextBox2.Text = DodStrLFT
        TextBox3.Text = TStrDod
    End Sub

    ''' <summary>
    ''' Closes with PONISTI = True so the caller treats the form as cancelled.
    ''' </summary>
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves first and stays open if dsKnjig still has changes, which happens when the save threw
    ''' before AcceptChanges; only a clean save sets PONISTI = False and closes.
    ''' </summary>
    Private Sub btnListEt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnListEt.Click
        SpremiDataSet()
        If dsKnjig.HasChanges Then Exit Sub

        PONISTI = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Commits any pending grid edit, writes UredTab through the web service or the local data
    ''' layer, and accepts changes on success. PROMJENA records whether anything had to be written.
    ''' </summary>
    Public Sub SpremiDataSet()
        Dim oForm As New frmStatus
        Try
            oForm.Show("Snimam ..." & Chr(13) & "Pričekajte... ")
            ' Without ending the current edit, a value still being edited in the grid would not
            ' count in HasChanges and would not be saved.
            Me.BindingContext(UredTabDV).EndCurrentEdit()

            If dsKnjig.HasChanges Then
                Dim ImeBaza
                ' Repeats the database name choice from Load so the save targets the same database
                ' as the load.
                If Not TImeKrsnk = "Extol" Then
                    ImeBaza = PrefiksBaza + "KnjigZ"
                Else
                    ImeBaza = PrefiksBaza + "EXT_KnjigZ"
                End If

                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor

                Dim ws As New RensaVia.FenmeFen

                If PREKO_WEB_SERVISA = True Then
                    Dim credential As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = credential
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' The original select statement is passed so the update can be generated
                    ' against the same table shape.
                    ws.UpdateDst(StrSQLP(1), ImeBaza, "UredTab", dsKnjig, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), ImeBaza, "UredTab", dsKnjig, TConnStr2)
                End If

                ' Runs only after the update returns; an exception skips it, so the changes stay
                ' pending and btnListEt keeps the form open.
                dsKnjig.AcceptChanges()
            Else
                PROMJENA = False
            End If
            oForm.Close()
        Catch ex As Exception
            oForm.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    'sluzi za upis dod vrijednosti u jedan string, kao bitova
    Public Sub NapisiListEtDodove()
        Dim MyStr As Object = ""

        Dim DodPolja1 = "0"
        Dim DodPolja2 = "0"
        Dim DodPolja3 = "0"
        Dim DodPolja4 = "0"
        Dim DodPolja5 = "0"
        Dim DodPolja6 = "0"
        Dim DodPolja7 = "0"

        Dim DodPolja1P = ""
        Dim DodPolja2P = ""
        Dim DodPolja3P = ""

        If CheckBox1.Checked = True Then DodPolja1 = "1"
        If CheckBox2.Checked = True Then DodPolja2 = "1"
        If CheckBox3.Checked = True Then DodPolja3 = "1"
        If CheckBox4.Checked = True Then DodPolja4 = "1"
        If CheckBox5.Checked = True Then DodPolja5 = "1"
        If CheckBox6.Checked = True Then DodPolja6 = "1"
        If CheckBox7.Checked = True Then DodPolja7 = "1"

        DodPolja1P = TextBox1.Text

        Dim i

        Dim tstr = ""

        Dim brojr As Object = 0
        ' When the text already has 50 or more characters, brojr is zero or negative and the loop
        ' adds nothing.
        brojr = 50 - Len(DodPolja1P)
        For i = 1 To brojr
            tstr = tstr + " "
        Next
        DodPolja1P = DodPolja1P + tstr


        DodPolja2P = TextBox2.Text
        tstr = ""

        brojr = 0
        brojr = 50 - Len(DodPolja2P)
        For i = 1 To brojr
            tstr = tstr + " "
        Next
        DodPolja2P = DodPolja2P + tstr


        DodPolja3P = TextBox3.Text

        tstr = ""

        brojr = 0
        brojr = 50 - Len(DodPolja3P)
        For i = 1 To brojr
            tstr = tstr + " "
        Next
        DodPolja3P = DodPolja3P + tstr

        MyStr = DodPolja1 + DodPolja2 + DodPolja3 + DodPolja4 + DodPolja5 + DodPolja6 + DodPolja7 + DodPolja1P + DodPolja2P + DodPolja3P

        ' Stores the result for the selected layout, then LISTETDOD joins all seven with
        ' semicolons.
        OBLIK = ListBox1.SelectedIndex + 1
        If OBLIK = 1 Then LISTETDOD1 = MyStr
        If OBLIK = 2 Then LISTETDOD2 = MyStr
        If OBLIK = 3 Then LISTETDOD3 = MyStr
        If OBLIK = 4 Then LISTETDOD4 = MyStr
        If OBLIK = 5 Then LISTETDOD5 = MyStr
        If OBLIK = 6 Then LISTETDOD6 = MyStr
        If OBLIK = 7 Then LISTETDOD7 = MyStr

        LISTETDOD = LISTETDOD1 + ";" + LISTETDOD2 + ";" + LISTETDOD3 + ";" + LISTETDOD4 + ";" + LISTETDOD5 + ";" + LISTETDOD6 + ";" + LISTETDOD7

    End Sub

    ''' <summary>
    ''' Leaving a text box rewrites the extra-value string so the edit is kept for the selected
    ''' layout.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        NapisiListEtDodove()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.LostFocus
        NapisiListEtDodove()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus
        NapisiListEtDodove()
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    ''' <summary>
    ''' CheckBox toggles Checked before raising Click, so the rebuilt string holds the new state.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        NapisiListEtDodove()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
    End Sub

    ''' <summary>
    ''' Same rebuild as for CheckBox1, after the toggle.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        NapisiListEtDodove()
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same rebuild as for CheckBox1, after the toggle.
    ''' </summary>
    Private Sub CheckBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.Click
        NapisiListEtDodove()
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

    End Sub

    ''' <summary>
    ''' Same rebuild as for CheckBox1, after the toggle.
    ''' </summary>
    Private Sub CheckBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.Click
        NapisiListEtDodove()
    End Sub

End Class
