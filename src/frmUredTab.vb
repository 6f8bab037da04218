''' <summary>
''' Lets the user edit the column layout of the first grid: each column's caption, visibility, width
''' and alignment. On load it merges the UredTab table from a web service or the local data access
''' layer, deletes those rows, and adds one row per editable grid column. Both grids bind to one
''' sorted DataView and share its CurrencyManager, so moving in the second grid calls
''' SvojstvaKolone, which copies that column's settings into the edit controls. The controls' change
''' handlers write edits straight back to the first grid. OK saves the layout to ZDekl.LayoutPath
''' and leaves PONISTI False, while cancel or a load failure sets it True.
''' </summary>
Public Class frmUredTab

    ''' <summary>
    ''' View over UredTab sorted by Red_br, so rows follow grid column order; both grids bind to it.
    ''' </summary>
    Dim dvUredTab As DataView
    ''' <summary>
    ''' Shared position of both grids; every handler reads its current row to learn which grid
    ''' column to change.
    ''' </summary>
    Dim UredTabCM As CurrencyManager

#Region " Deklaracije "

    ''' <summary>
    ''' Only element 1 of each array is set, matching the count 1 passed to both loading calls.
    ''' </summary>
    Dim StrSQLP(1) As String
    Dim ImenaTablica(1) As String
    Dim ws As New RensaVia.FenmeFen

    Dim MaxRow, TRed_br As Object
    ''' <summary>
    ''' True while SvojstvaKolone sets the alignment buttons, so the alignment handlers do not write
    ''' that value back to the grid.
    ''' </summary>
    Dim PunjenjeKontrola As Boolean
#End Region


    Private WithEvents DAcc As DataAccessLayer.DataAccess
#Region "Forma"


    Private Sub frmUredTab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

#Region " Ucitavanje podataka u dataset "
        Dim Str, ConnStr1 As Object
        Dim cred As Net.NetworkCredential
        Dim i As Object
        Dim NewRow As DataRow
        Dim Bm As Bitmap
        Try
            'Ucitavanje podataka u dataset
            Str = ZDekl.PrefiksBaza + "KnjigZ"
            ' The database name is PrefiksBaza plus KnjigZ, or plus EXT_KnjigZ for one TImeKrsnk
            ' value.
            If ZDekl.TImeKrsnk <> "Extol" Then
                Str = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                Str = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If

            StrSQLP(1) = "SELECT * FROM UredTab"
            ImenaTablica(1) = "UredTab"
            ' Authent 1 uses Windows integrated security; any other value puts LoginID and
            ' Password into the connection string.
            If ZDekl.Authent = 1 Then
                ConnStr1 = "Server=" + ZDekl.ImeServera + "; DataBase=" + Str + ";Integrated Security=SSPI"
            Else
                ConnStr1 = "Server=" + ZDekl.ImeServera + "; DataBase=" + Str + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            ' PreAuthenticate sends the credentials with the first request. Either branch merges
            ' the result into dsUredTab.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                cred = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = cred
                Me.dsUredTab.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, ConnStr1))
            Else
                Me.dsUredTab.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMELISTMDB, ConnStr1))
            End If

            dvUredTab = New DataView

            With dvUredTab
                .Table = Me.dsUredTab.Tables("UredTab")
                .AllowDelete = True
                .Sort = "Red_br"
            End With

            Me.C1TrueDBGrid1.SetDataBinding(dvUredTab, "", True)
            ' BindingContext returns the CurrencyManager for this view, the one the second grid's
            ' navigation moves.
            UredTabCM = Me.BindingContext(dvUredTab)

            Me.C1TrueDBGrid2.SetDataBinding(dvUredTab, "", True)
            ' The saved layout is loaded before the rows are built, so field names and captions
            ' below come from it.
            Me.C1TrueDBGrid1.LoadLayout(ZDekl.LayoutPath)

            ' Empties the view so the table holds only the rows generated below.
            BrisiUredTab()

            Me.lblImeBaze.Text = "-"
            Me.lblImeTable.Text = "-"

            'UCITAVANJE PODATAKA IZ TABLE U DATAset
            For i = 1 To C1TrueDBGrid1.Columns.Count - 1
                ' Column 0 is skipped by the loop start, and columns with VidKolone code 2 get no
                ' row, so neither can be edited here. Red_br keeps the grid column index: with
                ' columns 0 to 4 and VidKolone(3) = 2, rows get Red_br 1, 2 and 4.
                If ZDekl.VidKolone(i) <> 2 Then
                    NewRow = dsUredTab.Tables("UredTab").NewRow
                    NewRow("Red_br") = i
                    NewRow("Ime") = C1TrueDBGrid1.Columns.Item(i).DataField
                    NewRow("Naslov") = C1TrueDBGrid1.Columns.Item(i).Caption()

                    dsUredTab.Tables("UredTab").Rows.Add(NewRow)
                    NewRow.EndEdit()
                End If
            Next

            Me.lblImeTable.Text = ZDekl.UrImeTable
            Me.lblImeBaze.Text = ZDekl.UrImeBaze

            ' Translates the form's texts into the language in ZDekl.JEZIK.
            Call Prevedi(Me, 0, ZDekl.JEZIK)
            Bm = CType(Me.btnOK.Image, Bitmap)
            Bm.MakeTransparent()
            Bm = CType(Me.btnOdustani.Image, Bitmap)
            Bm.MakeTransparent()
            ' False reports a successful load; the Catch sets True and closes the form.
            ZDekl.PONISTI = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ZDekl.PONISTI = True
            Me.Close()

        End Try
#End Region
    End Sub

#End Region

#Region " Buttons "
    ''' <summary>
    ''' Deletes the current row once per row counted at the start; each deleted row leaves the view,
    ''' so the current position moves to a remaining row. Errors are ignored.
    ''' </summary>
    Private Sub BrisiUredTab()
        On Error Resume Next
        Dim brojac As Integer
        Dim dataview1 As DataRowView
        For brojac = 0 To dvUredTab.Count - 1
            dataview1 = UredTabCM.Current
            dataview1.Delete()
        Next
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ZDekl.PONISTI = True

        Me.Close()

    End Sub

    ''' <summary>
    ''' The saved layout holds every caption, width, visibility and alignment edit, and Load reads
    ''' it back next time.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.C1TrueDBGrid1.SaveLayout(ZDekl.LayoutPath)


        ZDekl.PONISTI = False
        Me.Close()
    End Sub

