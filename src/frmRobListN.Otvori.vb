' When the button is clicked, the handler copies the current row of RobaDV, reached through
' RobaCM.Current, into shared presl*, T* and t* variables. Most nullable columns fall back to a
' default on DBNull. It then sets the NOVI, DODAJ and DozvoliRobUsl flags and shows frmArtikl
' modally. If PONISTI is False after the dialog closes, it writes the same variables back into the
' same DataRowView and calls EndEdit. The vehicle columns are read and written only when
' VRZ_AUTOSERVIS is True, so the load must happen before the dialog and the write-back after it.
Partial Public Class frmRobListN
	Inherits System.Windows.Forms.Form

	Private Sub btnOtvori_Click(sender As Object, e As System.EventArgs) Handles btnOtvori.Click
		' With an empty view there is no current row to read, so focus goes back to the grid and
		' the handler exits before RobaCM.Current is touched.
		If RobaDV.Count = 0 Then C1TrueDBGrid1.Focus() : Exit Sub
		
		' The same DataRowView object is kept and written to after the dialog closes, so any edits
		' land in this row.
		Dim drV As DataRowView = RobaCM.Current
		' Sifra, Naziv, Jed_mj, TipPoreza, StopaPDV, Tbr and RobUsl are read without an IsDBNull
		' check, unlike most of the columns that follow.
		preslSifra = drV("Sifra")
		ZArtikl = preslSifra
		preslNaziv = drV("Naziv")
		' When Artikl, Spec, BarKod or MinKol is null, the variable is left unchanged rather than
		' reset, so it keeps whatever it held before.
		If IsDBNull(drV("Artikl")) = False Then preslArtikl = drV("Artikl")
		If IsDBNull(drV("Spec")) = False Then preslSpec = drV("Spec")
		preslJed_mj = drV("Jed_mj")
		If IsDBNull(drV("BarKod")) = False Then preslBarKod = drV("BarKod")
		' The variable is reset to 0 first, so a null column yields 0 rather than a value left
		' over from an earlier call.
		preslPC = 0 : If IsDBNull(drV("PC")) = False Then preslPC = drV("PC")
		preslMPC = 0 : If IsDBNull(drV("MPC")) = False Then preslMPC = drV("MPC")
		preslPCVal = 0 : If IsDBNull(drV("PCVal")) = False Then preslPCVal = drV("PCVal")
		preslProizvodac = "" : If IsDBNull(drV("Proizvodac")) = False Then preslProizvodac = drV("Proizvodac")
		preslDrzava = "" : If IsDBNull(drV("Drzava")) = False Then preslDrzava = drV("Drzava")
		' Mjera can never end up as 0: DBNull gives 1, a stored 0 is turned into 1 on the next
		' line, and 5 stays 5.
		If IsDBNull(drV("Mjera")) = False Then preslMjera = drV("Mjera") Else preslMjera = 1
		If preslMjera = 0 Then preslMjera = 1
		preslTipPoreza = drV("TipPoreza")
		preslPCsaPDV = 0 : If IsDBNull(drV("PCsaPDV")) = False Then preslPCsaPDV = drV("PCsaPDV")
		preslStopaPDV = drV("StopaPDV")
		If IsDBNull(drV("StopaPPotr")) = False Then preslStopaPPotr = drV("StopaPPotr") Else preslStopaPPotr = 0
		If IsDBNull(drV("MinKol")) = False Then preslMinKol = drV("MinKol")
		PreslTbr = drV("Tbr")
		preslRobUsl = drV("RobUsl")
		If IsDBNull(drV("Normativ")) = False Then preslNormativ = drV("Normativ") Else preslNormativ = 0
		If IsDBNull(drV("GotProizv")) = False Then preslGotProizv = drV("GotProizv") Else preslGotProizv = 0
		If IsDBNull(drV("Ambalaza")) = False Then preslAmbalaza = drV("Ambalaza") Else preslAmbalaza = 0
		If IsDBNull(drV("OpMarza")) = False Then preslOpMarza = drV("OpMarza") Else preslOpMarza = 0
		If IsDBNull(drV("SifraGrupe")) = False Then PreslSifraGrupe = drV("SifraGrupe") Else PreslSifraGrupe = ""
		If IsDBNull(drV("Gramaza")) = False Then PreslGramaza = drV("Gramaza") Else PreslGramaza = 0


		' The call sits after the core fields are loaded and before MPCVal and StopaTros are read,
		' and this order is kept.
		PrekopirajPodatkeIzModela()

		If IsDBNull(drV("MPCVal")) = False Then PreslMPCVal = drV("MPCVal") Else PreslMPCVal = 0

		If IsDBNull(drV("StopaTros")) = False Then preslStopaTros = drV("StopaTros") Else preslStopaTros = 0

		' When the flag is False, these vehicle variables are neither loaded nor written back, so
		' they stay as they were.
		If VRZ_AUTOSERVIS = True Then
			If IsDBNull(drV("UCDbroj")) = False Then TUCDbroj = drV("UCDbroj")
			If IsDBNull(drV("Marka")) = False Then TMarka = drV("Marka")
			If IsDBNull(drV("TipAuta")) = False Then TTipAuta = drV("TipAuta")
			If IsDBNull(drV("Model")) = False Then TModel = drV("Model")
			If IsDBNull(drV("BojaG")) = False Then TBoja = drV("BojaG")
			If IsDBNull(drV("SifraBoje")) = False Then TSifraBoje = drV("SifraBoje")
			If IsDBNull(drV("BrojSasije")) = False Then TBrojSasije = drV("BrojSasije")
			If IsDBNull(drV("RegistBroj")) = False Then TRegistBroj = drV("RegistBroj")
			If IsDBNull(drV("OblikKaroserije")) = False Then TOblikKaroserije = drV("OblikKaroserije")
			If IsDBNull(drV("BrojVrata")) = False Then TBrojVrata = drV("BrojVrata")
			If IsDBNull(drV("GodinaProizvodnje")) = False Then TGodinaProizvodnje = drV("GodinaProizvodnje")
			If IsDBNull(drV("MjestaZaSjedenje")) = False Then TMjestaZaSjedenje = drV("MjestaZaSjedenje")
			If IsDBNull(drV("Masa")) = False Then TMasa = drV("Masa")
			If IsDBNull(drV("Snaga")) = False Then TSnaga = drV("Snaga")
			If IsDBNull(drV("Obujam")) = False Then TObujam = drV("Obujam")

			If IsDBNull(drV("DatumReg")) = False Then TDatumReg = drV("DatumReg")
			If IsDBNull(drV("RegistBroj")) = False Then TRegistBroj = drV("RegistBroj")
			If IsDBNull(drV("DatumUCD")) = False Then TDatumUCD = drV("DatumUCD")


			' The five rates default to 0 and the five types to 1, so a null column in either
			' group yields that default.
			TStopaTros1 = 0 : TStopaTros2 = 0 : TStopaTros3 = 0 : TStopaTros4 = 0 : TStopaTros5 = 0
			If IsDBNull(drV("StopaTros1")) = False Then TStopaTros1 = drV("StopaTros1")
			If IsDBNull(drV("StopaTros2")) = False Then TStopaTros2 = drV("StopaTros2")
			If IsDBNull(drV("StopaTros3")) = False Then TStopaTros3 = drV("StopaTros3")
			If IsDBNull(drV("StopaTros4")) = False Then TStopaTros4 = drV("StopaTros4")
			If IsDBNull(drV("StopaTros5")) = False Then TStopaTros5 = drV("StopaTros5")

			tTipTros1 = 1 : tTipTros2 = 1 : tTipTros3 = 1 : tTipTros4 = 1 : tTipTros5 = 1
			If IsDBNull(drV("TipTros1")) = False Then tTipTros1 = drV("TipTros1")
			If IsDBNull(drV("TipTros2")) = False Then tTipTros2 = drV("TipTros2")
			If IsDBNull(drV("TipTros3")) = False Then tTipTros3 = drV("TipTros3")
			If IsDBNull(drV("TipTros4")) = False Then tTipTros4 = drV("TipTros4")
			If IsDBNull(drV("TipTros5")) = False Then tTipTros5 = drV("TipTros5")

			' A null id is stored as -1.
			If IsDBNull(drV("IdbMarke")) = False Then PreslIdbMarke = drV("IdbMarke") Else PreslIdbMarke = -1
			If IsDBNull(drV("IdbTipa")) = False Then PreslIdbTipa = drV("IdbTipa") Else PreslIdbTipa = -1
			If IsDBNull(drV("IdbModela")) = False Then PreslIdbModela = drV("IdbModela") Else PreslIdbModela = -1

			If IsDBNull(drV("Napomena1")) = False Then preslNapomena1 = drV("Napomena1") Else preslNapomena1 = ""
			If IsDBNull(drV("Napomena2")) = False Then preslNapomena2 = drV("Napomena2") Else preslNapomena2 = ""

			' CO2 defaults to an empty string and each ONEN value defaults to 0 before its column
			' is read.
			TCO2 = ""
			If IsDBNull(drV("CO2")) = False Then TCO2 = drV("CO2")
			preslUkONEN = 0
			If IsDBNull(drV("ONEN")) = False Then preslUkONEN = drV("ONEN")
			preslONEN1 = 0
			If IsDBNull(drV("ONEN1")) = False Then preslONEN1 = drV("ONEN1")
			preslONEN2 = 0
			If IsDBNull(drV("ONEN2")) = False Then preslONEN2 = drV("ONEN2")
			preslONEN3 = 0
			If IsDBNull(drV("ONEN3")) = False Then preslONEN3 = drV("ONEN3")
			preslONEN4 = 0
			If IsDBNull(drV("ONEN4")) = False Then preslONEN4 = drV("ONEN4")
			preslONEN5 = 0
			If IsDBNull(drV("ONEN5")) = False Then preslONEN5 = drV("ONEN5")
		End If



		' These flags are set immediately before the dialog opens.
		NOVI = False
		DODAJ = False
		DozvoliRobUsl = True

		Dim frm As New frmArtikl
		' ShowDialog blocks until frmArtikl closes, and the form is disposed straight afterwards.
		frm.ShowDialog()
		frm.Dispose()
		
		' When PONISTI is True, nothing is written and the row keeps its original values.
		If PONISTI = False Then
			drV("Sifra") = preslSifra
			drV("Naziv") = preslNaziv
			drV("Artikl") = preslArtikl
			drV("Spec") = preslSpec
			drV("Jed_mj") = preslJed_mj
			drV("BarKod") = preslBarKod
			drV("PC") = preslPC
			drV("MPC") = preslMPC
			drV("PCVal") = preslPCVal
			drV("Proizvodac") = preslProizvodac
			drV("Drzava") = preslDrzava
			drV("Mjera") = preslMjera
			drV("TipPoreza") = preslTipPoreza
			drV("PCsaPDV") = preslPCsaPDV
			drV("StopaPDV") = preslStopaPDV
			drV("StopaPPotr") = preslStopaPPotr
			drV("MinKol") = preslMinKol
			drV("Tbr") = PreslTbr
			drV("RobUsl") = preslRobUsl
			drV("Normativ") = preslNormativ
			' A zero Normativ forces GotProizv to 0 in both the variable and the row; for example,
			' Normativ 0 with GotProizv 1 is stored as 0.
			If preslNormativ = 0 Then preslGotProizv = 0
			drV("GotProizv") = preslGotProizv
			drV("Ambalaza") = preslAmbalaza
			drV("OpMarza") = preslOpMarza
			drV("SifraGrupe") = PreslSifraGrupe
			drV("Gramaza") = PreslGramaza

			drV("MPCVal") = PreslMPCVal

			drV("StopaTros") = preslStopaTros

			If VRZ_AUTOSERVIS = True Then
				drV("UCDbroj") = TUCDbroj
				drV("Marka") = TMarka
				drV("TipAuta") = TTipAuta
				drV("Model") = TModel
				drV("BojaG") = TBoja
				drV("SifraBoje") = TSifraBoje
				drV("BrojSasije") = TBrojSasije
				drV("RegistBroj") = TRegistBroj
				drV("OblikKaroserije") = TOblikKaroserije
				drV("BrojVrata") = TBrojVrata
				drV("GodinaProizvodnje") = TGodinaProizvodnje
				drV("MjestaZaSjedenje") = TMjestaZaSjedenje
				drV("Masa") = TMasa
				drV("Snaga") = TSnaga
				drV("Obujam") = TObujam

				drV("RegistBroj") = TRegistBroj
				drV("IdbMarke") = PreslIdbMarke
				drV("IdbTipa") = PreslIdbTipa
				drV("IdbModela") = PreslIdbModela

				' The dates are written only when the variable is not DBNull; otherwise the column
				' keeps its existing value.
				If IsDBNull(TDatumReg) = False Then drV("DatumReg") = TDatumReg
				If IsDBNull(TDatumUCD) = False Then drV("DatumUCD") = TDatumUCD

				' Oprema and Opcija are written from tOprema and tOpcija, which this handler never
				' loads, so they carry whatever values those variables hold.
				drV("Oprema") = tOprema
				drV("Opcija") = tOpcija

				drV("Napomena1") = preslNapomena1
				drV("Napomena2") = preslNapomena2

				drV("StopaTros1") = TStopaTros1
				drV("StopaTros2") = TStopaTros2
				drV("StopaTros3") = TStopaTros3
				drV("StopaTros4") = TStopaTros4
				drV("StopaTros5") = TStopaTros5

				drV("TipTros1") = tTipTros1
				drV("TipTros2") = tTipTros2
				drV("TipTros3") = tTipTros3
				drV("TipTros4") = tTipTros4
				drV("TipTros5") = tTipTros5

				drV("ONEN") = preslUkONEN
				drV("ONEN1") = preslONEN1
				drV("ONEN2") = preslONEN2
				drV("ONEN3") = preslONEN3
				drV("ONEN4") = preslONEN4
				drV("ONEN5") = preslONEN5


				' pmp captures TCO2 before the second PrekopirajPodatkeIzModela call, so CO2
				' receives the value TCO2 had before that call.
				Dim pmp As Object = TCO2

				PrekopirajPodatkeIzModela()
				drV("CO2") = pmp

			End If

			' EndEdit commits the pending edits to the row, and this happens only on the confirmed
			' branch.
			drV.EndEdit()
		End If

	End Sub

End Class
