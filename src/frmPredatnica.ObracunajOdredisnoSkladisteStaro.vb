' Rebuilds one receiving document in the warehouse numbered Red_brSkl2, working against the
' database named by IMEMDBODR. It loads that warehouse's TrgKnj headers and DokStavke items into
' dsPrimka, either through the web service or through the local data access layer. If an old
' version of the document exists, it deletes its header, its Tip 1 items and the linked Tip 3
' rows, recalculates each affected item code and saves. It then writes a fresh header plus one
' item row per row of PredatniceDV and computes turnover with the destination warehouse's totals
' swapped into the shared Dekl and ZDekl state. Finally it renumbers headers and items, saves,
' reloads and saves again after SrediNivelacije.
Imports DataAccessLayer
Imports System.ComponentModel
Imports Ionic.Zip


Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Every exception is caught and shown in a message box, so saves made before the failure stay
    ''' in place.
    ''' </summary>
    Private Sub ObracunajOdredisnoSkladisteStaro()
        Dim BrStavki As Object, IT As Object
        Dim TD1 As DataView, TD2 As DataView, TD3 As DataView
        Dim TCM1 As CurrencyManager, TCM2 As CurrencyManager, TCM3 As CurrencyManager, TD1Filter As Object
        Dim Row As DataRow, RbArtPrim As Object, RBTK As Object
        Dim RBArtTC As Long, RbSifre As Object, BrSifri As Object

        Try
            ' Stays -1 when an existing document is rebuilt; the header Red_br set from it is
            ' overwritten later by the renumbering loop.
            Dim rbTrgKnj As Object = -1
            ' Filled from index 1 in both dimensions, so row 0 and column 0 stay empty; more than
            ' 900 coded items would throw and end in the outer catch.
            Dim ArtikliPrimZPC(900, 3) As String, MarzaMPC As Object
            'napuni array novu fakturu
            StrSQLPPrim(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Red_brSkl2)
            ImenaTablicaPrim(1) = "TrgKnj"
            StrSQLPPrim(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Red_brSkl2)
            ImenaTablicaPrim(2) = "DokStavke"
            ' The Tip 3 items are loaded a second time under their own table name, DokStavkeZpc,
            ' for the card and turnover calls below.
            StrSQLPPrim(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(Red_brSkl2) & " And Tip=" & Str(3)
            ImenaTablicaPrim(3) = "DokStavkeZpc"
            ' An Authent value of 1 selects Windows integrated security; any other value uses the
            ' SQL login and password from ZDekl.
            If ZDekl.Authent = 1 Then
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";Integrated Security=SSPI"
            Else
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccess
            Dim oCredentials As Net.NetworkCredential
            ' Both branches merge the result into dsPrimka instead of replacing it, so tables
            ' already in that dataset receive these rows.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                oCredentials = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = oCredentials
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsPrimka.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            Else
                dsPrimka.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            End If
            TD1 = New DataView
            With TD1
                .Table = dsPrimka.Tables("TrgKnj")
                .Sort = "RbTK"
                ' The working view shows only Tip 1 headers, ordered by RbTK.
                .RowFilter = "Tip=" & Str(1)
            End With
            ' Each view gets its own CurrencyManager; the loops below read and delete through
            ' Current, so they depend on its Position.
            TCM1 = BindingContext(TD1)

            TD2 = New DataView
            With TD2
                .Table = dsPrimka.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            TCM2 = BindingContext(TD2)

            BrStavki = TD2.Count

            TD3 = New DataView
            With TD3
                .Table = dsPrimka.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            TCM3 = BindingContext(TD3)

            If Dekl.NOVIDOK = True Or IsDBNull(Dekl.IDBPRIM) Then
                Dim TD1Sort As Object
                Dim RowTMP As DataRowView
                TD1Filter = TD1.RowFilter
                TD1Sort = TD1.Sort

                ' The filter is cleared so the next Idb is one past the largest Idb among all
                ' header types. For example, Idb values 4, 7 and 9 give IDBPRIM 10; an empty table
                ' gives 1.
                TD1.RowFilter = ""
                TD1.Sort = "Idb"

                If TD1.Count > 0 Then
                    RowTMP = TD1.Item(TD1.Count - 1)
                    Dekl.IDBPRIM = RowTMP("Idb")
                    Dekl.IDBPRIM = Dekl.IDBPRIM + 1
                Else
                    Dekl.IDBPRIM = 1
                End If

                ' Red_br is derived the same way, from the last row in ascending order across all
                ' types.
                TD1.Sort = "Red_br"

                If TD1.Count > 0 Then
                    RowTMP = TD1.Item(TD1.Count - 1)
                    rbTrgKnj = RowTMP("Red_br")
                    rbTrgKnj = rbTrgKnj + 1
                Else
                    rbTrgKnj = 1
                End If
                ' The saved filter and sort are restored, so later lookups again see Tip 1 headers
                ' ordered by RbTK.
                TD1.RowFilter = TD1Filter
                TD1.Sort = TD1Sort

            Else
                'brisanje stavke starog dokumenta
                RBTK = _findRowJedanPoJedan0(Dekl.IDBPRIM.ToString, "Idb", TCM1, TD1)
                ' A return of -1 means no visible header has this Idb; the message is shown,
                ' nothing is deleted, and a new header is still added below.
                If RBTK = -1 Then
                    MsgBox("Nelogičnost:1454 - Ne mogu naći prijemnicu ID =" & Dekl.IDBPRIM.ToString)
                Else
                    TCM1.Position = RBTK
                    Dim Tekrw As DataRowView
                    Tekrw = TCM1.Current
                    Row = Tekrw.Row
                    Dim IDBZPC As Object
                    IDBZPC = -1
                    ' A null IdbZPC becomes -1, which skips the Tip 3 cleanup further down.
                    If Not Row.IsNull("IdbZPC") Then
                        IDBZPC = Row("IdbZPC")
                    End If
                    Tekrw.Delete()
                    BrSifri = 0
                    Dim TD2Filter As Object
                    TD2Filter = TD2.RowFilter
                    TD2.RowFilter = "Idb = " & Str(Dekl.IDBPRIM) & " And Tip=" & Str(1)
                    ' The loop bound is read once, and each pass deletes the current row. Deleted
                    ' rows leave the filtered view, so Current moves on to the next item. Items
                    ' with a blank Sifra are deleted but not recorded.
                    For RBArtTC = 0 To TD2.Count - 1
                        Tekrw = TCM2.Current
                        RbArtPrim = Tekrw.Item("Sifra")
                        If Trim(Tekrw.Item("Sifra")) <> "" Then
                            BrSifri = BrSifri + 1
                            ArtikliPrimZPC(BrSifri, 1) = Tekrw.Item("Idb")
                            ArtikliPrimZPC(BrSifri, 2) = Tekrw.Item("Sifra")
                        End If
                        Tekrw.Delete()
                    Next
                    TD2.RowFilter = TD2Filter
                    Dim TD1FilterNiv As Object, TD1SortNiv As Object
                    Dim TD2Sort As Object
                    Dim RBNal As Object

                    TD1FilterNiv = TD1.RowFilter
                    TD1SortNiv = TD1.Sort

                    TD2Filter = TD2.RowFilter
                    TD2Sort = TD2.Sort
                    ' The IdbZPC lookup only checks that the linked Tip 3 header exists. The rows
                    ' actually deleted are the Tip 3 headers whose NivIdbRacuna equals this
                    ' document's Idb, removed the same way as the items above.
                    If IDBZPC > -1 Then
                        TD1.RowFilter = "Tip=" & Str(3)
                        RBNal = _findRowJedanPoJedan0(IDBZPC.ToString, "Idb", TCM1, TD1)
                        If RBNal > -1 Then
                            TD1.RowFilter = "NivIdbRacuna = " & Str(Dekl.IDBPRIM) & " And Tip=" & Str(3)
                            For RBArtTC = 0 To TD1.Count - 1
                                Tekrw = TCM1.Current
                                Tekrw.Delete()
                            Next
                        End If
                    End If
                    TD1.RowFilter = TD1FilterNiv
                    TD1.Sort = TD1SortNiv

                    TD2.RowFilter = TD2Filter
                    TD2.Sort = TD2Sort
                    'za svaku brisanu šifru:
                    For RbSifre = 1 To BrSifri
                        ObračunajKarticu(TD2, TCM2, ArtikliPrimZPC(RbSifre, 2), dsPrimka.Tables("DokStavkeZpc"), Me)
                    Next RbSifre
                    SrediNivelacije(TD2, TD1, TCM2, TCM1, dsPrimka, TDatum, _
                                             dsPrimka.Tables("TrgKnj"))

                    ' The deletions are saved before the new rows are added.
                    SpremiDataSetPrim()
                End If
            End If
            'pripremi podatke i spremi prim
            TD2.RowFilter = "Tip=" & Str(1) & " AND Idb=" & Str(Dekl.IDBPRIM)
            ' Reset here; for an existing document they are read back from the header further
            ' down.
            TekIDBZPCPrim = 0
            RbTKPrim = 0
            Dim RT As DataRow
            RT = dsPrimka.Tables("TrgKnj").NewRow()
            RT.Item("BrSkl") = Red_brSkl2
            RT.Item("Idb") = Dekl.IDBPRIM
            RT.Item("VezniIdb") = 0
            RT.Item("Tip") = 1
            RT.Item("Red_br") = rbTrgKnj
            RT.Item("RbSort") = rbTrgKnj
            RT("IdbZPC") = -1
            RT.Item("RbTK") = -1
            RT.Item("SlobVez") = 0
            ' DateValue throws on unparsable text in txtDatum, which ends in the outer catch.
            RT.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
            RT.Item("RucnaNiv") = 1
            dsPrimka.Tables("TrgKnj").Rows.Add(RT)
            RT.EndEdit()
            ' Jed_cj fills all four unit-price columns, and Iznos fills both Vrednost and NV.
            For Each RWA As DataRowView In PredatniceDV
                RbArtPrim = RWA.Item("Sifra")
                Dim rw2 As DataRow
                rw2 = dsPrimka.Tables("DokStavke").NewRow()

                rw2.Item("Sifra") = RWA.Item("Sifra")
                rw2.Item("Jed_mj") = RWA.Item("Jed_mj")
                rw2.Item("Tip") = 1
                rw2.Item("Idb") = Dekl.IDBPRIM
                rw2.Item("BrSkl") = Red_brSkl2
                rw2.Item("Naziv") = RWA.Item("Naziv")
                rw2.Item("StopaPDV") = RWA.Item("StopaPDV")
                ' Each item starts with Dekl.RedBrDok; the renumbering loop later replaces it with
                ' the header's number.
                rw2.Item("Red_br") = Dekl.RedBrDok
                rw2.Item("Mjera") = 1
                rw2.Item("Kolicina") = RWA.Item("Kolicina")
                rw2.Item("Jed_cj") = RWA.Item("Jed_cj")
                rw2.Item("PocJed_cj") = RWA.Item("Jed_cj")
                rw2.Item("NC") = RWA.Item("Jed_cj")
                rw2.Item("NabJcj") = RWA.Item("Jed_cj")
                rw2.Item("RabatPost") = 0
                rw2.Item("Vrednost") = RWA.Item("Iznos")
                rw2.Item("NV") = RWA.Item("Iznos")
                ' Warehouse type 3 takes MPC and any other type takes PC. For example, Kolicina 4
                ' at MPC 12.5 gives PV and PVSaPDV of 50, with PDV left at 0.
                If TipSkl2 = 3 Then
                    rw2.Item("PC") = RWA.Item("MPC")
                    rw2.Item("PocPC") = RWA.Item("MPC")
                    MarzaMPC = RWA.Item("MPC")
                Else
                    rw2.Item("PC") = RWA.Item("PC")
                    rw2.Item("PocPC") = RWA.Item("PC")
                    MarzaMPC = RWA.Item("PC")
                End If
                rw2.Item("PV") = RWA.Item("Kolicina") * MarzaMPC
                rw2.Item("PVSaPDV") = RWA.Item("Kolicina") * MarzaMPC
                rw2.Item("PDV") = 0
                rw2.Item("Ulaz") = RWA.Item("Kolicina")
                rw2.Item("Izlaz") = 0
                rw2.Item("Jed_cjVal") = 0
                rw2.Item("VrednostVal") = 0
                rw2.Item("ZavTrPost") = 0
                rw2.Item("ZavTrIzn") = 0
                rw2.Item("MarzaPost") = 0
                rw2.Item("MarzaIzn") = 0
                rw2.Item("DugujeN") = 0
                rw2.Item("DugujeP") = 0
                rw2.Item("PotrazujeN") = 0
                rw2.Item("PotrazujeP") = 0
                dsPrimka.Tables("DokStavke").Rows.Add(rw2)
                rw2.EndEdit()
            Next
            ' The old header was deleted, so the lookup lands on the header just added, and
            ' IdbZPC, RbTK and datum come from the values set above.
            If Dekl.NOVIDOK = False Then
                TekPozTrgKnjPrim = _findRowJedanPoJedan0(Dekl.IDBPRIM.ToString, "Idb", TCM1, TD1)
                TCM1.Position = TekPozTrgKnjPrim
                Dim TKrowview As DataRowView
                TKrowview = TCM1.Current
                Dim TKrow As DataRow
                TKrow = TKrowview.Row
                TekIDBZPCPrim = TKrow.Item("IdbZPC")
                RbTKPrim = TKrow("RbTK")
                PocetniDatum = TKrow.Item("datum")
            Else
                TekPozTrgKnjPrim = _findRowJedanPoJedan0(Dekl.IDBPRIM.ToString, "Idb", TCM1, TD1)
                TCM1.Position = TekPozTrgKnjPrim
                TekIDBZPCPrim = 0
            End If

            ' The order number is recomputed for a new document, or when TDatum's date differs
            ' from the header's date.
            If Dekl.NOVIDOK = True Then
                RbTKPrim = OdrediRbTKN(TDatum, TD1, TCM1, Dekl.IDBPRIM, 2)
            ElseIf DateValue(TDatum) <> DateValue(PocetniDatum) Then
                RbTKPrim = OdrediRbTKN(TDatum, TD1, TCM1, Dekl.IDBPRIM, 2)
            End If
            ' Uses ZDekl.IDB rather than IDBPRIM when Dekl.RbTK has no value.
            If Dekl.RbTK = Nothing Then
                Dekl.RbTK = OdrediRbTKN(TDatum, TD1, TCM1, ZDekl.IDB, 2)

            End If

            ' Totals are taken over TD2, which is still filtered to this document's items, before
            ' the header is written.
            IzrUkPrim(TD2)
            SpremiPrim(TCM1, TD1, TD2)
            ' The warehouse number and the three running totals are swapped to the destination's
            ' values (the ...2 fields) for the turnover calculation. The Finally block restores
            ' them even when that call throws.
            Dim SklBroj As Object, GTekKOl As Object, GTekSaldN As Object, GTekSaldP As Object
            SklBroj = Dekl.SklBroj
            Dekl.SklBroj = Red_brSkl2
            GTekKOl = ZDekl.GTekKol
            GTekSaldN = ZDekl.GTekSaldN
            GTekSaldP = ZDekl.GTekSaldP
            ZDekl.GTekKol = GTekKOl2
            ZDekl.GTekSaldN = GTekSaldN2
            ZDekl.GTekSaldP = GTekSaldP2

            Try
                ObračunajPrometDokumenta(1, Me, dsPrimka.Tables("DokStavke"), TD2, TCM2, _
                                RobaDV, RobaCM, _
                                dsPrimka.Tables("DokStavkeZpc"), Dekl.IDBPRIM)
            Finally
                Dekl.SklBroj = SklBroj
                ZDekl.GTekKol = GTekKOl
                ZDekl.GTekSaldN = GTekSaldN
                ZDekl.GTekSaldP = GTekSaldP
            End Try

            ' RedBrKalk runs 1, 2, 3… in RbSORT order over whatever TD1's current filter lets
            ' through.
            TD1.Sort = "RbSORT"

            IT = 1
            For Each RWT As DataRowView In TD1
                Row = RWT.Row
                Row("RedBrKalk") = IT
                Row.EndEdit()
                IT = IT + 1
            Next
            Dim RT0 As Object, RT1 As Object
            RT0 = TD1.RowFilter

            ' Tip 1 headers are numbered consecutively in RbSORT order, and each number is copied
            ' to that header's items. For example, the third header gets Red_br 3 and Opis
            ' "Prijemnica br. 3" (Str adds a leading space), and its items get "Pr. br.3". The
            ' loop leaves TD2 filtered to the last header's items.
            TD1.RowFilter = "Tip=" & Str(1)
            IT = 1
            For Each RWT As DataRowView In TD1
                Row = RWT.Row
                RT1 = Row.Item("Idb")
                Row = RWT.Row
                Row("Red_br") = IT
                Row("Opis") = "Prijemnica br." & Str(IT)
                Row.EndEdit()
                TD2.RowFilter = "Idb = " & Str(RT1) & " And Tip=" & Str(1)
                For Each RWT1 As DataRowView In TD2
                    Row = RWT1.Row
                    Row.Item("Red_br") = IT
                    Row.Item("Sadrzaj") = Strings.Left("Pr. br." & IT.ToString, 100)
                    Row.EndEdit()
                Next
                IT = IT + 1
            Next
            ' Only the filter is restored; TD1 stays sorted by RbSORT.
            TD1.RowFilter = RT0

            SpremiDataSetPrim()

            ' DokStavke is reloaded with the original item query, using ZDekl.IMEMDB as the
            ' database argument.
            Funkcije.RefreshTable(dsPrimka, "DokStavke", TConnStrPrim, ZDekl.IMEMDB, StrSQLPPrim(2))

            ' GTIP is set to 1 before the second SrediNivelacije pass, and its changes are saved
            ' once more.
            Dekl.GTIP = 1
            SrediNivelacije(TD2, TD1, TCM2, TCM1, dsPrimka, TDatum, _
                                     dsPrimka.Tables("TrgKnj"))

            SpremiDataSetPrim()

        Catch ex As Exception
            ' The message is the only handling; nothing is rolled back.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
