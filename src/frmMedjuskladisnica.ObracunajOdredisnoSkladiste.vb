Imports DataAccessLayer
Imports Proizvodnja.Funkcije
Imports System.Web.Services.Protocols
Imports Proizvodnja.RensaVia

Partial Public Class frmMedjuskladisnica
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the receipt for destination warehouse Red_brSkl2 from the current document's issue
    ''' items. It loads that warehouse's TrgKnj and DokStavke rows into dsPrimka and removes any
    ''' earlier receipt with Idb Dekl.IDBPRIM, recalculating the cards it touched. It then adds a
    ''' new header and one entry item per source item, runs the turnover calculation with the
    ''' destination warehouse's globals swapped in, renumbers all receipts, saves, reloads and
    ''' settles level adjustments. An exception shows its message and stops the run; anything
    ''' already saved stays saved.
    ''' </summary>
    Private Sub ObracunajOdredisnoSkladiste()

        ' Declared outside the Try so the Finally block can close the status window; it stays
        ' Nothing when an exception comes before the window is created, and the Finally checks for
        ' that.
        Dim FrmSC As frmStatus = Nothing
        Try
            Dim PrimCm As CurrencyManager
            Dim DokStavkeZPCCm As CurrencyManager
            Dim PrimDV As DataView
            Dim DokStavkeZPCDV As DataView
            Dim PrimkaRow As DataRow
            Dim DokStavkeRowView As DataRowView
            Dim PrimkeRowView As DataRowView
            Dim PrimRDR As DataRow
            Dim PrimkeCM As CurrencyManager
            Dim PrimkeDV As DataView
            Dim DokStavkeZPCCount As Object
            Dim Sifra As Object
            Dim PC As Object
            Dim DokStavkeRowClon As DataRow

            ' Holds the codes of the deleted receipt's items from row 1 upward, with the Idb in
            ' column 1 and the code in column 2; row 0 is never filled. More than 900 non-blank
            ' codes would index past the array and end the run through the Catch.
            Dim BrSklNiz(900, 3) As String
            Dim I As Object
            Dim TekRbSort As Object
            Dim TekRedBrPrim As Object
            TekRbSort = -1      'Zadavanje nulte vrijednosti varijabli "TRbSort" zato što se maksimalna vrijednost RbSort određuje narednom linijom programa uslovno, ovisno o tome da li već ima slogova u tabeli "TrgKnj".
            TekRedBrPrim = -1

            ' The three queries fill dsPrimka under the names in ImenaTablicaPrim; the third reads
            ' DokStavke again but keeps only Tip=3 rows as a separate table DokStavkeZpc. Str puts
            ' a leading space before positive numbers, so the text reads "BrSkl= 5", which SQL
            ' accepts.
            StrSQLPPrim(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" + Str(Red_brSkl2)
            ImenaTablicaPrim(1) = "TrgKnj"

            StrSQLPPrim(2) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Red_brSkl2)
            ImenaTablicaPrim(2) = "DokStavke"

            StrSQLPPrim(3) = "SELECT * FROM DokStavke WHERE BrSkl=" + Str(Red_brSkl2) + " And Tip=" + Str(3)
            ImenaTablicaPrim(3) = "DokStavkeZpc"

            ' The connection string targets the destination database IMEMDBODR, with Windows
            ' authentication when Authent is 1 and a SQL login otherwise.
            If ZDekl.Authent = 1 Then
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";Integrated Security=SSPI"
            Else
                TConnStrPrim = "Server=" + ZDekl.ImeServera + "; DataBase=" + IMEMDBODR + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";"
            End If
            DAcc = New DataAccess
            ' Both paths pass the table count 3 and the same query and name arrays and return a
            ' DataSet that is merged into dsPrimka; the web-service path only adds credentials and
            ' the service address first.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim nc As System.Net.NetworkCredential
                nc = New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = nc

                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                dsPrimka.Merge(ws.XMLDataSet(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            Else
                dsPrimka.Merge(DAcc.XMLDataSetLok(3, StrSQLPPrim, ImenaTablicaPrim, IMEMDBODR, TConnStrPrim))
            End If       'If ZDekl.PREKO_WEB_SERVISA = True Then

            ' PrimDV shows receipt headers (Tip=1) of TrgKnj; its filter and sort are changed and
            ' put back many times below, and PrimCm follows its rows through the form's
            ' BindingContext, so moving PrimCm.Position selects a row of PrimDV.
            PrimDV = New DataView
            With PrimDV
                .Table = dsPrimka.Tables("TrgKnj")
                .Sort = "RbTK"
                .RowFilter = "Tip=" + Str(1)
            End With
            PrimCm = BindingContext.Item(PrimDV)

            ' Despite its name this view covers the whole DokStavke table; its filter is narrowed
            ' to one receipt's items at a time further down.
            DokStavkeZPCDV = New DataView
            With DokStavkeZPCDV
                .Table = dsPrimka.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZPCCm = BindingContext.Item(DokStavkeZPCDV)

            DokStavkeZPCCount = DokStavkeZPCDV.Count

            ' View and manager over the Tip=3 items kept in DokStavkeZpc.
            PrimkeDV = New DataView
            With PrimkeDV
                .Table = dsPrimka.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            PrimkeCM = BindingContext.Item(PrimkeDV)

            Dim BrSifri As Object

            ' Next RbSort is the highest RbSort among receipt headers plus 1, e.g. 4 and 7 give 8;
            ' it is 0 when the highest value is null and 1 when there are no headers. It is taken
            ' before any old header is deleted, so a rebuilt receipt gets a new RbSort rather than
            ' its old one.
            PrimDV.Sort = "RbSort"
            If PrimDV.Count > 0 Then
                PrimkeRowView = PrimDV.Item(PrimDV.Count - 1)
                TekRbSort = PrimkeRowView.Item("RbSort")
                If Not IsDBNull(TekRbSort) Then
                    TekRbSort = TekRbSort + 1
                Else
                    TekRbSort = 0
                End If
            Else
                TekRbSort = 1
            End If

            ' For a new document, or when no receipt id is known, the next Idb is the highest Idb
            ' over all TrgKnj rows of any Tip plus 1 (41 gives 42, an empty table gives 1), and
            ' Red_br is the highest Red_br plus 1, or 0 when that value is null. The filter is
            ' cleared so Tip=3 rows count too; filter and sort are put back afterwards.
            If Dekl.NOVIDOK = True Or IsDBNull(Dekl.IDBPRIM) Then
                Dim A1, A2
                A1 = PrimDV.RowFilter
                A2 = PrimDV.Sort
                PrimDV.RowFilter = ""
                PrimDV.Sort = "Idb"
                If PrimDV.Count > 0 Then
                    PrimkeRowView = PrimDV.Item(PrimDV.Count - 1)
                    Dekl.IDBPRIM = PrimkeRowView.Item("Idb")
                    Dekl.IDBPRIM = Dekl.IDBPRIM + 1
                Else
                    Dekl.IDBPRIM = 1
                End If
                TekRedBrPrim = 0
                PrimDV.Sort = "Red_br"
                If PrimDV.Count > 0 Then
                    PrimkeRowView = PrimDV.Item(PrimDV.Count - 1)
                    TekRedBrPrim = PrimkeRowView.Item("Red_br")
                    If Not IsDBNull(TekRedBrPrim) Then
                        TekRedBrPrim = TekRedBrPrim + 1
                    Else
                        TekRedBrPrim = 0
                    End If
                Else
                    TekRedBrPrim = 1
                End If

                PrimDV.RowFilter = A1
                PrimDV.Sort = A2
            Else
                Dim A1
                ' Looks up the existing receipt header by Idb among the Tip=1 rows; -1 means it
                ' was not found.
                A1 = Funkcije._findRowJedanPoJedan0(Dekl.IDBPRIM, "Idb", PrimCm, PrimDV)    'Ovim se rutinom pretražuje primka (sve dosadašnje primke)
                ' A receipt that cannot be found is handled like a new one: after the message a
                ' fresh Idb and Red_br are taken exactly as above.
                If A1 = -1 Then
                    MsgBox("1454 Ne mogu naći primku " + Dekl.IDBPRIM.ToString)
                    Dim A2
                    Dim A3
                    A2 = PrimDV.RowFilter
                    A3 = PrimDV.Sort
                    PrimDV.RowFilter = ""
                    PrimDV.Sort = "Idb"
                    If PrimDV.Count > 0 Then
                        PrimkeRowView = PrimDV.Item(PrimDV.Count - 1)
                        Dekl.IDBPRIM = PrimkeRowView.Item("Idb")
                        Dekl.IDBPRIM = Dekl.IDBPRIM + 1
                    Else
                        Dekl.IDBPRIM = 1
                    End If
                    TekRedBrPrim = 0
                    PrimDV.Sort = "Red_br"
                    If PrimDV.Count > 0 Then
                        PrimkeRowView = PrimDV.Item(PrimDV.Count - 1)
                        TekRedBrPrim = PrimkeRowView.Item("Red_br")
                        If Not IsDBNull(TekRedBrPrim) Then
                            TekRedBrPrim = TekRedBrPrim + 1
                        Else
                            TekRedBrPrim = 0
                        End If
                    Else
                        TekRedBrPrim = 1
                    End If

                    PrimDV.RowFilter = A2
                    PrimDV.Sort = A3
                Else
                    ' The receipt was found: its IdbZPC (or -1 when null) and its Red_br are kept
                    ' before the header is deleted, and the new header written below reuses this
                    ' Red_br.
                    PrimCm.Position = A1
                    PrimkeRowView = PrimCm.Current
                    PrimRDR = PrimkeRowView.Row
                    Dim IDBZPC
                    IDBZPC = -1
                    If Not PrimRDR.IsNull("IdbZPC") Then
                        IDBZPC = PrimRDR.Item("IdbZPC")
                    End If
                    TekRedBrPrim = PrimRDR.Item("Red_br")
                    PrimkeRowView.Delete()

                    BrSifri = 0

                    Dim DokStavkeFilter, DokStavkeSort, A2

                    DokStavkeFilter = DokStavkeZPCDV.RowFilter
                    ' Each Delete removes the current row from the filtered view, so the manager's
                    ' Current moves on to another remaining row; the loop runs the count taken at
                    ' its start and so removes every item of the old receipt, recording each
                    ' non-blank code for recalculation.
                    DokStavkeZPCDV.RowFilter = "Idb = " + Str(Dekl.IDBPRIM) + " And Tip=" + Str(1)    'Stavke od tekuće primke i to od tekućeg skladišta
                    Dim K As Long
                    For K = 0 To DokStavkeZPCDV.Count - 1
                        DokStavkeRowView = DokStavkeZPCCm.Current
                        Sifra = DokStavkeRowView.Item("Sifra")
                        If Trim(DokStavkeRowView.Item("Sifra")) <> "" Then
                            BrSifri = BrSifri + 1
                            BrSklNiz(BrSifri, 1) = DokStavkeRowView.Item("Idb")
                            BrSklNiz(BrSifri, 2) = DokStavkeRowView.Item("Sifra")
                        End If
                        DokStavkeRowView.Delete()    'Ovim se briše svaki slog, čime se "eliminiše" posljednji slog 
                    Next

                    Dim DVZPCIdb2
                    DokStavkeZPCDV.RowFilter = DokStavkeFilter
                    ' A1 is reused here to hold PrimDV's filter; its earlier value, the found
                    ' position, is no longer needed.
                    A1 = PrimDV.RowFilter
                    A2 = PrimDV.Sort
                    DokStavkeFilter = DokStavkeZPCDV.RowFilter
                    DokStavkeSort = DokStavkeZPCDV.Sort

                    ' When the old receipt had a linked Tip=3 record that still exists, every
                    ' Tip=3 TrgKnj row whose NivIdbRacuna equals this receipt's Idb is deleted
                    ' with the same current-row loop.
                    If IDBZPC > -1 Then
                        PrimDV.RowFilter = "Tip=" + Str(3)
                        DVZPCIdb2 = Funkcije._findRowJedanPoJedan0(IDBZPC.ToString, "Idb", PrimCm, PrimDV)
                        If DVZPCIdb2 > -1 Then
                            PrimDV.RowFilter = "NivIdbRacuna = " + Str(Dekl.IDBPRIM) + " And Tip=" + Str(3)

                            Dim J As Long
                            For J = 0 To PrimDV.Count - 1
                                PrimkeRowView = PrimCm.Current
                                PrimkeRowView.Delete()
                            Next  'Ovim se briše svaki slog, čime se "eliminiše" posljednji slog 
                        End If

                    End If

                    ' Filters and sorts are restored before the cards are recalculated, because
                    ' the card routine works through DokStavkeZPCDV and its manager.
                    PrimDV.RowFilter = A1
                    PrimDV.Sort = A2
                    DokStavkeZPCDV.RowFilter = DokStavkeFilter
                    DokStavkeZPCDV.Sort = DokStavkeSort

                    ' For each recorded code the card is recalculated without the deleted items,
                    ' and the resulting quantity and balances in ZDekl.PreslStanje, PreslPSaldo
                    ' and PreslNSaldo are written into the goods row found by code in RobaDV, in
                    ' the columns named by GTekKOl2, GTekSaldP2 and GTekSaldN2. A code that
                    ' appears in several items is recalculated once per appearance.
                    For I = 1 To BrSifri
                        Call SkladisneFunkcije.ObračunajKarticu(DokStavkeZPCDV, DokStavkeZPCCm, BrSklNiz(I, 2), dsPrimka.Tables("DokStavkeZpc"), Me)
                        Dim RobaPoz As Object = RobaDV.Find(BrSklNiz(I, 2))
                        If RobaPoz > -1 Then
                            RobaCM.Position = RobaPoz
                            Dim RobaRow As DataRow = CType(RobaCM.Current, DataRowView).Row
                            RobaRow.Item(GTekKOl2) = ZDekl.PreslStanje
                            RobaRow.Item(GTekSaldP2) = ZDekl.PreslPSaldo
                            RobaRow.Item(GTekSaldN2) = ZDekl.PreslNSaldo
                            RobaRow.EndEdit()
                        End If
                    Next

                    ' NV values are recalculated and the deletions saved before the new receipt is
                    ' built.
                    SkladisneFunkcije.IzracunajIUpisiNV(PrimDV, DokStavkeZPCDV)
                    SpremiDataSetPrim()
                End If
            End If

            FrmSC = New frmStatus
            FrmSC.Show("Renumerišem ..." & vbCr & "Pričekajte... ")

            ' From here DokStavkeZPCDV shows only the items of the receipt being built; IzrUkPrim,
            ' SpremiPrim and the turnover calculation below work on this view.
            DokStavkeZPCDV.RowFilter = "Tip=" + Str(1) + " AND Idb=" + Str(Dekl.IDBPRIM)

            TekIDBZPCPrim = 0
            RbTKPrim = 0
            ' RbTK is written as -1 and assigned later by OdrediRbTKN once the header is in the
            ' table. DateValue throws on a date text it cannot parse, which ends the run through
            ' the Catch.
            PrimkaRow = dsPrimka.Tables("TrgKnj").NewRow

            PrimkaRow.Item("BrSkl") = Red_brSkl2
            PrimkaRow.Item("Idb") = Dekl.IDBPRIM
            PrimkaRow.Item("VezniIdb") = 0
            PrimkaRow.Item("Tip") = 1
            PrimkaRow.Item("Red_br") = TekRedBrPrim
            PrimkaRow.Item("RbSort") = TekRbSort
            PrimkaRow.Item("IdbZPC") = -1
            PrimkaRow.Item("RbTK") = -1
            If TipSkl2 = 3 Then
                PrimkaRow.Item("SlobVez") = 1
            Else
                PrimkaRow.Item("SlobVez") = 0
            End If
            PrimkaRow.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
            PrimkaRow.Item("Dokument") = "Medj ID br." + ZDekl.IDB.ToString + " sa skl.br. " + Dekl.SklBroj.ToString
            PrimkaRow.Item("RucnaNiv") = 1
            dsPrimka.Tables("TrgKnj").Rows.Add(PrimkaRow)
            PrimkaRow.EndEdit()

            ' The source is the issue rows (Tip=2) of the current document ZDekl.IDB; each becomes
            ' an entry item (Tip=1) of the new receipt with Ulaz equal to its Kolicina and Izlaz
            ' 0.
            DokStavkeDV.RowFilter = "Tip=" + Str(2) + " AND Idb=" + Str(ZDekl.IDB)
            For Each DokStavkeRowView In DokStavkeDV   'Loop štiklira na stavke dokumenta

                Sifra = DokStavkeRowView.Item("Sifra")
                DokStavkeRowClon = dsPrimka.Tables("DokStavke").NewRow

                DokStavkeRowClon.Item("Sifra") = DokStavkeRowView.Item("Sifra")
                DokStavkeRowClon.Item("Jed_mj") = DokStavkeRowView.Item("Jed_mj")
                DokStavkeRowClon.Item("Tip") = 1
                DokStavkeRowClon.Item("Idb") = Dekl.IDBPRIM
                DokStavkeRowClon.Item("BrSkl") = Red_brSkl2
                DokStavkeRowClon.Item("Naziv") = DokStavkeRowView.Item("Naziv")
                DokStavkeRowClon.Item("StopaPDV") = DokStavkeRowView.Item("StopaPDV")
                DokStavkeRowClon.Item("UlPDVPost") = DokStavkeRowView.Item("StopaPDV")
                DokStavkeRowClon.Item("Red_br") = TekRedBrPrim
                DokStavkeRowClon.Item("Mjera") = 1
                DokStavkeRowClon.Item("Kolicina") = DokStavkeRowView.Item("Kolicina")
                DokStavkeRowClon.Item("Jed_cj") = DokStavkeRowView.Item("Jed_cj")
                DokStavkeRowClon.Item("NC") = DokStavkeRowView.Item("NC")
                DokStavkeRowClon.Item("NabJcj") = DokStavkeRowView.Item("Jed_cj")
                DokStavkeRowClon.Item("RabatPost") = 0
                DokStavkeRowClon.Item("Vrednost") = DokStavkeRowView.Item("Vrednost")
                DokStavkeRowClon.Item("NV") = DokStavkeRowView.Item("NV")

                ' The price comes from MPC for warehouse type 3, otherwise from PC for modules 5
                ' and 11 and from VPC for module 6. PC is declared outside the loop and is only
                ' set in these branches.
                If TipSkl2 = 3 Then
                    DokStavkeRowClon.Item("PC") = DokStavkeRowView.Item("MPC")
                    DokStavkeRowClon.Item("PocPC") = DokStavkeRowView.Item("MPC")
                    PC = DokStavkeRowView.Item("MPC")

                Else
                    If ZDekl.TMODUL = 5 Or ZDekl.TMODUL = 11 Then
                        DokStavkeRowClon.Item("PC") = DokStavkeRowView.Item("PC")
                        DokStavkeRowClon.Item("PocPC") = DokStavkeRowView.Item("PC")
                        PC = DokStavkeRowView.Item("PC")
                    End If
                    If ZDekl.TMODUL = 6 Then
                        DokStavkeRowClon.Item("PC") = DokStavkeRowView.Item("VPC")
                        DokStavkeRowClon.Item("PocPC") = DokStavkeRowView.Item("VPC")
                        PC = DokStavkeRowView.Item("VPC")
                    End If
                End If
                ' PV is quantity times the chosen price, with a null price counted as 0, e.g. 12 ×
                ' 2.50 gives 30.
                If IsDBNull(PC) Then
                    PC = 0
                End If

                DokStavkeRowClon.Item("PV") = DokStavkeRowView.Item("Kolicina") * PC
                DokStavkeRowClon.Item("PVSaPDV") = 0
                DokStavkeRowClon.Item("PDV") = 0
                DokStavkeRowClon.Item("Ulaz") = DokStavkeRowView.Item("Kolicina")
                DokStavkeRowClon.Item("Izlaz") = 0
                DokStavkeRowClon.Item("Jed_cjVal") = 0
                DokStavkeRowClon.Item("ZavTrPost") = 0
                DokStavkeRowClon.Item("ZavTrIzn") = 0
                DokStavkeRowClon.Item("MarzaPost") = 0
                DokStavkeRowClon.Item("MarzaIzn") = 0
                DokStavkeRowClon.Item("DugujeN") = 0
                DokStavkeRowClon.Item("DugujeP") = 0
                DokStavkeRowClon.Item("PotrazujeN") = 0
                DokStavkeRowClon.Item("PotrazujeP") = 0
                If TipSkl2 = 3 Then    'Kada se trguje s potrošačkom robom
                    SkladisneFunkcije.KalkulirajRed(DokStavkeRowClon)
                End If
                dsPrimka.Tables("DokStavke").Rows.Add(DokStavkeRowClon)
                DokStavkeRowClon.EndEdit()

            Next

            ' A separate view over all TrgKnj rows sorted by Idb locates the new header. Find on
            ' the sort key returns its position, and deleted rows are not in the view, so the old
            ' header removed above cannot be matched instead.
            Dim NewViewPrimke As New DataView
            NewViewPrimke.Table = dsPrimka.Tables("TrgKnj")
            NewViewPrimke.RowFilter = ""
            NewViewPrimke.Sort = "Idb"

            Dim NewCMPrimke As CurrencyManager

            NewCMPrimke = BindingContext.Item(NewViewPrimke)
            ' For an existing document the values read come from the header just added, so
            ' TekIDBZPCPrim and RbTKPrim become -1 and PocetniDatum becomes the entered date.
            If Dekl.NOVIDOK = False Then
                TekPozTrgKnjPrim = NewViewPrimke.Find(Dekl.IDBPRIM.ToString)
                NewCMPrimke.Position = TekPozTrgKnjPrim       'Postavljanje current manager-a na aktuelnu poziciju

                Dim PrimkeRDR As DataRow
                PrimkeRowView = NewCMPrimke.Current
                PrimkeRDR = PrimkeRowView.Row
                TekIDBZPCPrim = PrimkeRDR.Item("IdbZPC")
                RbTKPrim = PrimkeRDR.Item("RbTK")
                PocetniDatum = PrimkeRDR.Item("datum")
            Else
                TekPozTrgKnjPrim = NewViewPrimke.Find(Dekl.IDBPRIM.ToString)
                NewCMPrimke.Position = TekPozTrgKnjPrim       'Postavljanje current manager-a na aktuelnu poziciju

                TekIDBZPCPrim = 0
            End If

            Dim RFDVPrim As Object
            ' OdrediRbTKN sets the RbTK numbering and its result becomes RbTKPrim; PrimDV's filter
            ' is saved around the call and restored.
            RFDVPrim = PrimDV.RowFilter
            RbTKPrim = SkladisneFunkcije.OdrediRbTKN(TDatum, PrimDV, PrimCm, Dekl.IDBPRIM, 2)
            PrimDV.RowFilter = RFDVPrim

            IzrUkPrim(DokStavkeZPCDV)

            SpremiPrim(NewCMPrimke, NewViewPrimke, DokStavkeZPCDV)

            ' The turnover routine reads Dekl.SklBroj and the ZDekl card column globals, so these
            ' are pointed at the destination warehouse for the call and put back in the Finally
            ' even when the call throws.
            Dim LDekl As Object
            LDekl = Dekl.SklBroj
            Dekl.SklBroj = Red_brSkl2
            Dim GTS As Object
            Dim GTSaldN As Object
            Dim GTSaldP As Object

            GTS = ZDekl.GTekKol
            GTSaldN = ZDekl.GTekSaldN
            GTSaldP = ZDekl.GTekSaldP
            ZDekl.GTekKol = GTekKOl2
            ZDekl.GTekSaldN = GTekSaldN2
            ZDekl.GTekSaldP = GTekSaldP2

            Try
                Call SkladisneFunkcije.ObračunajPrometDokumenta(1, Me, dsPrimka.Tables("DokStavke"), DokStavkeZPCDV, DokStavkeZPCCm, RobaDV, RobaCM, dsPrimka.Tables("DokStavkeZpc"), Dekl.IDBPRIM)
            Finally
                Dekl.SklBroj = LDekl
                ZDekl.GTekKol = GTS
                ZDekl.GTekSaldN = GTSaldN
                ZDekl.GTekSaldP = GTSaldP
            End Try

            Dim A0
            A0 = PrimDV.RowFilter
            ' RedBrKalk is renumbered 1, 2, 3… in Red_br order, over free-linked receipt headers
            ' only when the warehouse type is 3 and over the current filter otherwise. Only the
            ' filter is restored afterwards; the sort stays Red_br.
            If TipSkl2 = 3 Then
                PrimDV.RowFilter = "Tip=" + Str(1) + " AND SlobVez=1"
            End If
            PrimDV.Sort = "Red_br"
            Dim BrojR As Object
            BrojR = 1

            Dim PrimCmR As DataRowView
            Dim PrimkaRowR As DataRow
            For Each PrimCmR In PrimDV
                PrimkaRowR = PrimCmR.Row
                PrimkaRowR.Item("RedBrKalk") = BrojR
                PrimkaRowR.EndEdit()
                BrojR = BrojR + 1
            Next

            PrimDV.RowFilter = A0

            A0 = PrimDV.RowFilter
            PrimDV.Sort = "Red_br"
            ' All receipt headers are renumbered 1..n in Red_br order, which closes gaps left by
            ' deleted receipts, and each header's items get the same Red_br. With BrojR = 3, Opis
            ' becomes "Primka br. 3" (Str adds the space) and Sadrzaj becomes "Pr. br.3 " followed
            ' by the partner name, cut to 100 characters.
            PrimDV.RowFilter = "Tip=" + Str(1)
            BrojR = 1

            Dim IdbPrimke As Object
            Dim DokStavkeZPCR As DataRowView
            Dim DokStavkeZPCRow As DataRow
            For Each PrimCmR In PrimDV
                PrimkaRowR = PrimCmR.Row
                IdbPrimke = PrimkaRowR.Item("Idb")
                PrimkaRowR = PrimCmR.Row
                PrimkaRowR.Item("Red_br") = BrojR
                PrimkaRowR.Item("Opis") = "Primka br." + Str(BrojR)
                PrimkaRowR.EndEdit()
                DokStavkeZPCDV.RowFilter = "Idb = " + Str(IdbPrimke) + " And Tip=" + Str(1)
                For Each DokStavkeZPCR In DokStavkeZPCDV
                    DokStavkeZPCRow = DokStavkeZPCR.Row
                    DokStavkeZPCRow.Item("Red_br") = BrojR
                    DokStavkeZPCRow.Item("Sadrzaj") = Strings.Left(("Pr. br." + BrojR.ToString + " ") + DokStavkeZPCRow.Item("NazivPartnera"), 100)
                    DokStavkeZPCRow.EndEdit()
                Next
                BrojR = BrojR + 1
                'VARIJABLA ZA BROJ RED. BR. (ZA RUČNE NIVELACIJE) TREBA DA 
                'IMA ISTU VRIJEDNOST I KOD KARTICE I KOD TRGOVAČKOG KNJ-VA

            Next
            PrimDV.RowFilter = A0

            ' After saving, RejectChanges drops whatever is still pending in dsPrimka, and both
            ' tables are reloaded from the database with the original queries so that
            ' SrediNivelacije works on the stored rows; its changes are saved again.
            SpremiDataSetPrim()

            Dekl.GTIP = 1
            dsPrimka.RejectChanges()
            Funkcije.RefreshTable(dsPrimka, "DokStavke", TConnStrPrim, IMEMDBODR, StrSQLPPrim(2))
            Funkcije.RefreshTable(dsPrimka, "TrgKnj", TConnStrPrim, IMEMDBODR, StrSQLPPrim(1))
            SkladisneFunkcije.SrediNivelacije(DokStavkeZPCDV, PrimDV, DokStavkeZPCCm, PrimCm, dsPrimka, TDatum, dsPrimka.Tables("TrgKnj"))
            SpremiDataSetPrim()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The status window exists only if the run got past its creation.
            If FrmSC IsNot Nothing Then
                FrmSC.Close()
            End If
        End Try
    End Sub

End Class
