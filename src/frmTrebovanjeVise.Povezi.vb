' Moves the lines of a requisition into the work-order tables of dsTrebovanje and prices each item
' at its last purchase price. btnPovezi_Click walks DokStavkeDV. It merges each item into
' RadniNalozi, adding to an existing Sifra row under the same Idb and SifProiz or appending a new
' one. It also adds the item's value to the work order's totals in ListRadNal. It then sets the
' deviation and piece counts for the last work order it saw. ZadnjaNC supplies each price by
' filtering DokStavkeDV3 to incoming lines up to a date.
Imports System
Imports System.Globalization.CultureInfo
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DataTable = System.Data.DataTable

Partial Public Class frmTrebovanjeVise
    Inherits System.Windows.Forms.Form

    '''''vraca zadnju nabavnu cijenu u definiranom razdoblju

    Private Sub btnPovezi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPovezi.Click

        Dim DRV As DataRowView
        Dim DR As DataRow
        Dim RnDRV, LrDRV, PnDRV As DataRowView
        Dim RnDR, NoviDR, LrDR, PnDR As DataRow
        Dim IndexLR, IndexRN, PrijBroj, IDB, P1, Filter1 As Object
        Dim Sifra, SifProiz, JedCJ, BrKom As Object

        ' The user's filter is saved and cleared so the lookups below see every work-order row,
        ' and it is put back after the loop.
        Filter1 = RadniNaloziDV.RowFilter
        RadniNaloziDV.RowFilter = ""

        TPOVEZANO = 1
        ' Disabling the button stops a second click from adding the same quantities and values
        ' again.
        btnPovezi.Enabled = False

        JedCJ = 0
        ' IDB starts at -1, which is not DBNull, so the block after the loop still runs with -1
        ' when DokStavkeDV has no rows.
        IDB = -1
        SifProiz = ""
        '''''''''''PUNJENJE RADNOG NALOGA
        For Each DRV In DokStavkeDV
            DR = DRV.Row
            Sifra = DR("Sifra")
            IDB = DR("IdbRn")
            ' The default price is the last purchase price up to the form's date, and a dated
            ' value in the matched row may replace it below.
            JedCJ = ZadnjaNC(Sifra, txtDatum.Text)
            SifProiz = ""
            If Not IsDBNull(DR("SifProiz")) Then SifProiz = DR("SifProiz")
            If Not IsDBNull(IDB) Then
                ' Filtering to one work order and product limits the Sifra lookup to that pair.
                RadniNaloziDV.RowFilter = "Idb=" + Str(IDB) & " AND SifProiz ='" + SifProiz + "'"
                RadniNaloziDV.Sort = "Rb"
                ' A result above -1 is the matched position in RadniNaloziCM, and anything else
                ' means the item is new to this work order and product.
                IndexRN = _findrowJedanPoJedan0(Sifra, "Sifra", RadniNaloziCM, RadniNaloziDV)
                If IndexRN > -1 Then
                    RadniNaloziCM.Position = IndexRN
                    RnDRV = RadniNaloziCM.Current
                    RnDR = RnDRV.Row
                    PrijBroj = RnDR("Kolicina")
                    If IsDate(PrijBroj) Then
                        JedCJ = ZadnjaNC(Sifra, PrijBroj)
                    End If
                    ' Jed_cj takes the latest price while the totals accumulate: JedCJ 2.5 and a
                    ' Kolicina of 4 raise Vrijednost by 10.
                    RnDR("Jed_cj") = JedCJ
                    RnDR("Kolicina") += DR("Kolicina")
                    RnDR("IzdKolN") += DR("IzdKolN")
                    RnDR("Vrijednost") += JedCJ * DR("Kolicina")
                    RnDR("IzdNormVr") += DR("IzdKolN") * JedCJ

                    RnDR.EndEdit()
                Else
                    NoviDR = dsTrebovanje.Tables("RadniNalozi").NewRow
                    NoviDR("Idb") = IDB
                    ' Rb continues the numbering of the filtered view, giving the next sequence
                    ' number within this work order and product.
                    NoviDR("Rb") = RadniNaloziDV.Count + 1
                    NoviDR("Sifra") = DR("Sifra")
                    NoviDR("Naziv") = DR("Naziv")
                    NoviDR("Jed_mj") = DR("Jed_mj")
                    NoviDR("Jed_cj") = JedCJ
                    NoviDR("Kolicina") = DR("Kolicina")
                    NoviDR("IzdNormVr") = DR("Kolicina") * JedCJ
                    NoviDR("Vrijednost") = DR("Kolicina") * JedCJ
                    NoviDR("NormVrijed") = 0
                    NoviDR("NarKol") = 0
                    NoviDR("IzdKolN") = DR("IzdKolN")
                    NoviDR("IzdNormVr") = DR("IzdKolN") * JedCJ
                    dsTrebovanje.Tables("RadniNalozi").Rows.Add(NoviDR)
                    NoviDR.EndEdit()
                End If
                'LISTA RAD NALOGA 
                IndexLR = _findrowJedanPoJedan0(IDB.ToString(), "Idb", ListRadNalCM, ListRadNalDV)
                If IndexLR > -1 Then
                    ListRadNalCM.Position = IndexLR
                    LrDRV = ListRadNalCM.Current
                    LrDR = LrDRV.Row
                    If Not IsDBNull(LrDR("UkVr")) Then
                        LrDR("ukVr") += JedCJ * DR("Kolicina")
                    Else
                        LrDR("ukVr") = JedCJ * DR("Kolicina")
                    End If
                    If Not IsDBNull(LrDR("UkIzdNormVr")) Then
                        LrDR("UkIzdNormVr") += DR("IzdKolN") * JedCJ
                    Else
                        LrDR("UkIzdNormVr") = DR("IzdKolN") * JedCJ
                    End If
                    LrDR.EndEdit()
                End If
            End If
        Next DRV
        RadniNaloziDV.RowFilter = Filter1
        ' IDB now holds the IdbRn of the last DokStavkeDV row, so only that work order's header
        ' gets the deviation and piece-count updates.
        If Not IsDBNull(IDB) Then
            P1 = 0
            IndexLR = _findrowJedanPoJedan0(IDB.ToString(), "Idb", ListRadNalCM, ListRadNalDV)
            If IndexLR > -1 Then
                ListRadNalCM.Position = IndexLR
                LrDRV = ListRadNalCM.Current
                LrDR = LrDRV.Row
                ' A positive difference goes to OdstMinus and a negative one to OdstPlus:
                ' UkIzdNormVr 120 and UkVr 150 give P1 = -30, so OdstPlus = 30 and OdstMinus = 0.
                P1 = LrDR("UkIzdNormVr") - LrDR("UkVr")
                If Not IsDBNull(LrDR("BrKomIzd")) Then
                    LrDR("BrKomIzd") += PreslBROJKOMADA
                Else
                    LrDR("BrKomIzd") = PreslBROJKOMADA
                End If
                If P1 >= 0 Then
                    LrDR("OdstMinus") = P1
                    LrDR("OdstPlus") = 0
                Else
                    LrDR("OdstPlus") = -P1
                    LrDR("OdstMinus") = 0
                End If
                LrDR.EndEdit()
            End If
            SifProiz = ""
            '''''punjenje broja komada po radnom nalogu
            For Each DRV In TrebProizvDV
                DR = DRV.Row
                SifProiz = DR("SifProiz")
                IDB = DR("IdbRn")
                BrKom = DR("BrojKom")
                RadNalProizvDV.RowFilter = "Idb=" + Str(IDB) & " AND SifProiz ='" + SifProiz + "'"
                IndexLR = _findrowJedanPoJedan0(IDB.ToString(), "Idb", RadNalProizvCM, RadNalProizvDV)
                If IndexLR > -1 Then
                    RadNalProizvCM.Position = IndexLR
                    PnDRV = RadNalProizvCM.Current
                    PnDR = PnDRV.Row
                    If Not IsDBNull(PnDR("BrKomIzd")) Then
                        PnDR("BrKomIzd") += BrKom
                    Else
                        PnDR("BrKomIzd") = BrKom
                    End If
                    PnDR.EndEdit()
                End If
            Next DRV
        End If

    End Sub


    ''' <summary>
    ''' Returns NC from the last incoming line for the item dated on or before the given day, or 0
    ''' when there is none.
    ''' </summary>
    Public Function ZadnjaNC(ByVal TSifra, ByVal TDatum) As Object

        Dim datum As String
        Dim FILTERNC As Object
        Dim tmpDRV3 As DataRowView
        Dim NC As Object

        ' Only month and day come from TDatum and the year is always GODINA, in the month/day/year
        ' order of the filter's # literal, so 5 March gives "3/5/" followed by GODINA.
        datum = Month(TDatum).ToString + "/" + DateAndTime.Day(TDatum).ToString + "/" + GODINA.ToString
        FILTERNC = " AND Datum <= #" + datum + "#"
        NC = 0
        ' Apostrophes are doubled to keep the filter valid, and Tip 3 rows are excluded so only
        ' incoming lines count.
        DokStavkeDV3.RowFilter = "Sifra='" + Replace(Convert.ToString(TSifra), "'", "''") + "'" + FILTERNC + " AND Tip not in(3)"  ''''samo ulazi
        If DokStavkeDV3.Count > 0 Then
            ' The last row in the view's current sort order is taken as the latest price, so the
            ' result depends on how DokStavkeDV3 is sorted.
            tmpDRV3 = DokStavkeDV3.Item(DokStavkeDV3.Count - 1)
            NC = tmpDRV3.Item("NC")
        Else
            NC = 0
        End If
        Return NC

    End Function

End Class
