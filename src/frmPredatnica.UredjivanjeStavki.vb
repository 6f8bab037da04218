' Handles editing of the line items shown in C1TrueDBGrid1 and saving them. When a cell edit
' finishes, the row's other fields are filled in or recalculated: quantity times unit price gives
' the amount, and amount divided by quantity gives the unit price. BeforeColEdit stores the
' quantity in PrevKol for AfterColUpdate to use, and it places the Table3 panel under the cell
' being edited. Adding a row first checks the previous row's code and then calls DodajPrazanRed.
' SpremiDataSet sends the changed tables of dsPredatnice and dsListe in a fixed order, either
' through the FenmeFen web service or through DAcc.
Imports System.Data.SqlClient
Imports DataAccessLayer
Imports Proizvodnja.RensaVia
Imports System.Net
Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Try
            ' While Table3 is visible, the handler returns at once, so no field is copied or
            ' recalculated.
            If Table3.Visible = True Then Exit Sub
            Dim ColumnCaption As Object
            Dim Colonac As Object
            Colonac = C1TrueDBGrid1.Col
            ' The column is identified by the DataField it is bound to, not by its caption, so the
            ' checks below compare against data column names.
            ColumnCaption = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colonac).DataColumn.DataField
            Dim drv As DataRowView = CType(PredatniceCM.Current, DataRowView)
            If ColumnCaption = "Sifra" Then
                ' The descriptive fields are copied from the values held in Dekl and ZDekl only
                ' when PRONADJENASIFRA is True; otherwise the row keeps whatever it already had.
                If PRONADJENASIFRA = True Then
                    drv("Naziv") = Dekl.preslNaziv
                    drv("Jed_mj") = Dekl.preslJed_mj
                    drv("FiktStanje") = ZDekl.PreslStanje
                    drv("Artikl") = Dekl.preslArtikl
                    drv("Spec") = Dekl.preslSpec
                    drv("PC") = Dekl.preslPC
                    drv("MPC") = Dekl.preslMPC
                    drv("StopaPDV") = Dekl.preslStopaPDV
                    drv.EndEdit()
                    ' Moves the grid to the column just before Kolicina; if Kolicina is at index
                    ' 5, Col becomes 4.
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If
            If ColumnCaption = "Kolicina" Then
                Dim Razlika
                ' A null quantity is set to 0 so that the subtraction and multiplication below do
                ' not fail.
                If IsDBNull(drv("Kolicina")) Then drv("Kolicina") = 0
                ' PromjenaStanja is the new quantity minus the value BeforeColEdit stored; PrevKol
                ' 5 and a new quantity of 8 give 3.
                PromjenaStanja = drv("Kolicina") - PrevKol
                ' The amount always follows quantity times unit price; 4 at 2.50 gives 10.
                drv("Iznos") = drv("Jed_cj") * drv("Kolicina")
                drv.EndEdit()
            End If
            If ColumnCaption = "Jed_cj" Then
                If IsDBNull(drv("Jed_cj")) Then drv("Jed_cj") = 0
                drv("Iznos") = drv("Jed_cj") * drv("Kolicina")
                drv.EndEdit()
            End If
            If ColumnCaption = "Iznos" Then
                If IsDBNull(drv("Iznos")) Then drv("Iznos") = 0
                ' The unit price is derived only when the quantity is positive, so there is no
                ' division by zero; an amount of 10 over 4 gives 2.5, and with a quantity of 0
                ' Jed_cj stays as it was.
                If drv("Kolicina") > 0 Then drv("Jed_cj") = drv("Iznos") / drv("Kolicina")
                drv.EndEdit()
            End If
        Catch ex As Exception
            ' Any error during recalculation is shown in a message box and the rest of the handler
            ' is skipped.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim drp As DataRowView = CType(PredatniceCM.Current, DataRowView)

        ' The quantity is captured before the edit begins so that AfterColUpdate can work out the
        ' change.
        PrevKol = drp("Kolicina")
        Dim ColumnCaption As Object
        Dim Colonac As Object
        Colonac = C1TrueDBGrid1.Col
        ColumnCaption = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(Colonac).DataColumn.DataField
        Dim x, y
        If ColumnCaption = "Sifra" Then
            ' The panel's x position is set only for the Sifra and Naziv columns, counted from the
            ' grid's left edge past the record selector and the widths of the leading columns.
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth() + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 2  ' x koordinata celije
        End If
        If ColumnCaption = "Naziv" Then
            x = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth() + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + C1TrueDBGrid1.Splits(0).DisplayColumns(1).Width + 5  ' x koordinata celije
        End If

        ' y puts the panel one row height below the top of the current row, plus 4 pixels.
        y = C1TrueDBGrid1.Top + C1TrueDBGrid1.RowTop(C1TrueDBGrid1.Row) + (1 * C1TrueDBGrid1.RowHeight()) + 4 ' y koordinata celije
        Table3.Location = New System.Drawing.Point(x, y)
    End Sub
    Public Sub SpremiDataSet()

        Try
            ' Pending edits in the bound tables are committed first so that HasChanges sees them.
            Me.BindingContext(dsPredatnice.Tables("ListaPredatnica")).EndCurrentEdit()
            Me.BindingContext(dsPredatnice.Tables("Predatnice")).EndCurrentEdit()
            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsPredatnice.HasChanges() = True Then
                ' ZDekl.PROMJENA records whether this save had anything to write from
                ' dsPredatnice.
                ZDekl.PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim MojSer As New FenmeFen()
                ' On the web service path, the credentials and URL are set first. The six tables
                ' are then sent in the order of StrSQLP(1) to StrSQLP(6), and each table's rows
                ' are accepted locally once its call returns.
                If PREKO_WEB_SERVISA = True Then

                    Dim wc As NetworkCredential
                    wc = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    MojSer.PreAuthenticate = True
                    MojSer.Credentials = wc
                    MojSer.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    MojSer.UpdateDst(StrSQLP(1), IMEMDB, "ListaPredatnica", dsPredatnice, TConnStr2)
                    dsPredatnice.Tables("ListaPredatnica").AcceptChanges()
                    MojSer.UpdateDst(StrSQLP(2), IMEMDB, "Predatnice", dsPredatnice, TConnStr2)
                    dsPredatnice.Tables("Predatnice").AcceptChanges()
                    MojSer.UpdateDst(StrSQLP(3), IMEMDB, "Postava", dsPredatnice, TConnStr2)
                    dsPredatnice.Tables("Postava").AcceptChanges()
                    MojSer.UpdateDst(StrSQLP(4), IMEMDB, "Dummy", dsPredatnice, TConnStr2)
                    dsPredatnice.Tables("Dummy").AcceptChanges()
                    MojSer.UpdateDst(StrSQLP(5), IMEMDB, "ListRadNal", dsPredatnice, TConnStr2)
                    dsPredatnice.Tables("ListRadNal").AcceptChanges()
                    MojSer.UpdateDst(StrSQLP(6), IMEMDB, "RadNalProizv", dsPredatnice, TConnStr2)
                Else
                    ' The local path sends the same tables in the same order, and the whole
                    ' dataset is accepted afterwards in one step.
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "ListaPredatnica", dsPredatnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "Predatnice", dsPredatnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "Postava", dsPredatnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(4), IMEMDB, "Dummy", dsPredatnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "ListRadNal", dsPredatnice, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "RadNalProizv", dsPredatnice, TConnStr2)
                End If
                dsPredatnice.AcceptChanges()
            Else
                ZDekl.PROMJENA = False
            End If
            ' dsListe is saved the same way, with Roba and then ListPart against IMELISTMDB and
            ' TConnStr3.
            If dsListe.HasChanges() = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim MojSer As New FenmeFen()
                If PREKO_WEB_SERVISA = True Then

                    Dim wc As NetworkCredential
                    wc = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    MojSer.PreAuthenticate = True
                    MojSer.Credentials = wc
                    MojSer.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    MojSer.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    dsListe.Tables("Roba").AcceptChanges()
                    MojSer.UpdateDst(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                    DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "ListPart", dsListe, TConnStr3)
                End If
                dsListe.AcceptChanges()
            End If
        Catch ex As Exception
            ' A failure stops the sequence at that call. Tables after it keep their pending
            ' changes, and the error is only shown to the user.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' DUGME tells the caller whether the form was closed with OK (True) or with cancel
        ' (False).
        DUGME = True
        Me.Close()
    End Sub

    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        Try
            ' When STATDOZV is 3, no rows can be added.
            If STATDOZV = 3 Then Exit Sub
            Dim TSifra, ZadnjaSifra
            ' ZadnjaSifra starts as a non-blank placeholder so that an empty grid passes the
            ' blank-code check below.
            ZadnjaSifra = "xxyy"
            If PredatniceDV.Count > 0 Then
                Dim ZADNJI As DataRowView
                ZADNJI = CType(PredatniceCM.Current, DataRowView)
                TSifra = ZADNJI("Sifra")
                If IsDBNull(TSifra) = False Then
                    ' A current row whose code is a single space blocks the add. Otherwise the
                    ' code of the last row in the view is checked.
                    If TSifra = " " Then
                        Me.C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali šifru artikla u prethodnom retku.", MsgBoxStyle.OkOnly)
                        PONISTI = True
                        Exit Sub
                    Else
                        ZADNJI = PredatniceDV(PredatniceDV.Count - 1)
                        ZadnjaSifra = ZADNJI("Sifra")
                    End If
                End If
            End If
            ' A blank code in the last row stops the add and leaves PONISTI set to True.
            If Trim(ZadnjaSifra) = "" Then
                Me.C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali šifru artikla u prethodnom retku.", MsgBoxStyle.OkOnly)
                PONISTI = True
                Exit Sub
            End If
            If DEMO = True Then
                ' The check is Count > 10, so an add is still allowed with 10 rows, which leaves
                ' 11 rows at most.
                If PredatniceDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", MsgBoxStyle.OkOnly, "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If
            End If
            DodajPrazanRed()
            Dim p2 = PredatniceCM.Position
            ' After the new row exists, the current position is moved to the end of the view and
            ' the grid is focused on the Sifra column.
            PredatniceCM.Position = Me.PredatniceDV.Count
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
            Me.C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
        Try
            ' No delete is allowed while the grid's add-new row is current, or when the view is
            ' empty.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If PredatniceDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            If MessageBox.Show("Brišete redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
            Dim drv As DataRowView = CType(PredatniceCM.Current, DataRowView)
            ' Delete marks the row in the dataset. For a stored row, the deletion reaches the
            ' database only when SpremiDataSet runs.
            drv.Delete()
            If PredatniceDV.Count = 0 Then
            End If
            Me.C1TrueDBGrid1.Focus()
            Dim pos = C1TrueDBGrid1.Row
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub
    Private Sub DodajPrazanRed()
        If STATDOZV = 3 Then Exit Sub
        Dim IDPred
        ' IDPred joins IDB and the next row number as text; IDB 12 with 3 rows gives "124".
        Dim BROJRR = PredatniceDV.Count + 1
        IDPred = ZDekl.IDB.ToString() & BROJRR.ToString()
        Dim drNew As DataRow = dsPredatnice.Tables("Predatnice").NewRow
        ' An empty code makes btnDodaj refuse the next add until this row's code has been entered.
        drNew("Sifra") = "" ' Sifra
        drNew("Idb") = ZDekl.IDB
        drNew("BrSkl") = Dekl.SklBroj
        drNew("Naziv") = " "
        drNew("Red_br") = Dekl.RedBrDok
        drNew("Mjera") = 1
        drNew("Kolicina") = 0
        drNew("Jed_cj") = 0
        drNew("Iznos") = 0
        drNew("PC") = 0
        drNew("MPC") = 0
        ' Adding the row to the Predatnice table makes it appear in PredatniceDV and in the grid.
        dsPredatnice.Tables("Predatnice").Rows.Add(drNew)
        drNew.EndEdit()
    End Sub
End Class