#End Region

#Region " Metode "
    ''' <summary>
    ''' Uses the current row's Red_br as the index into VidKolone and its Ime as the key of the
    ''' display column in split 0.
    ''' </summary>
    Private Sub SvojstvaKolone()
        On Error Resume Next
        Dim dataview1 As DataRowView

        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")

        ' Code 1 locks the column's visibility, so its controls are disabled.
        If ZDekl.VidKolone(red_br) = 1 Then
            Me.Label4.Enabled = False
            Me.rbtVidljiva.Enabled = False
            Me.rbtNevidljiva.Enabled = False
        Else
            Me.Label4.Enabled = True
            Me.rbtVidljiva.Enabled = True
            Me.rbtNevidljiva.Enabled = True
        End If
        ' Filling these controls raises their change handlers, which write the same values back to
        ' the current column; the alignment handlers skip this while PunjenjeKontrola is set.
        Me.txtNaslov.Text = dataview1.Item("Naslov")
        ' Visibility, width and alignment are read from the grid itself, not from the row.
        If Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).Visible = True Then
            Me.rbtVidljiva.Checked = True
        Else
            Me.rbtNevidljiva.Checked = True
        End If

        Me.txtSirina.Text = Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).width
        align_col = Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).style.horizontalalignment

        ' Codes 1, 2 and 3 match those written by the Lijevo, Sredina and Desno handlers. Any
        ' other value clears all three alignment buttons.
        PunjenjeKontrola = True
        Select Case align_col
            Case 1
                Me.rbtLijevo.Checked = True
            Case 2
                Me.rbtSredina.Checked = True
            Case 3
                Me.rbtDesno.Checked = True
            Case Else
                Me.rbtLijevo.Checked = False
                Me.rbtSredina.Checked = False
                Me.rbtDesno.Checked = False
        End Select
        PunjenjeKontrola = False
    End Sub

#End Region

    Private Sub C1TrueDBGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click

    End Sub

    ''' <summary>
    ''' Runs whenever the current row or column of the second grid changes.
    ''' </summary>
    Private Sub C1TrueDBGrid2_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid2.RowColChange
        SvojstvaKolone()
    End Sub

    ''' <summary>
    ''' Also runs when SvojstvaKolone fills the box. It writes the caption to the row and to the
    ''' first grid's column at index Red_br, and EndEdit commits the row change.
    ''' </summary>
    Private Sub txtNaslov_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNaslov.TextChanged
        Dim dataview1 As DataRowView
        Dim red_br As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        dataview1.Item("Naslov") = Me.txtNaslov.Text
        Me.C1TrueDBGrid1.Columns.Item(red_br).Caption = Me.txtNaslov.Text
        dataview1.EndEdit()
    End Sub

    Private Sub rbtDesno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtDesno.CheckedChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' Alignment code 3 is applied to both cells and heading; skipped while the controls are
        ' being filled.
        If Me.rbtDesno.Checked = True AndAlso Not PunjenjeKontrola Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).style.horizontalalignment = 3
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).headingstyle.horizontalalignment = 3
        End If
    End Sub

    Private Sub txtSirina_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSirina.TextChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' Val reads the leading number, so "120" gives 120 and empty text gives 0.
        Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).width = Val(Me.txtSirina.Text)
    End Sub

    Private Sub txtSirina_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSirina.KeyPress
        'TEXT BOX DOZVOLJEV UNOS SAMO BROJEVA
        If IsNumeric(e.KeyChar) = False AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub rbtVidljiva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtVidljiva.CheckedChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' One click raises this handler and rbtNevidljiva's (one checked, one unchecked); both set
        ' the same visibility, so the order does not matter.
        If Me.rbtVidljiva.Checked = True Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).Visible = True
        Else
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).Visible = False
        End If
    End Sub

    Private Sub rbtNevidljiva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtNevidljiva.CheckedChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' Mirror of rbtVidljiva_CheckedChanged: checked hides the column, unchecked shows it.
        If Me.rbtNevidljiva.Checked = True Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).Visible = False
        Else
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).Visible = True
        End If
    End Sub

    Private Sub rbtlijevo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLijevo.CheckedChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' Code 1 sets left alignment for cells and heading.
        If Me.rbtLijevo.Checked = True AndAlso Not PunjenjeKontrola Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).style.horizontalalignment = 1
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).headingstyle.horizontalalignment = 1
        End If
    End Sub

    Private Sub rbtSredina_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtSredina.CheckedChanged
        On Error Resume Next
        Dim dataview1 As DataRowView
        Dim red_br, ime_kol, width_col, align_col As Object
        dataview1 = UredTabCM.Current
        red_br = dataview1.Item("Red_br")
        ime_kol = dataview1.Item("Ime")
        ' Code 2 sets centered alignment for cells and heading.
        If Me.rbtSredina.Checked = True AndAlso Not PunjenjeKontrola Then
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).style.horizontalalignment = 2
            Me.C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ime_kol).headingstyle.horizontalalignment = 2

        End If
    End Sub
End Class
