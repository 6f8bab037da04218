' Handles line entry in the requisition form's item grid and in the Table3 lookup popup that sits
' beside it. Typing in the Sifra or Naziv column searches the product view RobaDV3 and shows
' Table3 on a match. The arrow keys, Enter and Escape move between the grid and the popup. The
' grid's button on Sifra opens the product list dialog and copies the chosen products into
' DokStavke rows. New rows get a key made of the text "23", ZDekl.IDB and a position number,
' raised until IdsZauzet reports it free. Each row also gets zero defaults, so every line starts
' from the same state whether it comes from the grid or from the copy.
Imports System.String
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

#Region "Deklaracije"

    ''' <summary>
    ''' Runs when the grid's cell button is pressed. It can add a row, open the product dialog and
    ''' copy the result into the current row or into several rows, then move the cursor to Kolicina.
    ''' </summary>
    Private Sub C1TrueDBGrid1_ButtonClick1(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid1.ButtonClick
        Try
            'Ova linija sprecava davanje fokusa gridu prilikom promjene sirine splita
            If C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then Exit Sub
            ' TPozDS keeps the row position from before the dialog opens, so the copy below writes
            ' to the row the user started from.
            Dim TPozDS
            TPozDS = DokStavkeCM.Position
            ' When the document is not the last one and ZDekl.TZabrIzmjene forbids changes, the
            ' handler only returns focus to the grid and does nothing else.
            If ZDekl.ZADNJIDOK = False Then
                If ZDekl.TZabrIzmjene = True Then
                    C1TrueDBGrid1.Focus()
                    Exit Sub
                End If
            End If
            If C1TrueDBGrid1.AddNewMode = 1 Then
                'POZOVI ISPRAZNE REDOVE
                If ZDekl.DEMO = True Then
                    ' All three statements after Then run only when the condition holds. With 11
                    ' or more lines in DEMO mode, PONISTI is set and no row is added.
                    If DokStavkeDV.Count > 10 Then MsgBox("U DEMO verziji ne može više od 10 redaka.", , "Nordaza") : ZDekl.PONISTI = True : Exit Sub
                End If
                DodajPrazanRed()
                ' After DodajPrazanRed, the position is moved to the end of the list and saved
                ' again, so the copy goes to the new row.
                DokStavkeCM.Position = DokStavkeDV.Count
                TPozDS = DokStavkeCM.Position
            End If
            Dim kol
            kol = C1TrueDBGrid1.Col
            Dim polje
            polje = C1TrueDBGrid1.Columns.Item(kol).DataField
            If polje = "Sifra" Then
                ' ZDekl.PONISTI and Dekl.TIPPRESLIKAVANJA, tested below, are not set in this
                ' handler. Their values after the dialog closes decide whether the choice is
                ' copied, and how.
                ZDekl.PRESLIKAJ = True : ZDekl.PRIKAZUJ_USLUGE = True : ZDekl.PRIKAZUJ_NORMATIV = False : Dekl.LISTROBUSL = 1
                Dim ListRobe As New frmRobListN
                ListRobe.ShowDialog() : ListRobe.Dispose()
                ' The Roba list table is reloaded after the dialog, so later lookups see the
                ' current product data.
                Funkcije.RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))
                If ZDekl.PONISTI = False Then
                    If Dekl.TIPPRESLIKAVANJA = 1 Then
                        'U DEFAULT VIEWU PO ID i IDS-u
                        DokStavkeCM.Position = TPozDS
                        Dim DVrow As DataRowView
                        DVrow = CType(DokStavkeCM.Current, DataRowView)
                        DVrow.Item("Sifra") = Dekl.preslSifra
                        DVrow.Item("Naziv") = Dekl.preslNaziv
                        DVrow.Item("Jed_mj") = Dekl.preslJed_mj
                        DVrow.Item("Mjera") = Dekl.preslMjera
                        DVrow.Item("Artikl") = Dekl.preslArtikl
                        DVrow.Item("Spec") = Dekl.preslSpec
                        DVrow.Item("PC") = Dekl.preslPC
                        ' PocPC starts equal to PC, keeping the price the line was created with.
                        DVrow.Item("PocPC") = Dekl.preslPC
                        If ZDekl.preslRobUsl = 1 Then DVrow.Item("FiktStanje") = ZDekl.PreslStanje 'UZIMA KOLICINU IZ REPREZENTACIJE AKO JE USLUGA
                        DVrow.Item("StopaPDV") = Dekl.preslStopaPDV
                        DVrow.Item("DugujeN") = 0
                        DVrow.Item("DugujeP") = 0
                        DVrow.Item("PotrazujeN") = 0
                        DVrow.Item("PotrazujeP") = 0
                        DVrow.Item("NarKol") = 0
                        DVrow.Item("IzdKolN") = 0
                        DVrow.Item("Norm") = 0
                        DVrow.EndEdit()
                    End If
                    ' In mode 2 the marked products are read from RobaDV. Mode 1 instead reads a
                    ' single product from the Dekl.presl fields.
                    If Dekl.TIPPRESLIKAVANJA = 2 Then 'PRESLIKAVANJE PO STAVKI TREBOVANJA
                        Dim TPozDokStavke, TBrojac
                        TPozDokStavke = DokStavkeCM.Position : DokStavkeCM.Position = TPozDokStavke
                        TBrojac = 1
                        Dim row As DataRowView
                        Dim pomRow As DataRow
                        Dim oznaka
                        Dim IDS
                        ' Each product in RobaDV with Oznaka = 1 becomes one requisition line, and
                        ' a null Oznaka counts as unmarked. The first marked product overwrites
                        ' the current row. Every later one gets a fresh DataRow.
                        For Each row In RobaDV
                            pomRow = row.Row
                            oznaka = 0
                            If Not IsDBNull(pomRow("Oznaka")) Then oznaka = pomRow("Oznaka")
                            If oznaka = 1 Then
                                Dim pozMax
                                ' The first marked product keeps the current row's own number,
                                ' which is its position plus one. Each later product starts from
                                ' Count+1, and Count grows as rows are added. For example, with
                                ' the current position at 2 and 5 rows, the candidates start at 3,
                                ' then 6, then 7.
                                pozMax = DokStavkeDV.Count + 1
                                If TBrojac = 1 Then pozMax = TPozDokStavke + 1
                                ' Text concatenation, not addition. With IDB 5 and pozMax 3, IDS
                                ' is "2353".
                                IDS = CStr(23) & CStr(ZDekl.IDB) & CStr(pozMax)
                                Dim DVrow As DataRow
                                If TBrojac > 1 Then
                                    DVrow = dsTrebovanje.Tables("DokStavke").NewRow
                                Else 'prva stavka u listi
                                    DokStavkeCM.Position = TPozDokStavke
                                    Dim DMC As DataRowView
                                    DMC = CType(DokStavkeCM.Current, DataRowView)
                                    DVrow = DMC.Row
                                End If
                                ' The candidate number goes up by one until IdsZauzet returns
                                ' False, so no two rows in DokStavke share an Ids.
                                Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), IDS, DVrow)
                                    pozMax = pozMax + 1
                                    IDS = CStr(23) & CStr(ZDekl.IDB) & CStr(pozMax)
                                Loop
                                ' Every field is first reset to a fixed default and then
                                ' overwritten from the product. This way a reused current row
                                ' keeps no values from before.
                                DVrow.Item("Sifra") = ""
                                DVrow.Item("Tip") = 23
                                DVrow.Item("Idb") = ZDekl.IDB
                                DVrow.Item("Ids") = IDS
                                DVrow.Item("BrSkl") = Dekl.SklBroj
                                DVrow.Item("Naziv") = " " ' AKo se stavi prazan string, ne snima se 
                                DVrow.Item("Red_br") = Dekl.RedBrDok
                                DVrow.Item("Mjera") = 1
                                DVrow.Item("Kolicina") = 0
                                DVrow.Item("Jed_cj") = 0
                                DVrow.Item("NC") = 0
                                DVrow.Item("RabatPost") = 0
                                DVrow.Item("Vrednost") = 0
                                DVrow.Item("NV") = 0
                                DVrow.Item("PC") = 0
                                DVrow.Item("PV") = 0
                                DVrow.Item("PVSaPDV") = 0
                                DVrow.Item("PDV") = 0
                                DVrow.Item("PocPC") = 0
                                DVrow.Item("PocStanje") = 0

                                DVrow.Item("Jed_cjVal") = 0
                                DVrow.Item("Vrednost") = 0
                                DVrow.Item("VrednostVal") = 0
                                DVrow.Item("ZavTrPost") = 0
                                DVrow.Item("ZavTrIzn") = 0
                                DVrow.Item("MarzaPost") = 0
                                DVrow.Item("MarzaIzn") = 0

                                DVrow.Item("Sifra") = pomRow("Sifra")
                                DVrow.Item("Naziv") = pomRow("Naziv")
                                DVrow.Item("Jed_mj") = pomRow("Jed_mj")
                                DVrow.Item("Mjera") = pomRow("Mjera")
                                DVrow.Item("Artikl") = pomRow("Artikl")
                                DVrow.Item("Spec") = pomRow("Spec")
                                DVrow.Item("PC") = pomRow("PC")
                                DVrow.Item("PocPC") = pomRow("PC")
                                ' The opening stock is read from the product column whose name is
                                ' held in ZDekl.GTekKol.
                                DVrow.Item("PocStanje") = pomRow.Item(ZDekl.GTekKol)
                                DVrow.Item("StopaPDV") = pomRow("StopaPDV")
                                If pomRow("RobUsl") = 1 Then DVrow.Item("FiktStanje") = pomRow.Item(ZDekl.GTekKol) 'UZIMA KOLICINU IZ REPREZENTACIJE AKO JE USLUGA
                                DVrow.Item("DugujeN") = 0
                                DVrow.Item("DugujeP") = 0
                                DVrow.Item("PotrazujeN") = 0
                                DVrow.Item("PotrazujeP") = 0
                                DVrow.Item("NarKol") = 0
                                DVrow.Item("IzdKolN") = 0
                                DVrow.Item("Norm") = 0
                                ' Only the newly created rows are added to the table. The first
                                ' product wrote into a row that the table already holds.
                                If TBrojac > 1 Then
                                    dsTrebovanje.Tables("DokStavke").Rows.Add(DVrow)
                                End If
                                DVrow.EndEdit()
                                TBrojac += 1
                            End If
                        Next row
                    End If
                    'DA BI SE COLUMN POZICIONIRAO NA NEKU KOLONU
                    'KOLONA QTY, VALUES,.,ID
                    dc = C1TrueDBGrid1.Splits(0).DisplayColumns.Item("Kolicina")
                    ind = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)
                    ' The cursor moves to the Kolicina column, so the user can type the quantity
                    ' next.
                    C1TrueDBGrid1.Col = ind
                    'zabrana azuriranja grida
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True 'sifra nema pravo promjene
                End If
            End If

        Catch ex As Exception
            ' Any failure in the steps above ends the handler with the exception text shown in a
            ' message box.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each edit in the grid. For Sifra or Naziv it runs a partial-match search in RobaDV3
    ''' and shows or hides the Table3 popup.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Change1(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
        Dim kol
        kol = C1TrueDBGrid1.Col
        Dim polje
        polje = C1TrueDBGrid1.Columns.Item(kol).DataField
        ' Stores the current line position in the form-level TPozDS.
        TPozDS = DokStavkeCM.Position
        If polje = "Sifra" Then
            ' RobaDV3 is sorted on the searched column before the search, so the index that is
            ' returned refers to that sorted order.
            RobaDV3.Sort = "Sifra"
            Dim value2
            value2 = C1TrueDBGrid1.Columns("Sifra").Text
            Dim Lokacija As Object = -1 'vraca -1 ako ne nade podudaranje
            'ovo ispod pretrazuje i kad je upisano samo pola rijeci
            Lokacija = Funkcije.NadjiPozDVLike(RobaDV3, polje, value2)
            If Lokacija > -1 Then
                ' An empty cell hides the popup even when the search finds a position.
                If value2 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = Lokacija
                End If
            Else
                ' A result of -1 means nothing matched, so the popup is hidden.
                Table3.Visible = False
            End If
        End If
        If polje = "Naziv" Then
            ' Same steps as for Sifra, but keyed on Naziv.
            RobaDV3.Sort = "Naziv"
            Dim value2
            value2 = C1TrueDBGrid1.Columns("Naziv").Text
            Dim Lokacija As Object = -1 'vraca -1 ako ne nade podudaranje
            'ovo ispod pretrazuje i kad je upisano samo pola rijeci
            Lokacija = Funkcije.NadjiPozDVLike(RobaDV3, polje, value2)
            If Lokacija > -1 Then
                If value2 = "" Then
                    Table3.Visible = False
                Else
                    Table3.Visible = True
                    RobaCM3.Position = Lokacija
                End If
            Else
                Table3.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicks on the grid need no action.
    ''' </summary>
    Private Sub C1TrueDBGrid1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click
    End Sub

    ''' <summary>
    ''' When the popup is showing, the arrow keys pass focus to it and step its selection up or
    ''' down. Enter only moves focus to it, and Escape closes it.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1TrueDBGrid1.KeyDown
        Dim kol
        kol = C1TrueDBGrid1.Col
        Dim polje
        polje = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(kol).DataColumn.DataField
        If polje = "Sifra" Or polje = "Naziv" Then
            If Table3.Visible = True Then
                If e.KeyCode = Keys.Down Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position + 1
                End If
                If e.KeyCode = Keys.Up Then
                    Table3.Focus()
                    ZDekl.PONISTI = 5
                    RobaCM3.Position = RobaCM3.Position - 1
                End If
                ' While the popup is visible, every key pressed in the Sifra or Naziv column is
                ' marked handled, not only the arrow keys.
                e.Handled = True
            End If
            If e.KeyCode = Keys.Enter Then
                If Table3.Visible = True Then
                    Table3.Focus()
                End If
            End If
            If e.KeyCode = Keys.Escape Then
                If Table3.Visible = True Then
                    Table3.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Blocks typing in any column other than Sifra and Naziv until the current line has a product
    ''' code. It also turns a comma into a decimal point.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Dim kol
        kol = C1TrueDBGrid1.Col
        Dim polje
        polje = C1TrueDBGrid1.Splits(0).DisplayColumns.Item(kol).DataColumn.DataField
        If polje <> "Sifra" And polje <> "Naziv" Then
            'SPRECAVANJE UNOSA ZA NERELEVANTNA POLJA ako nije upisana sifra
            Dim DVrow As DataRowView
            ' With no lines in the grid there is no current row to check, so the key is dropped.
            If DokStavkeCM.Count = 0 Then e.Handled = True : Exit Sub
            DVrow = CType(DokStavkeCM.Current, DataRowView)
            ' A null code or a code of only spaces counts as missing.
            If IsDBNull(DVrow.Item("Sifra")) OrElse Strings.Trim(DVrow.Item("Sifra")) = "" Then e.Handled = True
        End If
        'ZAREZ I TAČKA
        If e.KeyChar = "," Or e.KeyChar = "." Then e.KeyChar = "."
    End Sub

    ''' <summary>
    ''' Fills the row the grid has just added with the document type, the batch and store numbers, a
    ''' free Ids and zero amounts.
    ''' </summary>
    Private Sub C1TrueDBGrid1_OnAddNew1(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.OnAddNew
        ' The sort is cleared so that positions and Count follow insertion order when the Ids
        ' number is chosen.
        DokStavkeDV.Sort = ""
        Dim Pozicija, NoviIDS
        ' The search starts one past the number of rows and goes up until IdsZauzet finds no row
        ' with that key.
        Pozicija = DokStavkeDV.Count + 1
        Do While IdsZauzet(dsTrebovanje.Tables("DokStavke"), CStr(23) & CStr(ZDekl.IDB) & CStr(Pozicija))
            Pozicija = Pozicija + 1
        Loop
        NoviIDS = CStr(23) & CStr(ZDekl.IDB) & CStr(Pozicija)
        Dim DVrow As DataRowView
        DVrow = CType(DokStavkeCM.Current, DataRowView)
        DVrow.Item("Sifra") = ""
        DVrow.Item("Tip") = 23
        DVrow.Item("Idb") = ZDekl.IDB
        DVrow.Item("Ids") = NoviIDS
        DVrow.Item("BrSkl") = Dekl.SklBroj
        DVrow.Item("Naziv") = " " ' AKo se stavi prazan string, ne snima se 
        DVrow.Item("Red_br") = Dekl.RedBrDok
        DVrow.Item("Mjera") = 1
        DVrow.Item("Kolicina") = 0
        DVrow.Item("Jed_cj") = 0
        DVrow.Item("NC") = 0
        DVrow.Item("RabatPost") = 0
        DVrow.Item("Vrednost") = 0
        DVrow.Item("NV") = 0
        DVrow.Item("PC") = 0
        DVrow.Item("PocPC") = 0
        DVrow.Item("PV") = 0
        DVrow.Item("PVSaPDV") = 0
        DVrow.Item("PDV") = 0
        DVrow.Item("NarKol") = 0
        DVrow.Item("IzdKolN") = 0
        DVrow.Item("Norm") = 0
        DVrow.EndEdit()
    End Sub

#End Region

#Region "Metode"

    ''' <summary>
    ''' Clicks on the popup need no action.
    ''' </summary>
    Private Sub Table3_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.Click
    End Sub

    ''' <summary>
    ''' A double-click on the popup copies the selected product, the same as pressing Enter.
    ''' </summary>
    Private Sub Table3_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.DoubleClick
        PreslikajartiklIzTable3()
    End Sub

    ''' <summary>
    ''' A black highlight while the popup has focus, and a dark gray one after it loses focus, show
    ''' the user where the keys will go.
    ''' </summary>
    Private Sub Table3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.GotFocus
        Table3.HighLightRowStyle.BackColor = System.Drawing.Color.Black
    End Sub

    Private Sub Table3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Table3.KeyPress
        ' Every key pressed in the popup is swallowed. Only Enter and Escape have an effect.
        e.Handled = True
        If e.KeyChar = ChrW(Keys.Enter) Then PreslikajartiklIzTable3()
        ' Escape hands the line to UpisiPraznineURed and does not copy anything.
        If e.KeyChar = ChrW(Keys.Escape) Then UpisiPraznineURed()
    End Sub

    Private Sub Table3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Table3.LostFocus
        Table3.HighLightRowStyle.BackColor = System.Drawing.Color.DarkGray
    End Sub


#End Region

End Class
