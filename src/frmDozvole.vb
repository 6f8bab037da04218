Imports System.Math
Imports System
Imports System.Security
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Net.NetworkCredential
Imports DataAccessLayer
''' <summary>
''' Edits the DozvTemp rows for the record given by preslIDZap, where each row pairs an Opcija label
''' and a Sifra code with a Dozvola flag, and the grid lists them in RednBroj order. Load builds a
''' connection string from shared globals and fills dsDozvole through either the RensaVia.FenmeFen
''' web service or the local DataAccess layer. It then seeds a default row set when there are none,
''' renumbers the rows, and appends any missing extra codes as disabled. Four radio buttons mirror
''' preslSTATDOZV (1 to 4) and a checkbox mirrors PreslZabrIzmjene; both are read on load and
''' written back on close. SpremiDataSet pushes changes back over the same connection string and
''' query that Load prepared.
''' </summary>
Public Class frmDozvole

    ''' <summary>
    ''' Connection string built once in Load and reused by SpremiDataSet, so saving depends on Load
    ''' having reached that point.
    ''' </summary>
    Dim TConnStr2
    ''' <summary>
    ''' Only slot 1 is filled. It holds the select for DozvTemp, which both loaders receive and
    ''' which SpremiDataSet passes again when writing changes back.
    ''' </summary>
    Dim StrSQLP(2) As String
    ''' <summary>
    ''' Table names matching StrSQLP by slot; slot 1 names DozvTemp so the merged table can be found
    ''' by that name.
    ''' </summary>
    Dim ImenaTablica(2) As String
    ''' <summary>
    ''' Service proxy used by Load when PREKO_WEB_SERVISA is set; credentials and Url are assigned
    ''' just before the call, not here.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    ''' <summary>
    ''' Created in Load and used for both loading and saving when the web service path is off.
    ''' </summary>
    Dim WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Position manager for the grid's view; SpremiDataSet ends its pending edit and Button1
    ''' deletes through its Current row.
    ''' </summary>
    Dim DozvTempCM As CurrencyManager
    ''' <summary>
    ''' Filtered, later sorted, view over DozvTemp that the grid is bound to.
    ''' </summary>
    Dim DozvTempDV As DataView
    Dim TekPath, TPoz
    Dim marked() As Long
    Private _searchString As String = String.Empty

    ''' <summary>
    ''' Maps the checked radio button to preslSTATDOZV (Nadzornik 1, OdabDozv 2, SamoPregled 3,
    ''' NadzPos 4), the reverse of the mapping in Load. If no button is checked the value stays as
    ''' it was.
    ''' </summary>
    Private Sub frmDozvole_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If rbtNadzornik.Checked Then
            preslSTATDOZV = 1
        End If
        If rbtNadzPos.Checked Then
            preslSTATDOZV = 4
        End If
        If rbtSamoPregled.Checked Then
            preslSTATDOZV = 3
        End If
        If rbtOdabDozv.Checked Then
            preslSTATDOZV = 2
        End If

        ' A successful save ends with AcceptChanges, so HasChanges stays true only if the save
        ' threw. In that case OdustaniOdZatvaranja decides whether the close is cancelled.
        SpremiDataSet()
        If dsDozvole.HasChanges Then
            If OdustaniOdZatvaranja() Then e.Cancel = True
        End If

        ' Runs even when the close was just cancelled, so the shared flag always follows the
        ' checkbox at the moment of the attempt.
        If chkZabrIzmjene.Checked = True Then
            PreslZabrIzmjene = True
        Else
            PreslZabrIzmjene = False
        End If

    End Sub

    Private Sub frmDozvole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Application base folder, read here and kept in TekPath.
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase

            StrSQLP(1) = "SELECT * FROM DozvTemp"
            ImenaTablica(1) = "DozvTemp"

            ' Authent = 1 selects Windows integrated security; any other value puts LoginID and
            ' Password into the string.
            If Authent = 1 Then
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";" & "Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ImeServera & "; DataBase=" & IMEMDB & ";" & "User Id=" & LoginID & ";" & "Password=" & Password & ";"
            End If

            DAcc = New DataAccess

            ' Both branches receive the same arguments and merge their result into dsDozvole. The
            ' service variant first gets its credentials and a Url built from IP_webservisa.
            If PREKO_WEB_SERVISA = True Then
                Dim usercredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = usercredentials
                ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"

                dsDozvole.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            Else
                dsDozvole.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, IMEMDB, TConnStr2))
            End If

            DozvTempDV = New DataView
            With DozvTempDV
                .Table = dsDozvole.Tables("DozvTemp")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Str puts a leading space before non-negative numbers, e.g. preslIDZap 7 gives
                ' the filter "IDZap= 7", which the filter parser accepts. Only this record's rows
                ' are shown.
                .RowFilter = "IDZap=" & Str(preslIDZap)
            End With

            ' Taking the manager from the form's BindingContext with the same view object ties it
            ' to the grid's position, so Current follows the selected grid row.
            DozvTempCM = Me.BindingContext(DozvTempDV)
            C1TrueDBGrid1.SetDataBinding(DozvTempDV, "", True)

            ' With no rows for this record, a default set is added, each with Dozvola True and no
            ' RednBroj except Predatnice. The numbering loop below assigns the rest.
            If DozvTempDV.Count = 0 Then

                Dim newRow1 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow1("IDZap") = preslIDZap
                newRow1("Opcija") = "Info"
                newRow1("Sifra") = "Info"
                newRow1("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow1)
                newRow1.EndEdit()

                Dim newRow2 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow2("IDZap") = preslIDZap
                newRow2("Opcija") = "Firme"
                newRow2("Sifra") = "Firme"
                newRow2("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow2)
                newRow2.EndEdit()

                Dim newRow3 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow3("IDZap") = preslIDZap
                newRow3("Opcija") = "Skladišta"
                newRow3("Sifra") = "Skladista"
                newRow3("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow3)
                newRow3.EndEdit()

                Dim newRow4 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow4("IDZap") = preslIDZap
                newRow4("Opcija") = "Zaposleni"
                newRow4("Sifra") = "Zaposleni"
                newRow4("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow4)
                newRow4.EndEdit()

                Dim newRow6 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow6("IDZap") = preslIDZap
                newRow6("Opcija") = "Valute"
                newRow6("Sifra") = "Valute"
                newRow6("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow6)
                newRow6.EndEdit()

                Dim newRow5 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow5("IDZap") = preslIDZap
                newRow5("Opcija") = "Lista artikala i usluga"
                newRow5("Sifra") = "Art"
                newRow5("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow5)
                newRow5.EndEdit()

                Dim newRow7 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow7("IDZap") = preslIDZap
                newRow7("Opcija") = "Grupe"
                newRow7("Sifra") = "Grupe"
                newRow7("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow7)
                newRow7.EndEdit()

                Dim newRow8 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow8("IDZap") = preslIDZap
                newRow8("Opcija") = "Kupci i dobavljači"
                newRow8("Sifra") = "KupDob"
                newRow8("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow8)
                newRow8.EndEdit()

                Dim newRow9 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow9("IDZap") = preslIDZap
                newRow9("Opcija") = "Popisi"
                newRow9("Sifra") = "Popisi"
                newRow9("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow9)
                newRow9.EndEdit()

                Dim newRow10 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow10("IDZap") = preslIDZap
                newRow10("Opcija") = "Početno stanje"
                newRow10("Sifra") = "PocSt"
                newRow10("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow10)
                newRow10.EndEdit()

                Dim newRow11 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow11("IDZap") = preslIDZap
                newRow11("Opcija") = "Prijemnice"
                newRow11("Sifra") = "Primke"
                newRow11("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow11)
                newRow11.EndEdit()

                Dim newRow12 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow12("IDZap") = preslIDZap
                newRow12("Opcija") = "Kalkulacije"
                newRow12("Sifra") = "Kalk"
                newRow12("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow12)
                newRow12.EndEdit()

                Dim newRow34 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow34("IDZap") = preslIDZap
                newRow34("Opcija") = "Povratnice"
                newRow34("Sifra") = "Povratnice"
                newRow34("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow34)
                newRow34.EndEdit()

                Dim newRow13 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow13("IDZap") = preslIDZap
                newRow13("Opcija") = "Interne izdatnice"
                newRow13("Sifra") = "Medjusklasnice"
                newRow13("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow13)
                newRow13.EndEdit()

                Dim newRow14 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow14("IDZap") = preslIDZap
                newRow14("Opcija") = "Otpisi"
                newRow14("Sifra") = "Otpis"
                newRow14("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow14)
                newRow14.EndEdit()

                Dim newRow15 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow15("IDZap") = preslIDZap
                newRow15("Opcija") = "Izdatnice"
                newRow15("Sifra") = "Izdatnice"
                newRow15("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow15)
                newRow15.EndEdit()

                Dim newRow16 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow16("IDZap") = preslIDZap
                newRow16("Opcija") = "Predatnice"
                newRow16("Sifra") = "Predatnice"
                newRow16("Dozvola") = True
                ' Predatnice is one of the codes the numbering loop skips, so it gets its fixed
                ' position here. The later lookup then finds it and does not add a second one.
                newRow16("RednBroj") = 15.2
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow16)
                newRow16.EndEdit()

                Dim newRow17 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow17("IDZap") = preslIDZap
                newRow17("Opcija") = "Zaključivanje godine"
                newRow17("Sifra") = "ZakljGod"
                newRow17("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow17)
                newRow17.EndEdit()

                Dim newRow18 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow18("IDZap") = preslIDZap
                newRow18("Opcija") = "Brisanje godine"
                newRow18("Sifra") = "BrisiGod"
                newRow18("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow18)
                newRow18.EndEdit()

                Dim newRow19 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow19("IDZap") = preslIDZap
                newRow19("Opcija") = "Arhiviranje"
                newRow19("Sifra") = "Arhiviranje"
                newRow19("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow19)
                newRow19.EndEdit()

                Dim newRow20 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow20("IDZap") = preslIDZap
                newRow20("Opcija") = "Poravnanje stanja"
                newRow20("Sifra") = "Poravnanje"
                newRow20("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow20)
                newRow20.EndEdit()

                Dim newRow28 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow28("IDZap") = preslIDZap
                newRow28("Opcija") = "Skladišta"
                newRow28("Sifra") = "Skladiste"
                newRow28("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow28)
                newRow28.EndEdit()

                Dim newRow21 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow21("IDZap") = preslIDZap
                newRow21("Opcija") = "Kartice"
                newRow21("Sifra") = "Kartice"
                newRow21("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow21)
                newRow21.EndEdit()

                Dim newRow22 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow22("IDZap") = preslIDZap
                newRow22("Opcija") = "Dnevnik"
                newRow22("Sifra") = "Dnevnik"
                newRow22("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow22)
                newRow22.EndEdit()

                Dim newRow23 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow23("IDZap") = preslIDZap
                newRow23("Opcija") = "Tekuća godina"
                newRow23("Sifra") = "Godina"
                newRow23("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow23)
                newRow23.EndEdit()

                Dim newRow24 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow24("IDZap") = preslIDZap
                newRow24("Opcija") = "Opcije"
                newRow24("Sifra") = "Opcije"
                newRow24("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow24)
                newRow24.EndEdit()

                Dim newRow26 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow26("IDZap") = preslIDZap
                newRow26("Opcija") = "Kopija"
                newRow26("Sifra") = "Kopija"
                newRow26("Dozvola") = True
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow26)
                newRow26.EndEdit()

                ' Saves the seeded rows right away, so they exist in the database before the extra
                ' codes are added. The extra codes are saved only when the form closes.
                SpremiDataSet()

            End If

            ' Numbers rows by their position in the still unsorted view. br advances for skipped
            ' rows too, so for example Info, Firme, ListTbr, Zaposleni get 1, 2, kept value, 4.
            Dim br As Integer = 1
            For Each red As DataRowView In DozvTempDV
                Dim o As DataRow = red.Row
                Dim zk As Object

                zk = red("Sifra")

                ' The listed codes keep the fractional or fixed RednBroj they were created with,
                ' so they sort just after a whole number (4.1 after 4, 15.2 after 15.1).
                ' Renumbering does not move them.
                If zk <> "ListTbr" And zk <> "UvidUlNar" And zk <> "OpcijeProizv" And zk <> "RadNal" And zk <> "Predatnice" And zk <> "ObrProm" And zk <> "SpremiXML" And zk <> "SpremiZap" And zk <> "ListProiz" And zk <> "PromMat" Then
                    o("RednBroj") = br
                    o.EndEdit()
                End If

                br = br + 1
            Next

            ' Sorting is applied only after numbering. Rows added below carry their own RednBroj
            ' and therefore appear at their intended place in the grid.
            DozvTempDV.Sort = "RednBroj"

            Dim testf = -1

            ' A row is added only when the lookup returns -1. Each extra code below follows the
            ' same pattern, is added with Dozvola False, and has its own fixed RednBroj.
            testf = _findRowJedanPoJedan0("ListTbr", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow25 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow25("IDZap") = preslIDZap
                newRow25("Opcija") = "Lista tarifnih brojeva"
                newRow25("Sifra") = "ListTbr"
                newRow25("Dozvola") = False
                ' 4.1 places this row after position 4 and before 5.
                newRow25("RednBroj") = 4.1
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow25)
                newRow25.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("OpcijeProizv", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow29 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow29("IDZap") = preslIDZap
                newRow29("Opcija") = "Opcije proizvodnje"
                newRow29("Sifra") = "OpcijeProizv"
                newRow29("Dozvola") = False
                newRow29("RednBroj") = 8.1
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow29)
                newRow29.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("RadNal", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow29 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow29("IDZap") = preslIDZap
                newRow29("Opcija") = "Radni nalozi"
                newRow29("Sifra") = "RadNal"
                newRow29("Dozvola") = False
                ' 15.1, 15.2 and 15.3 form a run of three rows between positions 15 and 16.
                newRow29("RednBroj") = 15.1
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow29)
                newRow29.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("Predatnice", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow30 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow30("IDZap") = preslIDZap
                newRow30("Opcija") = "Predatnice"
                newRow30("Sifra") = "Predatnice"
                newRow30("Dozvola") = False
                newRow30("RednBroj") = 15.2
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow30)
                newRow30.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("ObrProm", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow31 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow31("IDZap") = preslIDZap
                newRow31("Opcija") = "Obračunavanje prometa"
                newRow31("Sifra") = "ObrProm"
                newRow31("Dozvola") = False
                newRow31("RednBroj") = 15.3
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow31)
                newRow31.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("ListProiz", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow32 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow32("IDZap") = preslIDZap
                newRow32("Opcija") = "Lista proizvoda"
                newRow32("Sifra") = "ListProiz"
                newRow32("Dozvola") = False
                ' 24.1 and 24.2 place the next two rows between positions 24 and 25.
                newRow32("RednBroj") = 24.1
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow32)
                newRow32.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("PromMat", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow33 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow33("IDZap") = preslIDZap
                newRow33("Opcija") = "Promet materijala"
                newRow33("Sifra") = "PromMat"
                newRow33("Dozvola") = False
                newRow33("RednBroj") = 24.2
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow33)
                newRow33.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("SpremiXML", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow28 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow28("IDZap") = preslIDZap
                newRow28("Opcija") = "Snimi/učitaj XML bazu podataka "
                newRow28("Sifra") = "SpremiXML"
                newRow28("Dozvola") = False
                ' Whole values 28 and 29 are also in the skip list, so they keep these values
                ' whatever the view's row count.
                newRow28("RednBroj") = 28
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow28)
                newRow28.EndEdit()
            End If

            testf = _findRowJedanPoJedan0("SpremiZap", "Sifra", DozvTempCM, DozvTempDV)

            If testf = -1 Then
                Dim newRow29 As DataRow = dsDozvole.Tables("DozvTemp").NewRow()
                newRow29("IDZap") = preslIDZap
                newRow29("Opcija") = "Snimi/učitaj zapakirane baze podataka"
                newRow29("Sifra") = "SpremiZap"
                newRow29("Dozvola") = False
                newRow29("RednBroj") = 29
                dsDozvole.Tables("DozvTemp").Rows.Add(newRow29)
                newRow29.EndEdit()
            End If

            ' Checking a button here raises its CheckedChanged handler, which also sets the form
            ' height and the tab control visibility for that mode.
            If preslSTATDOZV = 1 Then
                rbtNadzornik.Checked = True
            End If
            If preslSTATDOZV = 4 Then
                rbtNadzPos.Checked = True
            End If
            If preslSTATDOZV = 3 Then
                rbtSamoPregled.Checked = True
            End If
            If preslSTATDOZV = 2 Then
                rbtOdabDozv.Checked = True
            End If

            ' A DBNull value for the shared flag is replaced by False before the Boolean
            ' comparison below.
            If IsDBNull(PreslZabrIzmjene) = True Then
                PreslZabrIzmjene = False
            End If

            If PreslZabrIzmjene = True Then
                chkZabrIzmjene.Checked = True
            End If

            PONISTI = True
            ' RednBroj only drives the sort order and is hidden from the user.
            C1TrueDBGrid1.Splits(0, 0).DisplayColumns("RednBroj").Visible = False
            Call Funkcije.SrediDugmadImages(Me)
            ' Centres horizontally on the primary screen, e.g. a 1920 wide screen and a 600 wide
            ' form give Left 660. Top is derived from the form's width, so the same form gets Top
            ' 100.
            Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width) / 2
            Me.Top = Me.Width / 6

            lblSifra.Text = preslSifra
            lblIme.Text = preslNaziv

        Catch ex As Exception
            ' Any failure stops the rest of Load, so later steps such as restoring the radio
            ' buttons and the checkbox do not run.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Supervisor mode hides the per option grid and shrinks the form to 232, moving the exit
    ''' button up to stay visible. NadzPos and SamoPregled use the same layout.
    ''' </summary>
    Private Sub rbtNadzornik_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtNadzornik.CheckedChanged

        TabControl1.Visible = False
        Me.Height = 232
        btnIzlaz.Top = 159

    End Sub

    ''' <summary>
    ''' The only mode that shows the tab control with the option grid, so the form grows to 585 and
    ''' the exit button moves down to 518.
    ''' </summary>
    Private Sub rbtOdabDozv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtOdabDozv.CheckedChanged

        TabControl1.Visible = True
        Me.Height = 585
        btnIzlaz.Top = 518

    End Sub

    Private Sub rbtNadzPos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtNadzPos.CheckedChanged

        TabControl1.Visible = False
        Me.Height = 232
        btnIzlaz.Top = 159

    End Sub

    Private Sub rbtSamoPregled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtSamoPregled.CheckedChanged

        TabControl1.Visible = False
        Me.Height = 232
        btnIzlaz.Top = 159

    End Sub

    ''' <summary>
    ''' Commits the grid's pending edit first, so a cell still being edited counts in HasChanges.
    ''' PROMJENA records whether anything was sent.
    ''' </summary>
    Sub SpremiDataSet()

        Try

            If DozvTempCM IsNot Nothing Then DozvTempCM.EndCurrentEdit()
            If dsDozvole.HasChanges() Then
                PROMJENA = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' A local proxy that shadows the form's ws field, so the credentials and Url are
                ' set again for this call.
                Dim ws As New RensaVia.FenmeFen

                If PREKO_WEB_SERVISA = True Then
                    Dim usercredentials As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = usercredentials
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' Both paths write DozvTemp using the original select and connection string,
                    ' so the query that loaded the table also drives the update.
                    ws.UpdateDst(StrSQLP(1), IMEMDB, "DozvTemp", dsDozvole, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), IMEMDB, "DozvTemp", dsDozvole, TConnStr2)
                End If

                ' Marks every row unchanged, so the next call finds nothing to send. If the update
                ' throws, this is skipped and the changes stay pending for FormClosing to detect.
                dsDozvole.AcceptChanges()
            Else
                PROMJENA = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Dim ss
        ' Gets the field name of the current column, used to find the matching display column and
        ' its locked state.
        ss = C1TrueDBGrid1.Columns(C1TrueDBGrid1.Col).datafield
        ' Locked columns highlight the whole cell; editable ones show only a border.
        If C1TrueDBGrid1.Splits(0, 0).DisplayColumns(ss).locked = True Then
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell

        Else
            C1TrueDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.SolidCellBorder

        End If

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Clearing the filter widens the view from preslIDZap's rows to every row loaded into the
        ' table.
        DozvTempDV.RowFilter = ""
        ' Any error in a later statement, such as a failed deletion, is passed over and the loop
        ' continues.
        On Error Resume Next
        ' The upper bound is evaluated once, so the loop runs as many times as the view had rows
        ' at the start. Each pass deletes whatever row is Current at that moment.
        For a As Integer = 0 To DozvTempDV.Count - 1
            Dim k As DataRowView
            k = DozvTempCM.Current
            ' Deletions stay pending in dsDozvole until SpremiDataSet writes them.
            k.Delete()
        Next

    End Sub

End Class
