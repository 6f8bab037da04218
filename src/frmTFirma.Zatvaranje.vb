' Runs when the company form closes: it checks the new company's entries, makes sure the databases
' it needs exist, and copies its details into shared variables. On the confirm path (DUGME True),
' the name is checked first and the main window title is set. The year's UraIra database is then
' checked and created if needed for every module. Next comes the database of the active module
' (TMODUL), followed by the VAT rates, address, tax and bank fields, and a fixed chain of save
' calls. On the other path the user is asked to confirm giving up. Any exception is shown, and on
' the confirm path it may keep the form open.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Proizvodnja.ProizvFunkcije
Imports Proizvodnja.Funkcije

Partial Public Class frmTFirma
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every step works on shared variables and the main form, so the outcome depends on the
    ''' module, connection and button state set before the close. Setting e.Cancel to True is the
    ''' only way any branch keeps the window open.
    ''' </summary>
    Private Sub frmTFirma_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Both status windows start as Nothing, before the Try, so the Catch can close whichever
        ' one was already created. Forma serves only the UraIra creation. Frm is reused for every
        ' module database and for the final wait message.
        Dim Forma As frmStatus = Nothing
        Dim Frm As frmStatus = Nothing
        Try


            ' Without an SQL connection the handler returns at once without touching e.Cancel. The
            ' form then closes with no checks, no database work and no saving.
            If SQLSPOJEN <> True Then
                Exit Sub
            End If

            Forma = New frmStatus
            Frm = New frmStatus
                
           ' NEPROVERAVAJBAZE holds the inverse of the checkbox: checked gives False. It is read
           ' near the end, where False lets NadopuniBazuVirmani run.
           If Not chkProvjeriBaze.Checked Then
                NEPROVERAVAJBAZE = True
            Else
                NEPROVERAVAJBAZE = False
            End If

            ' Both DUGME blocks are plain If statements. Only one of them runs, because DUGME is
            ' not changed between them.
            If DUGME = True Then
                ' Only an exactly empty string is rejected, so a name of spaces passes. Rejection
                ' cancels the close and leaves all shared state as it was, apart from
                ' NEPROVERAVAJBAZE, which has already been set.
                If txtNaziv.Text = "" Then '6.10.
                    MsgBox("Niste upisali ime firme.", , "Nordaza")
                    txtNaziv.Focus()
                    e.Cancel = True
                    Exit Sub
                Else
                    ' ime_firme is set before the titles below, which read it.
                    ime_firme = txtNaziv.Text
                End If


                ' The title depends on TMODUL. Module 0 omits DemoTekst. Modules 4 and 11 join
                ' NaslovEkrana and the name with no separator. A TMODUL value not listed leaves
                ' the title unchanged.
                If TMODUL = 0 Then
                    glvnForm.Text = "Nordaza knjigovodstvo - glavni program: " & ime_firme  'stavio u zagradu ova dva modula 1.4.07
                End If

                If TMODUL = 1 Then
                    glvnForm.Text = "Financijsko knjigovodstvo: " & ime_firme & DemoTekst  'stavio u zagradu ova dva modula 1.4.07
                End If

                If TMODUL = 5 Then
                    glvnForm.Text = "Veleprodaja: " & ime_firme & DemoTekst  'stavio u zagradu ova dva modula 1.4.07
                End If

                If TMODUL = 6 Then
                    glvnForm.Text = "Maloprodaja: " & ime_firme & DemoTekst  'stavio u zagradu ova dva modula 1.4.07
                End If

                If TMODUL = 3 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If

                If TMODUL = 10 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If

                If TMODUL = 4 Or TMODUL = 11 Then
                    glvnForm.Text = NaslovEkrana & ime_firme & DemoTekst
                End If

                If TMODUL = 12 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If
                If TMODUL = 13 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If
                If TMODUL = 14 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If
                If TMODUL = 15 Then
                    glvnForm.Text = NaslovEkrana & ": " & ime_firme & DemoTekst
                End If
               
                If TMODUL = 16 Then
                    glvnForm.Text = "Adresar: " & ime_firme & DemoTekst
                End If
                If TMODUL = 17 Then
                    glvnForm.Text = "Blagajničko poslovanje: " & ime_firme & DemoTekst
                End If

                If TMODUL = 18 Then
                    glvnForm.Text = "Putni nalozi: " & ime_firme & DemoTekst
                End If
                If TMODUL = 19 Then
                    glvnForm.Text = "Obračun kamata: " & ime_firme & DemoTekst
                End If
                If TMODUL = 9 Then
                    glvnForm.Text = "Ugostiteljstvo: " & ime_firme & DemoTekst
                End If  'stavio u zagradu ova dva modula 1.4.07

                ' Unit and department are reset to 1 for every module before any database work.
                JEDINICA = 1
                ODJEL = 1

                ' a and Rezultat are Object, so the comparisons with numbers and with "5" below
                ' are resolved at run time.
                Dim a As Object
                Dim Rezultat As Object 'za web servis

                ' The name is built from the prefix, the firm number and the year. For example,
                ' RbFirme 7 and GODINA 3 give PrefiksBaza & "UraIraZ7_3". This check runs for
                ' every module, even one with no block of its own.
                IMEUIMDB = PrefiksBaza & "UraIraZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze
                a = 0

                ' On the web-service path, credentials and URL are set again before each call, and
                ' every module block below repeats this. The reply is turned into a number:
                ' exactly "5" becomes 5, and any other reply becomes 0, which leads to creation.
                If PREKO_WEB_SERVISA = True Then
                    Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = mreznaAutentikacija
                    ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                    Rezultat = ws.BazaPostoji(IMEUIMDB, TConnStr)
                    If Rezultat <> "5" Then
                        a = 0
                    Else
                        a = 5
                    End If
                Else
                    ' On the local path the value returned by BazaPostojiLok is used directly.
                    ' Only 0 or 1 trigger creation; any other value leaves the database as it is.
                    a = DAcc.BazaPostojiLok(IMEUIMDB, TConnStr)
                End If
                ' Or evaluates both comparisons. With a at 5 both are False and nothing is
                ' created.
                If a = 0 Or a = 1 Then
                    ' The status window stays up only for the length of the synchronous creation
                    ' call and is closed right after it.
                    Forma.Show("Formiram bazu " & IMEUIMDB)
                    Call FormirajBazuUraIra(IMEUIMDB)
                    Forma.Close()
                End If


                ' Each module block follows one pattern: build IMEMDB, check it, create it when
                ' the result is 0 or 1, then read the VAT rates and call omoguci on the main form.
                ' Some blocks also skip the rates or add a second database.
                If TMODUL = 1 Then
                    ' IMEMDB is overwritten by whichever module block runs; only one block matches
                    ' a given TMODUL.
                    IMEMDB = PrefiksBaza & "FinZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze

                    Dim a1 As Object
                    Dim Rezultat1 As Object 'za web servis

                    a1 = 0
                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat1 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat1 <> "5" Then
                            a1 = 0
                        Else
                            a1 = 5
                        End If
                    Else
                        a1 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a1 = 0 Or a1 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuFin(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    ' Val reads only the leading number and takes a period as the decimal point.
                    ' "25" gives 25, "25,5" gives 25 and an empty box gives 0. The same three
                    ' reads repeat in most module blocks.
                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text)

                    '13.05.2011
                    omoguci(glvnForm, True)

                End If

                If TMODUL = 5 Then
                    ' One user name switches the database to the "EXT_RobZ" form. Every other user
                    ' gets "RobZ". Both names carry the firm number and the year.
                    If TImeKrsnk <> "Jalnedor" Then
                        IMEMDB = PrefiksBaza & "RobZ" & RbFirme.ToString & "_" & GODINA.ToString()
                    Else
                        IMEMDB = PrefiksBaza & "EXT_RobZ" & RbFirme.ToString & "_" & GODINA.ToString()
                    End If

                    Dim a2 As Object
                    Dim Rezultat2 As Object 'za web servis

                    ' a2 gets a value in both branches, so the test below always sees either the
                    ' web result or the local one.
                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat2 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat2 <> "5" Then
                            a2 = 0
                        Else
                            a2 = 5
                        End If
                    Else
                        a2 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a2 = 0 Or a2 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuRob(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' Modules 4 and 11 share one database name and one creation routine.
                If TMODUL = 4 Or TMODUL = 11 Then  'ulazne cjen. i gotovinska prodaja
                    'dodao 11 modul 06.02.2008
                    IMEMDB = PrefiksBaza & "MatZ" & RbFirme.ToString() & "_" & GODINA.ToString()
                    'Provjeriti da li postoje baze

                    Dim a4 As Object
                    Dim Rezultat4 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat4 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat4 <> "5" Then
                            a4 = 0
                        Else
                            a4 = 5
                        End If
                    Else
                        a4 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a4 = 0 Or a4 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuMat(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()

                    End If

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                If TMODUL = 6 Then
                    IMEMDB = PrefiksBaza & "MaloprZ" & RbFirme.ToString() & "_" & GODINA.ToString()
                    'Provjeriti da li postoje baze

                    Dim a5 As Object
                    Dim Rezultat5 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat5 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat5 <> "5" Then
                            a5 = 0
                        Else
                            a5 = 5
                        End If
                    Else
                        a5 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a5 = 0 Or a5 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuMalopr(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' The payroll module's names carry no year, so one database per firm serves all
                ' years, even though FormirajBazuPla is given GODINA.
                If TMODUL = 3 Then
                    IMEMDB = PrefiksBaza & "PlaZ" & RbFirme.ToString()
                    'Provjeriti da li postoje baze

                    Dim a6 As Object
                    Dim Rezultat6 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat6 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat6 <> "5" Then
                            a6 = 0
                        Else
                            a6 = 5
                        End If
                    Else
                        a6 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a6 = 0 Or a6 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuPla(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    ' A second database, the Virm one, is checked for the same module. It is also
                    ' named only by firm number.
                    IMEVIRMMDB = PrefiksBaza & "VirmZ" & RbFirme.ToString()
                    'Provjeriti da li postoje baze

                    Dim Rezultat7 As Object 'za web servis

                    ' a6 is reused for the Virm result. Both branches overwrite it, so the earlier
                    ' Pla result does not carry over.
                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat7 = ws.BazaPostoji(IMEVIRMMDB, TConnStr)
                        If Rezultat7 <> "5" Then
                            a6 = 0
                        Else
                            a6 = 5
                        End If
                    Else
                        a6 = DAcc.BazaPostojiLok(IMEVIRMMDB, TConnStr)
                    End If
                    If a6 = 0 Or a6 = 1 Then
                        Frm.Show("Formiram bazu " & IMEVIRMMDB)
                        Call FormirajBazuVirm(CInt(RbFirme))
                        Frm.Close()
                    End If

                    '13.05.2011
                    omoguci(glvnForm, True)


                    ' Inside this block TMODUL is 3, so the initial contribution data and
                    ' working-time entries are added each time the close is confirmed, once both
                    ' databases exist.
                    If TMODUL = 3 Then
                        UpisiIniPorDopr(dsListe, Me)
                        DodajInicijalnoRV(Me, dsListaRadnihVremena)
                    End If


                End If

                'potrosacka posebno s novim virmanima
                If TMODUL = 10 Then
                    ' Here IMEMDB and IMEVIRMMDB get the same name, so one check and one
                    ' FormirajBazuVirm call cover both. This module reads no VAT rates.
                    IMEMDB = PrefiksBaza & "VirmZ" & RbFirme.ToString()
                    IMEVIRMMDB = PrefiksBaza & "VirmZ" & RbFirme.ToString()

                    Dim a7 As Object
                    ' This Rezultat7 lives in this block, apart from the one declared in the
                    ' module 3 block.
                    Dim Rezultat7 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat7 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat7 <> "5" Then
                            a7 = 0
                        Else
                            a7 = 5
                        End If
                    Else
                        a7 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a7 = 0 Or a7 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuVirm(CInt(RbFirme))
                        Frm.Close()
                    End If
                    '13.05.2011
                    omoguci(glvnForm, True)

                End If

                ' Like module 3, this module checks two yearless databases, Hon and Virm, one
                ' after the other. Both checks reuse a8.
                If TMODUL = 12 Then
                    IMEMDB = PrefiksBaza & "HonZ" & RbFirme.ToString()
                    'Provjeriti da li postoje baze
                    Dim a8 As Object
                    Dim Rezultat8 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat8 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat8 <> "5" Then
                            a8 = 0
                        Else
                            a8 = 5
                        End If
                    Else
                        a8 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    ' FormirajBazuHon is given the year, although the name checked above has none.
                    If a8 = 0 Or a8 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuHon(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    IMEVIRMMDB = PrefiksBaza & "VirmZ" & RbFirme.ToString()
                    'Provjeriti da li postoje baze

                    Dim Rezultat9 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat9 = ws.BazaPostoji(IMEVIRMMDB, TConnStr)
                        If Rezultat9 <> "5" Then
                            a8 = 0
                        Else
                            a8 = 5
                        End If
                    Else
                        a8 = DAcc.BazaPostojiLok(IMEVIRMMDB, TConnStr)
                    End If
                    If a8 = 0 Or a8 = 1 Then
                        Frm.Show("Formiram bazu " & IMEVIRMMDB)
                        Call FormirajBazuVirm(CInt(RbFirme))
                        Frm.Close()
                    End If

                    '13.05.2011
                    omoguci(glvnForm, True)

                End If

                ' The Osnsr name has no year part, unlike most module databases.
                If TMODUL = 13 Then
                    IMEMDB = PrefiksBaza & "OsnsrZ" & RbFirme.ToString()
                    'Provjeriti da li postoje baze

                    Dim a10 As Object
                    Dim Rezultat10 As Object 'za web servis


                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat10 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat10 <> "5" Then
                            a10 = 0
                        Else
                            a10 = 5
                        End If
                    Else
                        a10 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a10 = 0 Or a10 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuOsnsr(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' a11 is set to 0 first, but both branches below assign it anyway.
                If TMODUL = 14 Then
                    IMEMDB = PrefiksBaza & "SzrZ" & RbFirme.ToString() & "_" & GODINA.ToString()
                    'Provjeriti da li postoje baze

                    Dim a11 As Object
                    Dim Rezultat11 As Object 'za web servis

                    a11 = 0

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat11 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat11 <> "5" Then
                            a11 = 0
                        Else
                            a11 = 5
                        End If
                    Else
                        a11 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a11 = 0 Or a11 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuSzr(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' The name is built from "Kontr" with no "Z" after it, then the firm number and
                ' the year.
                If TMODUL = 15 Then
                    IMEMDB = PrefiksBaza & "Kontr" & RbFirme.ToString() & "_" & GODINA.ToString()
                    'Provjeriti da li postoje baze

                    Dim a12 As Object
                    Dim Rezultat12 As Object 'za web servis

                    a12 = 0

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat12 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat12 <> "5" Then
                            a12 = 0
                        Else
                            a12 = 5
                        End If
                    Else
                        a12 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a12 = 0 Or a12 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuKontr(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If


                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' Module 16 has no database beyond UraIra. It only reads the rates and enables the
                ' main form.
                If TMODUL = 16 Then

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' Checked and created the same way as the other per-year databases, with
                ' FormirajBazuBlag.
                If TMODUL = 17 Then
                    IMEMDB = PrefiksBaza & "BlagZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze

                    Dim a18 As Object
                    Dim Rezultat18 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat18 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat18 <> "5" Then
                            a18 = 0
                        Else
                            a18 = 5
                        End If
                    Else
                        a18 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a18 = 0 Or a18 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuBlag(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' Same per-year pattern, with FormirajBazuPutn as the creation routine.
                If TMODUL = 18 Then  'Putni nalozi
                    IMEMDB = PrefiksBaza & "PutnZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze

                    Dim a19 As Object
                    Dim Rezultat19 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat19 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat19 <> "5" Then
                            a19 = 0
                        Else
                            a19 = 5
                        End If
                    Else
                        a19 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a19 = 0 Or a19 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuPutn(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)

                End If

                ' Same per-year pattern, with FormirajBazuKamate.
                If TMODUL = 19 Then  'Obracun kamata
                    IMEMDB = PrefiksBaza & "KamateZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze

                    Dim a20 As Object
                    Dim Rezultat20 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat20 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat20 <> "5" Then
                            a20 = 0
                        Else
                            a20 = 5
                        End If
                    Else
                        a20 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a20 = 0 Or a20 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuKamate(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)

                End If

                ' Same per-year pattern, with FormirajBazuUgost.
                If TMODUL = 9 Then  'Ugostiteljstvo
                    IMEMDB = PrefiksBaza & "UgostZ" & RbFirme.ToString() & "_" & GODINA.ToString() 'Provjeriti da li postoje baze

                    Dim a21 As Object
                    Dim Rezultat21 As Object 'za web servis

                    If PREKO_WEB_SERVISA = True Then
                        Dim mreznaAutentikacija As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                        ws.PreAuthenticate = True
                        ws.Credentials = mreznaAutentikacija
                        ws.Url = "http://" & IP_webservisa & "/RensaVia/FenmeFen.asmx"
                        Rezultat21 = ws.BazaPostoji(IMEMDB, TConnStr)
                        If Rezultat21 <> "5" Then
                            a21 = 0
                        Else
                            a21 = 5
                        End If
                    Else
                        a21 = DAcc.BazaPostojiLok(IMEMDB, TConnStr)
                    End If
                    If a21 = 0 Or a21 = 1 Then
                        Frm.Show("Formiram bazu " & IMEMDB)
                        Call FormirajBazuUgost(CInt(RbFirme), CInt(GODINA))
                        Frm.Close()
                    End If

                    StopaPDV = Val(txtStopaPdv.Text)
                    StopaPDVP = Val(txtStopaPPdv.Text)
                    StopaPDVPolj = Val(txtStopaPdvPolj.Text) 'Stopa poljop. proiz.
                    '13.05.2011
                    omoguci(glvnForm, True)
                End If

                ' The firm details are copied for every module, including those with no block
                ' above, after all database creation and before the save calls. The values are
                ' copied as typed, with no checks.
                adr_firme = txtAdresa.Text         '4.12.2007
                postbr_firme = txtPostBroj.Text        '4.12.2007
                rac_firme = txtZiroRn.Text         '4.12.2007
                iban_firme = txtIban.Text
                swift_firme = txtSwift.Text
                matbr_firme = txtMatbr.Text       '4.12.2007
                tel_firme = txtTel.Text            '4.12.2007
                fax_firme = txtFax.Text            '4.12.2007
                grad = txtMjesto.Text          '4.12.2007
                sifradj_firme = txtSifraDjel.Text
                nazivdj_firme = txtNazivDjel.Text
                nadlpup_firme = txtNadlPorUp.Text
                opcina_firme = txtOpcina.Text
                zupanija_firme = txtZupanija.Text
                mobilni_firme = txtMobilni.Text
                OIB_firme = txtOIB.Text
                porbr_firme = txtPDVBr.Text
                email_firme = txtEmail.Text
                drzava_firme = txtDrzava.Text
                banka_firme = txtBanka.Text
                www_firme = txtWww.Text
                regbr_firme = txtRegBr.Text
                ' OBVPDVAFIRME holds True only when the VAT-payer radio button is selected.
                OBVPDVAFIRME = rbJesteUPdv.Checked
                Vlasnik = txtVlasnik.Text
                JMBGVlasnika = txtJMBGVlasnika.Text
                TSifSjedFirme = txtSifSjedFirme.Text
                Ispostava = txtIspostava.Text
                tSifraOpcine = txtSifraOpcine.Text

                ' Frm is reused for the wait message. It stays open through the save calls and is
                ' closed at the end of this branch.
                Frm.Show("Pričekajte još malo...")
                ' Tariff numbers are added only when the list is empty, so a later confirmed close
                ' does not add them again.
                If ListTbrDV.Count = 0 Then
                    DodajTarifneBrojeve()
                End If
                ' The article list is checked on every confirmed close.
                ProveriListuArtikala()

                If NEPROVERAVAJBAZE = False Then
                    'ako ste klikali na Rac. program i Fin. m. zajedno
                    Call NadopuniBazuVirmani()
                End If

                ' The save steps run in this order. If any of them throws, control goes to the
                ' Catch and the later ones do not run.
                Spremi()
                Call NadopuniPostavu()
                Call SpremiPostavu()
                Call spremiPostavuUBazu(Me, dsListe)
                Call SpremiDataSet()

                ' Reached only when every step above succeeded.
                Frm.Close()
            End If
            If DUGME = False Then
                ' Answering No keeps the window open. Yes lets it close as given up (PONISTI True, as
                ' Odustani sets it, also when closed with the X) and restores the previous list
                ' database name.
                If MessageBox.Show("Jeste li sigurni da želite odustati od nove firme?", "Nordaza", _
                MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                Else
                    PONISTI = True
                    IMELISTMDB = PrevImeListMdb        'New 4.12.2007
                End If
            End If
        Catch ex As Exception
            ' An exception closes the status windows; a confirmed close then asks whether to close
            ' anyway. Databases created before the failure stay, and the later save steps do not run.
            If Forma IsNot Nothing Then Forma.Close()
            If Frm IsNot Nothing Then Frm.Close()
            ' Only the exception message is shown, with no type or stack.
            Call MessageBox.Show(ex.Message)
            ' AndAlso means OdustaniOdZatvaranja is called only on the confirm path. After an
            ' exception on the give-up path, e.Cancel is left as it was.
            If DUGME = True AndAlso OdustaniOdZatvaranja() Then e.Cancel = True
        End Try
    End Sub

End Class
