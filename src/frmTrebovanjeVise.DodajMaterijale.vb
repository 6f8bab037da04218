' Lets the user pick a finished product in the product grid of a requisition and expands it into
' material lines from its norm. A button click on the product-code column opens the product list
' dialog, refuses a product already on this document, writes the chosen product into the current
' TrebProizv row and calls DodajMaterijale. DodajMaterijale reads the product's Normativ rows and
' adds or fills one DokStavke row per material. NadjiZadnjuCijenu briefly refilters the shared
' DokStavkeDV to find a material's latest purchase price. The delete button removes the current
' product together with its DokStavke rows, matched by Idb and SifProiz, then renumbers the
' remaining lines. Values pass between the dialog and these methods through ZDekl and Dekl fields
' such as PONISTI and preslSifraProizvoda.
#Region " Imports "

Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic
Imports Ionic.Zip
Imports System.Drawing.Printing

#End Region

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form
#Region " Deklaracije "
    ' ovo su deklaracije za konekciju i kontrol SQL komandi za rad sa bazom



    ' ovo su deklaracije za rad sa Dataset-om

#End Region

    ' *************************************************************************************************************************************************************************************
    ' dogadjaji manipulacije , navigacije , dodavanja , brisanja , izmene , itd.
    ' *************************************************************************************************************************************************************************************
