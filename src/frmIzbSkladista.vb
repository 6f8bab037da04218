''' <summary>
''' Loads the Skladista table from the list database, either through the FenmeFen web service or
''' through the local data access layer, and shows it in a grid sorted by Red_br with an Oznaka
''' checkbox per row. The user picks a current row and marks rows. OK then writes the choice into
''' shared ZDekl values. Load reads ZDekl.IZBLISTE and ZDekl.ZTIPSKL and then resets them, so they
''' affect only one opening. PONISTI starts True and only OK clears it, which lets the caller tell a
''' confirmed choice from a cancel after the form closes.
''' </summary>
Public Class frmIzbSkladista
    ''' <summary>
    ''' The view carries the Tip filter and the Red_br sort; SkladistaCM tracks its current row,
    ''' which btnOK_Click reads.
    ''' </summary>
    Dim SkladistaDV As System.Data.DataView
    Dim SkladistaCM As CurrencyManager
    Public glForm As frmGlavna
    ''' <summary>
    ''' Only index 1 is filled, matching the count of 1 passed to the load calls.
    ''' </summary>
    Dim StrSQLListe(2) As String    '; 'Primarni string u kojemu je SQL select
    Dim ImenaTablicaListe(2) As String '; 'String u kome je ime tablice
    Dim ws As New Proizvodnja.RensaVia.FenmeFen
    Dim MaxRow, TRed_br As Object
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Dim StrSQLP(1) As String    '; 'Primarni string u kojemu je SQL select
    Dim ImenaTablica(1) As String '; 'String u kome je ime tablice
    Dim TConnStr3 As Object
    Dim TConnStr2 As Object
    Dim OMOGIZM, DUGME As Object
    Private Sub IzbSkladista_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim FrmSt As New frmStatus
            Dim ImeLM As Object
            Dim cmGrid As C1.Win.C1TrueDBGrid.ValueItems

            OMOGIZM = False

            StrSQLListe(1) = "SELECT * FROM Skladista"
            ImenaTablicaListe(1) = "Skladista"

            ' The list database defaults to IMELISTMDB; when IZBLISTE is set, the name becomes
            ' PrefiksBaza + "ListeZ" + the firm number, e.g. firm 3 gives PrefiksBaza & "ListeZ3".
            ImeLM = ZDekl.IMELISTMDB
            If ZDekl.IZBLISTE = True Then
                ImeLM = ZDekl.PrefiksBaza + "ListeZ" + ZDekl.IzbRbFirme.ToString
            End If
            ' Clearing the flag makes the next opening fall back to the default list database.
            ZDekl.IZBLISTE = False

            ' Authent 1 selects Windows integrated security, and any other value selects a SQL
            ' login; TConnStr3 targets the list database and is what the load calls receive.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeLM + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ZDekl.IMEMDB + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
                TConnStr3 = "Server=" + ZDekl.ImeServera + "; DataBase=" + ImeLM + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess
            ' Both branches pass the same query, table name and connection, and either result is
            ' merged into dsSkladista.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim credential As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = credential
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsSkladista.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            Else
                dsSkladista.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, ZDekl.IMELISTMDB, TConnStr3))
            End If

            Dim OdabraniSaldaTab As DataTable
            Dim StrFiltera

            OdabraniSaldaTab = dsSkladista.Tables(0)
            StrFiltera = ""
            ' A positive type, e.g. 2, gives the filter "Tip=2"; zero or less leaves the filter
            ' empty so all rows show.
            If ZDekl.ZTIPSKL > 0 Then
                StrFiltera = "Tip=" + ZDekl.ZTIPSKL.ToString
            End If
            ZDekl.ZTIPSKL = 0

            SkladistaDV = New DataView

            With SkladistaDV
                ' The Red_br order fixes the position of each row in ZDekl.SkladOznaka when OK is
                ' pressed.
                .Table = dsSkladista.Tables("Skladista")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = StrFiltera
                .Sort = "Red_br"
            End With

            SkladistaCM = CType(BindingContext(SkladistaDV), CurrencyManager)
            C1TrueDBGrid1.SetDataBinding(SkladistaDV, "", True)

            ' Maps stored "0"/"1" to unchecked/checked boxes, and clicking cycles between them.
            cmGrid = C1TrueDBGrid1.Columns("Oznaka").ValueItems
            With cmGrid
                .Translate = True
                .CycleOnClick = True
                .Presentation = C1.Win.C1TrueDBGrid.PresentationEnum.CheckBox
            End With

            cmGrid.Values.Clear()
            cmGrid.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("0", False))
            cmGrid.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem("1", True))

            Dim UPiS As DataRow
            Dim drv As DataRowView
            ' Every row visible through the filter starts marked, and EndEdit commits each change
            ' to the row.
            For Each drv In SkladistaDV
                UPiS = drv.Row
                UPiS("Oznaka") = 1
                UPiS.EndEdit()
            Next

            C1TrueDBGrid1.AllowAddNew = False

            ' With PRIKAZIZBSKL = 1 the marking controls and column are hidden, so all rows stay
            ' marked and only the current row is really chosen.
            If ZDekl.PRIKAZIZBSKL = 1 Then
                GroupBox1.Visible = False
                cmdBrisiOzn.Visible = False
                cmdOznSve.Visible = False

                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Oznaka").Visible = False
            End If

            Dim ImBitmap1 As Bitmap
            ImBitmap1 = CType(btnOK.Image, Bitmap)
            ' Each button image uses its lower-left pixel colour as the transparent colour.
            ImBitmap1.MakeTransparent()
            ImBitmap1 = CType(btnIzlaz.Image, Bitmap)
            ImBitmap1.MakeTransparent()
            ImBitmap1 = CType(cmdOznSve.Image, Bitmap)
            ImBitmap1.MakeTransparent()
            ImBitmap1 = CType(cmdBrisiOzn.Image, Bitmap)
            ImBitmap1.MakeTransparent()

            ZDekl.SQLSPOJEN = True
            ZDekl.PROMJENA = False
            DUGME = False
            ' Left True so that closing the form any way other than OK counts as cancelled.
            ZDekl.PONISTI = True

            Call SrediDugmadImages(Me)
        Catch err As Exception
            MessageBox.Show(err.Message)
        End Try
    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
        ' Col is a display index; it is turned into the data field name to look up that column's
        ' Locked flag.
        Dim NKolona As Object = C1TrueDBGrid1.Col
        Dim ImeKolone As Object = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(NKolona).DataColumn.DataField

        ' Locked cells get a highlight marquee, while editable ones get a border, which shows the
        ' user where typing is possible.
        If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(ImeKolone).locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sc As Object

        ' Clears slots 1 to 50 so flags left from an earlier, longer selection do not remain.
        For sc = 1 To 50
            ZDekl.SkladOznaka(sc) = 0
        Next

        sc = 1
        ZDekl.ZTIPSKL = 0
        ZDekl.ZBrojSkl = 0
        ZDekl.ZImeSkladista = True
        ' With an empty view, ZTIPSKL and ZBrojSkl stay 0 and ZImeSkladista stays True.
        If SkladistaDV.Count > 0 Then
            Dim drv As DataRowView = CType(SkladistaCM.Current, DataRowView)
            ZDekl.ZTIPSKL = drv.Item("Tip")
            ZDekl.ZBrojSkl = drv.Item("Red_br")
            ZDekl.ZImeSkladista = drv.Item("ImeSkl")
        End If

        ' Flags follow view order from 1; e.g. three visible rows marked 1, 0, 1 give
        ' SkladOznaka(1..3) = 1, 0, 1 and MaxRbSkl = 3.
        For Each dvr As DataRowView In SkladistaDV
            Dim dr As System.Data.DataRow = dvr.Row
            If dr("Oznaka") = 1 Then
                ZDekl.SkladOznaka(sc) = 1
            Else
                ZDekl.SkladOznaka(sc) = 0
            End If
            sc = sc + 1
        Next
        ZDekl.MaxRbSkl = sc - 1

        ' RadioButton1 yields SAMOZBIRNO 0, and the other choice yields 1.
        If RadioButton1.Checked = True Then
            ZDekl.SAMOZBIRNO = 0
        Else
            ZDekl.SAMOZBIRNO = 1
        End If

        ZDekl.PONISTI = False
        Me.Close()
    End Sub

    Private Sub cmdOznSve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOznSve.Click
        Dim UPiS As DataRow
        Dim drv As DataRowView
        ' Walks the view, so only rows passing the Tip filter are marked.
        For Each drv In SkladistaDV
            UPiS = drv.Row
            UPiS("Oznaka") = 1
            UPiS.EndEdit()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub cmdBrisiOzn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrisiOzn.Click
        Dim UPiS As DataRow
        Dim drv As DataRowView
        ' Unmarks only rows visible through the filter.
        For Each drv In SkladistaDV
            UPiS = drv.Row
            UPiS("Oznaka") = 0
            UPiS.EndEdit()
        Next
        C1TrueDBGrid1.Focus()
    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ' Sets the cancel flag again before closing.
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

End Class
