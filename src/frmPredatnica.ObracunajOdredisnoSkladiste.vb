Partial Public Class frmPredatnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Books the transfer as a receipt (Tip 1) in the destination warehouse Red_brSkl2, in database
    ''' IMEMDBODR. It loads that warehouse's TrgKnj and DokStavke into dsPrimka. An existing receipt
    ''' (Dekl.IDBPRIM) is torn down first: its header, items and linked Tip 3 rows are deleted, and
    ''' the cards of the removed codes are recomputed. A new receipt gets fresh numbers instead.
    ''' Then a header and one item per grid row are added, the document's turnover is computed with
    ''' the destination warehouse's columns, and the receipts are renumbered, saved and reloaded.
    ''' </summary>
    Private Sub ObracunajOdredisnoSkladiste()
        Try
            Dim RED_BR_PRIM As Object = -1
            Dim ExstingID
            ' Holds the Idb in column 1 and the code in column 2 of each deleted item, 1-based up
            ' to br.
            Dim ExtingSifra(900, 3) As String

            Dim i As Object
            Dim j As Long

            ' Three queries load the destination warehouse's book entries, all of its items, and
            ' separately its Tip 3 items as table DokStavkeZpc. The first argument 3 to XMLDataSet
            ' matches these three entries.
            StrSQLPPrim(1) = "SELECT * FROM TrgKnj " & _
                         "WHERE BrSkl=" + Str(Red_brSkl2)
            ImenaTablicaPrim(1) = "TrgKnj"

            StrSQLPPrim(2) = "SELECT * FROM DokStavke " & _
                "WHERE BrSkl=" + Str(Red_brSkl2)
            ImenaTablicaPrim(2) = "DokStavke"

            StrSQLPPrim(3) = "SELECT * FROM DokStavke " & _
                "WHERE BrSkl=" + Str(Red_brSkl2) + " And Tip=" + Str(3)
            ImenaTablicaPrim(3) = "DokStavkeZpc"
            ' With Authent = 1 the connection uses Windows integrated security; otherwise it uses
            ' the configured SQL login. Either way it targets IMEMDBODR, not the current database.
            If ZDekl.Authent = 1 Then
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";Integrated Security=SSPI"
            Else
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If

            ' A new DataAccess is used for the local path below.
            DAcc = New DataAccessLayer.DataAccess

            If ZDekl.PREKO_WEB_SERVISA = True Then

                Dim oCredentials As Net.NetworkCredential
                oCredentials = New Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = oCredentials
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                ' Merge adds the three loaded tables to dsPrimka, where the views below look them
                ' up by name.
                dsPrimka.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))

            Else
                dsPrimka.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            End If

            Dim DVTrgKnj2 As New DataView
            With DVTrgKnj2
                .Table = dsPrimka.Tables("TrgKnj")
                ' Sorted by RbTK and limited to receipts. BindingContext returns this form's
                ' CurrencyManager for the view, which _findRowJedanPoJedan0 uses to position on a
                ' row.
                .Sort = "RbTK"
                .RowFilter = "Tip=" + Str(1)
            End With
            Dim CmTrgKnj2 As CurrencyManager
            CmTrgKnj2 = CType(Me.BindingContext(DVTrgKnj2), CurrencyManager)

            Dim DVStavke As New DataView
            With DVStavke
                .Table = dsPrimka.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With

            Dim Cm As CurrencyManager
            Cm = CType(Me.BindingContext(DVStavke), CurrencyManager)
            Dim kolicinevrstaristavkaprerada As Object
            kolicinevrstaristavkaprerada = DVStavke.Count

            Dim DVZPC As New DataView
            With DVZPC
                .Table = dsPrimka.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            Dim CmZPC As CurrencyManager
            CmZPC = CType(Me.BindingContext(DVZPC), CurrencyManager)

            Dim Sifra, IDBZPC, RbSort As Object
            RbSort = -1
            ' A new receipt is formed when the document is new or has no receipt Idb yet.
            ' Otherwise the existing receipt is located and rebuilt.
            Dim NovaPrijemnica As Boolean = (Dekl.NOVIDOK = True) Or (IsDBNull(Dekl.IDBPRIM) = True)
            If Not NovaPrijemnica Then
                i = Funkcije._findRowJedanPoJedan0(Dekl.IDBPRIM, "Idb", CmTrgKnj2, DVTrgKnj2)

                ' If the stored receipt cannot be found, the user is warned and a new one is
                ' formed instead.
                If i = -1 Then
                    MsgBox("Nelogičnost:14532 - Ne mogu naći prijemnicu ID " + Dekl.IDBPRIM.ToString + Chr(13) + "Fomiram novu ...")
                    NovaPrijemnica = True
                Else
                    CmTrgKnj2.Position = i
                    Dim ROWDVD As DataRowView
                    Dim ROWD As DataRow
                    ROWDVD = CmTrgKnj2.Current
                    ROWD = ROWDVD.Row
                    IDBZPC = -1
                    ' IdbZPC and Red_br are read before the header is deleted. IdbZPC leads to the
                    ' linked Tip 3 rows, and Red_br lets the rebuilt receipt keep its number.
                    If Not ROWD.IsNull("IdbZPC") Then IDBZPC = ROWD("IdbZPC")
                    RED_BR_PRIM = ROWD("Red_br")
                    ROWDVD.Delete()
                    'briši prijašnje unose

                    Dim br As Object
                    br = 0
                    Dim RowFilterkdvs As Object
                    RowFilterkdvs = DVStavke.RowFilter

                    ' With the view filtered to this receipt's items, each pass deletes
                    ' Cm.Current; the deleted row leaves the view and the next pass takes the
                    ' following one. Codes are recorded first so their cards can be recomputed.
                    DVStavke.RowFilter = "Idb = " + Str(Dekl.IDBPRIM) + " And Tip=" + Str(1)

                    For j = 0 To DVStavke.Count - 1
                        Dim ROW2DVD As DataRowView
                        ROW2DVD = Cm.Current
                        Sifra = ROW2DVD("Sifra")
                        'ako sifra nije prazna
                        If Not (Trim(ROW2DVD("Sifra")) = "") Then
                            br = br + 1
                            ExtingSifra(br, 1) = ROW2DVD("Idb")
                            ExtingSifra(br, 2) = ROW2DVD("Sifra")
                        End If
                        ROW2DVD.Delete()
                    Next j

                    DVStavke.RowFilter = RowFilterkdvs

                    Dim IzraDB, RowFiltertrgknj, TDVSTVRSORT, Sorttrgknj As Object
                    RowFiltertrgknj = DVTrgKnj2.RowFilter
                    Sorttrgknj = DVTrgKnj2.Sort
                    RowFilterkdvs = DVStavke.RowFilter
                    TDVSTVRSORT = DVStavke.Sort
                    ' If the old receipt had a linked Tip 3 entry and that entry still exists,
                    ' every Tip 3 row whose NivIdbRacuna is this receipt is deleted with the same
                    ' delete-current loop.
                    If IDBZPC > -1 Then
                        DVTrgKnj2.RowFilter = "Tip=" + Str(3)
                        IzraDB = Funkcije._findRowJedanPoJedan0(IDBZPC.ToString, "Idb", CmTrgKnj2, DVTrgKnj2)
                        If IzraDB > -1 Then
                            DVTrgKnj2.RowFilter = "NivIdbRacuna = " + Str(Dekl.IDBPRIM) + " And Tip=" + Str(3)
                            For jj As Long = 0 To DVTrgKnj2.Count - 1
                                Dim dRowC As DataRowView
                                dRowC = CmTrgKnj2.Current
                                dRowC.Delete()
                            Next
                        End If
                    End If

                    ' Filters and sorts are restored because the calls below reuse these views.
                    DVTrgKnj2.RowFilter = RowFiltertrgknj
                    DVTrgKnj2.Sort = Sorttrgknj

                    DVStavke.RowFilter = RowFilterkdvs
                    DVStavke.Sort = TDVSTVRSORT
                    ' Each removed code's card is recomputed over the remaining items. The
                    ' resulting ZDekl.PreslStanje and balances go into the destination warehouse's
                    ' columns (GTekKOl2, GTekSaldP2, GTekSaldN2) of that article's Roba row. The
                    ' deletions are then saved before the new receipt is built.
                    For ExstingID = 1 To br
                        SkladisneFunkcije.ObračunajKarticu(DVStavke, Cm, ExtingSifra(ExstingID, 2), dsPrimka.Tables("DokStavkeZpc"), Me)
                        Dim i3 As Object = RobaDV.Find(ExtingSifra(ExstingID, 2))
                        If i3 > -1 Then
                            RobaCM.Position = i3
                            Dim dRowC As DataRow = CType(RobaCM.Current, DataRowView).Row
                            dRowC(GTekKOl2) = ZDekl.PreslStanje
                            dRowC(GTekSaldP2) = ZDekl.PreslPSaldo
                            dRowC(GTekSaldN2) = ZDekl.PreslNSaldo
                            dRowC.EndEdit()
                        End If
                    Next
                    SkladisneFunkcije.IzracunajIUpisiNV(DVTrgKnj2, DVStavke)
                    SpremiDataSetPrim()
                End If
            End If
            ' Idb, Red_br and RbSort are each taken by sorting all TrgKnj rows on that column and
            ' adding 1 to the last value; a highest Idb of 41, for example, gives 42. An empty
            ' table gives 1.
            If NovaPrijemnica Then
                'ako prerada nije spremljena uzmi ID prijemnice kao zadnji+1
                Dim RowFiltertrgknj, Sorttrgknj As Object
                RowFiltertrgknj = DVTrgKnj2.RowFilter
                Sorttrgknj = DVTrgKnj2.Sort

                DVTrgKnj2.RowFilter = ""
                DVTrgKnj2.Sort = "Idb"

                If DVTrgKnj2.Count > 0 Then
                    Dim dRowC As DataRowView
                    dRowC = DVTrgKnj2(DVTrgKnj2.Count - 1)
                    Dekl.IDBPRIM = dRowC("Idb")
                    Dekl.IDBPRIM += 1
                Else
                    Dekl.IDBPRIM = 1
                End If

                DVTrgKnj2.Sort = "Red_br"
                If DVTrgKnj2.Count > 0 Then
                    Dim dRowC As DataRowView
                    dRowC = DVTrgKnj2(DVTrgKnj2.Count - 1)
                    RED_BR_PRIM = dRowC("Red_br")
                    RED_BR_PRIM += 1
                Else
                    RED_BR_PRIM = 1
                End If
                DVTrgKnj2.Sort = "RbSort"
                If DVTrgKnj2.Count > 0 Then
                    Dim dRowC As DataRowView
                    dRowC = DVTrgKnj2(DVTrgKnj2.Count - 1)
                    RbSort = dRowC("RbSort")
                    RbSort += 1
                Else
                    RbSort = 1
                End If

                DVTrgKnj2.RowFilter = RowFiltertrgknj
                DVTrgKnj2.Sort = Sorttrgknj
            End If

            ' From here DVStavke shows only this receipt's items, which IzrUkPrim and the posting
            ' below work on.
            DVStavke.RowFilter = "Tip=" + Str(1) + " AND Idb=" + Str(Dekl.IDBPRIM)

            TekIDBZPCPrim = 0
            RbTKPrim = 0
            Dim TrgKnjRow As DataRow
            TrgKnjRow = dsPrimka.Tables("TrgKnj").NewRow()
            TrgKnjRow("BrSkl") = Red_brSkl2
            TrgKnjRow("Idb") = Dekl.IDBPRIM
            TrgKnjRow("VezniIdb") = 0
            TrgKnjRow("Tip") = 1
            TrgKnjRow("Red_br") = RED_BR_PRIM
            TrgKnjRow("RbSort") = RbSort

            ' The new header gets -1 in IdbZPC and RbTK; RbTKPrim is computed later by
            ' OdrediRbTKN.
            TrgKnjRow("IdbZPC") = -1
            TrgKnjRow("RbTK") = -1
            ' A type 3 destination warehouse marks the receipt with SlobVez 1, and its items are
            ' priced at MPC below.
            If TipSkl2 = 3 Then
                TrgKnjRow("SlobVez") = 1
            Else
                TrgKnjRow("SlobVez") = 0
            End If
            TrgKnjRow("Datum") = DateValue(txtDatum.Text).ToShortDateString
            ' Dokument refers to the source document's ZDekl.IDB and the source warehouse number.
            TrgKnjRow("Dokument") = "Predatn.ID br." + ZDekl.IDB.ToString + " sa skl.br. " + Dekl.SklBroj.ToString
            TrgKnjRow("RucnaNiv") = 1
            dsPrimka.Tables("TrgKnj").Rows.Add(TrgKnjRow)
            TrgKnjRow.EndEdit()

            Dim Cijena As Object
            ' One receipt item is built per grid row. The quantity becomes Ulaz, Jed_cj fills
            ' Jed_cj, NC and NabJcj, and Iznos fills both Vrednost and NV.
            For Each DvRowview As DataRowView In PredatniceDV
                Sifra = DvRowview("Sifra")
                Dim Row As DataRow
                Row = dsPrimka.Tables("DokStavke").NewRow()
                Row("Sifra") = DvRowview("Sifra")
                Row("Jed_mj") = DvRowview("Jed_mj")
                Row("Tip") = 1
                Row("Idb") = Dekl.IDBPRIM
                Row("BrSkl") = Red_brSkl2
                Row("Naziv") = DvRowview("Naziv")
                Row("StopaPDV") = DvRowview("StopaPDV")
                Row("UlPDVPost") = DvRowview("StopaPDV")
                Row("Red_br") = RED_BR_PRIM
                Row("Mjera") = 1
                Row("Kolicina") = DvRowview("Kolicina")
                Row("Jed_cj") = DvRowview("Jed_cj")
                Row("NC") = DvRowview("Jed_cj")
                Row("NabJcj") = DvRowview("Jed_cj")
                Row("RabatPost") = 0
                Row("Vrednost") = DvRowview("Iznos")
                Row("NV") = DvRowview("Iznos")
                ' Left caps Sadrzaj at 100 characters. The renumbering below rewrites it.
                Row("Sadrzaj") = Microsoft.VisualBasic.Left("Pr. br." + RED_BR_PRIM.ToString, 100)
                Dim MPC, PC As Object

                MPC = 0
                PC = 0

                Dim i3 As Object
                i3 = RobaDV.Find(Sifra)
                If i3 > -1 Then
                    RobaCM.Position = i3

                    Dim dRowC As DataRowView
                    dRowC = RobaCM.Current
                    MPC = dRowC("MPC")
                    PC = dRowC("PC")
                End If

                ' The price depends on warehouse type and module. Type 3 uses the row's MPC;
                ' otherwise TMODUL 5 or 11 uses PC and TMODUL 6 uses VPC.
                If TipSkl2 = 3 Then
                    Row("PC") = DvRowview("MPC")
                    Row("PocPC") = DvRowview("MPC")
                    Cijena = DvRowview("MPC")
                Else
                    If ZDekl.TMODUL = 5 Then
                        Row("PC") = DvRowview("PC")
                        Row("PocPC") = DvRowview("PC")
                        Cijena = DvRowview("PC")
                    End If
                    If ZDekl.TMODUL = 6 Then
                        Row("PC") = DvRowview("VPC")
                        Row("PocPC") = DvRowview("VPC")
                        Cijena = DvRowview("VPC")
                    End If

                    If ZDekl.TMODUL = 11 Then
                        Row("PC") = DvRowview("PC")
                        Row("PocPC") = DvRowview("PC")
                        Cijena = DvRowview("PC")
                    End If
                End If

                ' A null price counts as 0. Otherwise PV is quantity times price; for example, 5
                ' at 12.5 gives 62.5.
                If IsDBNull(Cijena) Then Cijena = 0

                Row("PV") = DvRowview("Kolicina") * Cijena
                Row("PVSaPDV") = 0
                Row("PDV") = 0
                Row("Ulaz") = DvRowview("Kolicina")
                Row("Izlaz") = 0

                Row("Jed_cjVal") = 0
                Row("ZavTrPost") = 0
                Row("ZavTrIzn") = 0
                Row("MarzaPost") = 0
                Row("MarzaIzn") = 0

                Row("DugujeN") = 0
                Row("DugujeP") = 0
                Row("PotrazujeN") = 0
                Row("PotrazujeP") = 0

                ' For a type 3 warehouse, KalkulirajRed fills the row's derived amounts before the
                ' row is added.
                If TipSkl2 = 3 Then
                    SkladisneFunkcije.KalkulirajRed(Row)
                End If

                dsPrimka.Tables("DokStavke").Rows.Add(Row)
                Row.EndEdit()
            Next

            Dim DVTrgKnjPrim As New DataView
            Dim PM As CurrencyManager
            DVTrgKnjPrim.Table = dsPrimka.Tables("TrgKnj")
            DVTrgKnjPrim.RowFilter = ""
            DVTrgKnjPrim.Sort = "Idb"
            PM = CType(Me.BindingContext(DVTrgKnjPrim), CurrencyManager)

            'dohvati poziciju u trgknj prijemnice
            If Dekl.NOVIDOK = False Then
                ' Find on the Idb-sorted view positions PM on the receipt header, and IdbZPC, RbTK
                ' and the date are read from it.
                TekPozTrgKnjPrim = DVTrgKnjPrim.Find(Dekl.IDBPRIM.ToString)
                PM.Position = TekPozTrgKnjPrim
                Dim rrow As DataRowView
                Dim rr As DataRow
                rrow = PM.Current
                rr = rrow.Row

                TekIDBZPCPrim = rr("IdbZPC")

                RbTKPrim = rr("RbTK")
                PocetniDatum = rr("datum")
            Else
                'dohavi poziciju novog idb prijemnice s pripadajuæim neslobodnim vez. dok. (ZPC)
                TekPozTrgKnjPrim = DVTrgKnjPrim.Find(Dekl.IDBPRIM.ToString)
                PM.Position = TekPozTrgKnjPrim
                TekIDBZPCPrim = 0
            End If

            Dim TDVTrgKnj As Object
            TDVTrgKnj = DVTrgKnj2.RowFilter

            ' RbTKPrim is determined from TDatum (set in Kontrola) among the entries of DVTrgKnj2,
            ' and the view's filter is restored afterwards.
            RbTKPrim = SkladisneFunkcije.OdrediRbTKN(TDatum, DVTrgKnj2, CmTrgKnj2, Dekl.IDBPRIM, 2)

            DVTrgKnj2.RowFilter = TDVTrgKnj

            IzrUkPrim(DVStavke)

            'SPREMI PRIJEMNICU
            SpremiPrim(PM, DVTrgKnjPrim, DVStavke)

            'obraèunaj prijemnicu i evidentiraj prerade pretvorbama
            Dim TSkl As Object
            ' ObračunajPrometDokumenta works on the warehouse named by Dekl.SklBroj and the
            ' ZDekl.GTek* column names. These are switched to the destination warehouse for the
            ' call, and Finally restores them even if the call throws.
            TSkl = Dekl.SklBroj
            Dekl.SklBroj = Red_brSkl2
            Dim TTDLGTEKKOl, TTDLGTEKSaldN, TTDLGTEKSaldP As Object
            TTDLGTEKKOl = ZDekl.GTekKOl
            TTDLGTEKSaldN = ZDekl.GTekSaldN
            TTDLGTEKSaldP = ZDekl.GTekSaldP
            ZDekl.GTekKOl = GTekKOl2
            ZDekl.GTekSaldN = GTekSaldN2
            ZDekl.GTekSaldP = GTekSaldP2
            Try
                SkladisneFunkcije.ObračunajPrometDokumenta(1, Me, dsPrimka.Tables("DokStavke"), DVStavke, Cm, RobaDV, RobaCM, dsPrimka.Tables("DokStavkeZpc"), Dekl.IDBPRIM)
            Finally
                Dekl.SklBroj = TSkl
                ZDekl.GTekKOl = TTDLGTEKKOl
                ZDekl.GTekSaldN = TTDLGTEKSaldN
                ZDekl.GTekSaldP = TTDLGTEKSaldP
            End Try

            Dim FILTER As Object
            FILTER = DVTrgKnj2.RowFilter
            ' RedBrKalk is renumbered 1, 2, 3… in RbSort order. For a type 3 warehouse only the
            ' SlobVez=1 receipts are numbered; otherwise the view's current filter stays in force.
            If TipSkl2 = 3 Then DVTrgKnj2.RowFilter = "Tip=" + Str(1) + " AND SlobVez=1"
            DVTrgKnj2.Sort = "RbSORT"
            Dim OdDoBroj As Object
            OdDoBroj = 1
            'Popravi redoslijed reda ukoliko je neslobodni reda Tipa 1 ili tipa3
            Dim DR As DataRow
            Dim DRV As DataRowView
            For Each DRV In DVTrgKnj2
                DR = DRV.Row
                DR("RedBrKalk") = OdDoBroj
                DR.EndEdit()
                OdDoBroj = OdDoBroj + 1
            Next
            DVTrgKnj2.RowFilter = FILTER

            FILTER = DVTrgKnj2.RowFilter
            DVTrgKnj2.Sort = "Red_br"

            ' Receipts are renumbered 1..n in Red_br order, so for example 3, 5, 9 become 1, 2, 3.
            ' Each new number is copied to that receipt's items, and Sadrzaj is rebuilt from it
            ' and the partner name.
            DVTrgKnj2.RowFilter = "Tip=" + Str(1)

            OdDoBroj = 1
            For Each DRV In DVTrgKnj2
                DR = DRV.Row
                Dim IDBa As Object
                IDBa = DR("Idb")
                DR = DRV.Row
                DR("Red_br") = OdDoBroj
                DR("Opis") = "Prijemnica br." + Str(OdDoBroj)
                DR.EndEdit()

                DVStavke.RowFilter = "Idb = " + Str(IDBa) + " And Tip=" + Str(1)
                For Each R2 As DataRowView In DVStavke
                    Dim R3 As DataRow
                    R3 = R2.Row
                    R3("Red_br") = OdDoBroj
                    R3("Sadrzaj") = Microsoft.VisualBasic.Left("Pr. br." + OdDoBroj.ToString + " " + R3("NazivPartnera"), 100)
                    R3.EndEdit()
                Next
                OdDoBroj = OdDoBroj + 1
            Next
            DVTrgKnj2.RowFilter = FILTER
            ' After saving, DokStavke is reloaded from the destination database with
            ' StrSQLPPrim(2).
            SpremiDataSetPrim()
            Funkcije.RefreshTable(dsPrimka, "DokStavke", TConnStrPrim, IMEMDBODR, StrSQLPPrim(2))
            Dekl.GTIP = 1

            ' Price level adjustments are recalculated and saved only when chkObrNiv is checked.
            If chkObrNiv.Checked = True Then
                SkladisneFunkcije.SrediNivelacije(DVStavke, DVTrgKnj2, Cm, CmTrgKnj2, dsPrimka, TDatum, dsPrimka.Tables("TrgKnj"))
                SpremiDataSetPrim()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