#Region "Dogadjaji "

    Private Sub C1TrueDBGrid2_ButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles C1TrueDBGrid2.ButtonClick
        ' Does nothing when the marquee style is HighlightCell or HighlightRow; the work below
        ' runs only for other marquee styles.
        If Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell Then

        Else
            If Me.C1TrueDBGrid2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow Then
                Exit Sub
            End If
            ' The position is kept so the cursor can be returned to the row being filled after the
            ' dialog and the duplicate check.
            Dim Pozicija = TrebProizvCM.Position

            ' On the grid's add-new row, a blank product row is added first and made current. In
            ' DEMO mode, more than 10 rows sets PONISTI and leaves without adding one.
            If Me.C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                If ZDekl.DEMO = True Then
                    If TrebProizvDV.Count > 10 Then
                        MsgBox("U DEMO verziji ne može više od 10 redaka.",, "Nordaza")
                        ZDekl.PONISTI = True
                        Exit Sub
                    End If
                End If

                DodajPrazanRedProizv()

                ' Count is one past the last index, so the currency manager settles on the last
                ' row, the blank one just added, and that becomes the saved position.
                Me.TrebProizvCM.Position = TrebProizvDV.Count
                Pozicija = TrebProizvCM.Position
            End If

            Dim kol = Me.C1TrueDBGrid2.Col
            Dim str1 = Me.C1TrueDBGrid2.Columns.Item(kol).datafield
            ' Only the product-code column opens the list. The flags are set before ShowDialog, so
            ' they are in place while the list runs. The choice comes back in
            ' ZDekl.preslSifraProizvoda and preslNazivProizvoda, and PONISTI = False means a
            ' product was chosen.
            If str1 = "SifProiz" Then
                ZDekl.PRESLIKAJ = True
                ZDekl.PRIKAZUJ_USLUGE = False
                ZDekl.PRIKAZUJ_NORMATIV = False
                Dekl.LISTROBUSL = 1
                Dim frmx As New frmListaProizvoda
                frmx.ShowDialog()
                frmx.Dispose()
                If ZDekl.PONISTI = False Then
                    ' A product already on the document is refused, and the cursor goes back to
                    ' the saved row, leaving it unfilled.
                    Dim PostojiProizvod = KontrolaDuplogProizvoda(ZDekl.preslSifraProizvoda)
                    If PostojiProizvod = True Then
                        MsgBox("Proizvod sa šifrom " + ZDekl.preslSifraProizvoda + " već postoji" + Chr(13) + "u ovoj izdatnici.")
                        TrebProizvCM.Position = Pozicija
                        Exit Sub
                    End If
                    ' Roba is reloaded before DodajMaterijale looks materials up in RobaDV, so
                    ' stock and unit data are current.
                    Funkcije.RefreshTable(dsListe, "Roba", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(1))

                    ' Only when TIPPRESLIKAVANJA is 1 is the row filled. It starts with one
                    ' ordered and one requested piece and nothing issued, and its materials are
                    ' then generated for that single piece.
                    If Dekl.TIPPRESLIKAVANJA = 1 Then
                        TrebProizvCM.Position = Pozicija

                        Dim drvRI As DataRowView = CType(TrebProizvCM.Current, DataRowView)
                        drvRI("SifProiz") = ZDekl.preslSifraProizvoda
                        drvRI("Naziv") = ZDekl.preslNazivProizvoda
                        drvRI("IzdBrKom") = 0
                        drvRI("BrojKom") = 1
                        drvRI("NarBrKom") = 1
                        drvRI.EndEdit()

                        DodajMaterijale()

                    End If
                    ' After totals are recomputed, the grid moves to BrojKom for the quantity, and
                    ' the product-code column is locked so it can't be edited in the grid.
                    IzrUk()
                    dc = C1TrueDBGrid2.Splits(0).DisplayColumns("BrojKom")
                    ind = C1TrueDBGrid2.Splits.Item(0).DisplayColumns.IndexOf(dc)
                    C1TrueDBGrid2.Col = ind
                    C1TrueDBGrid2.Splits(0, 0).DisplayColumns("SifProiz").Locked = True
                End If
            End If
        End If
    End Sub

    Private Sub C1TrueDBGrid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid2.Click
    End Sub


    ''' <summary>
    ''' Returns True when TSifProiz already appears among the TrebProizv rows of the current
    ''' document (ZDekl.IDB). The search is given a copy of the table with its own view and currency
    ''' manager, not the form's bound ones. A result of -1 is read as not found.
    ''' </summary>
    Function KontrolaDuplogProizvoda(ByVal TSifProiz) As Object
        Dim dtTrebProizvKontrola As DataTable, TrebProizvKontrolaCM As CurrencyManager

        Dim ind As Object = False
        dtTrebProizvKontrola = dsTrebovanje.Tables("TrebProizv").Copy
        Dim TrebProizvKontrolaDV As Object = New DataView
        With TrebProizvKontrolaDV
            .Table = dtTrebProizvKontrola
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            .Sort = "Red_br"
            .RowFilter = "Idb=" & Str(ZDekl.IDB)
        End With
        TrebProizvKontrolaCM = CType(Me.BindingContext(TrebProizvKontrolaDV), CurrencyManager)

        Dim Pozicija As Object = Funkcije._findRowJedanPoJedan0(TSifProiz, "SifProiz", TrebProizvKontrolaCM, TrebProizvKontrolaDV)
        If Pozicija > -1 Then
            ind = True
        End If
        If ind = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds one DokStavke line per Normativ row of ZDekl.preslSifraProizvoda, in Red_br order. Each
    ''' line gets Tip 23, the current document and store, and the product code in SifProiz. The norm
    ''' quantity goes into NormKol, NarKol, Kolicina, IzdKolN and Izlaz. A product with no norm rows
    ''' adds nothing, but Rb is still renumbered.
    ''' </summary>
    Sub DodajMaterijale()
        Dim ind = 0
        Dim IzdKol
        Dim val = 0
        Call Funkcije.RefreshTable(dsListe, "Normativ", TConnStr3, ZDekl.IMELISTMDB, StrSQLListe(2))
        Dim tkol = 1
        ' Single quotes in the code are doubled so they can't end the filter's string literal.
        NormativDV.RowFilter = "SifrNorm='" + Replace(ZDekl.preslSifraProizvoda, "'", "''") + "'"
        NormativDV.Sort = "Red_br"
        Dim i = 1

        For Each drvNorm As DataRowView In NormativDV
            Dim drNorm As DataRow = drvNorm.Row

            Dekl.preslSifra = Trim(drNorm.Item("Sifra"))
            Dekl.preslNaziv = Trim(drNorm.Item("Naziv"))
            Dim kol = drNorm.Item("Kolicina")
            ' tkol stays 1, so IzdKol is the norm quantity for a single product. For example, a norm
            ' of 2.5 gives a Kolicina and Izlaz of 2.5.
            IzdKol = tkol * drNorm("Kolicina")
            ZDekl.PreslStanje = 0 '  0 -  1
            ZDekl.preslRobUsl = 0
            Dim Pozicija As Object = -1
            Dekl.preslJed_mj = ""
            ' RobaDV.Find searches on the view's sort key. With -1 the line keeps the norm's name,
            ' an empty unit and a stock of 0.
            Pozicija = RobaDV.Find(Dekl.preslSifra)
            If Pozicija > -1 Then
                ' Ova petlja je preuzeta iz prodajnog dela
                Dekl.preslNaziv = RobaDV(Pozicija).Item("Naziv")
                Dekl.preslArtikl = RobaDV(Pozicija).Item("Artikl")
                Dekl.preslSpec = RobaDV(Pozicija).Item("Spec")
                Dekl.preslJed_mj = RobaDV(Pozicija).Item("Jed_mj")
                ' Stock and saldo come from the columns named by ZDekl.GTekKol and
                ' ZDekl.GTekSaldN; DBNull counts as 0.
                If Not IsDBNull(RobaDV(Pozicija).Item(ZDekl.GTekKol)) Then
                    ZDekl.PreslStanje = RobaDV(Pozicija).Item(ZDekl.GTekKol)
                Else
                    ZDekl.PreslStanje = 0
                End If
                If Not IsDBNull(RobaDV(Pozicija).Item(ZDekl.GTekSaldN)) Then
                    Dekl.preslSaldoN = RobaDV(Pozicija).Item(ZDekl.GTekSaldN)
                Else
                    Dekl.preslSaldoN = 0
                End If

                ZDekl.preslRobUsl = RobaDV(Pozicija).Item("RobUsl")
                val = NadjiZadnjuCijenu(Dekl.preslSifra, txtDatum.Text)
                If ZDekl.PreslStanje <> 0 Then
                    '... ako fiktivni saldo iznosi 7 kg, a trebamo (proizvod) 5 kom...
                    ind = Dekl.preslSaldoN / ZDekl.PreslStanje
                Else
                    ind = val
                End If
            End If
            Dim PostojiDokSt = False
            ' Chooses between a new row and the current one. With no lines, or when the current
            ' line has a code, a new row is made. A current line with an empty or null Sifra is a
            ' blank placeholder and is filled in place.
            If DokStavkeDV.Count = 0 Then
                PostojiDokSt = True
            Else
                Dim DokStavkeDRV As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                Dim s As Object = DokStavkeDRV("Sifra")
                If IsDBNull(s) OrElse Trim(s) = "" Then
                    PostojiDokSt = False
                Else
                    PostojiDokSt = True
                End If
            End If
            Dim drIz As DataRow
            If PostojiDokSt = True Then
                drIz = dsTrebovanje.Tables("DokStavke").NewRow
            Else
                Dim drvIz = CType(DokStavkeCM.Current, DataRowView)
                drIz = drvIz.Row
            End If
            If PostojiDokSt = True Then

                drIz = dsTrebovanje.Tables("DokStavke").NewRow
            End If
            ' Every column is reset before the material data is written, which matters for a
            ' reused row that may still hold old values.
            drIz("Sifra") = ""


            drIz("Tip") = 23
            drIz("Idb") = ZDekl.IDB
            drIz("BrSkl") = Dekl.SklBroj
            drIz("Naziv") = " "
            drIz("Red_br") = Dekl.RedBrDok
            drIz("Mjera") = 1

            drIz("Kolicina") = 0
            drIz("Jed_cj") = 0

            drIz("NC") = 0
            drIz("RabatPost") = 0
            drIz("Vrednost") = 0

            drIz("NV") = 0
            drIz("PC") = 0
            drIz("PocPC") = 0
            drIz("PV") = 0
            drIz("PVSaPDV") = 0
            drIz("PDV") = 0

            drIz("Jed_cjVal") = 0
            drIz("Vrednost") = 0
            drIz("VrednostVal") = 0

            drIz("ZavTrPost") = 0
            drIz("ZavTrIzn") = 0
            drIz("MarzaPost") = 0
            drIz("MarzaIzn") = 0

            drIz("DugujeN") = 0
            drIz("DugujeP") = 0
            drIz("PotrazujeN") = 0
            drIz("PotrazujeP") = 0

            drIz("NarKol") = 0
            drIz("IzdKolN") = 0

            drIz("Norm") = 0
            drIz("tip") = 23
            drIz("Idb") = ZDekl.IDB

            drIz("SifProiz") = ZDekl.preslSifraProizvoda
            drIz("Sifra") = Dekl.preslSifra

            drIz("Naziv") = Dekl.preslNaziv
            drIz("Jed_mj") = Dekl.preslJed_mj
            drIz("Datum") = Today.ToShortDateString
            drIz("PVSaPDV") = 0
            drIz("PV") = 0
            drIz("PDV") = 0
            drIz("NormKol") = kol

            drIz("NarKol") = kol  ' NARUCENO =  za jedan broj proizvoda takva kolicina
            drIz("Kolicina") = IzdKol ' ovo je kolicina izdata za toliki broj proizvoda - popusta se za normativ

            drIz("IzdKolN") = IzdKol ' ovo je kolicina izdata za toliki broj proizvoda - popusta se za normativ
            ' FiktStanje is set only for RobUsl = 1, as stock minus one product's norm quantity:
            ' stock 10 and norm 2.5 give 7.5. For other items the column is left as it was.
            If ZDekl.preslRobUsl = 1 Then
                drIz("FiktStanje") = ZDekl.PreslStanje - kol
            End If
            drIz("Izlaz") = drIz("Kolicina")
            drIz("Ulaz") = 0
            ' A reused row already belongs to the table, so only a new one is added.
            If PostojiDokSt = True Then
                dsTrebovanje.Tables("DokStavke").Rows.Add(drIz)
            End If
            drIz.EndEdit()

            i += 1
        Next

        ' Rb is renumbered 1, 2, 3... over the rows DokStavkeDV currently shows, in its present
        ' sort order.
        Dim tbr = 1
        For Each dkstv As DataRowView In DokStavkeDV
            Dim dr As DataRow = dkstv.Row
            Dekl.preslSifra = Trim(dr.Item("Sifra"))

            dr.Item("Rb") = tbr
            dr.EndEdit()
            tbr += 1


        Next
    End Sub

    ''' <summary>
    ''' Returns the NC of the latest DokStavke line for TSifra dated on or before TDatum, skipping
    ''' Tip 3, or 0 when there is none. For example, lines dated the 1st with NC 10 and the 5th with
    ''' NC 12, checked on the 10th, give 12.
    ''' </summary>
    Function NadjiZadnjuCijenu(TSifra, TDatum)

        Dim Temp, odgovor, TSort As Object
        Dim datum1
        ' The filter date is built as month/day/year between # signs, as DataView filter literals
        ' expect. The year is taken from ZDekl.GODINA, not from TDatum.
        datum1 = Month(TDatum).ToString & "/" & DateAndTime.Day(TDatum).ToString & "/" & ZDekl.GODINA.ToString
        Dim datum2 = " AND Datum <= #" + datum1 + "#"
        odgovor = 0
        ' DokStavkeDV is shared with the form, so its sort and filter are saved here and put back
        ' before returning.
        TSort = DokStavkeDV.Sort
        Temp = DokStavkeDV.RowFilter
        DokStavkeDV.Sort = "Datum, Counter"
        DokStavkeDV.RowFilter = "Sifra='" + Replace(TSifra, "'", "''") + "'" + datum2 + " AND Tip not in(3)"
        If DokStavkeDV.Count > 0 Then
            ' With Datum then Counter ascending, the last row is the newest, and Counter orders
            ' lines of the same day.
            Dim DokStavkeDRV As DataRowView = DokStavkeDV(DokStavkeDV.Count - 1)
            odgovor = DokStavkeDRV("NC")
        Else
            odgovor = 0
        End If
        NadjiZadnjuCijenu = odgovor
        DokStavkeDV.Sort = TSort
        DokStavkeDV.RowFilter = Temp

    End Function

    ''' <summary>
    ''' Deletes the current product and all its material lines after a Yes/No confirmation. It
    ''' leaves at once while the grid is adding a new row or when there are no products. Any
    ''' exception is shown in a message box.
    ''' </summary>
    Private Sub btnBrisProizv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisProizv.Click
        Try
            If Me.C1TrueDBGrid2.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                Me.C1TrueDBGrid2.Focus()
                Exit Sub
            End If
            If TrebProizvDV.Count = 0 Then
                Me.C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            Dim odg = MessageBox.Show("Brišete red?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo)
            If odg = Windows.Forms.DialogResult.No Then Exit Sub
            Dim drvBrisi As DataRowView = TrebProizvCM.Current
            ' The product code is read before Delete, since a deleted row's current values can no
            ' longer be read.
            Dim SifProizBrisi = drvBrisi.Item("SifProiz")
            drvBrisi.Delete()
            Dim DokStavkeDV2 As DataView = New DataView
            With DokStavkeDV2
                .Table = dsTrebovanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .Sort = "Rb"
                .RowFilter = "Idb=" + Str(ZDekl.IDB) + " AND SifProiz='" + SifProizBrisi + "'"
            End With
            Dim DokStavkeCM2 = CType(Me.BindingContext(DokStavkeDV2), CurrencyManager)

            ' Count is taken once. Each Delete drops the current row out of the view, so the next
            ' row becomes current and the loop removes them all.
            For j As Object = 0 To DokStavkeDV2.Count - 1
                Dim drvBrisi2 As DataRowView = DokStavkeCM2.Current
                drvBrisi2.Delete()
            Next

            ' The remaining lines get Red_br 1, 2, 3... in DokStavkeDV order, and IzrUk then
            ' recomputes the totals.
            Dim i2 = 1
            For Each drvDok As DataRowView In DokStavkeDV
                Dim drDok As DataRow = drvDok.Row
                drDok.Item("Red_br") = i2
                drDok.EndEdit()
                i2 += 1
            Next
            If DokStavkeDV.Count = 0 Then C1TrueDBGrid2.Col = 0
            IzrUk()
            Me.C1TrueDBGrid2.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
