Imports System.Reflection
Imports Proizvodnja

''' <summary>Labels and reports, the web-service dialog, the licence and rent blocks. Those three dialogs End the program on an unconfirmed close (BlokirajMe after a refusal: never called here).</summary>
<TestFixture>
Public Class Ispis

    Private ReadOnly Stanje As New Dictionary(Of FieldInfo, Object)
    Private Shared ReadOnly Greske As New List(Of String)
    ''' <summary>The Knjig folder as the program names it: beside the folder of the program's folder.</summary>
    Private Shared ReadOnly Knjig As String = IO.Directory.GetParent(IO.Directory.GetParent(AppDomain.CurrentDomain.BaseDirectory).FullName).FullName & "\Knjig"

    <SetUp>
    Public Sub Zapamti()
        Stanje.Clear()
        For Each p In GetType(ZDekl).GetFields(BindingFlags.Public Or BindingFlags.Static).Concat(GetType(Dekl).GetFields(BindingFlags.Public Or BindingFlags.Static))
            If Not p.IsInitOnly AndAlso Not p.IsLiteral Then Stanje(p) = p.GetValue(Nothing)
        Next
        Greske.Clear()
        Ekran.Ponisti()
    End Sub

    <TearDown>
    Public Sub Vrati()
        For Each s In Stanje
            s.Key.SetValue(Nothing, s.Value)
        Next
        Assert.That(Greske, [Is].Empty)
    End Sub

    ''' <summary>Runs radnja on the next form of type T that opens.</summary>
    Private Shared Sub Na(Of T As Form)(radnja As Action(Of T))
        Ekran.KadSeOtvori(Of T)(Sub(f) Radi(f, radnja))
    End Sub

    ''' <summary>Runs radnja on f once no message box (an error in its Load) stands over it; a form it throws on or leaves open is noted and closed, one that would End as confirmed (DUGME).</summary>
    Private Shared Sub Radi(Of T As Form)(f As T, radnja As Action(Of T))
        If Not f.Enabled Then
            Dim kad As EventHandler = Sub()
                                          RemoveHandler f.EnabledChanged, kad
                                          f.BeginInvoke(Sub() Radi(f, radnja))
                                      End Sub
            AddHandler f.EnabledChanged, kad
            Return
        End If
        Dim zatvoren = False
        AddHandler f.FormClosed, Sub() zatvoren = True
        Try
            radnja(f)
        Catch ex As Exception
            Greske.Add(ex.ToString())
        End Try
        If zatvoren Then Return
        Greske.Add(GetType(T).Name & " left open; messages: " & String.Join(" | ", Ekran.Poruke))
        GetType(T).GetField("DUGME", BindingFlags.Instance Or BindingFlags.NonPublic)?.SetValue(f, True)
        f.Close()
    End Sub

    ''' <summary>Labels from the article list's Etikete button: the chosen article's code and name (the fields ticked) go into the label table and the labels report.</summary>
    <Test>
    Public Sub LabelsOfTheChosenArticleGoToTheLabelReport()
        ' Two articles of no kind (RobUsl empty), which the list does not show but the labels read.
        For Each r In {"'ET 1', 'Etiketa ET 1', 0", "'ET 2', 'Bez vrste', NULL", "'ET 3', 'Bez vrste', NULL"}
            Sesija.Upit(ZDekl.IMELISTMDB, "INSERT INTO Roba (Sifra, Naziv, RobUsl, Normativ) VALUES (" & r & ", 0)")
        Next
        Dim izvjestaj As New List(Of Object)
        Na(Of frmRobListN)(Sub(f)
                               Dim dv As DataView = CType(f.C1TrueDBGrid1, DataGridView).DataSource
                               f.C1TrueDBGrid1.SelectedRows.Add(dv.Cast(Of DataRowView).ToList().FindIndex(Function(r) r("Sifra") = "ET 1"))
                               ' The goods list is the active one, as after a click on its tab.
                               GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.lblListArt, {EventArgs.Empty})
                               f.btnEtikete.PerformClick()
                               f.btnIzlaz.PerformClick()
                           End Sub)
        Na(Of frmListPolj)(Sub(f)
                               For Each r As DataRowView In CType(CType(f.C1TrueDBGrid2, DataGridView).DataSource, DataView)
                                   r("Oznaka") = If(r("Ime") = "Sifra" OrElse r("Ime") = "Naziv", 1, 0)
                               Next
                               f.btnListEt.PerformClick()
                           End Sub)
        Na(Of frmBrojEtiketa)(Sub(f) f.btnEtikete.PerformClick())
        Na(Of frmEtikete)(Sub(f)
                              f.btnNaEkran.PerformClick()
                              f.Button2.PerformClick()
                          End Sub)
        Na(Of frmReport)(Sub(f)
                             For Each r As DataRowView In Ekran.Prikazano(f)
                                 izvjestaj.AddRange({r("Tip"), r("Tekst1"), r("Tekst2")})
                             Next
                             f.Button1.PerformClick()
                         End Sub)
        Sesija.Glavna.mnuListArt.PerformClick()
        Dim et = Sesija.Upit(ZDekl.IMELISTMDB, "SELECT Tip, BrKom, Tekst1, Tekst2 FROM Etikete")
        Assert.That(et.Rows.Count, [Is].EqualTo(1), String.Join(vbLf, Ekran.Poruke))
        Assert.That(et.Rows(0).ItemArray, [Is].EqualTo({1, 1, "ET 1", "Etiketa ET 1"}))
        Assert.That(izvjestaj, [Is].EqualTo({2, "ET 1", "Etiketa ET 1"}))
    End Sub

    ''' <summary>A report as its callers show one: the rows the formula selects, in the asked order; sending exports them to the mail's attachment; closing forgets the sort.</summary>
    <Test>
    Public Sub ReportShowsTheSelectedRowsSortedAndExportsThem()
        Dim t As New DataTable("Stavke")
        t.Columns.Add("Naziv") : t.Columns.Add("Kol", GetType(Double))
        t.Rows.Add("Bb", 5) : t.Rows.Add("Aa", 1) : t.Rows.Add("Cc", 7)
        ZDekl.dsRPT = New DataSet : ZDekl.dsRPT.Tables.Add(t)
        ZDekl.PunoImeReporta = IO.Path.GetTempFileName() ' an empty layout
        ZDekl.ReportFormula = "{Stavke.Kol} > 2"
        ZDekl.RPTSortTableIme = "Stavke" : ZDekl.RPTSortField1 = "Naziv" : ZDekl.RPTSortDirection = 2
        Dim nazivi As New List(Of Object), prilog = "", izvoz = ""
        Na(Of frmReport)(Sub(f)
                             For Each r As DataRowView In Ekran.Prikazano(f)
                                 nazivi.Add(r("Naziv"))
                             Next
                             f.btnSalji.PerformClick()
                             f.Button1.PerformClick()
                         End Sub)
        Na(Of frmSaljiMailForm)(Sub(f)
                                    prilog = f.privstaza
                                    izvoz = IO.File.ReadAllText(prilog)
                                    f.btnIzlaz.PerformClick()
                                End Sub)
        Funkcije.stampajReportNaEkran(1)
        IO.File.Delete(ZDekl.PunoImeReporta)
        If prilog <> "" Then IO.File.Delete(prilog)
        Assert.That(nazivi, [Is].EqualTo({"Cc", "Bb"}))
        Assert.That({izvoz.Contains("Cc"), izvoz.Contains("Bb"), izvoz.Contains("Aa")}, [Is].EqualTo({True, True, False}), izvoz)
        Assert.That(ZDekl.RPTSortTableIme, [Is].Empty)
    End Sub

    ''' <summary>A report on paper, as the lists' "Na printer" prints one: its rows reach the default printer, the PDF printer that run-tests.sh sets up, which writes them to ~/PDF.</summary>
    <Test>
    Public Sub ReportOnPaperPrintsItsRowsToThePrinter()
        Dim t As New DataTable("Roba")
        t.Columns.Add("Sifra") : t.Columns.Add("Naziv")
        t.Rows.Add("PR 1", "Vijak M8") : t.Rows.Add("PR 2", "Matica M8")
        ZDekl.dsRPT = New DataSet : ZDekl.dsRPT.Tables.Add(t)
        ZDekl.PunoImeReporta = IO.Path.GetTempFileName() ' an empty layout
        ZDekl.ReportFormula = ""
        Dim pdf = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        IO.Directory.CreateDirectory(pdf)
        Dim prije = IO.Directory.GetFiles(pdf), izlaz = "", tekst = ""
        Funkcije.stampajReportNaPapir(1)
        IO.File.Delete(ZDekl.PunoImeReporta)
        ' The PDF printer writes its file a few seconds later; its text is read with pdftotext.
        Ekran.Cekaj(Function()
                        For Each f In IO.Directory.GetFiles(pdf, "*.pdf").Except(prije)
                            Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                            tekst = p.StandardOutput.ReadToEnd()
                            p.WaitForExit()
                            If tekst.Contains("Matica M8") Then izlaz = f : Return True
                        Next
                        Return False
                    End Function)
        If izlaz <> "" Then IO.File.Delete(izlaz)
        Assert.That(tekst, Does.Match("Sifra +Naziv\s+PR 1 +Vijak M8\s+PR 2 +Matica M8"), String.Join(vbLf, Ekran.Poruke))
    End Sub

    ''' <summary>Web-service mode, as the start shows it: a service that does not answer (on this machine, where none listens) fails its test and cannot be chosen; direct mode can.</summary>
    <Test>
    Public Sub WebServiceThatDoesNotAnswerCannotBeChosen()
        ' Direct mode as saved, so the dialog does not look for the maker's Cloud server.
        Dim postava = Knjig & "\SQLIni.XML", prije = If(IO.File.Exists(postava), IO.File.ReadAllText(postava), Nothing)
        IO.File.WriteAllText(postava, "<?xml version='1.0'?><xml><PostavaSQL><Stavka type=""lokalniSQL"">0</Stavka></PostavaSQL></xml>")
        Dim izlaz As New List(Of Boolean)
        Na(Of frmWebServisInit)(Sub(f)
                                    f.rbtPrekoWebServisa.PerformClick()
                                    f.txtIP_webservisa.Text = "127.0.0.1:1"
                                    f.btnTestWebServis.PerformClick()
                                    izlaz.Add(f.btnIzlaz.Enabled)
                                    f.rbtDirektno.PerformClick()
                                    izlaz.Add(f.btnIzlaz.Enabled)
                                    ' Under Mono a button's DialogResult closes the dialog before its Click handler runs.
                                    If f.btnIzlaz.DialogResult = DialogResult.None Then f.btnIzlaz.PerformClick() Else Greske.Add("Izlaz closes before it confirms")
                                End Sub)
        Dim frm As New frmWebServisInit
        frm.ShowDialog()
        frm.Dispose()
        If prije Is Nothing Then IO.File.Delete(postava) Else IO.File.WriteAllText(postava, prije)
        Assert.That(Ekran.Poruke, Has.Some.StartsWith("Neuspješan test web servisa"))
        Assert.That(izlaz, [Is].EqualTo({False, True}))
        Assert.That(ZDekl.NacinPristupaWS, [Is].EqualTo(0))
    End Sub

    ''' <summary>The licence block as BlokirajMe shows it: a user who is not the licensed one cannot go on, and leaving keeps the refusal (PONISTI).</summary>
    <Test>
    Public Sub LicenceBlockKeepsOutAnUnlicensedUser()
        ZDekl.TImeKrsnk = "Tvrtka d.o.o." : ZDekl.BlokKrsnk = "Druga tvrtka d.o.o." : ZDekl.PreostaliBrojDanaBlokada = 30
        Dim nastavi As Boolean? = Nothing, poruka = ""
        Na(Of frmBlokada)(Sub(f)
                              nastavi = f.btnNastavi.Enabled
                              poruka = f.lblPoruka.Text
                              f.btnKraj.PerformClick()
                          End Sub)
        Dim frm As New frmBlokada With {.StartPosition = FormStartPosition.CenterScreen}
        frm.ShowDialog()
        frm.Dispose()
        Assert.That({nastavi, ZDekl.PONISTI}, [Is].EqualTo({False, True}))
        StringAssert.StartsWith("Program je blokiran", poruka)
    End Sub

    ''' <summary>The rent period from the menu: a wrong code is refused, the dialog stays open and the period is not moved; without a code the days left let the user go on.</summary>
    <Test>
    Public Sub RentDialogRefusesAWrongCode()
        Dim pocetak = Today.AddDays(-10)
        ZDekl.RentDatum = pocetak : ZDekl.DEMORENT = False : ZDekl.WSERVER = 0
        Dim dana = "", otvoren = False
        Na(Of frmRentBlokada)(Sub(f)
                                  Dim zatvoren = False : AddHandler f.FormClosing, Sub() zatvoren = True
                                  dana = f.lblBrojDana.Text
                                  f.btnProduži.PerformClick()
                                  ' Seven digits: the code is at most six, so this one is wrong on any machine.
                                  f.txtCode.Text = "0000000"
                                  f.btnNastavi.PerformClick()
                                  otvoren = Not zatvoren
                                  f.txtCode.Text = ""
                                  f.btnNastavi.PerformClick()
                              End Sub)
        Sesija.Glavna.mnuPeriodIznajm.PerformClick()
        Assert.That(Val(dana), [Is].InRange(170, 171))
        Assert.That(Ekran.Poruke, Has.Some.StartsWith("Upišite ispravnu šifru"))
        Assert.That({otvoren, ZDekl.RentDatum}, [Is].EqualTo({True, pocetak}))
    End Sub

End Class
