' Edits a translation dictionary held in the form's dataset table "Rjecnik", shown in a
' C1TrueDBGrid through a DataView sorted by ID and tracked by a CurrencyManager. Load reads an
' optional XML schema and the dictionary XML; closing the form, or the save button, writes the
' table back to the same XML file and hands the dataset to ZDekl.dsRjecnik. Add, delete,
' clear-all, reload and export actions all work through the shared view and currency manager. A
' text box kept above the current grid column searches that column as the user types, and edits to
' the HRV column are rejected when the text already exists.
Imports System.Web.Services
Imports C1.Win.C1TrueDBGrid
Imports DataAccessLayer

Public Class frmRjecnik

    Dim TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' Two-slot arrays of which only index 1 is filled in Load.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String
    ''' <summary>
    ''' Shared by every handler: the sorted view behind the grid; its Count decides whether saving,
    ''' deleting or loading from file happens.
    ''' </summary>
    Dim RjecnikDV As DataView
    ''' <summary>
    ''' Its Position and Current select the row that the delete, clear-all and search code act on.
    ''' </summary>
    Dim RjecnikCM As CurrencyManager
    Dim TConnStrF As Object
    Dim IMEKNJIGMDB As Object = ZDekl.PrefiksBaza + "KnjigZ"

    Dim TekPath As Object
    Dim DUGME As Object
    ''' <summary>
    ''' Target of every XML read and write; set in Load, so the save and load methods depend on Load
    ''' having run.
    ''' </summary>
    Dim RjecnikPath As Object = ""
    Dim RjecnikSchemaPath As Object = ""
    Dim AlatiDir As String
    Dim ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Closing saves the dictionary, so OK and the window's close box both persist edits.
    ''' </summary>
    Private Sub frmRjecnik_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SpremiDataSet()
    End Sub

    Private Sub frmRjecnik_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AlatiDir1
        Dim SchP

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            StrSQLP(1) = "SELECT * FROM Rjecnik"
            ImenaTablica(1) = "Rjecnik"


            ' Two GetParent steps climb from the application base directory to the folder that
            ' gets the "Alati" subfolder.
            Dim Path As Object = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Dim Path1 As String = IO.Directory.GetParent(Path).FullName
            Path1 = IO.Directory.GetParent(Path1).FullName
            AlatiDir1 = IO.Path.Combine(Path1, "Alati")


            SchP = IO.Path.Combine(AlatiDir1, "DictSch.xml")
            ' The schema is optional; without the file the table keeps whatever structure the
            ' dataset already defines.
            If IO.File.Exists(SchP) Then
                dsRjecnikT.ReadXmlSchema(SchP)
            End If

            RjecnikDV = New DataView
            With RjecnikDV
                .Table = dsRjecnikT.Tables("Rjecnik")
                .Sort = "ID"
                .RowFilter = ""
            End With
            RjecnikCM = Me.BindingContext(RjecnikDV)
            C1TrueDBGrid1.SetDataBinding(RjecnikDV, "", True)

            ' With TMODUL = -1 the dictionary and schema files are taken from the application base
            ' itself; the string concatenation relies on that base ending in a directory
            ' separator.
            If ZDekl.TMODUL = -1 Then
                RjecnikPath = TekPath + "Dictionary.xml"
                SchP = TekPath + "DictSch.xml"
            Else
                Dim Path2 As Object = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
                Dim Path3 As String = IO.Directory.GetParent(Path2).FullName
                Path3 = IO.Directory.GetParent(Path3).FullName
                AlatiDir1 = IO.Path.Combine(Path3, "Alati")
                RjecnikPath = IO.Path.Combine(AlatiDir1, "Dictionary.xml")
                SchP = IO.Path.Combine(AlatiDir1, "DictSch.xml")

            End If
            RjecnikSchemaPath = SchP
            ' The XML is read only into an empty table, so rows already in the dataset are never
            ' doubled.
            If RjecnikDV.Count = 0 Then
                If IO.File.Exists(RjecnikPath) Then
                    dsRjecnikT.ReadXml(RjecnikPath)
                End If
            End If

            SrediDugmadImages(Me)
            Prevedi(Me, 0, ZDekl.JEZIK)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row whose ID is one above the largest existing ID, e.g. IDs 1, 2, 5 give 6, and an
    ''' empty table gives 1.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            Dim noviID As Object = 1
            Dim dvRowView As DataRowView
            Dim novi As DataRow

            ' The sort is set again so that the last row of the view holds the highest ID, even if
            ' the view's sort was changed.
            RjecnikDV.Sort = "ID"

            If RjecnikDV.Count > 0 Then
                dvRowView = RjecnikDV.Item(RjecnikDV.Count - 1)
                noviID = dvRowView("ID")
                noviID = noviID + 1
            End If

            novi = dsRjecnikT.Tables("Rjecnik").NewRow
            novi("ID") = noviID
            ' ENG starts as an empty string rather than null.
            novi("ENG") = ""
            dsRjecnikT.Tables("Rjecnik").Rows.Add(novi)
            novi.EndEdit()

            ' Position equal to Count is past the end, so the CurrencyManager clamps it to the
            ' last row, which is the new row because it has the highest ID.
            RjecnikCM.Position = RjecnikDV.Count
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Empty tables are skipped here without any message, so closing the form with no rows writes
    ''' nothing.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try
            If RjecnikDV.Count = 0 Then Exit Sub

            SpremiRjecnik()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub

    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            Dim dvRowView As DataRowView

            ' On the grid's add-new row, or with no rows, there is nothing stored to delete, so
            ' only focus is restored.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            ElseIf RjecnikDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete redak?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
            dvRowView = CType(RjecnikCM.Current, System.Data.DataRowView)
            dvRowView.Delete()
            C1TrueDBGrid1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Errors are suppressed so that typing never raises a message; blank or whitespace text leaves
    ''' the selection unchanged.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next

        Dim Col As Object = C1TrueDBGrid1.Col
        Dim TxtToFind As Object = TextBox1.Text
        Dim Column As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Col).DataColumn.DataField
        If Trim(TxtToFind) = "" Then Exit Sub

        Dim Found As Object = -1
        ' The helper searches the current column's data field and returns a row position, or a
        ' negative value when nothing matches.
        Found = _findRowLike(TxtToFind,
                                                       Column, RjecnikCM)
        If Found > -1 Then
            RjecnikCM.Position = Found
            C1TrueDBGrid1.Row = Found
            C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell
            C1TrueDBGrid1.Col = Col
        End If

    End Sub

    ''' <summary>
    ''' Rejects an HRV value that already appears in a copy of the table seen through the main
    ''' view's current row filter; cancelling keeps the cell in edit mode.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim Col As Object = C1TrueDBGrid1.Col
        Dim Column As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Col).DataColumn.DataField
        Dim dtTmp2 As DataTable = dsRjecnikT.Tables("Rjecnik").Copy
        If Column = "HRV" Then
            Dim FindT As Object = C1TrueDBGrid1.Columns("HRV").Text

            Dim dv As New DataView
            dv = New DataView
            With dv
                .Table = dtTmp2
                .RowFilter = RjecnikDV.RowFilter

            End With
            Dim CMTmp As CurrencyManager = Me.BindingContext(dv)
            Dim TPos As Object = RjecnikCM.Position()


            ' Find needs the view sorted on the searched column, so HRV becomes the sort key
            ' before the lookup.
            dv.Sort = "HRV"
            Dim FoundRow As Object = dv.Find(FindT)
            If FoundRow > -1 Then
                MsgBox("Tekst " + FindT + " već postoji.")
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub C1TrueDBGrid1_Click(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    ''' <summary>
    ''' Search highlighting is replaced by a plain cell border once the grid takes focus.
    ''' </summary>
    Private Sub C1TrueDBGrid1_GotFocus(sender As Object, e As EventArgs) Handles C1TrueDBGrid1.GotFocus
        C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
    End Sub

    Private Sub C1TrueDBGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown

        ' Up from the first row moves into the search box; Down in the box moves back into the
        ' grid.
        If C1TrueDBGrid1.Row = 0 Then
            If e.KeyCode = Keys.Up Then
                TextBox1.Focus()
            End If
        End If
        If e.KeyCode = Keys.F3 Then
            Dim i As Object
            If MessageBox.Show("Brišete sve retke?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
            ' Each pass deletes the current row, and deleted rows drop out of the view, so the
            ' loop runs once per row that was in the view when it started.
            For i = 0 To RjecnikDV.Count - 1
                Dim dvRowView As DataRowView = CType(RjecnikCM.Current, System.Data.DataRowView)
                dvRowView.Delete()

            Next

        End If
    End Sub


    ''' <summary>
    ''' The search box follows the current column, and its text is cleared when the column changes,
    ''' so an old search never applies to the new column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        Dim TCol As Object = C1TrueDBGrid1.Col

        PostaviTextBox1()

        If TCol <> e.LastCol Then TextBox1.Text = ""

    End Sub

    ''' <summary>
    ''' Puts the search box over the current column: the left edge is the grid's Left plus the
    ''' record selector width plus each visible column to the left (width + 1), minus the horizontal
    ''' scroll. For example, visible columns of 50 and 80 before the current one, Left 10, selector
    ''' 15 and no scroll give 10 + 15 + 51 + 81 = 157.
    ''' </summary>
    Private Sub PostaviTextBox1()
        Dim I As Object
        Dim Col As Object = C1TrueDBGrid1.Col
        Dim LTR As Object
        LTR = 0
        For I = 0 To Col - 1
            If C1TrueDBGrid1.Splits(0).DisplayColumns.Item(I).visible = True Then
                Dim dc As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(I).datacolumn.datafield
                LTR = LTR + C1TrueDBGrid1.Splits(0).DisplayColumns.Item(I).Width + 1
            End If
        Next
        Dim MAX As Object = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + LTR - C1TrueDBGrid1.Splits(0).HorizontalOffset

        TextBox1.Left = MAX
        TextBox1.Width = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Col).Width
    End Sub


    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Down Then
            C1TrueDBGrid1.Focus()
        End If
    End Sub


    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)

    End Sub


    Public Sub SpremiRjecnik()

        ' Pending grid edits are committed first, so that a cell still being typed is included in
        ' the written file.
        BindingContext.Item(dsRjecnikT.Tables("Rjecnik")).EndCurrentEdit()
        If RjecnikDV.Count = 0 Then
            MsgBox("Ne spremam prazno.")
            Exit Sub
        Else
            dsRjecnikT.WriteXml(RjecnikPath)
            ' Other code reads the dictionary from ZDekl.dsRjecnik, so it only sees the new
            ' content after a successful save.
            ZDekl.dsRjecnik = dsRjecnikT
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Replaces the table contents with the file: the rows are cleared first, then the XML is read
    ''' into the same dataset.
    ''' </summary>
    Public Sub UcitaRjecnikXML()
        Dim dsRjecnikXML As DataSet

        If IO.File.Exists(RjecnikPath) = False Then
            MsgBox("Ne postoji " + RjecnikPath)
            Exit Sub
        End If

        dsRjecnikXML = New DataSet

        BrisiSve()
        dsRjecnikT.ReadXml(RjecnikPath)
        MsgBox("Rjecnik učitan.")
    End Sub

    Private Sub btnSaveXML1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveXML1.Click
        BindingContext.Item(dsRjecnikT.Tables("Rjecnik")).EndCurrentEdit()
        SpremiRjecnik()
        MsgBox("Rjecnik spremljen u " + RjecnikPath)
    End Sub
    Private Sub btnReadXML2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReadXML2.Click
        If MessageBox.Show("Brišete čitav rječnik i učitavate XML?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub
        UcitaRjecnikXML()
    End Sub

    Private Sub btnSaveXML1_MouseLeave(sender As Object, e As EventArgs) Handles btnSaveXML1.MouseLeave
        btnSaveXML1.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub btnSaveXML1_MouseMove(sender As Object, e As MouseEventArgs) Handles btnSaveXML1.MouseMove
        btnSaveXML1.ForeColor = Drawing.Color.Red
    End Sub

    Private Sub btnReadXML2_MouseLeave(sender As Object, e As EventArgs) Handles btnReadXML2.MouseLeave
        btnReadXML2.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub btnReadXML2_MouseMove(sender As Object, e As MouseEventArgs) Handles btnReadXML2.MouseMove
        btnReadXML2.ForeColor = Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' Errors are ignored, so a failed delete ends neither the loop nor the caller.
    ''' </summary>
    Public Sub BrisiSve()
        On Error Resume Next
        Dim i As Object
        For i = 0 To RjecnikDV.Count - 1
            Dim dvRowView As DataRowView = CType(RjecnikCM.Current, System.Data.DataRowView)
            dvRowView.Delete()
        Next


    End Sub

    ''' <summary>
    ''' Saves to the usual dictionary file, then copies that file to a location picked in a save
    ''' dialog; a cancelled dialog sets ZDekl.PONISTI and copies nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Try

            BindingContext.Item(dsRjecnikT.Tables("Rjecnik")).EndCurrentEdit()
            dsRjecnikT.WriteXml(RjecnikPath)

            Dim tPath As Object
            SaveFileDialog1.FileName = "Dictionary.xml"
            SaveFileDialog1.DefaultExt = "xml"
            ' A filter supplied in ZDekl.PohranaFilter takes precedence over the default XML
            ' filter.
            If ZDekl.PohranaFilter <> "" Then
                SaveFileDialog1.Filter = ZDekl.PohranaFilter
            Else
                SaveFileDialog1.Filter = "XML files (*.xml)|*.xml"
            End If
            SaveFileDialog1.InitialDirectory = AlatiDir
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                MsgBox("Nothing then ...", MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "Open")
                ZDekl.PONISTI = True
                Exit Sub
            Else
                tPath = SaveFileDialog1.FileName
            End If

            FileCopy(RjecnikPath, tPath)

            ' The chosen export path is passed on through ZDekl.TPohranaPath.
            ZDekl.TPohranaPath = tPath
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the table's current structure to the schema path fixed in Load, which depends on
    ''' TMODUL in the same way as the data path.
    ''' </summary>
    Private Sub btnSaveXMLSchema_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveXMLSchema.Click

        BindingContext.Item(dsRjecnikT.Tables("Rjecnik")).EndCurrentEdit()
        dsRjecnikT.WriteXmlSchema(RjecnikSchemaPath)
        MsgBox("Schema spremljena u " + RjecnikSchemaPath)


    End Sub

    Private Sub btnSaveXMLSchema_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveXMLSchema.MouseLeave
        btnSaveXMLSchema.ForeColor = Drawing.Color.Black
    End Sub

    Private Sub btnSaveXMLSchema_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnSaveXMLSchema.MouseMove
        btnSaveXMLSchema.ForeColor = Drawing.Color.Red
    End Sub
End Class
