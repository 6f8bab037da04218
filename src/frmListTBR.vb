''' <summary>
''' Shows and edits the ListTbr table of tariff numbers (Tbr) and their StopaPDV and StopaPPotr
''' rates in a grid. Load fills dsListTbr either through the RensaVia web service or through the
''' local DataAccess layer, depending on ZDekl.PREKO_WEB_SERVISA. It then wraps the table in a
''' DataView sorted by Tbr and a CurrencyManager, and every other method reads and moves the current
''' row through that pair. Editing stays off until chkOmogIzmj is checked, and is blocked entirely
''' when ZDekl.STATDOZV is 3. Closing runs Kontrola first, then saves pending changes through the
''' same channel that loaded them. ZDekl.PONISTI tells the caller whether a row was picked with
''' Preslikaj.
''' </summary>
Public Class frmListTBR

    ''' <summary>
    ''' Sorted view over ListTbr that the grid is bound to; the add, delete, check and pick code all
    ''' index rows through it, so positions follow Tbr order, not table order.
    ''' </summary>
    Dim ListTbrDV As DataView
    Dim ListTbrCM As CurrencyManager

    Public glForm As frmGlavna
    ''' <summary>
    ''' Only index 1 of these two-slot arrays is filled, which matches the table count of 1 passed
    ''' to XMLDataSet and XMLDataSetLok.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String

    Dim ws As New RensaVia.FenmeFen

    Dim MaxRow
    Dim TRed_br
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Built once in Load and handed unchanged to both the load call and the save call, on either
    ''' channel.
    ''' </summary>
    Dim TConnStr2

    Private Sub frmListTBR_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            'Ako prvi slog nije ispravan ne dozvoljavaj izlaz

            If Kontrola() = True Then
                e.Cancel = True
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If


            ' Saving runs only after Kontrola has passed, and Kontrola may already have deleted
            ' empty rows, so those deletions are saved too.
            SpremiDataSet()

            dsListTbr.Tables(0).Clear()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' If saving throws, the form closes anyway unless unsaved changes remain and
            ' OdustaniOdZatvaranja returns True.
            e.Cancel = dsListTbr.HasChanges AndAlso OdustaniOdZatvaranja()
        End Try

    End Sub
  
    Private Sub frmListTBR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            StrSQLP(1) = "SELECT * FROM ListTbr"
            ImenaTablica(1) = "ListTbr"

            If ZDekl.Authent = 1 Then

                ' Authent 1 selects Windows authentication; any other value embeds ZDekl.LoginID
                ' and ZDekl.Password in the string.
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";Integrated Security=SSPI"

            Else

                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMELISTMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim credential As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Merge fills the dataset the grid will bind to; the service gets the same SQL,
                ' table name and connection string as the local path.
                dsListTbr.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr2))
            Else
                dsListTbr.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, TConnStr2))
            End If

            ListTbrDV = New DataView

            With ListTbrDV
                .Table = dsListTbr.Tables("ListTbr")

                .Sort = "Tbr"

            End With

            ' The CurrencyManager comes from the form's BindingContext for this exact view, so its
            ' Position is the grid's current row.
            ListTbrCM = CType(Me.BindingContext(ListTbrDV), CurrencyManager)

            C1TrueDBGrid1.SetDataBinding(ListTbrDV, "", True)



            If ListTbrDV.Count > 0 Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            End If

            If ListTbrDV.Count = 0 Then
                'Ubaci Tarifne brojeve
                DodajTarifneBrojeve()
            End If

            Dim TDatRed As DataRowView
            Dim D_red As DataRow

            For Each TDatRed In ListTbrDV
                D_red = TDatRed.Row
                ' Null StopaPPotr values become 0 so that later reads never meet DBNull. Each such
                ' row becomes Modified, so HasChanges turns true and closing saves the zeros.
                If IsDBNull(D_red("StopaPPotr")) Then
                    D_red("StopaPPotr") = 0
                    D_red.EndEdit()
                End If
            Next


            If ListTbrDV.Count = 0 Then ListTbrCM.Position = 0


            ZDekl.PONISTI = True

            If ZDekl.STATDOZV = 3 Then
                chkOmogIzmj.Enabled = False
                ZDekl.TZabrIzmjene = True
            Else
            End If

            ' StopaPPotr stays in the data but its column is hidden when Dekl.UGOSTITELJ is "0".
            If Dekl.UGOSTITELJ = "0" Then
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPPotr").Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Appends a row whose Tbr is one above the Tbr of the last row in sort order, with both rates
    ''' set to 0. It does nothing when the current row's Tbr is blank, so a new row cannot be
    ''' started while one is unfinished.
    ''' </summary>
    Sub DodajRed()

        Try

            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            Else
            End If

            Dim MR
            Dim NoviRed As DataRow
            Dim Pom1
            Dim Pom2
            Dim Pom3
            Pom3 = "xxyy"

            If ListTbrDV.Count > 0 Then
                Dim MriR As DataRowView
                MriR = ListTbrCM.Current
                Pom1 = MriR("Tbr")

                If Pom1 = "" Then

                    C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                End If
                Dim MaxRedDataRow As DataRowView

                MaxRedDataRow = ListTbrDV.Item(ListTbrDV.Count - 1)
                ' The view is sorted by Tbr, so its last item holds the largest Tbr, for example 4
                ' after the default seed.
                Pom3 = MaxRedDataRow("Tbr")

                MR = MR + 1

            Else
                MR = 0
                ' With no rows, starting from "0" makes the first added Tbr 1.
                Pom3 = "0"

            End If


            If Pom3 = "" Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If

            NoviRed = dsListTbr.Tables(0).NewRow

            ' Under late binding a numeric string plus 1 is added as a number: "4" + 1 gives 5.
            NoviRed("Tbr") = Pom3 + 1
            NoviRed("StopaPDV") = 0
            NoviRed("StopaPPotr") = 0

            dsListTbr.Tables(0).Rows.Add(NoviRed)
            NoviRed.EndEdit()
            Pom2 = ListTbrCM.Position
            ' The new Tbr sorts after every existing one, so aiming at the end of the view lands
            ' the cursor on the new row.
            ListTbrCM.Position = ListTbrDV.Count
            C1TrueDBGrid1.Col = 0


            C1TrueDBGrid1.Focus()
            ' A rate added is not one picked: PONISTI False goes back to the caller only from Preslikaj.
            ZDekl.PONISTI = True
            C1TrueDBGrid1.Col = 0


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click


        If ZDekl.STATDOZV = 3 Then
            Exit Sub
        End If
        DodajRed()
    End Sub

    ''' <summary>
    ''' Toggles edit mode: checked unlocks the three columns, whitens them and enables Dodaj and
    ''' Brisi; unchecked locks them, greys them and disables both buttons.
    ''' </summary>
    Private Sub chkOmogIzmj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOmogIzmj.CheckedChanged
        Dim ColNum
        ColNum = C1TrueDBGrid1.Col
        Dim DF
        DF = C1TrueDBGrid1.Columns.Item(ColNum).datafield


        If chkOmogIzmj.Checked = True Then

            ' The marquee style is chosen from the current column's lock state before the unlock
            ' below runs.
            If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(DF).locked = True Then
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
            Else
                C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            End If

            C1TrueDBGrid1.AllowAddNew = True

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tbr").Style.BackColor = Color.White
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPPotr").Style.BackColor = Color.White
            C1TrueDBGrid1.Refresh()

            btnDodaj.Enabled = True
            btnBrisi.Enabled = True

            C1TrueDBGrid1.Splits(0, 0).Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tbr").Locked = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPPotr").Locked = False

        Else

            C1TrueDBGrid1.AllowAddNew = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow

            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tbr").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPPotr").Style.BackColor = Color.Gainsboro
            C1TrueDBGrid1.Refresh()

            btnDodaj.Enabled = False
            btnBrisi.Enabled = False

            C1TrueDBGrid1.Splits(0, 0).Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPDV").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Tbr").Locked = True
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("StopaPPotr").Locked = True


        End If

        C1TrueDBGrid1.Focus()

    End Sub
    ''' <summary>
    ''' Writes pending changes through whichever channel loaded the data. If the update throws,
    ''' AcceptChanges is skipped and the exception reaches the caller.
    ''' </summary>
    Public Sub SpremiDataSet()

        ' Ends any grid edit still in progress, so a half-typed cell reaches the DataTable before
        ' HasChanges is checked.
        ListTbrCM.EndCurrentEdit()
        If dsListTbr.HasChanges Then
            Cursor.Current = Cursors.WaitCursor

            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim credential As New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ws.UpdateDst(StrSQLP(1), ZDekl.IMELISTMDB, "ListTbr", dsListTbr, TConnStr2)
            Else
                DAcc.UpdateDstLok(StrSQLP(1), ZDekl.IMELISTMDB, "ListTbr", dsListTbr, TConnStr2)
            End If

            ' Marks everything as unchanged after a successful write, so the same rows are not
            ' sent again.
            dsListTbr.AcceptChanges()
        Else
        End If
    End Sub
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try

            Dim MrRow As DataRowView

            If ListTbrDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            MrRow = ListTbrCM.Current

            If MessageBox.Show("Brišete tarifni broj?" + vbCr + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

            ' Delete only marks the row Deleted; the database row is removed when SpremiDataSet
            ' runs on close.
            MrRow.Delete()
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the table is not fit to save. It first deletes rows whose StopaPDV is 0
    ''' and Tbr is blank, then looks for the first row that has a rate but no Tbr.
    ''' </summary>
    Private Function Kontrola()

        'Provjeri jel prvi slog ispravan .... vraca je True ako nije

        'Prvo pobrisi sve prazne redke
        Dim Row

        Dim ST
        Dim TB
        Dim Rez = False

        ' Walks backwards because each Delete drops a row from the view and shifts the rows after
        ' it.
        For Row = ListTbrDV.Count - 1 To 0 Step -1
            Dim MriR As DataRowView
            MriR = ListTbrDV(Row)
            ST = MriR("StopaPDV")
            TB = MriR("Tbr")
            If Trim(ST) = 0 And Trim(TB) = "" Then MriR.Delete()
        Next

        Dim PomTable As DataTable

        ' AcceptChanges on a copy drops the rows just deleted, so the loop below can read every
        ' remaining row without touching the live table's change state.
        PomTable = dsListTbr.Tables("ListTbr").Copy

        PomTable.AcceptChanges()
        Dim DatRed As DataRow
        For Each DatRed In PomTable.Rows
            ST = DatRed("StopaPDV")
            TB = DatRed("Tbr")
            ' Example: StopaPDV 25 with Tbr "" is reported, moves the grid to column 1 and stops
            ' the loop; the first loop has already removed rows with a 0 rate.
            If Trim(ST) <> "" And Trim(TB) = "" Then
                MsgBox("Niste upisali Tbr.")
                _findRowJedanPoJedan0(ST, "StopaPDV", ListTbrCM, ListTbrDV)
                Rez = True

                C1TrueDBGrid1.Col = 1
                Exit For
            End If
        Next
        Return Rez


    End Function
    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' The form closes as a cancel; FormClosing still runs Kontrola and saves.
        ZDekl.PONISTI = True

        Me.Close()
    End Sub
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        If ListTbrDV.Count = 0 Then Exit Sub

        ' Picks the current row: its StopaPDV and Tbr go to Dekl, its StopaPPotr goes to ZDekl
        ' with null read as 0, and PONISTI False tells the caller a pick was made.
        ZDekl.PONISTI = False

        Dim drv As DataRowView

        drv = ListTbrCM.Current

        Dekl.preslStopaPDV = drv("StopaPDV")
        Dekl.PreslTbr = drv("Tbr")

        If Not IsDBNull(drv("StopaPPotr")) Then
            ZDekl.preslStopaPPotr = drv("StopaPPotr")
        Else
            ZDekl.preslStopaPPotr = 0
        End If


        Me.Close()
    End Sub

    ''' <summary>
    ''' In the Tbr column, keystrokes are swallowed while the row's StopaPDV is 0, so a rate must be
    ''' entered before the Tbr can be typed.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim ColNum
        ColNum = C1TrueDBGrid1.Col
        Dim DF
        DF = C1TrueDBGrid1.Columns.Item(ColNum).datafield

        If DF = "Tbr" Then
            Dim drv As DataRowView
            drv = ListTbrCM.Current
            If Trim(drv("StopaPDV")) = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Dim LRow
        LRow = ListTbrDV.Count

        Dim Prom
        Prom = C1TrueDBGrid1.Row

        ' The grid's Row equals the view count only on the new-row line below the last data row,
        ' so moving there appends a real row through DodajRed.
        If Prom = LRow Then
            DodajRed()
        End If
    End Sub

    ''' <summary>
    ''' Adds four rows with Red_br and Tbr 1 to 4 and StopaPDV 0, 0, 25 and 10 to an empty table;
    ''' StopaPPotr is 0 in all four.
    ''' </summary>
    Sub DodajTarifneBrojeve()
        Dim NoviRed As DataRow

        NoviRed = dsListTbr.Tables("ListTbr").NewRow
        NoviRed("Red_br") = 1
        NoviRed("Tbr") = 1
        NoviRed("StopaPDV") = 0
        NoviRed("StopaPPotr") = 0

        dsListTbr.Tables("ListTbr").Rows.Add(NoviRed)
        NoviRed.EndEdit()


        NoviRed = dsListTbr.Tables("ListTbr").NewRow
        NoviRed("Red_br") = 2
        NoviRed("Tbr") = 2
        NoviRed("StopaPDV") = 0
        NoviRed("StopaPPotr") = 0

        dsListTbr.Tables("ListTbr").Rows.Add(NoviRed)
        NoviRed.EndEdit()


        NoviRed = dsListTbr.Tables("ListTbr").NewRow
        NoviRed("Red_br") = 3
        NoviRed("Tbr") = 3
        NoviRed("StopaPDV") = 25
        NoviRed("StopaPPotr") = 0

        dsListTbr.Tables("ListTbr").Rows.Add(NoviRed)
        NoviRed.EndEdit()

        NoviRed = dsListTbr.Tables("ListTbr").NewRow
        NoviRed("Red_br") = 4
        NoviRed("Tbr") = 4
        NoviRed("StopaPDV") = 10
        NoviRed("StopaPPotr") = 0

        dsListTbr.Tables("ListTbr").Rows.Add(NoviRed)
        NoviRed.EndEdit()

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim d
        d = _findRowJedanPoJedan0("8", "StopaPDV", ListTbrCM, ListTbrDV)

        ' A result of -1 means no row has StopaPDV "8"; any other value is used as the view
        ' position of the match.
        If d = -1 Then
            MsgBox("Nema")
        Else
            ListTbrCM.Position = d
            Dim dr As DataRowView
            Dim r As DataRow
            dr = ListTbrCM.Current
            r = dr.Row
            MsgBox(r("Tbr"))
        End If

    End Sub
End Class
