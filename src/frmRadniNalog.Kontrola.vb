' Drives the editable grid bound to RadniNaloziDV and the totals shown around it. As the cursor
' moves, RowColChange locks Sifra on rows that already hold a code and unlocks it on blank rows,
' and it can append a row when MOZEDODAJ is set. Change shows the Table3 lookup while a code or
' name is typed, and KontrolaSifre copies a matched RobaDV item into Dekl/ZDekl, flagging a
' rejected code through ZDekl.PONISTI. IzrUk fills the shared totals UkVr, UkNormVrijed and
' UkIzdNormVr, which SpremiListRadNal then writes, so IzrUk must run first.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid
Imports System.Windows.Forms

Partial Public Class frmRadniNalog
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Runs on every cursor move. It first hides a visible lookup table and calls
	''' UpisiPraznineURed, then settles row appending, the Sifra lock and the marquee style for the
	''' new cell.
	''' </summary>
	Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange
		Dim K, I, TKol, TKolona, ukol
		Try
			If Table3.Visible = True Then
				Table3.Visible = False
				UpisiPraznineURed()
			End If
			TKolona = C1TrueDBGrid1.Col
			TKol = C1TrueDBGrid1.Columns.Item(TKolona).datafield
			I = RadniNaloziDV.Count
			K = C1TrueDBGrid1.Row
			' Row equal to the view count means the cursor sits on the new-row line past the data;
			' with 3 rows that is Row 3. btnDodaj_Click is reached only while MOZEDODAJ is true.
			If (K = I) And (MOZEDODAJ = True) Then
				btnDodaj_Click(sender, e)
				C1TrueDBGrid1.LeftCol = 0
				Exit Sub
			ElseIf C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
				C1TrueDBGrid1.LeftCol = 0
				C1TrueDBGrid1.Col = 1
				C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
				C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
				Exit Sub
			ElseIf TKol = "Sifra" Then
				ukol = C1TrueDBGrid1.Columns("Sifra").Text
				If (C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent) Then
					C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
					C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
				Else
					If ukol <> "" Then
						C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
						C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
					Else
						C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
						C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
					End If
				End If
			ElseIf TKol = "Naziv" Then
				C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Naziv").Locked = False
			Else
				ukol = C1TrueDBGrid1.Columns("Sifra").Text
				If Trim(ukol) <> "" Then
					C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = True
					C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
				Else
					C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
					C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
				End If
			End If
			' This block runs after the column branches and resets the marquee from the current
			' column's lock state, overriding the styles set above. With no rows at all, add-new
			' is switched off and no marquee is drawn.
			If RadniNaloziDV.Count > 0 Then
				If C1TrueDBGrid1.Splits(0, 0).DisplayColumns.Item(TKol).locked = True Then
					C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
				Else
					C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
				End If
				C1TrueDBGrid1.AllowAddNew = True
			Else
				C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.NoMarquee
				C1TrueDBGrid1.AllowAddNew = False
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub
	''' <summary>
	''' Deletes the current row after a Yes/No confirmation. It does nothing while a new row is
	''' pending or the view is empty.
	''' </summary>
	Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click
		Try
			Dim tDRV As DataRowView
			Dim drv As DataRowView
			Dim dRow As DataRow
			Dim TPP
			If C1TrueDBGrid1.AddNewMode = AddNewModeEnum.AddNewCurrent Then
				C1TrueDBGrid1.Focus()
				Exit Sub
			End If
			If RadniNaloziDV.Count = 0 Then
				C1TrueDBGrid1.Focus()
				Exit Sub
			End If
			If MessageBox.Show("Brišete redak?" & Chr(13) & _
			"Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
				Exit Sub
			End If
			drv = RadniNaloziCM.Current
			' MOZEDODAJ is cleared so that a cursor move caused by the deletion does not reach the
			' btnDodaj_Click branch of RowColChange.
			MOZEDODAJ = False
			drv.Delete()
			TPP = 1
			' Renumbers Rb in view order from 1; after deleting the second of rows 1, 2, 3, the
			' remaining rows become 1 and 2.
			For Each tDRV In RadniNaloziDV
				dRow = tDRV.Row
				dRow("Rb") = TPP
				dRow.EndEdit()
				TPP = TPP + 1
			Next
			MOZEDODAJ = False
			If RadniNaloziDV.Count = 0 Then C1TrueDBGrid1.Col = 0
			' Totals are recomputed because the deleted row no longer counts.
			IzrUk()
			C1TrueDBGrid1.Focus()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub
	''' <summary>
	''' Finds TValue through RobaDV.Find, which matches against the view's sort key, and copies the
	''' item's fields into Dekl and ZDekl. PONISTI ends true for an unknown code, an item with
	''' RobUsl 0, an item with Normativ 1, or a lookup error. It ends false for an accepted or blank
	''' code.
	''' </summary>
	Private Sub KontrolaSifre(ByVal TValue)
		Try
			Dim FPOS
			If Trim(TValue) <> "" Then
				Try
					FPOS = -1
					FPOS = RobaDV.Find(TValue)
					If FPOS > -1 Then
						Dekl.preslSifra = RobaDV.Item(FPOS).Item("Sifra")
						Dekl.preslNaziv = RobaDV.Item(FPOS).Item("Naziv")
						Dekl.preslArtikl = RobaDV.Item(FPOS).Item("Artikl")
						Dekl.preslSpec = RobaDV.Item(FPOS).Item("Spec")
						Dekl.preslJed_mj = RobaDV.Item(FPOS).Item("Jed_mj")
						Dekl.preslBarKod = RobaDV.Item(FPOS).Item("BarKod")
						Dekl.preslPC = RobaDV.Item(FPOS).Item("PC")
						Dekl.preslPCVal = RobaDV.Item(FPOS).Item("PCval")
						Dekl.preslProizvodac = RobaDV.Item(FPOS).Item("Proizvodac")
						Dekl.preslMjera = RobaDV.Item(FPOS).Item("Mjera")
						' A zero Mjera is stored as 1, so preslMjera is never 0 for a found item.
						If Dekl.preslMjera = 0 Then
							Dekl.preslMjera = 1
						End If
						Dekl.preslTipPoreza = RobaDV.Item(FPOS).Item("TipPoreza")
						Dekl.preslPCsaPDV = RobaDV.Item(FPOS).Item("PCsaPDV")
						Dekl.preslStopaPDV = RobaDV.Item(FPOS).Item("StopaPDV")
						Dekl.preslMinKol = RobaDV.Item(FPOS).Item("MinKol")
						Dekl.PreslSifraGrupe = RobaDV.Item(FPOS).Item("SifraGrupe")
						ZDekl.preslRobUsl = RobaDV.Item(FPOS).Item("RobUsl")
						ZDekl.preslNormativ = RobaDV.Item(FPOS).Item("Normativ")
						ZDekl.PONISTI = False
						' All fields are copied before these checks, so a rejected item still
						' leaves its values in Dekl and ZDekl.
						If RobaDV.Item(FPOS).Item("RobUsl") = 0 Then
							MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za uslugu " + Dekl.preslNaziv + ".")
							ZDekl.PONISTI = True
							Exit Sub
						ElseIf RobaDV.Item(FPOS).Item("Normativ") = 1 Then
							MsgBox("Šifra " + Dekl.preslSifra + " je upotrebljena za složeni artikal " + Dekl.preslNaziv + ".")
							ZDekl.PONISTI = True
							Exit Sub
						End If
					Else

						MsgBox("Šifre " + TValue + " nema u listi artikala")
						ZDekl.PONISTI = True
						Exit Sub
					End If
				Catch ex As Exception
					ZDekl.PONISTI = True
					MessageBox.Show(ex.Message)
				End Try
			Else
				ZDekl.PONISTI = False
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub
	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
		C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Sifra").Locked = False
	End Sub
	''' <summary>
	''' Confirmation is asked only when rows exist. The data set is saved and RadniNalozi reloaded
	''' before the deletions, so they apply to the freshly loaded rows.
	''' </summary>
	Private Sub btnBrisiretke_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisiretke.Click
		C1TrueDBGrid1.EditActive = False
		If RadniNaloziDV.Count > 0 Then
			If MessageBox.Show("Želite li obrisati sve retke u radnom nalogu?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
				C1TrueDBGrid1.Focus()
				Exit Sub
			End If
		End If
		SpremiDataSet()
		Funkcije.RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
		' The upper bound is evaluated once, so the loop runs once per row present at the start,
		' and each pass deletes whichever row is current.
		For TPP As Integer = 0 To RadniNaloziDV.Count - 1
			Dim drv As DataRowView = RadniNaloziCM.Current
			drv.Delete()
		Next
		IzrUk()
		C1TrueDBGrid1.Col = 0
		C1TrueDBGrid1.Focus()
	End Sub
	''' <summary>
	''' While a Sifra or Naziv cell is edited, RobaDV3 is sorted by that column and RobaCM3 moves to
	''' the position returned by NadjiPozDVLike. Table3 is shown only for non-empty text with a
	''' match.
	''' </summary>
	Private Sub C1TrueDBGrid1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Change
		Dim tcol, tval, tkol, tpoz
		tcol = C1TrueDBGrid1.Col
		tkol = C1TrueDBGrid1.Columns.Item(tcol).datafield
		If tkol = "Sifra" Then
			RobaDV3.Sort = "Sifra"
			tval = C1TrueDBGrid1.Columns("Sifra").Text
			tpoz = -1
			tpoz = Funkcije.NadjiPozDVLike(RobaDV3, tkol, tval)
			If tpoz > -1 Then
				If tval = "" Then
					Table3.Visible = False
				Else
					Table3.Visible = True
					RobaCM3.Position = tpoz
				End If
			Else
				Table3.Visible = False
			End If
		End If
		If tkol = "Naziv" Then
			RobaDV3.Sort = "Naziv"
			tval = C1TrueDBGrid1.Columns("Naziv").Text
			tpoz = -1
			tpoz = Funkcije.NadjiPozDVLike(RobaDV3, tkol, tval)
			If tpoz > -1 Then
				If tval = "" Then
					Table3.Visible = False
				Else
					Table3.Visible = True
					RobaCM3.Position = tpoz
				End If
			Else
				Table3.Visible = False
			End If
		End If
	End Sub
	Public Sub Izracunaj(ByVal tDrv As DataRowView)
		On Error Resume Next
		Dim Kolicina As Double = tDrv.Item("Kolicina")
	End Sub
	''' <summary>
	''' Saves the data set and reloads RadniNalozi from the database.
	''' </summary>
	Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
		SpremiDataSet()
		Funkcije.RefreshTable(dsRadniNalog, "RadniNalozi", TConnStr2, ZDekl.IMEMDB, StrSQLP(2))
		C1TrueDBGrid1.Focus()
	End Sub
	''' <summary>
	''' Returns 1 when some row has a null or blank Naziv and 0 otherwise. KON holds that row's
	''' Counter and is used to move the cursor to it. If an exception is thrown, nothing is assigned
	''' and the result is Nothing.
	''' </summary>
	Public Function Kontrola()
		Dim I, KON, KOL, V
		Try
			KONTR = 0
			KOL = 0
			KON = -1
			For Each drv1 As DataRowView In RadniNaloziDV
				V = drv1.Item("Naziv")
				If IsDBNull(V) = True Then
					V = ""
				End If
				If Trim(V) = "" Then
					KON = drv1.Item("Counter")
					KOL = 1
					Exit For
				End If
			Next
			' When the blank row's Counter is null, KON becomes -2 so the block below is skipped.
			' The cursor instead goes to the last row of the table's default view.
			If IsDBNull(KON) = True Then
				MsgBox("Dodali ste prazan red." & Chr(13) & _
				"Upišite podatke ili obrišite " & _
				" red.")
				KON = -2
				RadniNaloziCM.Position = dsRadniNalog.Tables("RadniNalozi").DefaultView.Count - 1
				C1TrueDBGrid1.Col = 1
				C1TrueDBGrid1.Focus()
			End If
			If KON > -1 Then
				If KOL = 1 Then
					MsgBox("Niste upisali opis." & Chr(13) & _
					"Obrišite red ili upišite opis.")
					C1TrueDBGrid1.Col = 1
				End If
				' The row is found again by its Counter value, so this works whatever the current
				' sort order is.
				Funkcije._findRowJedanPoJedan0(KON, "Counter", RadniNaloziCM, RadniNaloziDV)
				C1TrueDBGrid1.Select()
			End If
			V = txtDatum.Text
			Kontrola = KOL
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
		Exit Function
	End Function
	''' <summary>
	''' Writes the date, status and totals into the ListRadNal row whose Idb equals ZDekl.IDB. It
	''' uses the module totals as IzrUk last left them.
	''' </summary>
	Private Sub SpremiListRadNal()
		Dim drv0 As DataRowView
		Dim RAZLOOD
		Try
			TekPozListRadNal = Funkcije._findRowJedanPoJedan0(ZDekl.IDB.ToString(), "Idb", ListRadNalCM, ListRadNalDV) 'trenutna pozicija
			ListRadNalCM.Position = TekPozListRadNal
			drv0 = ListRadNalCM.Current
			drv0.Item("Datum") = DateValue(txtDatum.Text).ToShortDateString
			If chkZavrsen.Checked = True Then
				drv0.Item("Status") = "x"
			Else
				drv0.Item("Status") = " "
			End If
			drv0.Item("UkNormVr") = UkNormVrijed
			drv0.Item("UkIzdNormVr") = UkIzdNormVr
			drv0.Item("UkVr") = UkVr
			' The difference goes to exactly one of the two columns, with the other set to 0.
			' UkIzdNormVr 100 and UkVr 120 give -20, so OdstPlus 20 and OdstMinus 0. The values
			' reversed give OdstMinus 20 and OdstPlus 0.
			RAZLOOD = UkIzdNormVr - UkVr
			If RAZLOOD >= 0 Then
				drv0.Item("OdstMinus") = RAZLOOD
				drv0.Item("OdstPlus") = 0
			Else
				drv0.Item("OdstPlus") = -RAZLOOD
				drv0.Item("OdstMinus") = 0
			End If
			drv0.Item("DodTekst") = Dekl.preslDodTekst
			drv0.EndEdit()
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try
	End Sub
	Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
		' Up and Down are swallowed so the arrow keys do not change the date.
		If e.KeyCode = System.Windows.Forms.Keys.Down Or e.KeyCode = System.Windows.Forms.Keys.Up Then
			e.Handled = True
		End If
	End Sub

	Private Sub txtDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.ValueChanged
	End Sub
	''' <summary>
	''' Sums Vrijednost, NormVrijed and IzdNormVr over every visible row into the shared totals. It
	''' then derives two averages of UkVr and shows all results formatted as Standard.
	''' </summary>
	Private Sub IzrUk()
		Dim DV0 As DataView
		Dim drv0 As DataRowView
		Dim drv As DataRowView
		Dim dRow As DataRow
		Try
			ListRadNalCM.Position = TekPozListRadNal
			drv = ListRadNalCM.Current
			TBrKomIzd = drv.Item("BrKomIzd")
			DV0 = RadniNaloziDV
			Dim P, PVR
			UkVr = 0
			UkNormVrijed = 0
			UkIzdNormVr = 0
			For Each drv0 In DV0
				dRow = drv0.Row
				UkVr = UkVr + dRow.Item("Vrijednost")
				UkNormVrijed = UkNormVrijed + dRow.Item("NormVrijed")
				UkIzdNormVr = UkIzdNormVr + dRow.Item("IzdNormVr")
			Next
			' The first average divides by BrKomIzd from the current ListRadNal row; UkVr 500 with
			' BrKomIzd 4 gives 125. A value of 0 or less shows 0.
			If TBrKomIzd > 0 Then
				P = UkVr / TBrKomIzd
			Else
				P = 0
			End If
			lblProsCijena.Text = Format(P, "Standard")
			PVR = 0
			' An empty piece count is filled with 1. Val reads only leading digits, so text such
			' as "abc" gives 0 and the average shows 0.
			If txtBrojKomada.Text = "" Then txtBrojKomada.Text = "1"
			PVR = Val(txtBrojKomada.Text)
			If PVR > 0 Then
				P = UkVr / PVR
			Else
				P = 0
			End If
			lblProsCenaIzd.Text = Format(P, "Standard")
			lblVr.Text = Format(UkVr, "Standard")
			lblNormVr.Text = Format(UkNormVrijed, "Standard")
			lblIzdNormVr.Text = Format(UkIzdNormVr, "Standard")
			' The label shows UkVr minus UkIzdNormVr, the opposite sign of RAZLOOD in
			' SpremiListRadNal.
			lblOdst.Text = Format(UkVr - UkIzdNormVr, "Standard")
		Catch ex As Exception
			MessageBox.Show(ex.Message)
		End Try

	End Sub

End Class
