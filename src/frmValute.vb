Imports C1.Win.C1TrueDBGrid
''' <summary>
''' Form that loads the Valute table into a bound grid, lets the user add, edit and delete currency
''' rows, and writes pending changes back when it closes. A pick made with Prikaži or Preslikaj is
''' handed to the rest of the program through ZDekl.VALUTA and ZDekl.RbVal, with ZDekl.PONISTI set
''' False. Load must run first, since it creates dv, myCurrencyManager and DAcc, which every later
''' handler uses.
''' </summary>
Public Class frmValute

    ''' <summary>
    ''' View over the Valute table sorted by Red_br; the grid binds to it, so its order and its last
    ''' row decide the next Red_br and which row the grid shows as current.
    ''' </summary>
    Dim dv As DataView
    ''' <summary>
    ''' Tracks the grid's current row over dv; DodajRed, Kontrola, Brisi and the pick buttons read
    ''' or move the current row through it.
    ''' </summary>
    Private myCurrencyManager As System.Windows.Forms.CurrencyManager
    Public glForm As frmGlavna

    ''' <summary>
    ''' Index 1 of each array holds the query and the table name; the load calls pass a count of 1
    ''' with them, and the same query text is passed again when saving in the Closing handler.
    ''' </summary>
    Dim StrSQLP(1) As String 'za stored procedure
    Dim ImenaTablica(1) As String 'za stored procedure
    ''' <summary>
    ''' Web service proxy used when ZDekl.PREKO_WEB_SERVISA is True, both to load and to save; its
    ''' credentials and address are set anew before each call.
    ''' </summary>
    Dim ws As New RensaVia.FenmeFen
    Dim MaxRow
    ''' <summary>
    ''' Set by Kontrola to the Red_br of the first row with no currency name, or 0 when every row
    ''' has one.
    ''' </summary>
    Dim TRed_br

    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Builds the database name from ZDekl.PrefiksBaza plus a suffix chosen by ZDekl.TImeKrsnk,
    ''' builds a connection string for either integrated or SQL login, and merges the Valute rows
    ''' into dsVal through the web service or DAcc. When the table comes back empty it seeds three
    ''' rows, then hides the editing controls when ZDekl.DODAVANJE is False. Any exception shows the
    ''' message and sets ZDekl.SQLSPOJEN False, which makes the Closing handler skip its check and
    ''' save.
    ''' </summary>
    Private Sub Valute_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SplashEkr As New frmStatus
        Try
            Dim ConnStr
            Dim Prefix
            Dim dta1 As DataTable

            Prefix = ZDekl.PrefiksBaza + "KnjigZ"

            If ZDekl.TImeKrsnk <> "Extol" Then
                Prefix = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                Prefix = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If

            Dim SpojenNaServer As Boolean

            SpojenNaServer = False

            ' The status window is shown only when no connection has been made yet; SpojenNaServer
            ' remembers that it was opened here so it gets closed at the end.
            If ZDekl.SQLSPOJEN = False Then
                SplashEkr.Show("Spajam se na SQL Server")
                SpojenNaServer = True
            End If

            DAcc = New DataAccessLayer.DataAccess

            If 3 > 0 Then
                StrSQLP(1) = "SELECT * FROM Valute"
                ImenaTablica(1) = "Valute"

                If ZDekl.Authent = 1 Then 'authent
                    ConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + Prefix + ";Integrated Security=SSPI" 'authent
                Else 'authent
                    ConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + Prefix + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";" 'authent
                End If 'authent
                If ZDekl.PREKO_WEB_SERVISA = True Then
                    Dim np As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    With ws
                        .PreAuthenticate = True
                        .Credentials = np
                        .Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        Me.dsVal.Merge(.XMLDataSet(1, StrSQLP, ImenaTablica, Prefix, ConnStr))
                    End With
                Else
                    Me.dsVal.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, Prefix, ConnStr))
                End If

            End If

            dta1 = Me.dsVal.Tables(0)

            dv = New DataView
            With dv
                .Table = Me.dsVal.Tables("Valute")
                .AllowDelete = True
                .AllowEdit = True
                .AllowNew = True
                ' Sorting on Red_br makes dv's last row the one with the highest Red_br, which
                ' DodajRed relies on when numbering a new row, and lets dv.Find look rows up by
                ' Red_br in Kontrola.
                .Sort = "Red_br"
            End With
            Me.C1TrueDBGrid1.SetDataBinding(dv, "", True)

            ' The CurrencyManager comes from the same BindingContext entry as the grid binding, so
            ' its Position and Current follow the grid's selected row.
            myCurrencyManager = CType(Me.BindingContext.Item(dv), System.Windows.Forms.CurrencyManager)

            ' Seeds rows numbered 1 to 3; they are only added rows in dsVal, so they reach the
            ' database only when the Closing handler saves them.
            If dv.Count = 0 Then
                Dim dr As DataRow = Me.dsVal.Tables(0).NewRow
                dr("Red_br") = 1
                dr("Valuta") = "Kn"
                Me.dsVal.Tables(0).Rows.Add(dr)

                dr = Me.dsVal.Tables(0).NewRow
                dr("Red_br") = 2
                dr("Valuta") = "EUR €"
                Me.dsVal.Tables(0).Rows.Add(dr)

                dr = Me.dsVal.Tables(0).NewRow
                dr("Red_br") = 3
                dr("Valuta") = "USD $"
                Me.dsVal.Tables(0).Rows.Add(dr)

                dr.EndEdit()


            End If


            ' Without add rights the grid becomes read only and the pick button reads Ok, so the
            ' form serves only to choose a currency.
            If ZDekl.DODAVANJE = False Then
                btnDodaj.Visible = False
                btnBrisi.Visible = False
                Me.C1TrueDBGrid1.AllowAddNew = False

                Me.C1TrueDBGrid1.Splits(0, 0).Locked = True
                Me.btnPrikazi.Text = "Ok"

            End If

            Dim btmp As System.Drawing.Bitmap
            btmp = CType(btnDodaj.Image, Bitmap)
            btmp.MakeTransparent()
            btmp = CType(btnBrisi.Image, Bitmap)
            btmp.MakeTransparent()
            btmp = CType(btnIzlaz.Image, Bitmap)
            btmp.MakeTransparent()
            btmp = CType(btnPrikazi.Image, Bitmap)
            btmp.MakeTransparent()
            btmp = CType(btnPreslikaj.Image, Bitmap)
            btmp.MakeTransparent()

            ' Preslikaj takes the place and position of Prikaži, so only one of the two pick
            ' buttons shows at a time.
            If ZDekl.PRELIKAJVALUTU = True Then
                btnPreslikaj.Visible = True
                btnPreslikaj.Left = btnPrikazi.Left
                btnPreslikaj.Top = btnPrikazi.Top
                btnPrikazi.Visible = False
            Else
                btnPreslikaj.Visible = False
            End If
            If SpojenNaServer Then
                If ZDekl.SQLSPOJEN = False Then
                    SplashEkr.Close()
                End If
            End If
            ZDekl.SQLSPOJEN = True
            ' Opens as given up (PONISTI True), which the window's X leaves as it is; Prikaži and Preslikaj answer the pick.
            ZDekl.PONISTI = True

            Prevedi(Me, 0, ZDekl.JEZIK)

        Catch ex As Exception

            If SplashEkr.Visible Then SplashEkr.Close()
            MessageBox.Show(ex.Message)
            ZDekl.SQLSPOJEN = False

        End Try

    End Sub

    ''' <summary>
    ''' Appends a row numbered one past the last Red_br in dv with an empty currency name, and moves
    ''' the grid to it. It declines when ZDekl.STATDOZV is 3, when the current row has an empty
    ''' currency name, or when the last row does; the last check keeps at most one blank row at the
    ''' end. Example: last row Red_br 3 with "USD $" gives a new row 4 with "".
    ''' </summary>
    Sub DodajRed()
        Try
            If ZDekl.STATDOZV = 3 Then
                Exit Sub
            End If

            Dim dr As DataRow
            Dim myRow
            Dim drv As DataRowView
            Dim myRb
            Dim mycur
            Dim myvaluta
            myvaluta = "xxyy"

            If dv.Count > 0 Then
                drv = myCurrencyManager.Current
                mycur = drv.Item("Valuta")
                ' An empty name on the current row means an unfinished entry; the grid is
                ' refocused so the user completes it instead of piling up blank rows.
                If mycur = "" Then
                    C1TrueDBGrid1.Focus()
                    ZDekl.PONISTI = True
                    Exit Sub
                End If

                drv = dv(dv.Count - 1)
                myRb = drv.Item("Red_br")
                myvaluta = drv.Item("Valuta")
                myRb = myRb + 1
            Else
                myRb = 1
            End If


            If myvaluta = "" Then
                C1TrueDBGrid1.Focus()
                ZDekl.PONISTI = True
                Exit Sub
            End If

            dr = dsVal.Tables(0).NewRow
            dr("Red_br") = myRb
            dr("Valuta") = ""
            dsVal.Tables(0).Rows.Add(dr)
            dr.EndEdit()

            myRow = myCurrencyManager.Position
            ' A Position of dv.Count, one past the last index, is clamped by the CurrencyManager
            ' to the last row, which is the row just added, because its Red_br is the highest and
            ' dv sorts on it.
            myCurrencyManager.Position = dv.Count

            C1TrueDBGrid1.Col = 1
            C1TrueDBGrid1.Focus()
            ' A currency added is not one picked: PONISTI False goes back to the caller only from Prikaži and Preslikaj.
            ZDekl.PONISTI = True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Swallows typed keys in the Valuta column when the view is empty or the grid is on row 0, so
    ''' the first row's currency name cannot be typed over.
    ''' </summary>
    Private Sub C1TrueDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles C1TrueDBGrid1.KeyPress
        Try
            Dim mystup
            Dim myRow
            mystup = C1TrueDBGrid1.Col
            myRow = C1TrueDBGrid1.Row

            If (Me.C1TrueDBGrid1.Columns(mystup).datafield = "Valuta") Then
                If dv.Count = 0 Then
                    e.Handled = True
                End If

                If myRow = 0 Then
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the cell highlight style by column and lock state. When the grid moves to row index
    ''' dv.Count, the new-row position past the last data row, it calls DodajRed, and whether
    ''' dv.Count grew tells if a row was added, which decides whether Valuta stays editable.
    ''' Example: with 3 rows, moving to row 3 calls DodajRed; if row 4 is added the count becomes 4
    ''' and Valuta is unlocked. Brisi is enabled only on rows after the first.
    ''' </summary>
    Private Sub C1TrueDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1TrueDBGrid1.RowColChange

        Try
            Dim MaxCount
            Dim CrVrijed
            Dim CrRow
            MaxCount = dv.Count
            CrRow = C1TrueDBGrid1.Row
            CrVrijed = C1TrueDBGrid1.Col

            Dim FldTxt = Me.C1TrueDBGrid1.Columns(CrVrijed).datafield

            ' A locked split (no add rights) and column 1 of the first row get a plain highlight,
            ' matching the KeyPress rule that blocks typing on row 0.
            If C1TrueDBGrid1.Splits(0, 0).Locked Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            ElseIf (CrRow = 0 And CrVrijed = 1) Then
                C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
            Else
                If FldTxt = "Red_br" Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                End If
                If FldTxt = "Valuta" Then
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.SolidCellBorder
                End If
            End If


            If CrRow = MaxCount Then 'zadnje koji ima prazan Art_naziv
                DodajRed()
                If dv.Count = MaxCount Then 'no row added
                    C1TrueDBGrid1.MarqueeStyle = MarqueeEnum.HighlightCell
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Valuta").Locked = True
                    btnBrisi.Enabled = False
                Else
                    C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Valuta").Locked = False
                    If CrRow > 0 Then
                        btnBrisi.Enabled = True
                    Else
                        btnBrisi.Enabled = False
                    End If
                End If
            Else
                C1TrueDBGrid1.Splits(0, 0).DisplayColumns("Valuta").Locked = False
                If CrRow > 0 Then
                    btnBrisi.Enabled = True
                Else
                    btnBrisi.Enabled = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the Valute table and accepts changes on the copy, so rows marked deleted drop out and
    ''' are not checked, then finds the first row whose Valuta is null or blank. If one exists it
    ''' warns, moves the grid to that row through dv.Find on Red_br and returns False; otherwise it
    ''' returns True. Callers stop closing or picking on False.
    ''' </summary>
    Public Function Kontrola()
        Try
            Dim dt1 As DataTable
            Dim dr As DataRow
            Dim valuta
            Dim mypos
            dt1 = Me.dsVal.Tables("Valute").Copy
            dt1.AcceptChanges()

            TRed_br = 0

            For Each dr In dt1.Rows
                valuta = dr.Item("Valuta")
                If IsDBNull(valuta) OrElse Trim(valuta) = "" Then
                    TRed_br = dr.Item("Red_br")
                    Exit For

                End If
            Next
            If TRed_br > 0 Then
                ' dv.Find searches the sort key Red_br and returns -1 when nothing matches; with
                ' duplicate Red_br values it finds only one of them.
                mypos = dv.Find(TRed_br)
                MsgBox("Niste upisali valutu." + Chr(13) + "Obrišite red ili upišite naziv pridodane jedinice.")
                myCurrencyManager.Position() = mypos
                C1TrueDBGrid1.Select()
                C1TrueDBGrid1.Col = 1
                Kontrola = False
            Else
                Kontrola = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Saves only when ZDekl.SQLSPOJEN is True, that is after a load without error. It first ends
    ''' any edit in progress, then runs Kontrola and cancels the close while a blank currency row
    ''' remains. Changed rows are written through the web service or DAcc with the same database
    ''' name and login rules as the load; the table is then cleared.
    ''' </summary>
    Private Sub frmValute_FormClosing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            Dim ConnStr As Object
            Dim Prefix As Object
            Prefix = ZDekl.PrefiksBaza + "KnjigZ"
            If ZDekl.TImeKrsnk <> "Extol" Then
                Prefix = ZDekl.PrefiksBaza + "KnjigZ"
            Else
                Prefix = ZDekl.PrefiksBaza + "EXT_KnjigZ"
            End If
            If Not ZDekl.SQLSPOJEN Then
                Exit Sub
            End If
            ' Without EndCurrentEdit a value still being typed in the grid would not be in dsVal,
            ' so Kontrola and HasChanges would miss it.
            If myCurrencyManager IsNot Nothing Then myCurrencyManager.EndCurrentEdit()
            If Kontrola() = False Then
                e.Cancel = True
                Exit Sub
            End If

            If ZDekl.Authent = 1 Then 'authent 1
                ConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + Prefix + ";Integrated Security=SSPI" 'authent 1
            Else 'authent 1
                ConnStr = "Server=" + ZDekl.ImeServera + "; DataBase=" + Prefix + ";User Id=" + ZDekl.LoginID + ";" + "Password=" + ZDekl.Password + ";" 'authent 1
            End If 'authent 1

            If Me.dsVal.HasChanges() Then
                Cursor.Current = Cursors.WaitCursor
                If (ZDekl.PREKO_WEB_SERVISA = True) Then
                    Dim np As New System.Net.NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                    With ws
                        .PreAuthenticate = True
                        .Credentials = np
                        .Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                        .UpdateDst(StrSQLP(1), Prefix, "Valute", Me.dsVal, ConnStr)
                    End With
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), Prefix, "Valute", Me.dsVal, ConnStr)
                End If

            End If
            Me.dsVal.Tables(0).Clear()

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            ' On a save error, closing is cancelled only if unsaved changes remain and
            ' OdustaniOdZatvaranja returns True.
            e.Cancel = Me.dsVal.HasChanges AndAlso OdustaniOdZatvaranja()

        End Try
    End Sub


    Private Sub btnIzlaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub C1TrueDBGrid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.DoubleClick
        Button1_Click(sender, e)
    End Sub


    ''' <summary>
    ''' The Dodaj button adds a row under the same rules as moving past the last row.
    ''' </summary>
    Private Sub BouncingHoverButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDodaj.Click
        DodajRed()
    End Sub

    ''' <summary>
    ''' Marks the current row deleted in dsVal after a yes/no confirmation; the deletion reaches the
    ''' database only when the Closing handler saves. An empty view is ignored.
    ''' </summary>
    Private Sub btnBrisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        Try
            If dv.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If MessageBox.Show("Brišete valutu?" + Chr(13) + "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If


            Dim drv As DataRowView
            Dim myproduc


            drv = myCurrencyManager.Current()
            myproduc = drv.Item("Red_br")
            drv.Delete()
            C1TrueDBGrid1.Focus()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets ZDekl.PONISTI False, ends the pending edit and runs Kontrola, leaving the form open if
    ''' a blank row remains. On success it stores the current row's Valuta and Red_br in ZDekl,
    ''' opens frmTecajevi modally when adding is allowed, then closes, which runs the save.
    ''' </summary>
    Private Sub btnPrikazi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrikazi.Click
        Try
            Dim drv As DataRowView
            Dim novitecajevi As frmTecajevi

            ZDekl.PONISTI = False
            Me.BindingContext.Item(dv).EndCurrentEdit()

            If Kontrola() = False Then
                Exit Sub
            End If


            drv = CType(myCurrencyManager.Current, DataRowView)
            ZDekl.VALUTA = drv("Valuta")
            ZDekl.RbVal = drv("Red_br")
            If ZDekl.DODAVANJE = True Then

                novitecajevi = New frmTecajevi
                novitecajevi.StartPosition = FormStartPosition.CenterScreen
                novitecajevi.ShowDialog()
                novitecajevi.Dispose()
            End If

            Me.Close()


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Explicit cancel: PONISTI True tells the caller no currency was picked, while the close still
    ''' runs the check and save.
    ''' </summary>
    Private Sub btnIzlaz_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIzlaz.Click
        ZDekl.PONISTI = True

        Me.Close()
    End Sub


    Private Sub C1TrueDBGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1TrueDBGrid1.Click

    End Sub

    ''' <summary>
    ''' Works like Prikaži without opening frmTecajevi, and also copies the chosen name into
    ''' Dekl.PreslValuta.
    ''' </summary>
    Private Sub btnPreslikaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreslikaj.Click

        Try
            Dim drv As DataRowView

            ZDekl.PONISTI = False
            Me.BindingContext.Item(dv).EndCurrentEdit()
            If Kontrola() = False Then
                Exit Sub
            End If
            drv = CType(myCurrencyManager.Current, DataRowView)
            ZDekl.VALUTA = drv("Valuta")
            Dekl.PreslValuta = drv("Valuta")
            ZDekl.RbVal = drv("Red_br")
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
