' Looks up a subscriber row in KorisniciDV, either by email with a code check or by prefix, and
' copies its module flags, limits and dates into shared fields, ZDekl and the form's labels.
' PotvrdiCode and NadjiPrefiks share KorisniciDV and KorisniciCM: each sets the view's Sort to the
' searched column, calls Find, then moves KorisniciCM to the returned index and reads the row from
' Current. This relies on KorisniciCM's positions following the view's sorted order, so Sort must
' be set before Position is assigned. PostojiLiPostava maps ZDekl.TMODUL to a settings XML file
' name in the application base folder and reports whether that file exists.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Data
Imports System.Net.Mail

Partial Public Class frmWebServisInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the email is found, ncode equals the stored Code and at least one day
    ''' remains before DatumIsteka. Otherwise it shows a message and returns False. If an exception
    ''' is raised, it shows two messages and falls out of the Try, so the untyped function returns
    ''' Nothing rather than False.
    ''' </summary>
    Public Function PotvrdiCode(ByVal temail, ByVal ncode)
        Try

            Dim row As DataRow
            Dim potvrda As Boolean = False
            Dim DRV As DataRowView


            ' DataView.Find searches the sort key, so Sort must be Email here. The filter is
            ' cleared so that rows hidden by an earlier filter can still be found. Find returns -1
            ' when no row matches.
            KorisniciDV.Sort = "Email"
            KorisniciDV.RowFilter = ""
            Dim pos = -1

            pos = KorisniciDV.Find(temail)
            If pos > -1 Then

                Dim Code As Object = ""
                Dim DatumPrijave As Object = ""

                ' Moving the position makes Current the row that Find located. Current is then
                ' cast to DataRowView to reach the underlying DataRow.
                KorisniciCM.Position = pos
                DRV = KorisniciCM.Current
                row = DRV.Row

                Code = row.Item("Code")
                DatumPrijave = DateValue(row.Item("DatumPrijave")).ToShortDateString
                ZDekl.SQLPrefiks = row.Item("Prefiks")
                ZDekl.RPrefiks = row.Item("RPrefiks")
                ' A null RPrefiks is replaced with an empty string so that later string
                ' concatenation, as in NadjiPrefiks, does not receive DBNull.
                If IsDBNull(ZDekl.RPrefiks) Then ZDekl.RPrefiks = ""

                ZDekl.SQLEmail = row.Item("Email")


                ' A flag is assigned only when its column is non-null. Unlike NadjiPrefiks, this
                ' method does not zero the flags first, so a null column keeps whatever value an
                ' earlier lookup left.
                If Not IsDBNull(row.Item("Fin")) Then
                    TFin = row.Item("Fin")
                End If
                If Not IsDBNull(row.Item("Rob")) Then
                    TRob = row.Item("Rob")
                End If
                If Not IsDBNull(row.Item("Mlp")) Then
                    TMlp = row.Item("Mlp")
                End If
                If Not IsDBNull(row.Item("Mat")) Then
                    TMat = row.Item("Mat")
                End If
                If Not IsDBNull(row.Item("Proiz")) Then
                    TProiz = row.Item("Proiz")
                End If
                If Not IsDBNull(row.Item("Pla")) Then
                    TPla = row.Item("Pla")
                End If
                If Not IsDBNull(row.Item("Osnsr")) Then
                    TOsnsr = row.Item("Osnsr")
                End If
                If Not IsDBNull(row.Item("Szr")) Then
                    TSzr = row.Item("Szr")
                End If
                If Not IsDBNull(row.Item("Blag")) Then
                    TBlag = row.Item("Blag")
                End If
                If Not IsDBNull(row.Item("Putn")) Then
                    TPutn = row.Item("Putn")
                End If
                If Not IsDBNull(row.Item("Kam")) Then
                    TKam = row.Item("Kam")
                End If
                If Not IsDBNull(row.Item("Virm")) Then
                    TVirm = row.Item("Virm")
                End If
                If Not IsDBNull(row.Item("Kontr")) Then
                    TKontr = row.Item("Kontr")
                End If
                If Not IsDBNull(row.Item("Hon")) Then
                    THon = row.Item("Hon")
                End If

                If Not IsDBNull(row.Item("BrojKrsnk")) Then
                    TtkBrojKrsnk = row.Item("BrojKrsnk")
                End If

                If Not IsDBNull(row.Item("MaxBrFirmi")) Then
                    ZDekl.WMaxBrFirmi = row.Item("MaxBrFirmi")
                End If
                If Not IsDBNull(row.Item("MaxProstor")) Then
                    ZDekl.WMaxProstor = row.Item("MaxProstor")
                End If

                Dim datum_prijave As Object = DateValue(DatumPrijave)

                Dim datum_isteka As Object = DateValue(row.Item("DatumIsteka")).ToShortDateString
                ' DateDiff with "d" counts day boundaries from Now to the expiry date, and the
                ' string from ToShortDateString is converted back to a date. For example, expiry
                ' tomorrow gives 1, today gives 0 and yesterday gives -1.
                Dim brojdana As Object = DateDiff("d", Now, datum_isteka)

                ' Negative counts are clamped so that the label shows 0 rather than a minus value.
                ' The clamp also makes 0 mean both "expires today" and "already expired".
                If brojdana < 0 Then
                    brojdana = 0
                End If

                lblBrojDana.Text = brojdana.ToString & " dana"

                Dim poruka As Object

                poruka = "Email " + temail + " je pronađen u našoj bazi." + Chr(13)
                poruka = poruka + "Neispravna vam je šifra" + Chr(13) + Chr(13)
                poruka = poruka + "Upišite ispravnu šifru."

                ' The code is checked before expiry, so a wrong code on an expired account shows
                ' the wrong-code message, not the expiry message.
                If ncode <> Code Then
                    potvrda = False
                    MsgBox(poruka)
                Else
                    ' A matching code still fails when no full day remains, including on the
                    ' expiry date itself.
                    If brojdana = 0 Then
                        potvrda = False
                        Dim poruka1 As Object


                        poruka1 = "Za email " + temail + " vrijeme je isteklo."
                        poruka1 = poruka1 + Chr(13)

                        MsgBox(poruka1)
                    Else
                        potvrda = True

                    End If
                End If
            Else
                Dim poruka As Object


                poruka = "Email " + temail + " nije pronađen u našoj bazi."
                MsgBox(poruka)
                potvrda = False
            End If

            Return potvrda
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Neuspješna potvrda šifre." + Chr(13) + "Provjerite da li ste ispravno upisali ime servera" + Chr(13) + "korisničko ime i lozinku.")
        End Try

    End Function

    ''' <summary>
    ''' Finds the subscriber by prefix and fills the shared flags, ZDekl values and the status
    ''' labels. It returns True when found and False with a message when not. On an exception it
    ''' shows messages and returns Nothing.
    ''' </summary>
    Public Function NadjiPrefiks(ByVal tprefiks)
        Try
            DajVrijeme()

            Dim row As DataRow
            Dim nadjen As Boolean = False
            Dim DRV As DataRowView


            ' The view is sorted on Prefiks so that Find searches that column. Clearing RowFilter
            ' lets every row be searched.
            KorisniciDV.Sort = "Prefiks"
            KorisniciDV.RowFilter = ""
            ' Resetting every module flag to 0 first means a null column below leaves its module
            ' off instead of keeping a value from a previous lookup. TtkBrojKrsnk is not reset
            ' here.
            TFin = 0
            TRob = 0
            TMlp = 0
            TMat = 0
            TProiz = 0
            TPla = 0
            TOsnsr = 0
            TSzr = 0
            TBlag = 0
            TPutn = 0
            TKam = 0
            TVirm = 0
            TKontr = 0
            THon = 0


            Dim pos = -1

            pos = KorisniciDV.Find(tprefiks)
            If pos > -1 Then

                Dim Code As Object = ""
                Dim DatumPrijave As Object = ""

                KorisniciCM.Position = pos
                DRV = KorisniciCM.Current
                row = DRV.Row

                Code = row.Item("Code")
                DatumPrijave = DateValue(row.Item("DatumPrijave")).ToShortDateString
                ZDekl.SQLPrefiks = row.Item("Prefiks")
                ZDekl.RPrefiks = row.Item("RPrefiks")
                If IsDBNull(ZDekl.RPrefiks) Then ZDekl.RPrefiks = ""

                ZDekl.SQLEmail = row.Item("Email")
                ' Demo is read without a DBNull check, so a null value here goes straight into
                ' ZDekl.SQLDemoW.
                ZDekl.SQLDemoW = row.Item("Demo")


                If Not IsDBNull(row.Item("Fin")) Then
                    TFin = row.Item("Fin")
                End If
                If Not IsDBNull(row.Item("Rob")) Then
                    TRob = row.Item("Rob")
                End If
                If Not IsDBNull(row.Item("Mlp")) Then
                    TMlp = row.Item("Mlp")
                End If
                If Not IsDBNull(row.Item("Mat")) Then
                    TMat = row.Item("Mat")
                End If
                If Not IsDBNull(row.Item("Proiz")) Then
                    TProiz = row.Item("Proiz")
                End If
                If Not IsDBNull(row.Item("Pla")) Then
                    TPla = row.Item("Pla")
                End If
                If Not IsDBNull(row.Item("Osnsr")) Then
                    TOsnsr = row.Item("Osnsr")
                End If
                If Not IsDBNull(row.Item("Szr")) Then
                    TSzr = row.Item("Szr")
                End If
                If Not IsDBNull(row.Item("Blag")) Then
                    TBlag = row.Item("Blag")
                End If
                If Not IsDBNull(row.Item("Putn")) Then
                    TPutn = row.Item("Putn")
                End If
                If Not IsDBNull(row.Item("Kam")) Then
                    TKam = row.Item("Kam")
                End If
                If Not IsDBNull(row.Item("Virm")) Then
                    TVirm = row.Item("Virm")
                End If
                If Not IsDBNull(row.Item("Kontr")) Then
                    TKontr = row.Item("Kontr")
                End If
                If Not IsDBNull(row.Item("Hon")) Then
                    THon = row.Item("Hon")
                End If

                If Not IsDBNull(row.Item("BrojKrsnk")) Then
                    TtkBrojKrsnk = row.Item("BrojKrsnk")
                End If

                If Not IsDBNull(row.Item("MaxBrFirmi")) Then
                    ZDekl.WMaxBrFirmi = row.Item("MaxBrFirmi")
                End If
                If Not IsDBNull(row.Item("MaxProstor")) Then
                    ZDekl.WMaxProstor = row.Item("MaxProstor")
                End If


                If Not IsDBNull(row.Item("Firma")) Then
                    ZDekl.TImeKrsnk = row.Item("Firma")
                End If

                Dim datum_prijave As Object = DateValue(DatumPrijave)

                ' The expiry date is kept as a date here, so the label and DateDiff both use it
                ' directly. The day count is clamped to 0 below, as in PotvrdiCode.
                Dim DIsteka As Object = DateValue(row.Item("DatumIsteka"))
                lblDatumIsteka.Text = DIsteka.ToShortDateString
                Dim brojdana As Object = DateDiff("d", Now, DIsteka)


                If brojdana < 0 Then
                    brojdana = 0
                End If

                lblBrojDana.Text = brojdana.ToString & " dana"

                ' The second expiry date is the last payment date plus BrojDana days; for example,
                ' a payment date plus 30 gives the date 30 days later. It is computed only when
                ' both columns are non-null. Its label is set but kept hidden.
                If Not IsDBNull(row.Item("DatumZadnjeUplate")) And Not IsDBNull(row.Item("BrojDana")) Then
                    Dim DatumZ As Object = row.Item("DatumZadnjeUplate")
                    Dim BrDana As Object = row.Item("BrojDana")
                    Dim datum_isteka2 = DateValue(DatumZ).AddDays(BrDana)
                    lblDatumIsteka2.Text = datum_isteka2.ToShortDateString
                    lblDatumIsteka2.Visible = False
                    Dim Brojdana2 As Object = DateDiff("d", tnow, DIsteka)
                    If Brojdana2 < 0 Then
                        Brojdana2 = 0
                    End If

                    lblBrojDana2.Text = Brojdana2.ToString & " dana"
                    ' lblBrojDana2 and Label7 are shown only when the main count is still positive
                    ' while the second count has reached 0.
                    If brojdana > 0 Then
                        If Brojdana2 = 0 Then
                            lblBrojDana2.Visible = True
                            Label7.Visible = True
                        End If
                    End If

                End If

                lblEmail.Text = ZDekl.SQLEmail
                lblDemoPrefiks.Text = ZDekl.SQLPrefiks + "  " + ZDekl.RPrefiks

                ' The space labels are written before the non-numeric checks below, so a
                ' non-numeric value is displayed as it stands even though the calculation uses 0.
                lblProstor.Text = tUkVelicina.ToString & " MB"
                lblMaxProstor.Text = ZDekl.WMaxProstor.ToString & " MB"
                If Not IsNumeric(ZDekl.WMaxProstor) Then
                    ZDekl.WMaxProstor = 0
                End If
                If Not IsNumeric(tUkVelicina) Then
                    tUkVelicina = 0
                End If

                ' Free space is the limit minus the used size; for example, 500 MB allowed and 120
                ' MB used gives 380.
                ZDekl.SlobodnoProstora = ZDekl.WMaxProstor - tUkVelicina

                ' A value of 1 selects the demo option. A value of 2 shows the subscriber panel,
                ' selects it and enables Button1. Any other value changes none of these controls.
                If ZDekl.SQLDemoW = 1 Then
                    rbtDemo.Checked = True
                End If
                If ZDekl.SQLDemoW = 2 Then
                    pnlKorisnik.Visible = True
                    rbtKorisnik.Checked = True
                    Button1.Enabled = True
                End If


                ' tUkVelicina is refreshed only after lblProstor and SlobodnoProstora were
                ' computed, so those two reflect the value held before this call.
                tUkVelicina = UkVelicina()

                nadjen = True
            Else
                Dim poruka As Object


                poruka = "Prefiks " + tprefiks + " nije pronađen u našoj bazi."
                MsgBox(poruka)
                nadjen = False
            End If

            Return nadjen
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MsgBox("Neuspješna potvrda prefiksa." + Chr(13) + "Provjerite da li ste ispravno upisali ime servera" + Chr(13) + "korisničko ime i lozinku.")
        End Try

    End Function

    ''' <summary>
    ''' Each supported module number selects one settings file; codes 4 and 11 share MatIni.XML. A
    ''' code not listed matches no file name. The check only tests whether the file exists and does
    ''' not open or read it.
    ''' </summary>
    Public Function PostojiLiPostava() As Boolean
        Dim pBaza As Object = ""
        Dim AppRootFloder As Object = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        If ZDekl.TMODUL = 0 Then
            pBaza = AppRootFloder & "KnjigIni.XML"
        End If
        If ZDekl.TMODUL = 1 Then
            pBaza = AppRootFloder & "FinIni.XML"
        End If
        If ZDekl.TMODUL = 5 Then
            pBaza = AppRootFloder & "RobIni.XML"
        End If
        If ZDekl.TMODUL = 6 Then
            pBaza = AppRootFloder & "MaloprIni.XML"
        End If
        If ZDekl.TMODUL = 9 Then
            pBaza = AppRootFloder & "UgostIni.XML"
        End If
        If ZDekl.TMODUL = 3 Then
            pBaza = AppRootFloder & "PlaIni.XML"
        End If
        If ZDekl.TMODUL = 10 Then
            pBaza = AppRootFloder & "VirmIni.XML"
        End If
        If ZDekl.TMODUL = 4 Or ZDekl.TMODUL = 11 Then
            pBaza = AppRootFloder & "MatIni.XML"
        End If
        If ZDekl.TMODUL = 12 Then
            pBaza = AppRootFloder & "HonIni.XML"
        End If

        If ZDekl.TMODUL = 13 Then
            pBaza = AppRootFloder & "OsnsrIni.XML"
        End If

        If ZDekl.TMODUL = 14 Then
            pBaza = AppRootFloder & "SzrIni.XML"
        End If

        If ZDekl.TMODUL = 15 Then
            pBaza = AppRootFloder & "KontrIni.XML"
        End If

        If ZDekl.TMODUL = 17 Then
            pBaza = AppRootFloder & "BlagIni.XML"
        End If

        If ZDekl.TMODUL = 18 Then
            pBaza = AppRootFloder & "PutnIni.XML"
        End If

        If ZDekl.TMODUL = 19 Then
            pBaza = AppRootFloder & "KamIni.XML"
        End If
        Return File.Exists(pBaza)
    End Function

End Class
