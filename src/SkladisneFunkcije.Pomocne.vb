' Helpers for stock documents kept in DataTables and DataViews bound to forms. The NV routine
' walks the header view in RbTK order, narrows the detail view to each header's IDB and Tip, and
' writes the summed NV back according to Tip. The copy routine uses a view sorted by Sifra as a
' lookup to choose which source rows go into the target table. Both routines change the Sort or
' RowFilter of the views passed in and put the saved values back at the end. Shared settings and
' counters live in ZDekl.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Partial Module SkladisneFunkcije
	''' <summary>
	''' Deletes every row of the table whose Sifra matches. The view's row count is read once before
	''' the loop. Each pass deletes the row the form's CurrencyManager currently points at, and
	''' deleted rows drop out of the filtered view. AcceptChanges then commits the deletions.
	''' </summary>
	Public Sub BrisiTabluNivelacija(ByVal TTableNiv As Object, ByVal TSifra As Object, ByVal TF As Object)
		On Error Resume Next
		Dim MCBr As CurrencyManager
		Dim oDvBrNiv As Object = New DataView
		Dim i, X


		oDvBrNiv.Table = TTableNiv
		' Sifra is compared as a quoted string literal inside the filter expression.
		oDvBrNiv.RowFilter = "Sifra='" + TSifra + "'"

		MCBr = TF.BindingContext(oDvBrNiv)
		Dim odCurMbr As DataRowView
		X = oDvBrNiv.Count
		For i = 0 To oDvBrNiv.Count - 1

			odCurMbr = MCBr.Current

			odCurMbr.Delete()
		Next i
		TTableNiv.AcceptChanges()
	End Sub

	''' <summary>
	''' Sums the detail NV for each header row and stores it in NV, UlIznNV or Marza, depending on
	''' Tip. Each processed header is marked with Obrc = "X", and the status form shows progress as
	''' done/total.
	''' </summary>
	Public Sub IzracunajIUpisiNV(ByVal TTKDV As Object, ByVal TDSDV As Object)

		On Error Resume Next
		Dim frmS As New frmStatus
		frmS.Show("Računam i upisujem nabavne vrednosti ..." & Chr(13) & "Pričekajte... ")
		Dim Br, IdB, BrM, SF, SS, U, R, PP, Uk, P, SaldoN, SaldoP, protr, BrRSt, BrRStr
		Dim Jm, sifra
		Dim odCurMbR As DataRowView
		Dim odCurMbrr As DataRowView
		Dim Q1, Q2
		Dim nr As Object
		Dim Sort1, SortR1, Filter1, FilterR1
		Dim odRowV As DataRow
		Dim odRowVr As DataRow
		' The caller's Sort and RowFilter on both views are saved here and put back after the
		' loop.
		Sort1 = TDSDV.Sort
		FilterR1 = TDSDV.RowFilter
		Filter1 = TTKDV.RowFilter
		SortR1 = TTKDV.Sort
		TTKDV.Sort = "RbTK"
		TTKDV.RowFilter = ""
		nr = TTKDV.count
		BrRSt = TTKDV.Count
		Br = 0

		For Each odCurMbR In TTKDV

			odRowV = odCurMbR.Row

			IdB = odRowV("IDB")
			BrM = odRowV("Tip")
			U = 0
			' Narrows the detail view to rows of the same document (IDB) and the same Tip.
			TDSDV.RowFilter = "IDB=" & Str(IdB) & " AND Tip=" & BrM.ToString()

			If BrM = 5 Or BrM = 6 Or BrM = 8 Or BrM = 14 Or BrM = 2 Or BrM = 23 Or BrM = 18 Or BrM = 25 Then
				For Each odCurMbrr In TDSDV

					odRowVr = odCurMbrr.Row
					U = U + odRowVr("NV")

				Next odCurMbrr

				If BrM = 5 Or BrM = 23 Then
					odRowV("NV") = U
					' For example, detail NV values of 30 and 20 give U = 50, and a PVBPDV of 80
					' gives Marza = 30. Format "Fixed" rounds to two decimals.
					odRowV("Marza") = CDbl(Format(odCurMbR("PVBPDV") - U, "Fixed"))
				End If

				If BrM = 6 Then
					' In modules 4 and 11 the NV is kept positive; in other modules it is stored
					' negated.
					If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
						odRowV("NV") = U
					Else
						odRowV("NV") = -U
					End If
					odRowV("UlIznNV") = 0
					' Works out to PVBPDV + U. With PVBPDV 80 and U 50 this gives 130.
					odRowV("Marza") = -1 * CDbl(Format(-1 * odCurMbR("PVBPDV") - U, "Fixed"))
				End If
				If BrM = 14 Or BrM = 2 Or BrM = 25 Then
					odRowV("UlIznNV") = -U
				End If
				If BrM = 8 Then
					If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
						odRowV("NV") = U
					Else
						odRowV("NV") = 0
					End If
					' For Tip 8, UlIznNV is filled only when it is still zero, so a value already
					' there is left alone.
					If odRowV("UlIznNV") = 0 Then
						odCurMbR("UlIznNV") = -U
					End If
				End If
			End If


			' Tip 6 also passes this block. Its UlIznNV, set to 0 above, is overwritten here with
			' the positive sum.
			If BrM = 1 Or BrM = 0 Or BrM = 6 Or BrM = 17 Or BrM = 21 Then
				U = 0
				For Each odCurMbrr In TDSDV

					odRowVr = odCurMbrr.Row
					U = U + odRowVr("NV")

				Next odCurMbrr
				odRowV("UlIznNV") = U
			End If

			odRowV("Obrc") = "X"
			odRowV.EndEdit()
			Br = Br + 1
			frmS.Show("Računam i upisujem nabavne vrednosti ..." & Chr(13) & "Pričekajte...  " & Chr(13) & Br.ToString + "/" + BrRSt.ToString)

		Next odCurMbR
		frmS.Close()
		TTKDV.RowFilter = Filter1
		TTKDV.Sort = SortR1
		TDSDV.Sort = Sort1
		TDSDV.RowFilter = FilterR1

	End Sub

	''' <summary>
	''' Makes sure the Postava table carries the firm name. If the table is empty, a new row is
	''' created and added. Otherwise the row at the form's current position is updated.
	''' </summary>
	Public Sub spremiPostavu(ByVal tform As Object, ByVal tds As Object)
		Dim n
		Dim radNovi As DataRow
		Dim oDvp As New DataView
		oDvp.Table = tds.Tables("Postava")
		Dim MCBp As CurrencyManager
		Dim odCurMbp As DataRowView
		MCBp = tform.BindingContext(tds.Tables("Postava"))
		If oDvp.Count = 0 Then
			n = True
			radNovi = tds.Tables("Postava").NewRow

		Else
			n = False
			odCurMbp = MCBp.Current
			radNovi = odCurMbp.Row
		End If
		radNovi("ImeFirme") = ZDekl.ime_firme
		If n = True Then tds.Tables("Postava").Rows.Add(radNovi)
		radNovi.EndEdit()


	End Sub
	''' <summary>
	''' Builds per-warehouse column names; for example, warehouse 3 gives "TekKol3", "TekSaldN3" and
	''' "TekSaldP3".
	''' </summary>
	Public Sub OdrediGTekKol(ByVal TSklBroj As Object)

		'PROGON Varijabli:9
		ZDekl.GTekKol = "TekKol" & TSklBroj.ToString
		ZDekl.GTekSaldN = "TekSaldN" & TSklBroj.ToString
		ZDekl.GTekSaldP = "TekSaldP" & TSklBroj.ToString

	End Sub
	''' <summary>
	''' Copies, field by field, each source row whose Sifra is found in TDsDV into OdrTable.
	''' </summary>
	Public Sub PridodajretkeiIzJedneTableUDrugu(ByVal IzvTable As Object, ByVal OdrTable As Object, ByVal TIDB As Object, ByVal TDsDV As Object)

		Dim SortF1 As Object
		Dim BrSifr, odCurMbR As DataRowView
		Dim odRowV As DataRow
		Dim odRowVr As DataRow

		SortF1 = TDsDV.sort

		Dim odDV As New DataView
		Dim odDVrez As New DataView

		odDV.Table = IzvTable
		odDVrez.Table = OdrTable

		Dim Datum As Date, sfr As Object, BrRed1 As Object
		'imamo sort po sifri ali i ograniceno sa idb
		ZDekl.brkrk = 1

		'Stavljam novu rutinu punjenja PPOR progon filtra...
		For Each odCurMbR In odDV

			odRowV = odCurMbR.Row
			sfr = odRowV("Sifra")
			' Find searches on the sort key, so the view must be sorted by Sifra before the
			' lookup.
			TDsDV.sort = "Sifra"

			' Find returns -1 when no row has this Sifra, and such source rows are skipped.
			BrRed1 = TDsDV.Find(sfr)

			If BrRed1 > -1 Then

				odRowVr = OdrTable.NewRow

				odRowVr("Tip") = odRowV("Tip")
				odRowVr("Idb") = odRowV("Idb")
				odRowVr("IdbZPCDok") = odRowV("IdbZPCDok")
				odRowVr("Ids") = odRowV("Ids")
				odRowVr("Red_br") = odRowV("Red_br")
				odRowVr("Rb") = odRowV("Rb")
				odRowVr("BrSkl") = odRowV("BrSkl")
				odRowVr("Tip") = odRowV("Tip")
				odRowVr("RbTK") = odRowV("RbTK")
				odRowVr("Firma") = odRowV("Firma")
				' The date is stored as a short date string in the current culture.
				odRowVr("Datum") = DateValue(odRowV("Datum")).ToShortDateString
				odRowVr("Sadrzaj") = odRowV("Sadrzaj")
				odRowVr("Sifra") = odRowV("Sifra")
				odRowVr("Naziv") = odRowV("Naziv")
				odRowVr("BarKod") = odRowV("BarKod")
				odRowVr("Artikl") = odRowV("Artikl")
				odRowVr("Spec") = odRowV("Spec")
				odRowVr("SifraGrupe") = odRowV("SifraGrupe")
				odRowVr("Jed_mj") = odRowV("Jed_mj")
				odRowVr("StopaPDV") = odRowV("StopaPDV")
				odRowVr("Mjera") = odRowV("Mjera")
				odRowVr("Kolicina") = odRowV("Kolicina")
				odRowVr("Jed_cj") = odRowV("Jed_cj")
				odRowVr("Jed_cjVal") = odRowV("Jed_cjVal")
				odRowVr("NC") = odRowV("NC")
				odRowVr("RabatPost") = odRowV("RabatPost")
				odRowVr("Vrednost") = odRowV("Vrednost")
				odRowVr("VrednostVal") = odRowV("VrednostVal")
				odRowVr("ZavTrPost") = odRowV("ZavTrPost")
				odRowVr("ZavTrIzn") = odRowV("ZavTrIzn")
				odRowVr("NV") = odRowV("NV")
				odRowVr("MarzaPost") = odRowV("MarzaPost")
				odRowVr("MarzaIzn") = odRowV("MarzaIzn")
				odRowVr("PC") = odRowV("PC")
				odRowVr("PV") = odRowV("PV")
				odRowVr("PDV") = odRowV("PDV")
				odRowVr("PVSaPDV") = odRowV("PVSaPDV")
				odRowVr("NSaldo") = odRowV("NSaldo")
				odRowVr("PSaldo") = odRowV("PSaldo")
				odRowVr("Ulaz") = odRowV("Ulaz")
				odRowVr("Izlaz") = odRowV("Izlaz")
				odRowVr("Stanje") = odRowV("Stanje")
				odRowVr("PocPC") = odRowV("PocPC")
				odRowVr("PocStanje") = odRowV("PocStanje")
				odRowVr("IdbZPC") = odRowV("IdbZPC")
				odRowVr("NazivPartnera") = odRowV("NazivPartnera")
				odRowVr("SifraPartnera") = odRowV("SifraPartnera")
				odRowVr("IDPartn") = odRowV("IDPartn")
				odRowVr("StJed_cj") = odRowV("StJed_cj")
				odRowVr("StIznos") = odRowV("StIznos")
				odRowVr("NovJed_cj") = odRowV("NovJed_cj")
				odRowVr("NovIznos") = odRowV("NovIznos")
				odRowVr("Povisenje") = odRowV("Povisenje")
				odRowVr("Snizenje") = odRowV("Snizenje")
				odRowVr("DugujeN") = odRowV("DugujeN")
				odRowVr("DugujeP") = odRowV("DugujeP")
				odRowVr("PotrazujeN") = odRowV("PotrazujeN")
				odRowVr("PotrazujeP") = odRowV("PotrazujeP")
				odRowVr("FiktStanje") = odRowV("FiktStanje")
				odRowVr("Oznaka") = odRowV("Oznaka")
				odRowVr("RnNivSort") = odRowV("RnNivSort")
				OdrTable.Rows.Add(odRowVr)
				odRowVr.EndEdit()
			End If

			' The counter advances for every source row, matched or not, so after n rows it holds
			' n + 1.
			ZDekl.brkrk = ZDekl.brkrk + 1
		Next odCurMbR
		TDsDV.sort = SortF1

	End Sub
End Module
