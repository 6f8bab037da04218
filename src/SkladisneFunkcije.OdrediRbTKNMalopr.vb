' Computes a position key (RbTK) for a document among the rows of a DataView, and recomputes
' totals on header rows with Tip 3 and RucnaNiv 1 from their item rows. OdrediRbTKNMalopr either
' appends after the highest key or places the new key midway between two neighbouring keys, found
' by date or by document id. It also sets RbtkZpc to the quarter point. It reads neighbours
' through a currency manager, positioned by the index that the view's Find returns. Both routines
' save each view's RowFilter and Sort first and restore them at the end.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports C1.Win.C1TrueDBGrid
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DataAccessLayer
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine

Partial Module SkladisneFunkcije

    ''' <summary>
    ''' TIP chooses the mode: 1 appends after the largest RbTK, 2 places by TDatum, and 3 places
    ''' just before the row whose Idb is TIDB. RbTK and RbtkZpc are not local; both are written here
    ''' and RbTK is returned. If an exception is raised, its message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function OdrediRbTKNMalopr(ByVal TDatum As Object, ByVal TkDV As Object, ByVal TkCM As Object, _
                                      ByVal TIDB As Object, ByVal TIP As Object) As Object
        Dim TRbTK, TRbTK1, mfilter, mSort As Object
        Dim TRbTKNadjeni As Double, TRbTKSusjedni As Double
        Dim rdvTablice As DataRowView, TRbtknpoz, TIdbNadjeni, TekPoz, TidbPrije As Object

        Try

            mfilter = TkDV.RowFilter
            mSort = TkDV.Sort

            TkDV.RowFilter = ""
            If TIP = 1 Then
                TkDV.Sort = "RbTK"
                ' With zero or one rows the key is 1; otherwise it is the last row's RbTK plus 1,
                ' e.g. 7 becomes 8.
                If TkDV.Count > 1 Then
                    rdvTablice = TkDV(TkDV.Count - 1)
                    RbTK = rdvTablice.Item("RbTK")
                    RbTK = RbTK + 1
                Else
                    RbTK = 1
                End If

            End If
            If TIP = 2 Then
                TkDV.Sort = "Datum, Idb"
                ' Rows of Tip 3 or 19, and rows without a positive key, are left out of every
                ' placement search below.
                TkDV.RowFilter = "RbTK>0 AND Tip <>3 And Tip<>19"
                If TkDV.Count = 0 Then
                    RbTK = 1
                    OdrediRbTKNMalopr = RbTK
                    RbtkZpc = 0.5
                    '20.01.2020
                    TkDV.RowFilter = mfilter
                    TkDV.Sort = mSort
                    Exit Function
                End If
                ' Date literals between # in a filter are read as month/day/year, so the date is
                ' built in that order.
                Dim sd As Object = Month(TDatum).ToString + "/" + DateAndTime.Day(TDatum).ToString + "/" + Year(TDatum).ToString
                TkDV.RowFilter = "Datum <= #" + sd + "#" + " AND Tip <>3 And Tip<>19" + " AND RbTK>-1"
                ' When no row is dated on or before TDatum, the new key goes before the first row,
                ' at half its key, e.g. 10 gives 5.
                If TkDV.Count <= 0 Then
                    TkDV.RowFilter = "RbTK>0 AND Tip <>3 And Tip<>19"
                    TekPoz = TkCM.Position
                    TkCM.Position = 0
                    rdvTablice = TkCM.Current
                    TRbTKNadjeni = rdvTablice.Item("RbTK")
                    RbTK = TRbTKNadjeni / 2
                    RbtkZpc = 0.25

                    TkCM.Position = TekPoz
                Else
                    ' Takes the highest key among rows dated on or before TDatum; its Idb is then
                    ' looked up in the whole view, sorted by Idb.
                    TkDV.Sort = "RBTK"

                    rdvTablice = TkDV(TkDV.Count - 1)
                    TRbTKNadjeni = rdvTablice.Item("RbTK")
                    TIdbNadjeni = rdvTablice.Item("Idb")

                    TkDV.RowFilter = "RbTK>0 AND Tip <>3 And Tip<>19"
                    TRbtknpoz = TkCM.Position
                    TkDV.sort = "Idb"

                    ' The Find index is used as a TkCM position, so this relies on TkCM listing
                    ' the rows of TkDV in the same order.
                    TRbTK1 = TkDV.Find(TIdbNadjeni)

                    ' If the Idb is not found, RbTK keeps its earlier value.
                    If TRbTK1 > -1 Then
                        TRbTK = TkDV
                        ' When the found row is the last one, the key is found+1 and RbtkZpc is
                        ' found+0.5, e.g. 10 gives 11 and 10.5.
                        If TRbTK1 = TkCM.Count - 1 Then
                            RbTK = TRbTKNadjeni + 1
                            RbtkZpc = TRbTKNadjeni + 0.5
                        Else

                            TkCM.Position = TRbTK1
                            rdvTablice = TkCM.Current
                            TRbTKNadjeni = rdvTablice.Item("RbTK")
                            TidbPrije = rdvTablice.Item("Idb")
                            ' At index 0 the lower bound shrinks to a fifth of the found key; if
                            ' the found row is TIDB itself, the previous row's key becomes the
                            ' lower bound.
                            If TRbTK1 = 0 Then
                                TRbTKNadjeni = TRbTKNadjeni / 5.0#
                            Else
                                If TidbPrije = TIDB Then
                                    TkCM.Position = TRbTK1 - 1
                                    rdvTablice = TkCM.Current
                                    TRbTKNadjeni = rdvTablice.Item("RbTK")
                                End If
                            End If
                            TkCM.Position = TRbTK1 + 1
                            rdvTablice = TkCM.Current
                            TRbTKSusjedni = rdvTablice.Item("RbTK")

                            ' These are the midpoint and quarter point between the lower bound and
                            ' the next key, e.g. 10 and 12 give 11 and 10.5; at index 0, keys 10
                            ' and 20 give a bound of 2, so 11 and 6.5.
                            RbTK = TRbTKNadjeni + (TRbTKSusjedni - TRbTKNadjeni) / 2
                            RbtkZpc = TRbTKNadjeni + (TRbTKSusjedni - TRbTKNadjeni) / 4
                        End If
                    End If
                    ' Puts the currency manager back at the caller's position.
                    TkCM.Position = TRbtknpoz

                End If

            End If

            If TIP = 3 Then
                TkDV.Sort = "RBTK"
                TkDV.RowFilter = "RbTK>0 AND Tip <>3 And Tip<>19"
                TkDV.sort = "Idb"
                TRbTK1 = TkDV.Find(TIDB)
                If TRbTK1 > -1 Then
                    ' When TIDB's row is first, the keys are half and a quarter of its key, e.g. 8
                    ' gives 4 and 2.
                    If TRbTK1 = 0 Then
                        TkCM.Position = TRbTK1
                        rdvTablice = TkCM.Current
                        TRbTKNadjeni = rdvTablice.Item("RbTK")
                        RbTK = TRbTKNadjeni / 2
                        RbtkZpc = TRbTKNadjeni / 4
                    Else
                        TkCM.Position = TRbTK1
                        rdvTablice = TkCM.Current
                        TRbTKNadjeni = rdvTablice.Item("RbTK")
                        TkCM.Position = TRbTK1 - 1
                        rdvTablice = TkCM.Current
                        TRbTKSusjedni = rdvTablice.Item("RbTK")

                        ' Otherwise the new key falls between the previous row's key and TIDB's
                        ' key, e.g. 4 and 8 give 6 and 5.
                        RbTK = TRbTKSusjedni + (TRbTKNadjeni - TRbTKSusjedni) / 2
                        RbtkZpc = TRbTKSusjedni + (TRbTKNadjeni - TRbTKSusjedni) / 4
                    End If
                End If
            End If
            '20.01.2020
            TkDV.RowFilter = mfilter
            TkDV.Sort = mSort
            OdrediRbTKNMalopr = RbTK

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' For each TTKDV row with Tip 3 and RucnaNiv 1, sums the TDSDV rows with the same IDB into
    ''' UlIznNV, UlIznPV, UlPVBPDV and UlPDV. On Error Resume Next skips any failing statement and
    ''' goes on.
    ''' </summary>
    Public Sub IzracunajIUpisiRucneNivelacije_u_Tk(ByVal TTKDV As Object, ByVal TDSDV As Object)
        On Error Resume Next
        Dim rdvTablice As DataRowView, rdrTablice As DataRow, IDB, Tip, FPV255, FPV0, UkPDVPovDijelaKom, ZIdb As Object
        Dim rdvStavka As DataRowView, rdrStavka As DataRow, UkUlPVBPDV, dy, FUlIznos2 As Object
        Dim TDSmfilter, TDSmsort, TTKmsort, TTKmfilter, FUlPVBezPDV, FUlPDV, FPovecanjePV, _
            FSnizenjePV, FStopaPDV, FUlIznosNVBezPBV, FUlStopaVeleprodType, FPovecanjeNV, FSnizenjeNV As Object

        TDSmsort = TDSDV.Sort
        TDSmfilter = TDSDV.RowFilter
        TTKmfilter = TTKDV.RowFilter
        TTKmsort = TTKDV.Sort

        TTKDV.Sort = "RbTK"
        TTKDV.RowFilter = "Tip=3 AND RucnaNiv=1"

        ZIdb = 1
        For Each rdvTablice In TTKDV
            rdrTablice = rdvTablice.Row

            IDB = rdrTablice.Item("IDB")
            Tip = rdrTablice.Item("Tip")
            ' The running totals are not local; zeroing them here keeps one header's sums from
            ' carrying into the next.
            UkUlIznNV = 0
            UkUlIznPV = 0
            UkUlPVBPDV = 0
            UkPVBPDV = 0
            UkPDV = 0
            If rdrTablice.Item("RucnaNiv") = 1 Then
                TDSDV.RowFilter = "IDB=" + Str(IDB)

                For Each rdvStavka In TDSDV

                    rdrStavka = rdvStavka.Row

                    If TMODUL = 5 Then
                        UkUlIznNV = UkUlIznNV + rdrStavka.Item("NV")
                        UkUlIznPV = UkUlIznPV + rdrStavka.Item("PVSaPDV")

                        UkUlPVBPDV = UkUlPVBPDV + rdrStavka.Item("PVSaPDV")
                        UkPVBPDV = UkPVBPDV + rdrStavka.Item("PV")
                        UkPDV = UkPDV + rdrStavka.Item("PDV")

                    End If
                    ' Under TMODUL 6, UkUlIznNV stays 0, and Povisenje minus Snizenje is treated
                    ' as a gross amount and split at StopaPDV; a null rate gives no tax.
                    If TMODUL = 6 Then
                        If Not IsDBNull(rdrStavka.Item("StopaPDV")) Then


                            ' Format "Fixed" rounds the rate to two decimals before it is
                            ' converted.
                            FStopaPDV = CDbl(Format(rdrStavka.Item("StopaPDV"), "Fixed"))
                        Else
                            FStopaPDV = 0
                        End If

                        FUlPVBezPDV = rdrStavka.Item("Povisenje") - rdrStavka.Item("Snizenje")
                        dy = FUlPVBezPDV
                        ' Net is gross/(1+rate/100) and tax is net*rate/100, e.g. 125 at 25 gives
                        ' 100 and 25.
                        FUlIznos2 = dy / (1 + FStopaPDV / 100)
                        FUlPDV = FUlIznos2 * (FStopaPDV / 100)
                        UkUlIznPV = UkUlIznPV + dy
                        UkUlIznPVBPDV = UkUlIznPVBPDV + FUlIznos2
                        UkPVBPDV = UkPVBPDV + FUlIznos2

                        UkUlPDV = UkUlPDV + FUlPDV
                        UkPDV = UkPDV + FUlPDV
                    End If
                Next rdvStavka
                ' The written columns are in neither the filter nor the sort, so rows keep their
                ' place in TTKDV while the loop runs.
                rdrTablice.Item("UlIznNV") = UkUlIznNV
                rdrTablice.Item("UlIznPV") = UkUlIznPV
                rdrTablice.Item("UlPVBPDV") = UkPVBPDV
                rdrTablice.Item("UlPDV") = UkPDV
            End If
            ' EndEdit commits the header row's changes.
            rdrTablice.EndEdit()
        Next rdvTablice

        TTKDV.RowFilter = TTKmfilter
        TTKDV.Sort = TTKmsort

        TDSDV.Sort = TDSmsort
        TDSDV.RowFilter = TDSmfilter

    End Sub

End Module
