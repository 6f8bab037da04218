' Handles the article list form's grid of items (RobaDV, positioned through RobaCM). It opens
' dialogs for editing the table and choosing a sort, fills a numeric helper column for numeric
' sorting, and copies data from a vehicle model record into the current article. It also builds a
' filter string from the grid's column filters and switches between two saved grid layouts. The
' handlers share state through module-level globals such as SPECSORTLA, HeadClickField,
' RPFilterStr and the ZDekl column array. These globals are set either by the dialogs or by this
' code.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports Proizvodnja.Util.Cryptography
Imports System.Xml 'TEST ZA SLANJE XML-a sa Web servisa
Imports C1.C1Excel
Imports System.IO

Imports System.Data.OleDb
Imports System.Web.UI
Imports DataAccessLayer

Partial Public Class frmRobListN
    Inherits System.Windows.Forms.Form


    Private Sub mnuUrediTablicu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUrediTablicu.Click
        ' Any runtime error later in this handler is ignored and execution goes on, so a failure
        ' in the dialog or the layout load does not stop the method.
        On Error Resume Next
        If DEMO Then MsgBox("U demo verziji nedostupno") : Exit Sub
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then MsgBox("U ovoj verziji nedostupno") : Exit Sub
        ' Resets the column array before the edit dialog opens.
        Call SpremiVidKolone()
        ' These globals are assigned before the dialog is shown, so they already hold the table
        ' and database names when it runs.
        UrImeTable = "Roba"
        UrImeBaze = IMELISTMDB
        Dim uRED As New frmUredTab
        uRED.ShowDialog()
        uRED.Dispose()

        ' Reloads the saved grid layout after editing, but only when LISTROBUSL is 1.
        If LISTROBUSL = 1 Then C1TrueDBGrid1.LoadLayout(ZDekl.LayoutPath)    'PREKOPIRAJ POSTAVKE
    End Sub


    ''' <summary>
    ''' Fills ZDekl.VidKolone with fixed codes: 101 entries (indexes 0 to 100) set to 0, then index
    ''' 0 set to 1.
    ''' </summary>
    Public Sub SpremiVidKolone()
        Dim i
        For i = 0 To 100
            ZDekl.VidKolone(i) = 0
        Next
        ZDekl.VidKolone(0) = 1
        ' When VRZ_AUTOSERVIS is False, the twelve indexes 21 through 32 get code 2. Otherwise
        ' they stay 0.
        If VRZ_AUTOSERVIS = False Then
            ZDekl.VidKolone(21) = 2
            ZDekl.VidKolone(22) = 2
            ZDekl.VidKolone(23) = 2
            ZDekl.VidKolone(24) = 2
            ZDekl.VidKolone(25) = 2
            ZDekl.VidKolone(26) = 2
            ZDekl.VidKolone(27) = 2
            ZDekl.VidKolone(28) = 2
            ZDekl.VidKolone(29) = 2
            ZDekl.VidKolone(30) = 2
            ZDekl.VidKolone(31) = 2
            ZDekl.VidKolone(32) = 2
        End If
    End Sub
 
    ''' <summary>
    ''' The sort dialog leaves its choice in SPECSORTLA, and each code maps to a fixed RobaDV.Sort
    ''' string. Code 2 builds a numeric sort key instead of using a plain column sort.
    ''' </summary>
    Private Sub mnuSortNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortNum.Click
        If DEMO Then MsgBox("U demo verziji nedostupno") : Exit Sub
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then MsgBox("U ovoj verziji nedostupno") : Exit Sub
        Dim SRT As New frmSortListArt()
        SRT.ShowDialog()
        SRT.Dispose()
        ' PONISTI set by the dialog resets the remembered header-click field to Sifra.
        If PONISTI = True Then HeadClickField = "Sifra"
        If SPECSORTLA = 1 Then RobaDV.Sort = "Sifra"
        If SPECSORTLA = 3 Then RobaDV.Sort = "Artikl, Sifra"
        If SPECSORTLA = 4 Then RobaDV.Sort = "Naziv, Artikl"
        If SPECSORTLA = 5 Then RobaDV.Sort = "SifraGrupe, Naziv, Artikl"
        If SPECSORTLA = 6 Then RobaDV.Sort = "SifraGrupe, Sifra"
        If SPECSORTLA = 7 Then RobaDV.Sort = "SifraGrupe, Gramaza"
        If SPECSORTLA = 2 Then
            Dim frmStat As New frmStatus
            frmStat.Show("Sortiram numerički..." & Chr(13) & "Pričekajte... ")

            Dim ColumnaL, KolonaN, PraznoPoljeBr, ss
            ColumnaL = C1TrueDBGrid1.Col
            KolonaN = C1TrueDBGrid1.Splits(0).DisplayColumns(ColumnaL).DataColumn.DataField

            ' Whatever column was read from the grid above, the numeric key is always built from
            ' Sifra.
            KolonaN = "Sifra"
            RobaDV.Sort = "Sifra"
            ' Preskoci is held at 1 while rows are rewritten and set back to 0 before the method
            ' returns.
            Preskoci = 1
            Dim brojac, stavki
            brojac = 1
            stavki = RobaDV.Count

            Dim br As DataRowView
            Dim BR2 As DataRow
            ' Walks every row and stores Val(Sifra) in NumKol, or 0 when Sifra is not numeric. For
            ' example, Sifra "0012" gives 12 and "A12" gives 0.
            For Each br In RobaDV
                BR2 = br.Row
                If IsNumeric(BR2.Item(KolonaN)) Then

                    PraznoPoljeBr = 0
                    If Not IsDBNull(BR2.Item("NumKol")) Then PraznoPoljeBr = BR2.Item("NumKol") Else PraznoPoljeBr = 0
                    ' A row is written and EndEdit called only when NumKol differs from the new
                    ' value. A DBNull NumKol counts as 0.
                    If PraznoPoljeBr <> Val(BR2.Item(KolonaN)) Then
                        BR2.Item("NumKol") = Val(BR2.Item(KolonaN))
                        BR2.EndEdit()
                    End If
                Else
                    PraznoPoljeBr = 0
                    If Not IsDBNull(BR2.Item("NumKol")) Then PraznoPoljeBr = BR2.Item("NumKol") Else PraznoPoljeBr = 0
                    If PraznoPoljeBr <> 0 Then
                        BR2.Item("NumKol") = 0
                        BR2.EndEdit()
                    End If
                End If
                ' The status window shows progress as "current/ total", for example "3/ 250".
                ss = brojac.ToString & "/ " & stavki.ToString
                frmStat.Show("Sortiram ..." & Chr(13) + ss)
                brojac = brojac + 1
            Next
            ' Rows are ordered by the filled NumKol, so "9" sorts before "10", unlike the text
            ' order of Sifra.
            RobaDV.Sort = "NumKol"
            HeadClickField = "NumKol"
            Preskoci = 0
            frmStat.Close()
        End If
    End Sub
    Public Sub PrekopirajPodatkeIzModela()
        ' Runs only in VRZ_AUTOSERVIS mode and only when the view has rows, because RobaCM.Current
        ' needs a current row.
        If VRZ_AUTOSERVIS = False Then Exit Sub
        If RobaDV.Count = 0 Then Exit Sub
        Dim rddv As DataRowView = RobaCM.Current
        ' Brand, type and model ids come from the current article. A DBNull id becomes -1.
        PreslIdbMarke = -1
        If Not IsDBNull(rddv.Item("IdbMarke")) Then PreslIdbMarke = rddv.Item("IdbMarke")
        PreslIdbTipa = -1
        If Not IsDBNull(rddv.Item("IdbTipa")) Then PreslIdbTipa = rddv.Item("IdbTipa")
        PreslIdbModela = -1
        If Not IsDBNull(rddv.Item("IdbModela")) Then PreslIdbModela = rddv.Item("IdbModela")
        Dim imeDataTabele(), SQLTabela() As String

        dsListaModela.Clear() 'prvo prazni dataset
        ' ReDim(1) gives indexes 0 and 1. Only index 1 is filled, matching the count of 1 passed
        ' to the loaders.
        ReDim SQLTabela(1)
        ReDim imeDataTabele(1)

        SQLTabela(1) = "SELECT * FROM ModeliAuta"

        imeDataTabele(1) = "ModeliAuta"
        DAcc = New DataAccess
        ' ModeliAuta is loaded through the web service or the local loader, depending on
        ' PREKO_WEB_SERVISA. In both cases the result is merged into the cleared dsListaModela.
        If PREKO_WEB_SERVISA = True Then
            'Preko Web Servisa ako je na mreži
            Dim cr As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
            ws.PreAuthenticate = True
            ws.Credentials = cr
            ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
            dsListaModela.Merge(ws.XMLDataSet(1, SQLTabela, imeDataTabele, IMELISTMDB, TConnStr3))
        Else
            dsListaModela.Merge(DAcc.XMLDataSetLok(1, SQLTabela, imeDataTabele, IMELISTMDB, TConnStr3))
        End If
        Dim dMO As New DataView()
        With dMO
            .Table = dsListaModela.Tables("ModeliAuta")
            .AllowDelete = True
            .AllowEdit = True
            .AllowNew = True
            ' Str puts a leading space before positive numbers, for example "IdbMarke= 5 AND
            ' IdbTipa= 12", which the filter still parses. An id of -1 gives "IdbMarke=-1".
            .RowFilter = "IdbMarke=" & Str(PreslIdbMarke) & " AND IdbTipa=" & Str(PreslIdbTipa)
            .Sort = "Red_br"
        End With
        Dim TRTData As CurrencyManager = CType(BindingContext(dMO), CurrencyManager)
        Dim FRet
        ' Searches the filtered, Red_br-sorted view for the row whose Idb equals the article's
        ' model id. A result of -1 is treated as not found, and then nothing is copied.
        FRet = _findRowJedanPoJedan0(PreslIdbModela.ToString, "Idb", TRTData, dMO)
        If FRet <> -1 Then
            TRTData.Position = FRet
            Dim rddvModel As DataRowView = TRTData.Current
            RBTIP = rddvModel.Item("Red_br")
            PreslIme = rddvModel.Item("Naziv")
            PreslIdbModela = rddvModel.Item("Idb")
            Dim rddvR As DataRowView = RobaCM.Current
            ' OblikKaroserije is copied from the model in both branches, including DBNull.
            If IsDBNull(rddvR.Item("OblikKaroserije")) Then
                rddvR.Item("OblikKaroserije") = rddvModel.Item("OblikKaroserije")
            Else
                rddvR.Item("OblikKaroserije") = rddvModel.Item("OblikKaroserije")
            End If
            ' Rule for the numeric fields: an empty article field takes Val of the model value when
            ' the model has one. A filled field is overwritten only when the model has a value, so
            ' model values win whenever present.
            If IsDBNull(rddvR.Item("BrojVrata")) Then
                If Not IsDBNull(rddvModel.Item("BrojVrata")) Then rddvR.Item("BrojVrata") = Val(rddvModel.Item("BrojVrata"))
            Else
                If Not IsDBNull(rddvModel.Item("BrojVrata")) Then rddvR.Item("BrojVrata") = Val(rddvModel.Item("BrojVrata"))
            End If

            If IsDBNull(rddvR.Item("MjestaZaSjedenje")) Then
                If Not IsDBNull(rddvModel.Item("MjestaZaSjedenje")) Then rddvR.Item("MjestaZaSjedenje") = Val(rddvModel.Item("MjestaZaSjedenje"))
            Else
                If Not IsDBNull(rddvModel.Item("MjestaZaSjedenje")) Then rddvR.Item("MjestaZaSjedenje") = Val(rddvModel.Item("MjestaZaSjedenje"))
            End If

            If IsDBNull(rddvR.Item("Masa")) Then
                If Not IsDBNull(rddvModel.Item("Tezina")) Then rddvR.Item("Masa") = Val(rddvModel.Item("Tezina"))
            Else
                If Not IsDBNull(rddvModel.Item("Tezina")) Then rddvR.Item("Masa") = Val(rddvModel.Item("Tezina"))
            End If

            If IsDBNull(rddvR.Item("Snaga")) Then
                If Not IsDBNull(rddvModel.Item("Snaga")) Then rddvR.Item("Snaga") = Val(rddvModel.Item("Snaga"))
            Else
                If Not IsDBNull(rddvModel.Item("Snaga")) Then rddvR.Item("Snaga") = Val(rddvModel.Item("Snaga"))
            End If

            If IsDBNull(rddvR.Item("Obujam")) Then
                If Not IsDBNull(rddvModel.Item("Obujam")) Then rddvR.Item("Obujam") = Val(rddvModel.Item("Obujam"))
            Else
                If Not IsDBNull(rddvModel.Item("Obujam")) Then rddvR.Item("Obujam") = Val(rddvModel.Item("Obujam"))
            End If
            If IsDBNull(rddvR.Item("CO2")) Then
                If Not IsDBNull(rddvModel.Item("CO2")) Then rddvR.Item("CO2") = rddvModel.Item("CO2")
            Else
                If Not IsDBNull(rddvModel.Item("CO2")) Then rddvR.Item("CO2") = rddvModel.Item("CO2")
            End If
            ' Oprema and Opcija are overwritten only when the model has a value.
            If Not IsDBNull(rddvModel.Item("Oprema")) Then rddvR.Item("Oprema") = rddvModel.Item("Oprema")
            If Not IsDBNull(rddvModel.Item("Opcija")) Then rddvR.Item("Opcija") = rddvModel.Item("Opcija")
            If VRZ_AUTOSERVIS = True Then
                ' Gramaza always gets a value: Val of M49_31 when that field is present and
                ' numeric, otherwise 0.
                PreslGramaza = 0
                If Not IsDBNull(rddvModel.Item("M49_31")) Then
                    If IsNumeric(rddvModel.Item("M49_31")) Then PreslGramaza = Val(rddvModel.Item("M49_31")) Else PreslGramaza = 0
                Else
                    PreslGramaza = 0
                End If
                rddvR.Item("Gramaza") = PreslGramaza
            End If
            ' Runs after the CO2 copy above, so when M49_31 is present CO2 ends up as Val(M49_31)
            ' instead of the model's CO2.
            If IsDBNull(rddvR.Item("CO2")) Then
                If Not IsDBNull(rddvModel.Item("M49_31")) Then rddvR.Item("CO2") = Val(rddvModel.Item("M49_31"))
            Else
                If Not IsDBNull(rddvModel.Item("M49_31")) Then rddvR.Item("CO2") = Val(rddvModel.Item("M49_31"))
            End If


            ' Commits all copied fields on the current article row in one edit.
            rddvR.EndEdit()
        End If
    End Sub


    Private Sub chkSpremiSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpremiSort.CheckedChanged
    End Sub

    Private Sub C1TrueDBGrid1_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles C1TrueDBGrid1.BeforeColEdit
        ' Stores the current row position in TPosLA before a cell edit starts.
        TPosLA = RobaCM.Position
    End Sub

