Option Explicit On

Imports System.Net

Public Class frmVratiStanje

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connection string for the IMEMDB database; set in Load from the global server,
    ''' authentication and login values, and reused by every load, save and refresh of
    ''' dsVratiStanje.
    ''' </summary>
    Dim TConnStr2
    ''' <summary>
    ''' Connection string for the IMELISTMDB database, which holds the Roba list loaded into
    ''' dsListe.
    ''' </summary>
    Dim TConnStr3
    ''' <summary>
    ''' Queries used from index 1 upward (index 0 stays empty), because the loader is given the
    ''' count 5 together with these arrays; entries 1, 2 and 5 are also passed back when saving, so
    ''' each table is saved with the same query that loaded it.
    ''' </summary>
    Dim StrSQLP(5) As String
    ''' <summary>
    ''' Table name for each query in StrSQLP at the same index; Load and SpremiDataSet look tables
    ''' up by these names.
    ''' </summary>
    Dim ImenaTablica(5) As String
    Dim StrSQLListe(1) As String
    Dim ImenaTablicaListe(1) As String
    Dim ws As New RensaVia.FenmeFen


    Private WithEvents DAcc As DataAccessLayer.DataAccess

    ''' <summary>
    ''' Each CurrencyManager below comes from the form's BindingContext for the matching DataView,
    ''' and its Current row is what the delete loops act on.
    ''' </summary>
    Dim TrgKnjCM As CurrencyManager
    Dim DokStavkeCM As CurrencyManager
    Dim RobaCM As CurrencyManager
    Dim DokStavkeZpcCM As CurrencyManager
    Dim TrgKnjCM2 As CurrencyManager
    Dim InvListeCM As CurrencyManager


    Dim TrgKnjDV As DataView
    Dim DokStavkeDV As DataView
    Dim RobaDV As DataView
    Dim DokStavkeZpcDV As DataView
    Dim TrgKnjDV2 As DataView
    Dim InvListeDV As DataView

    Dim TekPath, TPoz
    Dim _searchString As String = String.Empty
    Dim marked() As Long

    Dim TEKTIP

    ''' <summary>
    ''' The button handler is attached here with AddHandler rather than with a Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler btnVratiNaDatum.Click, AddressOf btnVratiNaDatum_Click
    End Sub

    ''' <summary>
    ''' Any unsaved edits are written back to the database when the form closes.
    ''' </summary>
    Private Sub frmVratiStanje_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call SpremiDataSet()
    End Sub

    ''' <summary>
    ''' Loads all working tables for the current warehouse (SklBroj), through the web service or
    ''' locally, then builds the sorted and filtered views and binds a CurrencyManager to each; any
    ''' exception is only shown in a message box, leaving the form partly set up.
    ''' </summary>
    Private Sub frmVratiStanje_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Me.Timer2.Interval = 2000

            ' fill our table 
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(1) = "TrgKnj"
            StrSQLP(2) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(2) = "DokStavke"
            ' DokStavkeZpc holds only Tip 3 item rows, the rows that BrisiRed renumbers as "Niv
            ' br." items, kept as a separate table.
            StrSQLP(3) = "SELECT * FROM DokStavke WHERE BrSkl=" & Str(SklBroj) & " And Tip=" & Str(3)
            ImenaTablica(3) = "DokStavkeZpc"
            StrSQLP(4) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(4) = "TrgKnj2"
            StrSQLP(5) = "SELECT * FROM InvListe WHERE BrSkl=" & Str(SklBroj)
            ImenaTablica(5) = "InvListe"

            StrSQLListe(1) = "SELECT * FROM Roba"
            ImenaTablicaListe(1) = "Roba"


            ' Authent = 1 selects Windows integrated security; any other value puts the global
            ' login and password into the connection string.
            If Authent = 1 Then
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";Integrated Security=SSPI"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + IMEMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
                TConnStr3 = "Server=" + ImeServera + "; DataBase=" + IMELISTMDB + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' Both branches call a loader with the same arguments and merge the returned DataSet,
            ' so the tables and views below are built the same way whichever path is used.
            If PREKO_WEB_SERVISA = True Then
                Dim WebKredencijali As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True

                ws.Credentials = WebKredencijali

                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"   'web server
                Me.dsVratiStanje.Merge(ws.XMLDataSet(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                Me.dsListe.Merge(ws.XMLDataSet(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            Else
                Me.dsVratiStanje.Merge(DAcc.XMLDataSetLok(5, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
                Me.dsListe.Merge(DAcc.XMLDataSetLok(1, StrSQLListe, ImenaTablicaListe, IMELISTMDB, TConnStr3))
            End If

            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsVratiStanje.Tables("TrgKnj")
                ' Sorting by DATUM and then RbTK makes the last row of this view the latest
                ' document, which btnVratiZaKorak relies on.
                .Sort = "DATUM, RbTK"
                .RowFilter = ""
            End With
            TrgKnjCM = CType(BindingContext.Item(TrgKnjDV), CurrencyManager)

            DokStavkeDV = New DataView
            With DokStavkeDV
                .Table = dsVratiStanje.Tables("DokStavke")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                .RowFilter = ""
                .Sort = "Counter"
            End With
            DokStavkeCM = CType(BindingContext.Item(DokStavkeDV), CurrencyManager)

            ' ObrisaneStavke is filled from index 1 by BrisiRed, one slot per deleted item row, so
            ' its first dimension is sized from the current item count plus a margin of 5, with
            ' columns 1 to 3 for Idb, Sifra and Ids.
            Dim BrojStavki = DokStavkeDV.Count
            ReDim ObrisaneStavke(BrojStavki + 5, 3)

            DokStavkeZpcDV = New DataView
            With DokStavkeZpcDV
                .Table = dsVratiStanje.Tables("DokStavkeZpc")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
            End With
            DokStavkeZpcCM = CType(BindingContext.Item(DokStavkeZpcDV), CurrencyManager)

            RobaDV = New DataView
            With RobaDV
                .Table = dsListe.Tables("Roba")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting by Sifra is what lets RobaDV.Find in SrediObrisaneStavke search by item
                ' code.
                .Sort = "Sifra"
            End With
            RobaCM = CType(BindingContext.Item(RobaDV), CurrencyManager)

            TrgKnjDV2 = New DataView
            With TrgKnjDV2
                .Table = dsVratiStanje.Tables("TrgKnj")
                .Sort = "DATUM, RbTK"
                .RowFilter = ""
            End With
            TrgKnjCM2 = CType(BindingContext.Item(TrgKnjDV2), CurrencyManager)

            InvListeDV = New DataView
            With InvListeDV
                .Table = dsVratiStanje.Tables("InvListe")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Only the InvListe rows of the current global IDB are shown; BrisiRed later
                ' replaces this filter with one for the document being deleted.
                .RowFilter = "IDB = " & Str(IDB)
            End With
            InvListeCM = CType(BindingContext.Item(InvListeDV), CurrencyManager)
            PONISTI = True

            Call SrediDugmadImages(Me)  ' will set the images for all buttons

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes pending changes back to the database. It sets PROMJENA to show whether dsVratiStanje
    ''' had anything to save, and BrisiRed reads that flag to decide whether to reload tables. Roba
    ''' changes in dsListe are saved separately with their own connection.
    ''' </summary>
    Sub SpremiDataSet()
        Dim fBrza As frmStatus = Nothing
        Try
            fBrza = New frmStatus
            fBrza.Show("Snimam ..." + Chr(13) + "Pričekajte... ")
            ' Ends any edit still open on the bound rows so that HasChanges includes it.
            Me.BindingContext(Me.dsVratiStanje.Tables("TrgKnj")).EndCurrentEdit()
            Me.BindingContext(Me.dsVratiStanje.Tables("DokStavke")).EndCurrentEdit()

            If Me.dsVratiStanje.HasChanges Then
                PROMJENA = True
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen   'web-ser
                If PREKO_WEB_SERVISA = True Then
                    Dim WebKredencijale As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True               'kreden. za web-service
                    ws.Credentials = WebKredencijale        'kreden. za web-service
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"    'web server

                    ws.UpdateDst(StrSQLP(1), IMEMDB, "TrgKnj", dsVratiStanje, TConnStr2)
                    ' Accepting TrgKnj right after its update keeps those rows from being sent
                    ' again, since the same DataSet is passed for each following table.
                    dsVratiStanje.Tables("TrgKnj").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), IMEMDB, "DokStavke", dsVratiStanje, TConnStr2)
                    dsVratiStanje.Tables("DokStavke").AcceptChanges()
                    ws.UpdateDst(StrSQLP(5), IMEMDB, "InvListe", dsVratiStanje, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "TrgKnj", dsVratiStanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), IMEMDB, "DokStavke", dsVratiStanje, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(5), IMEMDB, "InvListe", dsVratiStanje, TConnStr2)

                End If

                ' Marks every row unchanged once all updates are done, so the next save sends only
                ' newer edits.
                Me.dsVratiStanje.AcceptChanges()
            Else
                PROMJENA = False
            End If


            If Me.dsListe.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New RensaVia.FenmeFen  'web
                If PREKO_WEB_SERVISA = True Then
                    Dim WebKredencijale As New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True           'kreden. za web-service
                    ws.Credentials = WebKredencijale    'kreden. za web-service
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"    'web server
                    ws.UpdateDst(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                Else
                    DAcc.UpdateDstLok(StrSQLListe(1), IMELISTMDB, "Roba", dsListe, TConnStr3)
                End If
                Me.dsListe.AcceptChanges()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If fBrza IsNot Nothing Then fBrza.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Undoes the last posted document: the last row of TrgKnjDV (for 3 rows, index 2) after the
    ''' user confirms. BrisiRed first reverses its items and linked rows, and then the header row
    ''' itself is deleted.
    ''' </summary>
    Private Sub btnVratiZaKorak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVratiZaKorak.Click
        If TrgKnjDV.Count = 0 Then
            MsgBox("Nema još ni jedan dokumanat.")
            Exit Sub
        End If

        Dim TekTKRedak As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
        Dim RBtek = TrgKnjDV.Count - 1
        Dim Opisi = TekTKRedak("Opis")

        TEKTIP = TekTKRedak("Tip")
        Dim TekIDB = TekTKRedak("Idb")

        If MessageBox.Show("Zadnji obračunati dokumenat je " + Opisi + "." + Chr(13) + "Jeste li sigurni da ga želite obrisati?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' BrisiRed and ObrisiZPC change TrgKnjDV.RowFilter, so the filter is saved here and
        ' restored afterwards, before the header is searched for again.
        Dim P_FILTER = TrgKnjDV.RowFilter
        Call BrisiRed(TEKTIP, TekIDB)
        TrgKnjDV.RowFilter = P_FILTER

        ' The position is looked up again by Idb because BrisiRed saves and reloads the tables, so
        ' the earlier index can no longer be relied on.
        Dim red = Funkcije._findRowJedanPoJedan0(TekIDB.ToString, "Idb", TrgKnjCM, TrgKnjDV)       'dodano 
        If red = -1 Then
            MsgBox("Greška: nema reda Idb =" + TekIDB.ToString)
            Exit Sub
        End If
        TrgKnjCM.Position = red
        Dim tmpRow = CType(TrgKnjCM.Current, DataRowView)


        tmpRow.Delete()

    End Sub

    ''' <summary>
    ''' Removes everything hanging off one document header. It deletes the document's item rows, its
    ''' linked Tip 3 price-level document (except in modules 4 and 11) and its InvListe rows. It
    ''' then recalculates stock for each deleted item code, renumbers the remaining Tip 3 documents,
    ''' saves, and reloads TrgKnj and DokStavke if anything changed.
    ''' </summary>
    Sub BrisiRed(ByVal TEKTIP As Integer, ByVal T_Idb As Long)
        Try
            Dim red = Funkcije._findRowJedanPoJedan0(T_Idb.ToString, "Idb", TrgKnjCM, TrgKnjDV)       'dodano 4.9.07
            If red = -1 Then
                MsgBox("Greška: nema reda Idb =" + T_Idb.ToString)
            End If

            TrgKnjCM.Position = red
            Dim TrgKnjDR As DataRowView = CType(TrgKnjCM.Current, DataRowView)
            ' The position is remembered so that the cursor can be put one row before it at the
            ' end.
            TPoz = TrgKnjCM.Position

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim tmpRow As DataRow
            tmpRow = TrgKnjDR.Row
            ' -1 means the document has no linked price-level document, which skips ObrisiZPC
            ' further down.
            Dim IDBZPC = -1
            If tmpRow.IsNull("IdbZPC") = False Then
                IDBZPC = TrgKnjDR("IdbZPC")
            End If

            If tmpRow.IsNull("Red_br") = False Then
                RedBrDok = TrgKnjDR("Red_br")
            End If

            Dim tmpIDB
            If tmpRow.IsNull("Idb") = False Then
                tmpIDB = TrgKnjDR("Idb")
            End If

            If tmpRow.IsNull("Datum") = False Then
                Dim tmpDatum = TrgKnjDR("Datum")
            End If


            UkBrojObrisanih = 0

            Dim filterString = DokStavkeDV.RowFilter
            DokStavkeDV.RowFilter = "Idb = " + Str(tmpIDB) + " And Tip=" + Str(TEKTIP)
            ' Documents of Tip 16 keep their items under Tip 17 and 18, so for them the filter is
            ' replaced.
            If TEKTIP = 16 Then
                DokStavkeDV.RowFilter = "Idb = " + Str(tmpIDB) + " AND Tip in (17, 18)"
            End If

            ' The upper bound is evaluated once, so the loop runs as many times as rows matched at
            ' the start. Each pass deletes the CurrencyManager's current row; the deleted row
            ' leaves the filtered view and the next matching row becomes current.
            For c As Long = 0 To DokStavkeDV.Count - 1
                Dim stavkaRow As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                Dim Sasa = stavkaRow("Sifra")
                ' Only rows with a non-blank Sifra are recorded for stock recalculation, but every
                ' matching row is deleted.
                If Trim(CType(stavkaRow("Sifra"), String)) <> "" Then
                    UkBrojObrisanih = UkBrojObrisanih + 1
                    ObrisaneStavke(UkBrojObrisanih, 1) = CType(stavkaRow("Idb"), String)
                    ObrisaneStavke(UkBrojObrisanih, 2) = CType(stavkaRow("Sifra"), String)
                    If IsDBNull(stavkaRow("Ids")) = False Then
                        ObrisaneStavke(UkBrojObrisanih, 3) = CType(stavkaRow("Ids"), String)
                    End If
                End If

                stavkaRow.Delete()
            Next

            DokStavkeDV.RowFilter = filterString

            If ZDekl.TMODUL <> 4 Then
                If ZDekl.TMODUL <> 11 Then
                    ' ObrisiZPC overwrites both views' filters, so all four filter and sort
                    ' settings are saved here and put back after it.
                    Dim staraP_TrgKnjDVFilter = TrgKnjDV.RowFilter
                    Dim staraP_TrgKnjDVSort = TrgKnjDV.Sort
                    Dim staraP_DokStavkeDVFilter = DokStavkeDV.RowFilter
                    Dim staraP_DokStavkeDVSort = DokStavkeDV.Sort

                    If IDBZPC > -1 Then
                        ObrisiZPC(IDBZPC, tmpIDB)
                    End If

                    TrgKnjDV.RowFilter = staraP_TrgKnjDVFilter
                    TrgKnjDV.Sort = staraP_TrgKnjDVSort

                    DokStavkeDV.RowFilter = staraP_DokStavkeDVFilter
                    DokStavkeDV.Sort = staraP_DokStavkeDVSort
                End If
            End If

            ' The InvListe rows of the deleted document are removed the same way: by repeatedly
            ' deleting the current row of the filtered view.
            InvListeDV.RowFilter = "Idb = " + Str(tmpIDB)
            For c As Long = 0 To InvListeDV.Count - 1
                Dim tmpROW2 As DataRowView = CType(InvListeCM.Current, DataRowView)
                tmpROW2.Delete()
            Next


            ' Recalculates the stock cards of the recorded item codes now that their document rows
            ' are deleted.
            SrediObrisaneStavke()

            If ZDekl.TMODUL <> 4 Then
                If ZDekl.TMODUL <> 11 Then
                    Dim RefVarijable = 4
                    GTIP = TEKTIP
                    Call SrediNivelacije(DokStavkeDV, TrgKnjDV, DokStavkeCM, TrgKnjCM, dsVratiStanje, RefVarijable, dsVratiStanje.Tables("TrgKnj"))

                    Dim TrgKnjDVFilter = TrgKnjDV.RowFilter
                    Dim TrgKnjDVSort = TrgKnjDV.Sort
                    ' Tip 3 headers are numbered in RbTK order: with three of them, their Red_br
                    ' becomes 1, 2 and 3 and Opis becomes "Nivelacija br. 1" and so on, because
                    ' Str adds a leading space.
                    TrgKnjDV.Sort = "RbTK"
                    Dim xFilter = TrgKnjDV.RowFilter
                    TrgKnjDV.RowFilter = "Tip=" & Str(3)
                    Dim DokStDVFiltWas = DokStavkeDV.RowFilter

                    For Each drv As DataRowView In TrgKnjDV
                        Dim nivRow As DataRow = drv.Row
                        Dim RIDb = nivRow("Idb")
                        DokStavkeDV.RowFilter = "Idb = " + Str(RIDb) + " And Tip=" + Str(3)
                    Next
                    DokStavkeDV.RowFilter = DokStDVFiltWas
                    'Redni broj
                    Dim RB
                    RB = 1
                    For Each drv As DataRowView In TrgKnjDV
                        Dim nivRow As DataRow = drv.Row
                        Dim RIDb = nivRow("Idb")
                        nivRow("Red_br") = RB
                        nivRow("Opis") = "Nivelacija br." + Str(RB)
                        nivRow.EndEdit()

                        ' Every item of that Tip 3 document gets the same number, but its Sadrzaj
                        ' uses ToString, so item 1 reads "Niv br.1" with no space.
                        DokStavkeDV.RowFilter = "Idb = " + Str(RIDb) + " And Tip=" + Str(3)
                        For Each drvzpc As DataRowView In DokStavkeDV
                            Dim tmpRowzpc As DataRow = drvzpc.Row
                            tmpRowzpc("Red_br") = RB
                            tmpRowzpc("Sadrzaj") = "Niv br." + RB.ToString
                            tmpRowzpc.EndEdit()
                        Next

                        RB = RB + 1
                    Next
                    DokStavkeDV.RowFilter = DokStDVFiltWas
                    TrgKnjDV.RowFilter = xFilter
                    TrgKnjDV.Sort = TrgKnjDVSort

                End If
            End If

            ' Saving here sets PROMJENA, which decides whether the two tables are reloaded from
            ' the database on the next lines.
            SpremiDataSet() ' da biste odmah vidjeli promjene

            If PROMJENA = True Then
                Call RefreshTable(Me.dsVratiStanje, "TrgKnj", TConnStr2, IMEMDB, StrSQLP(1))
                Call RefreshTable(Me.dsVratiStanje, "DokStavke", TConnStr2, IMEMDB, StrSQLP(2))
            End If

            Dim PArg2 = "ww"

            ' Runs only when TMODUL is not 4. For any other module except 11 the price levels are
            ' processed a second time, this time with "ww" as the argument, after the reload;
            ' module 11 goes through IzracunajIUpisiNV instead.
            If ZDekl.TMODUL <> 4 Then
                If ZDekl.TMODUL <> 11 Then
                    Call SrediNivelacije(DokStavkeDV, TrgKnjDV, DokStavkeCM, TrgKnjCM, dsVratiStanje, PArg2, dsVratiStanje.Tables("TrgKnj"))
                Else
                    Call IzracunajIUpisiNV(TrgKnjDV, DokStavkeDV)
                End If
            End If

            ' Positions the cursor on the row just before the deleted document's original
            ' position.
            TrgKnjCM.Position = TPoz - 1

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a linked Tip 3 price-level document. The Tip 3 filter is applied first, so the
    ''' header lookup only checks that the document with Idb TekIDBZPC exists among Tip 3 headers.
    ''' If it does, all Tip 3 headers whose NivIdbRacuna points at the deleted document TTIDB are
    ''' removed, followed by the item rows of TekIDBZPC. The caller must restore both view filters
    ''' afterwards.
    ''' </summary>
    Private Sub ObrisiZPC(ByVal TekIDBZPC, ByVal TTIDB)
        TrgKnjDV.RowFilter = "Tip=" & Str(3)
        Dim red = Funkcije._findRowJedanPoJedan0(TekIDBZPC.ToString, "Idb", TrgKnjCM, TrgKnjDV)

        If red > -1 Then
            TrgKnjDV.RowFilter = "NivIdbRacuna = " + Str(TTIDB) + " And Tip=" + Str(3)

            ' Every header pass deletes the current row of TrgKnjCM, which moves on to the next
            ' remaining row of the filtered view.
            For c As Long = 0 To TrgKnjDV.Count - 1
                Dim tmpRow As DataRowView = CType(TrgKnjCM.Current, DataRowView)
                tmpRow.Delete()
            Next

            DokStavkeDV.RowFilter = "Idb = " + Str(TekIDBZPC) + " And Tip=" + Str(3)
            For c As Long = 0 To DokStavkeDV.Count - 1
                Dim tmpRow As DataRowView = CType(DokStavkeCM.Current, DataRowView)
                tmpRow.Delete()
            Next
        End If
    End Sub

    ''' <summary>
    ''' For each item code recorded in ObrisaneStavke, from 1 to UkBrojObrisanih, it shows progress
    ''' as "2/5 code", recalculates the item card, then writes the globals PreslStanje, PreslPSaldo
    ''' and PreslNSaldo into the Roba row for that code. The target columns are named by GTekKol,
    ''' GTekSaldP and GTekSaldN.
    ''' </summary>
    Sub SrediObrisaneStavke()
        Me.lblBrojac.Visible = True
        Dim I, PArg, tmplong, FilterRem As Object
        Dim tmplong1
        For I = 1 To UkBrojObrisanih
            FilterRem = DokStavkeDV.RowFilter
            Me.lblBrojac.Text = I.ToString + "/" + UkBrojObrisanih.ToString + " " + ObrisaneStavke(I, 2)
            Me.lblBrojac.Refresh()
            Call ObračunajKarticu(DokStavkeDV, DokStavkeCM, ObrisaneStavke(I, 2), dsVratiStanje.Tables("DokStavkeZpc"), Me)

            ' Find searches on the sort key Sifra and returns -1 when the code is not in Roba, in
            ' which case no Roba row is written.
            tmplong1 = RobaDV.Find(ObrisaneStavke(I, 2))
            If tmplong1 > -1 Then
                RobaCM.Position = CType(tmplong1, Integer)
                Dim mytmprowview As DataRowView = CType(Me.RobaCM.Current, DataRowView)
                Dim mytmprow As DataRow = mytmprowview.Row
                With mytmprow
                    .Item(GTekKol) = PreslStanje
                    .Item(GTekSaldP) = PreslPSaldo
                    .Item(GTekSaldN) = PreslNSaldo
                    .EndEdit()
                End With
            End If
        Next
        Me.lblBrojac.Visible = False

    End Sub


End Class
