' Handles the grid actions of the goods form: per-warehouse stock columns, report opening by
' module, description and picture editing, numeric sorting and filtering. Values pass into and out
' of modal dialogs through ZDekl fields, which are read back after ShowDialog returns. The grid's
' RobaDV.RowFilter and the report formula TReportFormula are built side by side from psql,
' sqlDEMO_R, SUpit and their report counterparts, so the grid and the report select the same rows.
' IzrUk runs after each filter change, and the BRISIFILT flag tells FilterChange to skip the
' rebuild while filters are being cleared.
Imports System.Text

Partial Public Class frmRoba
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Clears the two selection settings before the warehouse picker opens. Afterwards it shows
   ''' TekKolUk, sets UKUPSTANJE, runs UpisiStanjeSaldo0 and moves the current column to TekKolUk,
   ''' and PrikaziKolone then decides which warehouse columns are visible.
   ''' </summary>
   Private Sub btnStanja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStanja.Click

      ZDekl.PRIKAZIZBSKL = 0
      ZDekl.ZTIPSKL = 0
      Dim frmIzbSkladista As New frmIzbSkladista
      frmIzbSkladista.ShowDialog()
      frmIzbSkladista.Dispose()

      C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKolUk").Visible = True
      UKUPSTANJE = True
      UpisiStanjeSaldo0()

      ' Col takes a position index, so the display column is looked up by name and its index in
      ' DisplayColumns is used.
      Dim dc = C1TrueDBGrid1.Splits(0).DisplayColumns("TekKolUk")
      C1TrueDBGrid1.Col = C1TrueDBGrid1.Splits(0).DisplayColumns.IndexOf(dc)

      PrikaziKolone()

   End Sub

   ''' <summary>
   ''' All fifty columns TekKol1 to TekKol50 are hidden first. When SAMOZBIRNO is 0 they stay
   ''' hidden; otherwise each column whose ZDekl.SkladOznaka flag is 1 is shown again, with the
   ''' warehouse name as its caption.
   ''' </summary>
   Sub PrikaziKolone()
      For k = 1 To 50
         Dim Skl = "TekKol" & k.ToString
         Dim Skl_a = k + 11
         C1TrueDBGrid1.Splits(0, 0).DisplayColumns(Skl).Visible = False

      Next

      If SAMOZBIRNO = 0 Then
      Else

         For k = 1 To 50
            Dim Skl = "TekKol" & k.ToString
            Dim Skl_a = k + 11
            Dim NazSkl = ""
            ' Find searches on SkladistaDV's sort key; for k = 3 it returns the position of the
            ' row keyed 3 or -1. On a match SkladistaCM moves to that row, so the current
            ' warehouse row changes as a side effect. With no match the caption becomes an empty
            ' string.
            Dim p = SkladistaDV.Find(k)
            If p > -1 Then
               SkladistaCM.Position = p
               Dim GRV As DataRowView = SkladistaCM.Current
               NazSkl = GRV("ImeSkl")
            End If
            ' A flag of 1 shows the column; any other value hides it.
            If ZDekl.SkladOznaka(k) = 1 Then
               C1TrueDBGrid1.Splits(0, 0).DisplayColumns(Skl).Visible = True
               C1TrueDBGrid1.Splits(0, 0).DisplayColumns(Skl).DataColumn.Caption = NazSkl
            Else
               C1TrueDBGrid1.Splits(0, 0).DisplayColumns(Skl).Visible = False
            End If
         Next
      End If

   End Sub

   Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Dim ColNumb = C1TrueDBGrid1.Col
      Dim SifTextBox1 = TextBox1.Text
      Dim SifraDolazna = C1TrueDBGrid1.Splits(0).DisplayColumns(ColNumb).DataColumn.DataField
      Dim Vidljiv = C1TrueDBGrid1.Splits(0, 0).DisplayColumns("TekKol1").Visible
      ' The column is hidden by its position 12 rather than by name.
      C1TrueDBGrid1.Splits(0, 0).DisplayColumns(12).Visible = False
   End Sub

   ''' <summary>
   ''' The file name is the base name plus the ListBox1 index plus one; index 0 with "Roba" gives
   ''' "Roba1.rpt". Trim is needed because Str puts a leading space before positive numbers.
   ''' </summary>
   Private Sub mnuOtvoriReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOtvoriReport.Click

      Try

         ZDekl.ImeReporta = "Roba"
         ZDekl.OBLIK = ListBox1.SelectedIndex + 1
         ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"

         Dim RepPath = TekPath
         If ZDekl.MREZNIREPORTI = True Then RepPath = ZDekl.MrezniReportiDir

         ' Modules 4 and 11, 5 and 6 each set their own base name and subfolder and build
         ' PunoImeReporta. For example, module 5 with index 1 gives RepPath\RobReporti\Robas2.rpt.
         ' For any other module PunoImeReporta is not set here and keeps its previous value.
         If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            ZDekl.ImeReporta = "Roban"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = RepPath + "\MatReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
         End If

         If ZDekl.TMODUL = 5 Then
            ZDekl.ImeReporta = "Robas"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = RepPath + "\RobReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
         End If

         If ZDekl.TMODUL = 6 Then
            ZDekl.ImeReporta = "Robap"
            ZDekl.ImeFajlReport = ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
            ZDekl.PunoImeReporta = RepPath + "\MaloprReporti\" + ZDekl.ImeReporta + Trim(Str(ZDekl.OBLIK)) + ".rpt"
         End If

         OtvoriReport(ZDekl.PunoImeReporta)

      Catch ex As Exception
         MessageBox.Show(ex.Message)
      End Try

   End Sub

   Private Sub ContextMenuStrip2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening


   End Sub

   ''' <summary>
   ''' The current row's Sifra, Naziv and Opis go to frmOpis through ZDekl fields, with DBNull
   ''' passed as an empty string. The edited text is written back into Opis and the row edit is
   ''' committed; unlike mnuSlika, no save to the data set happens here.
   ''' </summary>
   Private Sub mnuOpis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpis.Click

      Dim RobaRV As DataRowView = RobaCM.Current
      ZDekl.preslSpecOpis = RobaRV("Sifra")
      ZDekl.preslDokOpis = RobaRV("Naziv")
      ZDekl.preslOpis = ""
      If Not IsDBNull(RobaRV("Opis")) Then ZDekl.preslOpis = RobaRV("Opis")

      Dim frmOpis As New frmOpis
      frmOpis.ShowDialog()
      frmOpis.Dispose()

      RobaRV("Opis") = ZDekl.preslOpis
      RobaRV.EndEdit()

   End Sub

   Private Sub mnuSlika_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlika.Click

      If ZDekl.DEMO Then
         MsgBox("U demo verziji nedostupno")
         Exit Sub
      End If

      If ZDekl.TVERZIJA = 8 Or ZDekl.TVERZIJA = 4 Or ZDekl.TVERZIJA = 1 Then
         MsgBox("U ovoj verziji nedostupno")
         Exit Sub
      End If

      ' An empty view has no current row to edit, so the handler stops.
      If RobaDV.Count = 0 Then Exit Sub

      ' The position is saved before the dialog opens and restored afterwards, so the path lands
      ' on the row the dialog was opened for. It is restored again after SpremiDataSet so the grid
      ' stays on that row.
      Dim npos = RobaCM.Position
      Dim RobaRV As DataRowView = RobaCM.Current
      If Not IsDBNull(RobaRV("SlikaArtiklaPath")) Then
         ZDekl.preslSlikaArtiklaPath = RobaRV("SlikaArtiklaPath")
      Else
         ZDekl.preslSlikaArtiklaPath = ""
      End If

      Dim frmSlikaArtikla As New frmSlikaArtikla
      frmSlikaArtikla.ShowDialog()
      frmSlikaArtikla.Dispose()

      RobaCM.Position = npos
      RobaRV = RobaCM.Current
      RobaRV("SlikaArtiklaPath") = ZDekl.preslSlikaArtiklaPath
      RobaRV.EndEdit()
      SpremiDataSet()
      RobaCM.Position = npos

   End Sub

   Private Sub mnuSortNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortNum.Click

      If ZDekl.DEMO Then
         MsgBox("U demo verziji nedostupno")
         Exit Sub
      End If

      If ZDekl.TVERZIJA = 8 Or ZDekl.TVERZIJA = 4 Or ZDekl.TVERZIJA = 1 Then
         MsgBox("U ovoj verziji nedostupno")
         Exit Sub
      End If

      ' Each row in the view gets the current column's value copied into NumKol as a number, with
      ' non-numeric values set to 0. Sorting on NumKol then orders text in numeric order, so "10"
      ' sorts after "9" instead of before "2".
      Dim ColNumb = C1TrueDBGrid1.Col
      Dim fld = C1TrueDBGrid1.Splits(0).DisplayColumns(ColNumb).DataColumn.DataField
      Dim RadnikRV As DataRowView
      Dim Radnik As DataRow
      For Each RadnikRV In RobaDV
         Radnik = RadnikRV.Row
         If IsNumeric(Radnik(fld)) Then
            Radnik("NumKol") = Val(Radnik(fld))
         Else
            Radnik("NumKol") = 0
         End If
         Radnik.EndEdit()
      Next
      RobaDV.Sort = "NumKol"
      ZDekl.HeadClickField = "NumKol"

   End Sub

   Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

   End Sub

   Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click

      ' Adds the condition "GTekKol < 0" in both DataView syntax and report syntax, so the grid
      ' and the report both keep only rows with a negative value in that column.
      SUpit = " AND " + ZDekl.GTekKol + "<0"
      SUpitRP = " AND {Roba." + ZDekl.GTekKol + "}<0"

      RobaDV.RowFilter = psql + sqlDEMO_R + SUpit
      TReportFormula = psqlRP + RPFilterStr + sqlDEMO_RP + SUpitRP
      IzrUk()

   End Sub

   Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

   End Sub

   Private Sub mnuUrediTablicu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUrediTablicu.Click

      ' With On Error Resume Next, a failing step does not stop the steps after it.
      On Error Resume Next

      If ZDekl.DEMO Then
         MsgBox("U demo verziji nedostupno")
         Exit Sub
      End If

      If ZDekl.TVERZIJA = 8 Or ZDekl.TVERZIJA = 4 Or ZDekl.TVERZIJA = 1 Then
         MsgBox("U ovoj verziji nedostupno")
         Exit Sub
      End If

      LayOutFile = "RobaLyt.xml"
      ZDekl.LayoutPath = App_path() & "\" & LayOutFile

      ' The grid layout is saved to RobaLyt.xml in the application folder before the table editor
      ' opens and is loaded again afterwards, so column settings survive the edit.
      C1TrueDBGrid1.SaveLayout(ZDekl.LayoutPath)

      SpremiVidKolone()
      ZDekl.UrImeTable = "Roba"
      ZDekl.UrImeBaze = IMELISTMDB
      Dim FrmUredTab As New frmUredTab
      FrmUredTab.ShowDialog()
      FrmUredTab.Dispose()
      C1TrueDBGrid1.LoadLayout(ZDekl.LayoutPath)

   End Sub

   ''' <summary>
   ''' Entries 0 to 100 of VidKolone are cleared and entry 0 is set to 1. Unless VRZ_AUTOSERVIS is
   ''' set, entries 20 to 31 are set to 2.
   ''' </summary>
   Sub SpremiVidKolone()
      For i = 0 To 100 : ZDekl.VidKolone(i) = 0 : Next

      ZDekl.VidKolone(0) = 1

      If ZDekl.VRZ_AUTOSERVIS = False Then
         ZDekl.VidKolone(20) = 2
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
      End If

   End Sub

   Private Sub btnIzdvajanje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzdvajanje.Click

      ' The radio selection is reset to rbtSvi and the filter is rebuilt without the column
      ' filters. The button caption decides the direction: "Izdvajanje" turns on the filter bar,
      ' and any other caption turns it off and clears every filter string and column filter text.
      rbtSvi.Checked = True
      RobaDV.RowFilter = psql + sqlDEMO_R + SUpit
      TReportFormula = psqlRP + sqlDEMO_RP + SUpitRP
      IzrUk()

      If btnIzdvajanje.Text = "Izdvajanje" Then
         btnIzdvajanje.Text = "Izdvajanje ++"
         C1TrueDBGrid1.AllowAddNew = False
         C1TrueDBGrid1.FilterBar = True
         C1TrueDBGrid1.AllowFilter = True
         TextBox1.Visible = False
         Panel1.Visible = True
         btnStanja.Visible = False
         C1TrueDBGrid1.AllowSort = True
         C1TrueDBGrid1.Focus()
      Else
         btnIzdvajanje.Text = "Izdvajanje"
         C1TrueDBGrid1.FilterBar = False
         C1TrueDBGrid1.AllowFilter = False
         TextBox1.Visible = True
         Panel1.Visible = False
         btnStanja.Visible = True
         C1TrueDBGrid1.AllowSort = True
         RobaDV.RowFilter = ""
         RPFilterStr = ""
         FilterStr = ""
         IzbrisiFiltere()
         C1TrueDBGrid1.Focus()
      End If


   End Sub

   Sub IzbrisiFiltere()
      Dim sb As New StringBuilder
      Dim col As C1.Win.C1TrueDBGrid.C1DataColumn
      For Each col In C1TrueDBGrid1.Columns
         ' The flag is set before each FilterText change so that FilterChange returns early
         ' instead of rebuilding the filter strings from columns that are only partly cleared.
         BRISIFILT = True
         col.FilterText = ""
      Next

   End Sub

   ''' <summary>
   ''' Builds the report condition "{Roba.field} like 'text*'" and the DataView condition "field
   ''' like 'text*'" from every column with filter text, joined by AND. Each result gets a leading "
   ''' AND "; a Naziv filter "ab" gives " AND {Roba.Naziv} like 'ab*'". RobaDV.RowFilter is not set
   ''' in this handler.
   ''' </summary>
   Private Sub C1TrueDBGrid1_FilterChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.FilterChange


      If BRISIFILT = True Then
         BRISIFILT = False : Exit Sub
      End If

      Dim sb As New StringBuilder

      Dim sbR As New StringBuilder

      Dim col As C1.Win.C1TrueDBGrid.C1DataColumn
      For Each col In C1TrueDBGrid1.Columns
         If col.FilterText.Length > 0 Then
            If sb.Length > 0 Then sb.Append(" AND ")
            sb.Append("{Roba." & col.DataField & "} like '" & col.FilterText & "*'")
            If sbR.Length > 0 Then sbR.Append(" AND ")
            sbR.Append(col.DataField & " like '" & col.FilterText & "*'")
         End If
      Next

      Dim RF = sb.ToString
      If RF <> "" Then RF = " AND " + RF

      RPFilterStr = RF

      Dim F = sbR.ToString
      If F <> "" Then F = " AND " + F

      FilterStr = F

      TReportFormula = psqlRP + RPFilterStr

      IzrUk()

   End Sub

End Class