#Region "Kontrola"
    ''' <summary>
    ''' Replaces DBNull StopaPDV with 0 on every row of the view, with a status window open during
    ''' the loop.
    ''' </summary>
    Public Sub Kontrola()
        Dim drv As DataRowView
        Dim dr As DataRow
        Dim frmStat As New frmStatus
        frmStat.Show("Kontrola ..." & Chr(13) & "Pričekajte... ")
        For Each drv In RobaDV
            dr = drv.Row
            If IsDBNull(dr.Item("StopaPDV")) Then
                dr.Item("StopaPDV") = 0
                dr.EndEdit()
            End If
        Next
        frmStat.Close()
    End Sub
#End Region

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(RobaDV.RowFilter)
    End Sub

    ''' <summary>
    ''' Combines the grid's non-empty column filters into one string joined with " AND ". Each
    ''' column gives "{Roba.Field} like 'text*'", a prefix match.
    ''' </summary>
    Private Sub C1TrueDBGrid1_FilterChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.FilterChange
        Dim sb As StringBuilder = New StringBuilder()
        Dim tvc As C1.Win.C1TrueDBGrid.C1DataColumn
        For Each tvc In C1TrueDBGrid1.Columns
            If tvc.FilterText.Length > 0 Then
                If sb.Length > 0 Then sb.Append(" AND ")
                ' Single quotes in the filter text are doubled, so "O'B" on Naziv becomes
                ' "{Roba.Naziv} like 'O''B*'".
                sb.Append("{Roba." & tvc.DataField & "} like '" & tvc.FilterText.Replace("'", "''") & "*'")
            End If
        Next

        Dim credit
        credit = sb.ToString()
        ' A non-empty result gets a leading " AND " before it is stored in RPFilterStr, and no
        ' filters leave it empty.
        If credit <> "" Then credit = " AND " + credit
        RPFilterStr = credit
    End Sub

    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLayout.Click
        ' Toggles between the two layout files. RBLYT starts at 1 (RobListLyt.xml, loaded by Load),
        ' so the first click loads RobListLyt2.xml.
        If RBLYT = 1 Then LayOutFile = "RobListLyt2.xml" : LayoutPath = App_path() & "\" + LayOutFile : RBLYT = 2 Else LayOutFile = "RobListLyt.xml" : LayoutPath = App_path() & "\" + LayOutFile : RBLYT = 1

        ' The layout loads only if the file exists. RBLYT flips either way, so the next click
        ' tries the other file.
        If File.Exists(LayoutPath) Then C1TrueDBGrid1.LoadLayout(LayoutPath)
    End Sub

    Private Sub Button1_Click_4(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("sort je " & RobaDV.Sort)

    End Sub
End Class
