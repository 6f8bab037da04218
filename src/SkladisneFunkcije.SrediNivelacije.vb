' When OBRNIV is set, this walks a copy of FTable in RbTK order. For each row it clears the
' module-level totals, works out TTekIDBZPCGl, and passes the row to IzrUkZaNiv and then to
' SrediNivelacijuNUl, SrediNivelacijuNIzl or both, depending on its Tip. The Tip 3 rows of TTKDV
' are then numbered 1, 2, 3… in RbTK order, and every TDSDV row with the same Idb gets that
' number. Finally IzracunajIUpisiRucneNivelacije_u_Tk writes the result, while a frmStatus window
' shows progress.
Imports DataAccessLayer.FindRecords

Partial Module SkladisneFunkcije

    Public Sub SrediNivelacije(TDSDV, TTKDV, TDSCM, TTKCM, Tds, TTDatum, ByVal FTable)

        If OBRNIV = False Then

        Else

            Dim BSZavTKons As DataTable
            ' Iterating a copy keeps the Datum defaults written below out of FTable itself.
            BSZavTKons = CType(FTable.Copy, DataTable)

            Dim TTK1 As New DataView
            Dim TTK As New DataView
            TTK.Table = BSZavTKons
            TTK.Sort = "RbTK"
            TTK.RowFilter = ""

            Dim Idb, Datum, TrDat, IdbPred As Object
            Dim rowRbTK As DataRowView
            Dim row As DataRow

            Dim d1 As Date

            TTekIDBZPCGl = -2

            TrDat = DateValue("15.11.1399")

            Dim i As Object = 0
            Dim F As New frmStatus

            TDSDV.RowFilter = "Tip=" & Str(3)

            For Each rowRbTK In TTK

              ' These totals are module-level and are cleared for each row, so the routines called
              ' below start every row from zero.
              UkUlIznNV = 0
              UkUlIznPV = 0
              UkUlIznPVBPDV = 0
              UkUlPDV = 0
              UkPV = 0
              UkPVBPDV = 0
              UkPDV = 0

              row = rowRbTK.Row
              Idb = row("IDB")
              RbTK = row("RbTK")
              ' A missing Datum is set to the current time in the copy, so DateValue gets a value.
              If IsDBNull(row("Datum")) Then row("Datum") = Now()
              d1 = DateValue(row("Datum"))

              ' For DNPROMET rows with ZDekl.TMODUL 6, the previous row's TTekIDBZPCGl is kept
              ' while the date is unchanged. A date change or DBNull resets it to -2, so the
              ' current IdbZPC is taken. For example, consecutive same-date rows with IdbZPC 7 and
              ' 9 both leave it at 7.
              If row("Tip") = Dekl.DNPROMET And ZDekl.TMODUL = 6 Then
                  If d1 <> TrDat Then TTekIDBZPCGl = -2
                  If IsDBNull(TTekIDBZPCGl) Then TTekIDBZPCGl = -2
                If TTekIDBZPCGl = -2 Then TTekIDBZPCGl = row("IdbZPC")
              Else
                TTekIDBZPCGl = row("IdbZPC")
              End If


              IdbPred = row("IdbZPC")

                Datum = row("Datum")

                IzrUkZaNiv(TDSDV, Idb)
                GTIP = row("Tip")
                ' INVENTURE appears in both lists, so such a row goes through the incoming
                ' handling and then the outgoing one.
                If row("Tip") = Dekl.PRIMKE Or row("Tip") = Dekl.POVRATNICEPROD Or row("Tip") = Dekl.INVENTURE Or row("Tip") = Dekl.RUCNENIVELACIJE Then
                    SrediNivelacijuNUl(TDSDV, TTKDV, TDSCM, TTKCM, Tds, IdbPred, Datum, Idb)
                End If

                If row("Tip") = Dekl.OTPREMNICE Or row("Tip") = Dekl.POVRATNICENAB Or row("Tip") = Dekl.INTIZD Or row("Tip") = Dekl.MEDJUSKLADISNICE Or row("Tip") = Dekl.INVENTURE Then
                    SrediNivelacijuNIzl(TDSDV, TTKDV, TDSCM, TTKCM, Tds, IdbPred, Datum, Idb)
                End If

                ' This row's date becomes TrDat for the date-change test on the next row.
                If Not IsDBNull(row("Datum")) Then TrDat = DateValue(row("Datum"))
                i += 1
                TekTekst = i.ToString & "/" & TTK.Count.ToString
                F.Show("Obrađujem nivelacije..." + vbCr + "Pričekajte..." + vbCr + TekTekst)

            Next

            F.Show("Pričekajte još malo...")

            If True Then
                ' Each Tip 3 row of TTKDV, in RbTK order, gets the next number Ni.
                TTKDV.RowFilter = "Tip=" & Str(3)
                TTKDV.Sort = "RbTK"
                Dim IDBI As Object
                Dim Ni As Object = 1
                Dim ROWI As DataRowView
                Dim RW, RW1 As DataRow
                For Each ROWI In TTKDV
                    RW = ROWI.Row
                    IDBI = RW("Idb")
                    ' TDSDV is still the Tip 3 view set before the first loop, scanned in full for
                    ' each TTKDV row.
                    For Each ROWI1 As DataRowView In TDSDV
                        RW1 = ROWI1.Row
                        Dim IDB1 = RW1("Idb")
                        ' The two DBNull substitutes differ, so a null Idb on one side never
                        ' matches a null on the other.
                        If IsDBNull(IDB1) Then IDB1 = -87
                        If IsDBNull(IDBI) Then IDBI = -89
                        If IDB1 = IDBI Then
                            RW1("Red_br") = Ni
                            RW1("Sadrzaj") = "Niv br." & Str(Ni)
                            RW1.EndEdit()

                        End If
                    Next
                    RW("Red_br") = Ni
                    RW("Opis") = "Nivelacija br." & Str(Ni)
                    RW("Obrc") = "X"
                    RW.EndEdit()
                    TekTekst = Ni.ToString & "/" & TTKDV.Count.ToString
                    F.Show("Renumeriram nivelacije..." + vbCr + "Pričekajte..." + vbCr + TekTekst)

                    Ni = Ni + 1
                Next

            End If

            F.Show("Upisujem u trgovačku knjigu...")
            ' This runs only after numbering, so the writing step sees the final Red_br values.
            IzracunajIUpisiRucneNivelacije_u_Tk(TTKDV, TDSDV)


            F.Close()

        End If

    End Sub

End Module
