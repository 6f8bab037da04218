' Loads a work order into the form, adds blank item rows, reacts to item-grid edits and saves the
' bound datasets. Ucitaj moves the ListRadNalCM currency manager to the order whose Idb equals IDB
' and sets the form state, including the DUGME flag that the OK and Cancel buttons also set before
' closing. btnDodaj_Click checks the existing rows and then calls DodajPrazanRed to append a row
' numbered after the last one. A grid edit runs BeforeColEdit, then BeforeColUpdate, then
' AfterColUpdate, passing PrevKol and PRONADJENASIFRA between them. SpremiDataSet commits pending
' edits and writes Roba and Normativ, then the work-order tables, through the FenmeFen web proxy
' or DAcc.UpdateDstLok depending on PREKO_WEB_SERVISA.
Partial Public Class frmRadniNalogVise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection settings passed as the last argument of the update calls in SpremiDataSet:
    ''' TConnStr3 for the Roba/Normativ list tables, TConnStr2 for the work-order tables.
    ''' </summary>
    Private TConnStr2, TConnStr3 As Object
    ''' <summary>
    ''' DUGME is True after loading an existing order or pressing OK, and False for a new order or
    ''' after Cancel.
    ''' </summary>
    Private DUGME As Object
    Private TDatum As Object
    ''' <summary>
    ''' Scratch holders for a grid display column and its index, used to move the current grid cell.
    ''' </summary>
    Private dc, ind As Object
    ''' <summary>
    ''' TekPozListRadNal holds the position returned by _findRowJedanPoJedan0 (-1 when no row
    ''' matches); ZadRedBr holds the Rb of the last item row, and DodajPrazanRed numbers the next
    ''' row from it.
    ''' </summary>
    Private TekPozListRadNal, ZadRedBr As Object
    ''' <summary>
    ''' PRONADJENASIFRA is set in BeforeColUpdate and read in AfterColUpdate; PrevKol is the
    ''' Kolicina captured before an edit; PromjenaStanja is the change after it; PocetniDatum is the
    ''' order date, or today when null.
    ''' </summary>
    Private PRONADJENASIFRA, PromjenaStanja, PrevKol, PocetniDatum As Object

    ''' <summary>
    ''' For an existing order (NOVIDOK False) it finds the order row by IDB and fills the form from
    ''' it; for a new order it clears partner and extra-text state and enables Cancel.
    ''' </summary>
    Private Sub Ucitaj()
        Dim sDokBr, s As Object
        Dim dr As DataRow
        Dim rv As DataRowView
        Dim TPRS As Object
        If NOVIDOK = False Then

            TekPozListRadNal = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListRadNalCM, ListRadNalDV)

            ' With -1 no row has this Idb, so the method stops before reading Current.
            If TekPozListRadNal = -1 Then
                MsgBox("Nema tog radnog naloga.")
                Return
            End If
            DUGME = True
            btnOdustani.Enabled = False
            ListRadNalCM.Position = TekPozListRadNal

            rv = ListRadNalCM.Current
            dr = rv.Row

            ' DateValue(Now) supplies today's date without a time part when the stored date is
            ' null.
            PocetniDatum = dr("datum")
            If IsDBNull(PocetniDatum) = True Then
                PocetniDatum = DateValue(Now)
            End If
            ' Only a Status of exactly "x" checks chkZavrsen; null or any other value leaves it
            ' unchecked.
            If IsDBNull(rv("Status")) = True Then
                chkZavrsen.Checked = False
            ElseIf rv("Status") = "x" Then
                chkZavrsen.Checked = True
            Else
                chkZavrsen.Checked = False
            End If
            sDokBr = dr("Dok")
            TBrKomIzd = dr.Item("BrKomIzd")
            ' A null DodTekst becomes an empty string, so preslDodTekst always holds a string.
            If IsDBNull(dr("DodTekst")) = False Then
                preslDodTekst = dr("DodTekst")
            Else
                preslDodTekst = ""
            End If
            chkOmogIzm.Visible = True
        Else
            'kod dodavanja novog radnog naloga

            TekPozListRadNal = _findRowJedanPoJedan0(IDB.ToString, "Idb", ListRadNalCM, ListRadNalDV)


            ' In this branch the date comes from whichever row is current before Position is moved
            ' to TekPozListRadNal.
            rv = ListRadNalCM.Current
            s = rv.Row
            PocetniDatum = s.item("datum")
            If IsDBNull(PocetniDatum) = True Then
                PocetniDatum = DateValue(Now)
            End If
            ListRadNalCM.Position = TekPozListRadNal
            ImePartnera = ""
            IDPartnPartnera = -1
            DUGME = False
            ZADNJIDOK = True
            btnOdustani.Enabled = True '++++ 15.11.2012
            preslDodTekst = ""
            chkOmogIzm.Visible = False
        End If
        C1TrueDBGrid1.Col = 1

        TDatum = ""

        lblRBRn.Text = RedBrDok.ToString
    End Sub
    ''' <summary>
    ''' EndCurrentEdit pushes any half-finished grid edit into its DataRow first; without it
    ''' HasChanges would not see the row being edited and it would not be saved.
    ''' </summary>
    Public Sub SpremiDataSet()
        Try

            Me.BindingContext(dsListe.Tables("Roba")).EndCurrentEdit()
            If dsListe.HasChanges Then
                If dsListe.HasChanges Then
                    Cursor.Current = Cursors.WaitCursor
                    Dim WebProxy As New Proizvodnja.RensaVia.FenmeFen
                    ' The web path sends the credentials with the first request (PreAuthenticate);
                    ' the local path goes through DAcc.UpdateDstLok with the same queries,
                    ' StrSQLListe(1) for Roba and StrSQLListe(2) for Normativ.
                    If PREKO_WEB_SERVISA = True Then
                        Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        WebProxy.PreAuthenticate = True
                        WebProxy.Credentials = nc
                        WebProxy.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        WebProxy.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                        ' In the web path Roba is accepted right after its update and before
                        ' Normativ is sent.
                        dsListe.Tables("Roba").AcceptChanges()
                        WebProxy.UpdateDst(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                    Else
                        DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                        DAcc.UpdateDstLok(StrSQLListe(2), IMELISTMDB, "Normativ", dsListe, TConnStr3)
                    End If
                    ' AcceptChanges marks every row unchanged so the next save does not send the
                    ' same rows again.
                    dsListe.AcceptChanges()
                End If
            End If
            ' Commits edits in progress on all four work-order tables before HasChanges is tested.
            Me.BindingContext(dsRadniNalog.Tables("ListRadNal")).EndCurrentEdit()
            Me.BindingContext(dsRadniNalog.Tables("RadniNalozi")).EndCurrentEdit()
            Me.BindingContext(dsRadniNalog.Tables("RadNalProizv")).EndCurrentEdit()
            Me.BindingContext(dsRadniNalog.Tables("Postava")).EndCurrentEdit()



            If dsRadniNalog.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim WebProxy As New Proizvodnja.RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim nc As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    WebProxy.PreAuthenticate = True
                    WebProxy.Credentials = nc
                    WebProxy.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Tables are written in a fixed order (ListRadNal, RadniNalozi, RadNalProizv,
                    ' Postava, then Dummy with StrSQLP(6)); StrSQLP(4) is not used, and in the web
                    ' path each table is accepted after its own update.
                    WebProxy.UpdateDst(StrSQLP(1), IMEMDB, "ListRadNal", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("ListRadNal").AcceptChanges()
                    WebProxy.UpdateDst(StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("RadniNalozi").AcceptChanges()
                    WebProxy.UpdateDst(StrSQLP(3), IMEMDB, "RadNalProizv", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("RadNalProizv").AcceptChanges()
                    WebProxy.UpdateDst(StrSQLP(5), IMEMDB, "Postava", dsRadniNalog, TConnStr2)
                    dsRadniNalog.Tables("Postava").AcceptChanges()
                    WebProxy.UpdateDst(StrSQLP(6), IMEMDB, "Dummy", dsRadniNalog, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "ListRadNal", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "RadniNalozi", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), IMEMDB, "RadNalProizv", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "Postava", dsRadniNalog, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(6), IMEMDB, "Dummy", dsRadniNalog, TConnStr2)
                End If
                dsRadniNalog.AcceptChanges()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        DUGME = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DUGME = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Does nothing when STATDOZV is 3; otherwise checks the current and last rows, appends an
    ''' empty row and puts the cursor in its Sifra cell.
    ''' </summary>
    Private Sub btnDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click


        Try
            Dim komZad, inde As Object
            If STATDOZV = 3 Then
                Exit Sub
            End If

            'Snimi podatke pri dodavanju novog zapisa
            Dim s, sSifArtDV, sNazArtDV As Object
            Dim SifArtDV, rbr As Object
            Dim rv As DataRowView

            ' Non-blank start values let the blank-name check below pass when the grid has no rows
            ' or the current Naziv is null.
            sSifArtDV = "xxyy"
            sNazArtDV = "xdyxs"

            ' With no rows numbering starts from 0, so the first new row gets Rb 1, and
            ' ZadSifProiz is set to "" in the Else branch.
            ZadRedBr = 0
            ZadSifProiz = "yxyitzitz"

            If RadniNaloziDV.Count > 0 Then
                rv = RadniNaloziCM.Current
                SifArtDV = rv("Sifra")
                s = rv("Naziv")
                If IsDBNull(s) = False Then
                    ' A current-row Naziv of a single space blocks the add, sets PONISTI and
                    ' returns focus to the grid.
                    If s = " " Then
                        C1TrueDBGrid1.Focus()
                        PONISTI = True
                        MsgBox("Niste upisali naziv u prethodnom redu.")
                        PONISTI = True
                        Exit Sub
                    End If
                    ' Numbering and SifProiz come from the last row of the view, not the current
                    ' one: a last Rb of 4 gives the new row Rb 5.
                    rv = RadniNaloziDV.Item(RadniNaloziDV.Count - 1)

                    sSifArtDV = rv("Sifra")
                    ZadRedBr = rv("Rb")
                    sNazArtDV = rv("Naziv")
                    ZadSifProiz = rv("SifProiz")
                End If
            Else
                ZadSifProiz = ""
            End If

            If Trim(sNazArtDV) = "" Then
                C1TrueDBGrid1.Focus()
                PONISTI = True
                MsgBox("Niste upisali naziv robe u prethodnom redu.")
                PONISTI = True
                Exit Sub
            End If
            If DEMO = True Then
                ' With 10 rows the check passes and an 11th row is added; with 11 or more it
                ' stops.
                If RadniNaloziDV.Count > 10 Then
                    MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza")
                    PONISTI = True
                    Exit Sub
                End If

            End If
            DodajPrazanRed()
            Dim pozicija As Object
            Dim ipr As Object
            pozicija = RadniNaloziCM.Position
            ' CurrencyManager limits a position past the end to the last index, so this selects
            ' the last row of the view.
            RadniNaloziCM.Position = RadniNaloziDV.Count

            ' The Sifra column is found by name, so this works whatever the column order, and is
            ' unlocked for entry.
            dc = C1TrueDBGrid1.Splits(0).DisplayColumns("Sifra")
            ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
            C1TrueDBGrid1.Col = ind
            C1TrueDBGrid1.Focus()
            PONISTI = False
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Builds a row for order IDB with Rb = ZadRedBr + 1 and the inherited SifProiz; numeric fields
    ''' start at 0 and text fields at "", so later arithmetic in AfterColUpdate does not meet nulls
    ''' in them.
    ''' </summary>
    Private Sub DodajPrazanRed()
        Dim sArt As DataView
        Dim ua As Object
        Dim dr As DataRow
        If STATDOZV = 3 Then
            Exit Sub
        End If
        Dim pri As Object = RadniNaloziDV.Count + 1
        dr = dsRadniNalog.Tables("RadniNalozi").NewRow
        dr.Item("Idb") = IDB
        dr.Item("Rb") = ZadRedBr + 1
        dr.Item("Sifra") = ""
        dr.Item("Naziv") = ""
        dr.Item("SifProiz") = ZadSifProiz
        dr.Item("Kolicina") = 0
        dr.Item("NarKol") = 0
        dr.Item("IzdKolN") = 0
        dr.Item("Jed_cj") = 0
        dr.Item("NormVrijed") = 0
        dr.Item("IzdNormVr") = 0
        dr.Item("Vrijednost") = 0
        dr.Item("Preslikano") = ""
        dr.Item("Normt") = 0
        dsRadniNalog.Tables("RadniNalozi").Rows.Add(dr)
        dr.EndEdit()
    End Sub
    ''' <summary>
    ''' Skipped while Table3 is visible; otherwise the DataField of the current column decides which
    ''' recalculation runs, and IzrUk runs after any column.
    ''' </summary>
    Private Sub C1TrueDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.AfterColUpdate
        Dim rv As DataRowView
        Dim TCol, o4, NazivPolja, kl, IzdKol, PretvKol, Jed_mjUslov As Object

        Try

            If Table3.Visible Then
                Exit Sub
            End If
            TCol = C1TrueDBGrid1.Col
            NazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns(TCol).DataColumn.DataField
            Dim pravRed, pozic, indek As Object
            rv = RadniNaloziCM.Current

            If NazivPolja = "Sifra" Then
                ' Only when BeforeColUpdate accepted the code are preslNaziv and preslJed_mj
                ' copied in, and the cursor moves to the column before NarKol.
                If PRONADJENASIFRA = True Then
                    rv("Naziv") = preslNaziv
                    rv("Jed_mj") = preslJed_mj

                    rv.EndEdit()
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns("NarKol")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid1.Col = ind - 1
                End If
            End If

            ' A null Kolicina becomes 0; PromjenaStanja is the new value minus PrevKol (3 changed
            ' to 5 gives 2), Izracunaj runs, then Vrijednost = Kolicina × Jed_cj (5 × 2.40 = 12).
            If NazivPolja = "Kolicina" Then
                If IsDBNull(rv("Kolicina")) = True Then
                    rv("Kolicina") = 0
                End If
                kl = rv.Item("Kolicina")
                rv.Item("Kolicina") = kl
                PromjenaStanja = rv.Item("Kolicina") - PrevKol

                Izracunaj(rv)
                rv.Item("Vrijednost") = kl * rv.Item("Jed_cj")
                rv.EndEdit()

            End If
            ' The issued quantity is priced the same way: IzdNormVr = IzdKolN × Jed_cj, so 4 × 2.5
            ' gives 10.
            If NazivPolja = "IzdKolN" Then
                If IsDBNull(rv.Item("IzdKolN")) = True Then
                    rv.Item("IzdKolN") = 0
                End If
                IzdKol = rv.Item("IzdKolN")
                rv.Item("IzdKolN") = IzdKol
                rv.Item("IzdNormVr") = IzdKol * rv.Item("Jed_cj")
                rv.EndEdit()
            End If
            rv.EndEdit()
            IzrUk()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Stores Kolicina as PrevKol before any edit, then places Table3 just below the current cell;
    ''' for columns other than Sifra and Naziv xPoz stays Nothing, which converts to 0.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        Dim rv As DataRowView
        Dim TCol, NazivPolja, xPoz As Object
        rv = RadniNaloziCM.Current
        PrevKol = rv("Kolicina")
        TCol = C1TrueDBGrid1.Col
        NazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns(TCol).DataColumn.DataField
        If NazivPolja = "Sifra" Then
            ' x is the grid's left edge plus the record selector and the Rb and SifProiz column
            ' widths; Naziv also adds the first column's width and fixed offsets.
            xPoz = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + 2 + C1TrueDBGrid1.Splits(0).DisplayColumns("Rb").Width + C1TrueDBGrid1.Splits(0).DisplayColumns("SifProiz").Width
        ElseIf NazivPolja = "Naziv" Then
            xPoz = C1TrueDBGrid1.Left + C1TrueDBGrid1.RecordSelectorWidth + C1TrueDBGrid1.Splits(0).DisplayColumns(0).Width + 5 + C1TrueDBGrid1.Splits(0).DisplayColumns("Rb").Width + C1TrueDBGrid1.Splits(0).DisplayColumns("SifProiz").Width + 30
        End If

        Dim yPoz As Object
        ' y is the grid top plus the current row's top plus one row height and 4 pixels, so the
        ' list opens under the row.
        yPoz = Me.C1TrueDBGrid1.Top + Me.C1TrueDBGrid1.RowTop(Me.C1TrueDBGrid1.Row) + (1 * C1TrueDBGrid1.RowHeight) + 4
        Me.Table3.Location = New System.Drawing.Point(xPoz, yPoz)
    End Sub
    ''' <summary>
    ''' Only edits to Sifra are checked, and only while Table3 is hidden; KontrolaSifre sets
    ''' PONISTI, which cancels the edit and clears PRONADJENASIFRA.
    ''' </summary>
    Private Sub C1TrueDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles C1TrueDBGrid1.BeforeColUpdate
        Dim TCol, NazivPolja, tSifra, o5, ipr As Object
        If Table3.Visible Then
            Exit Sub
        End If
        TCol = C1TrueDBGrid1.Col
        NazivPolja = C1TrueDBGrid1.Splits(0).DisplayColumns(TCol).DataColumn.DataField
        If NazivPolja = "Sifra" Then
            o5 = RadniNaloziCM.Position
            tSifra = C1TrueDBGrid1.Columns("Sifra").Text
            KontrolaSifre(tSifra)
            If PONISTI = True Then 'ista šifra u istom radnom nalogu
                e.Cancel = True
                PRONADJENASIFRA = False
            Else
                PRONADJENASIFRA = True
            End If

            ' A blank code is always let through but marked not found, so AfterColUpdate copies no
            ' name or unit.
            If Trim(tSifra) = "" Then
                e.Cancel = False
                PRONADJENASIFRA = False
            End If

        End If
    End Sub

End Class
