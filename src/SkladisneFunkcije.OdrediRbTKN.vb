' Works out an ordering number (RbTK) for a row of a DataView and totals price changes for one
' document. OdrediRbTKN picks a mode by TIP, briefly changes the view's RowFilter and Sort to find
' neighbouring rows, and puts the new number in Dekl.RbTK (and sometimes a second value in
' ZDekl.RbTKZPC) before restoring the view. Most modes place the new row between two neighbours by
' taking a midpoint. IzrUkZaNiv adds to the Dekl input totals using VAT rules chosen by
' ZDekl.TMODUL.
Imports DataAccessLayer
Partial Module SkladisneFunkcije



    ''' <summary>
    ''' Parameters are untyped, so all member access on TkDV and TkCM is late bound. The caller's
    ''' filter and sort are saved first and put back on every normal exit.
    ''' </summary>
    Public Function OdrediRbTKN(ByVal TDatum, ByVal TkDV, ByVal TkCM, ByVal TIDB, ByVal TIP)
        Dim Filter1, Sort1
        Try
            Dim DtTemp1 As DataRowView, DtPostRbTK As Double, TDatT As Object
            Dim DVraw As DataRowView, TRbTK As Double, Pos As Object, Pret As DataRowView
            Dim DT As DataRowView, NIdb As Object, Niv As Object, DVTek As Object, DRPosl As DataRowView
            Dim Find As Object, TVal As Object
            Filter1 = TkDV.RowFilter
            Sort1 = TkDV.Sort
            TkDV.RowFilter = ""
                ' TIP 0 reads the row at position 0 of TkCM and halves its RbTK, so the result
                ' sorts before it (4 gives 2). With one row or fewer, the result is 1.
                If TIP = 0 Then
                    DVTek = TkDV
                    TkDV.Sort = "Datum, Idb"
                    If TkDV.Count > 1 Then
                        TkDV.RowFilter = "RbTK>0 AND Tip<>0"
                        TkCM.Position = 0
                        If TkDV.Count > 0 Then
                            DtTemp1 = TkCM.Current
                            DtPostRbTK = DtTemp1("RbTK")
                            Dekl.RbTK = DtPostRbTK / 2
                        Else
                            Dekl.RbTK = 1
                        End If
                    Else
                        Dekl.RbTK = 1
                    End If
                End If
                ' TIP 1 sorts by RbTK and adds one to the last, largest value (7 gives 8). The
                ' check needs more than one row, so a single row still gives 1.
                If TIP = 1 Then
                    TkDV.Sort = "RbTK"
                    If TkDV.Count > 1 Then
                        DRPosl = TkDV(TkDV.Count - 1)
                        Dekl.RbTK = DRPosl("RbTK")
                        Dekl.RbTK = Dekl.RbTK + 1
                    Else
                        Dekl.RbTK = 1
                    End If
                End If
                ' TIP 2 leaves out row TIDB. If TDatum is not earlier than the latest remaining
                ' date (DateValue compares dates only), the result is the last row's RbTK plus
                ' one, and the function returns early.
                If TIP = 2 Then
                    TkDV.Sort = "Datum,  RBTK"
                    TkDV.RowFilter = "RbTK>0 And Idb<>" & Str(TIDB) & " AND RucnaNiv<>0"
                    If TkDV.Count > 0 Then
                        Dim DRP As DataRowView
                        DRP = TkDV(TkDV.Count - 1)
                        TDatT = DRP("Datum")
                        If DateValue(TDatum) >= DateValue(TDatT) Then
                            Dekl.RbTK = DRP("RbTK")
                            Dekl.RbTK = Dekl.RbTK + 1
                            OdrediRbTKN = Dekl.RbTK
                            TkDV.RowFilter = Filter1
                            TkDV.Sort = Sort1
                            Exit Function
                        End If
                    End If
                    ' The filter from the TIP 2 check still applies, so this means no other row
                    ' has RbTK>0 and RucnaNiv<>0.
                    If TkDV.Count = 0 Then
                        Dekl.RbTK = 1
                        OdrediRbTKN = Dekl.RbTK
                        ZDekl.RbTKZPC = 0.5
                        TkDV.RowFilter = Filter1
                        TkDV.Sort = Sort1
                        Exit Function
                    End If
                    Dim Datum, Filter
                    Datum = TkDV
                    ' Builds a month/day/year literal because DataView expressions read #...#
                    ' dates in that order. RbTK>-1 now also lets zero values and row TIDB through.
                    Filter = Month(TDatum).ToString + "/" + DateAndTime.Day(TDatum).ToString + "/" + Year(TDatum).ToString
                    TkDV.RowFilter = "Datum <= #" + Filter + "#" + " AND RbTK>-1" + " AND RucnaNiv<>0"
                    Datum = TkDV
                    ' No row on or before TDatum, so the result goes below the first row: half its
                    ' RbTK.
                    If TkDV.Count = 0 Then
                        TkDV.RowFilter = "RbTK>0 AND RucnaNiv<>0"
                        Pos = TkCM.Position
                        TkCM.Position = 0
                        DVraw = TkCM.Current
                        DtPostRbTK = DVraw("RbTK")
                        Dekl.RbTK = DtPostRbTK / 2
                        ZDekl.RbTKZPC = 0.25
                        TkCM.Position = Pos
                    Else

                        If TkDV.Count = 16584 Then
                            TkDV.RowFilter = "RbTK>0 AND RucnaNiv<>0"
                            Pos = TkCM.Position
                            TkCM.Position = 0
                            Pret = TkCM.Current
                            DtPostRbTK = Pret("RbTK")
                            If TkDV.Count > 1 Then
                                DRPosl = TkDV(TkDV.Count - 1)
                                TRbTK = DRPosl("RbTK")
                                Dekl.RbTK = DtPostRbTK + (TRbTK - DtPostRbTK) / 2
                            Else
                                Dekl.RbTK = DtPostRbTK + 1
                            End If
                            TkCM.Position = Pos
                        Else
                            ' Takes the last row dated on or before TDatum, then finds that row's
                            ' Idb in the wider filtered view. Only a result above -1 is used, as
                            ' an index into TkDV.
                            TkDV.Sort = "Datum,  RBTK"
                            DT = TkDV(TkDV.Count - 1)
                            DtPostRbTK = DT("RbTK")
                            NIdb = DT("Idb")
                            TkDV.RowFilter = "RbTK>0 AND RucnaNiv<>0"
                            Pos = TkCM.Position
                            Find = Funkcije._findRowJedanPoJedan0(CStr(NIdb), "Idb", TkCM, TkDV)
                            TVal = TkDV
                            If Find > -1 Then
                                ' At the end, the result is that RbTK plus one and ZPC is plus
                                ' 0.5.
                                If Find = TkCM.Count - 1 Then
                                    Dekl.RbTK = DtPostRbTK + 1
                                    ZDekl.RbTKZPC = DtPostRbTK + 0.5
                                Else
                                    ' Otherwise the result is the midpoint up to the next row,
                                    ' e.g. 4 and 6 give 5, with ZPC a quarter of the way (4.5). At
                                    ' index 0 the lower value is first divided by five: 10 becomes
                                    ' 2, and with next 12 the result is 7.
                                    DT = TkDV(Find)
                                    TRbTK = DT("RbTK")
                                    Niv = DT("Idb")
                                    If Find = 0 Then
                                        TRbTK = TRbTK / 5
                                    Else
                                        ' If the found row is TIDB itself, the row before it is
                                        ' used as the lower bound.
                                        If Niv = TIDB Then
                                            DT = TkDV(Find - 1)
                                            TRbTK = DT("RbTK")
                                        End If
                                    End If
                                    DT = TkDV(Find + 1)
                                    DtPostRbTK = DT("RbTK")
                                    Dekl.RbTK = TRbTK + (DtPostRbTK - TRbTK) / 2
                                    ZDekl.RbTKZPC = TRbTK + (DtPostRbTK - TRbTK) / 4
                                End If

                            End If
                            TkDV.Sort = "RBTK"
                            TkCM.Position = Pos
                        End If
                    End If
                End If
                ' TIP 3 finds TIDB through Find on the Idb sort; the earlier RBTK sort is
                ' replaced. The first row gives half and a quarter of its RbTK. Any other row
                ' gives the midpoint from the previous row: 2 and 6 give 4, ZPC 3.
                If TIP = 3 Then
                    TkDV.Sort = "RBTK"
                    TkDV.RowFilter = "RbTK>0 AND RucnaNiv<>0"
                    TkDV.sort = "Idb"
                    Find = TkDV.Find(TIDB)
                    If Find > -1 Then
                        If Find = 0 Then
                            DT = TkDV(Find)
                            TRbTK = DT("RbTK")
                            Dekl.RbTK = TRbTK / 2
                            ZDekl.RbTKZPC = TRbTK / 4
                        Else
                            Pret = TkDV(Find)
                            TRbTK = Pret("RbTK")
                            Pret = TkDV(Find - 1)
                            DtPostRbTK = Pret("RbTK")
                            Dekl.RbTK = DtPostRbTK + (TRbTK - DtPostRbTK) / 2
                            ZDekl.RbTKZPC = DtPostRbTK + (TRbTK - DtPostRbTK) / 4
                        End If
                    End If
                End If
                TkDV.RowFilter = Filter1
                TkDV.Sort = Sort1

            OdrediRbTKN = Dekl.RbTK
        Catch ex As Exception
            ' Sort1 is Nothing only if the failure came before it was read, so the view is
            ' restored only if the saved values exist. The function then returns Nothing.
            If Not IsNothing(Sort1) Then
                TkDV.RowFilter = Filter1
                TkDV.Sort = Sort1
            End If
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Public Sub IzrUkZaNiv(ByVal TDSDV, ByVal TekIdb)
        ' Any failing statement is skipped without notice, and the loop goes on.
        On Error Resume Next
        Dim DVD As DataRowView, DRow As DataRow, TIP, IdbZPCDok, Razlika, StUk, TStPDV, UkIznPDVB
        Dim TStPDVIzn
        For Each DVD In TDSDV
            DRow = DVD.Row
            IdbZPCDok = DRow("IdbZPCDok")
            ' A null IdbZPCDok gets a fixed number so it can be compared with TekIdb as a number.
            If IsDBNull(IdbZPCDok) Then IdbZPCDok = -214
            TIP = DRow("Tip")
            If (TIP = 3 And IdbZPCDok = TekIdb) Then
                If Not IsDBNull(DRow("StopaPDV")) Then
                    ' Formatting with "Fixed" rounds the rate to two decimals before it is used.
                    TStPDV = CDbl(Format(DRow("StopaPDV"), "Fixed"))
                Else
                    TStPDV = 0
                End If
                Razlika = DRow("Povisenje") - DRow("Snizenje")
                ' Mode 5 treats the difference as net and adds VAT: 100 at 25% gives VAT 25 and a
                ' total of 125.
                If ZDekl.TMODUL = 5 Then
                    TStPDVIzn = Razlika * (TStPDV / 100)
                    StUk = Razlika * (1 + TStPDV / 100)
                    Dekl.UkUlIznPV = Dekl.UkUlIznPV + StUk
                    Dekl.UkUlIznPVBPDV = Dekl.UkUlIznPVBPDV + Razlika
                    Dekl.UkUlPDV = Dekl.UkUlPDV + TStPDVIzn
                End If
                ' Mode 6 treats the difference as gross and takes VAT out of it: 125 at 25% gives
                ' net 100 and VAT 25. Other modes add nothing.
                If ZDekl.TMODUL = 6 Then
                    StUk = Razlika
                    UkIznPDVB = StUk / (1 + TStPDV / 100)
                    TStPDVIzn = UkIznPDVB * (TStPDV / 100)
                    Dekl.UkUlIznPV = Dekl.UkUlIznPV + StUk
                    Dekl.UkUlIznPVBPDV = Dekl.UkUlIznPVBPDV + UkIznPDVB
                    Dekl.UkUlPDV = Dekl.UkUlPDV + TStPDVIzn
                End If
            End If
        Next
    End Sub
End Module
