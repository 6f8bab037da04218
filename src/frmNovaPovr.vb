Imports System.Net
Public Class frmNovaPovr
    ''' <summary>
    ''' Connection string built in NovaPovr_Load from the ZDekl settings. It is passed with the
    ''' query to either the web service or the local data access layer, and each returns the dataset
    ''' merged into dsNovaPovr.
    ''' </summary>
    Private TConnStr2
    ''' <summary>
    ''' Only index 1 of each array is filled and a count of 1 is passed with them. StrSQLP(1) holds
    ''' the query and ImenaTablica(1) holds the table name, so the merged rows land in a table
    ''' called "TrgKnj".
    ''' </summary>
    Private StrSQLP(1), ImenaTablica(1) As String
    Private ws As New RensaVia.FenmeFen
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Gives the position in TrgKnjDV that btnOK_Click sets, then reads the current row from it.
    ''' </summary>
    Private TrgKnjCM As CurrencyManager
    ''' <summary>
    ''' Sorted by Red_br, with its RowFilter switched by Tip in rbtVezana_CheckedChanged and
    ''' btnOK_Click. The filter set last decides which rows a Red_br search can find.
    ''' </summary>
    Private TrgKnjDV As DataView
    Private TekPath, TPoz
    Private _searchString As String = String.Empty
    Private marked() As Long
    ''' <summary>
    ''' ZadnjiRed_br and ZadnjIdb hold the Red_br and Idb of the last row in the filtered, sorted
    ''' view, which are offered as default input.
    ''' </summary>
    Private ZadnjiRed_br
    Private ZadnjIdb
    ''' <summary>
    ''' PONISTI is set to True here, and only btnOK_Click sets it to False, so closing the form any
    ''' other way reads as a cancel to whoever checks the flag.
    ''' </summary>
    Private Sub NovaPovr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim b As Bitmap

        Try
            TekPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            ' Str puts a leading space before non-negative numbers, so a SklBroj of 5 yields
            ' "BrSkl= 5", which the query still accepts.
            StrSQLP(1) = "SELECT * FROM TrgKnj WHERE BrSkl=" & Str(Dekl.SklBroj)
            ImenaTablica(1) = "TrgKnj"
            ' An Authent value of 1 selects integrated Windows security. Any other value puts
            ' LoginID and Password into the string.
            If ZDekl.Authent = 1 Then
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & _
                                ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" & ZDekl.ImeServera & "; DataBase=" & ZDekl.IMEMDB & _
                    ";User Id=" & ZDekl.LoginID & ";" & _
                    "Password=" & ZDekl.Password & ";"
            End If
            DAcc = New DataAccessLayer.DataAccess
            ' The web service is reached with pre-authenticated network credentials at a URL built
            ' from IP_webservisa. Either branch merges the same table into dsNovaPovr.
            If ZDekl.PREKO_WEB_SERVISA = True Then
                Dim Credentials As New NetworkCredential(ZDekl.CrdntKorisnIme, ZDekl.CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = Credentials
                ws.Url = "http://" & ZDekl.IP_webservisa & "/RensaVia/FenmeFen.asmx"
                dsNovaPovr.Merge(ws.XMLDataSet(1, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            Else
                dsNovaPovr.Merge(DAcc.XMLDataSetLok(1, StrSQLP, ImenaTablica, ZDekl.IMEMDB, TConnStr2))
            End If
            ' Sorting by Red_br lets rbtVezana_CheckedChanged take the last row in the view as the
            ' one with the highest Red_br.
            TrgKnjDV = New DataView
            With TrgKnjDV
                .Table = dsNovaPovr.Tables("TrgKnj")
                .Sort = "Red_br"
            End With
            TrgKnjCM = CType(Me.BindingContext(TrgKnjDV), CurrencyManager)
            ZDekl.PONISTI = True

            ' TipPovratnice picks the caption here. The value 6 is what btnOK_Click and
            ' rbtVezana_CheckedChanged test to choose between the Tip 23 rows and the Tip 1 rows.
            If Dekl.TipPovratnice = 8 Then
                Me.Text = "Nova povratnica primljenog materijala"
            Else
                Me.Text = "Nova povratnica izdanog materijala"
            End If
           
            Me.Width = 298
            ' Checking this fires rbtNevezana_CheckedChanged, which sets the height to 140 and
            ' VEZANAPOVRATNICA to False. Together with the width above, this gives the compact
            ' starting layout.
            rbtNevezana.Checked = True


            b = CType(btnOK.Image, Bitmap)
            b.MakeTransparent()
            b = CType(btnOdustani.Image, Bitmap)
            b.MakeTransparent()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ZDekl.PONISTI = True
            Me.Close()
        End Try
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        ZDekl.PONISTI = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' If the return is not bound (VEZANAPOVRATNICA False), the method goes straight to PONISTI
    ''' False. Otherwise a non-blank ID box wins over the ordinal box. A miss shows a message,
    ''' focuses the box and keeps the form open with PONISTI unchanged. The Enter key in all four
    ''' text boxes also calls this method.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim pos

        If Dekl.VEZANAPOVRATNICA = True Then
            If Dekl.TipPovratnice = 6 Then
                If Trim(txtIDOtpr.Text) <> "" Then
                    ' The ID search filters to Tip 23 first. The Red_br search below relies on the
                    ' filter already set by rbtVezana_CheckedChanged.
                    TrgKnjDV.RowFilter = "Tip=" & Str(23)    'ako se upise ID broj, tad trazi samo medù izdatnicama 
                    ' A result of -1 means no match. Any other value is used directly as the
                    ' TrgKnjCM position.
                    pos = Funkcije._findRowJedanPoJedan0(txtIDOtpr.Text, "Idb", TrgKnjCM, TrgKnjDV)
                    If pos = -1 Then
                        MsgBox(" Ne postoji izdatnica  s ID brojem " & txtIDOtpr.Text)
                        txtIDOtpr.Focus()
                        Exit Sub
                    End If
                Else
                    If Trim(txtRBOtpr.Text) = "" Then
                        MsgBox("Niste upisali redni broj ili ID.")
                        txtIDOtpr.Focus()
                        Exit Sub
                    Else
                        pos = Funkcije._findRowJedanPoJedan0(txtRBOtpr.Text, "Red_br", TrgKnjCM, TrgKnjDV)
                        If pos = -1 Then
                            MsgBox(" Ne postoji izdatnica  s rednim brojem " & txtRBOtpr.Text)
                            txtRBOtpr.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' Moving the position and then reading Current returns the matching row of the
                ' filtered, sorted view. Its idb becomes the result the caller reads from Dekl.
                TrgKnjCM.Position = pos
                Dim drv As DataRowView = _
                CType(TrgKnjCM.Current, DataRowView)
                Dim dr As DataRow = drv.Row
                Dekl.IDBOtpremnice = dr.Item("idb")

            Else
                If Trim(txtIDPr.Text) <> "" Then
                    ' Same search as the Tip 23 branch above, but over Tip 1 rows, and the result
                    ' goes to Dekl.IDBPrimke.
                    TrgKnjDV.RowFilter = "Tip=" & Str(1)
                    pos = Funkcije._findRowJedanPoJedan0(txtIDPr.Text, "Idb", TrgKnjCM, TrgKnjDV)
                    If pos = -1 Then
                        MsgBox(" Ne postoji primka  s ID brojem " & txtIDPr.Text)
                        txtIDPr.Focus()
                        Exit Sub
                    End If
                Else
                    If Trim(txtRBPr.Text) = "" Then
                        MsgBox("Niste upisali redni broj ili ID.")
                        txtIDPr.Focus()
                        Exit Sub
                    Else
                        pos = Funkcije._findRowJedanPoJedan0(txtRBPr.Text, "Red_br", TrgKnjCM, TrgKnjDV)
                        If pos = -1 Then
                            MsgBox(" Ne postoji primka  s rednim brojem " & txtRBPr.Text)
                            txtRBPr.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                TrgKnjCM.Position = pos
                Dim drv As DataRowView = _
                CType(TrgKnjCM.Current, DataRowView)
                Dim dr As DataRow = drv.Row
                Dekl.IDBPrimke = dr.Item("idb")

            End If
        End If
        ' Reached both for an unbound return and after a row is found. This signals the caller to
        ' go on.
        ZDekl.PONISTI = False
        Me.Close()
    End Sub

   ''' <summary>
   ''' Collapses the form so the buttons sit just under the options, and hides both lookup groups.
   ''' </summary>
   Private Sub rbtNevezana_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtNevezana.CheckedChanged
        Me.Height = 140
        btnOdustani.Top = 66
        btnOK.Top = 66
        Dekl.VEZANAPOVRATNICA = False
        grpPrijemnica.Visible = False
        grpOtpremnica.Visible = False

    End Sub

    ''' <summary>
    ''' Grows the form and shows the one lookup group that matches TipPovratnice. It also filters
    ''' the view to that group's Tip and prefills both boxes from the last row, so OK right away
    ''' picks the latest document.
    ''' </summary>
    Private Sub rbtVezana_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtVezana.CheckedChanged
        Me.Height = 235
        btnOdustani.Top = 166
        btnOK.Top = 166
        grpPrijemnica.Left = 12
        grpOtpremnica.Left = 12
        Dekl.VEZANAPOVRATNICA = True
        If Dekl.TipPovratnice = 6 Then
            grpPrijemnica.Visible = False
            grpOtpremnica.Visible = True
            TrgKnjDV.RowFilter = "Tip=" & Str(23)
            If TrgKnjDV.Count > 0 Then
                ' For example, if the filtered rows have Red_br 3, 7 and 12, Count is 3 and index
                ' 2 gives Red_br 12, whose Idb is also placed in the ID box.
                Dim TrgRow As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                ZadnjiRed_br = TrgRow("Red_br")
                ZadnjIdb = TrgRow("Idb")
                txtRBOtpr.Text = ZadnjiRed_br
                txtIDOtpr.Text = ZadnjIdb
            End If
            txtRBOtpr.Focus()
        Else
            grpPrijemnica.Visible = True
            grpOtpremnica.Visible = False
            TrgKnjDV.RowFilter = "Tip=" & Str(1)
            If TrgKnjDV.Count > 0 Then
                Dim TrgRow As DataRowView = TrgKnjDV(TrgKnjDV.Count - 1)
                ZadnjiRed_br = TrgRow("Red_br")
                ZadnjIdb = TrgRow("Idb")
                txtRBPr.Text = ZadnjiRed_br
                txtIDPr.Text = ZadnjIdb
            End If
            txtRBPr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Down and Up arrows move focus as Tab and Shift+Tab would.
    ''' </summary>
    Private Sub txtRBPr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRBPr.KeyDown

        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If


    End Sub

    ''' <summary>
    ''' IsNumeric on the typed character lets only digits and Backspace through. Enter fails that
    ''' test, so it beeps and is swallowed, and then the check below still submits the form.
    ''' </summary>
    Private Sub txtRBPr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRBPr.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then
            Beep()
            e.Handled = True
        Else
            txtIDPr.Text = "" ' the typed number stands, not the ID offered beside it, which btnOK_Click looks up first
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK_Click(sender, e)
            e.Handled = True
        End If

    End Sub

    Private Sub txtRBPr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRBPr.TextChanged

    End Sub

    ''' <summary>
    ''' The ID box is the last field, so Down jumps straight to OK.
    ''' </summary>
    Private Sub txtIDPr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDPr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            btnOK.Focus()
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    ''' <summary>
    ''' Unlike the ordinal box, typing here does not clear the other box. That does not matter,
    ''' because btnOK_Click uses the ID whenever this box is not blank.
    ''' </summary>
    Private Sub txtIDPr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIDPr.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then
            Beep()
            e.Handled = True
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtIDPr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIDPr.TextChanged


    End Sub

    Private Sub txtRBOtpr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRBOtpr.KeyDown

        If e.KeyCode = Keys.Down Then
            e.Handled = True
            SendKeys.Send("{Tab}")
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtRBOtpr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRBOtpr.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then
            Beep()
            e.Handled = True
        Else
            txtIDOtpr.Text = "" ' the typed number stands, not the ID offered beside it, which btnOK_Click looks up first
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    Private Sub txtIDOtpr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIDOtpr.KeyDown
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            btnOK.Focus()
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub txtIDOtpr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIDOtpr.KeyPress
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> ControlChars.Back Then
            Beep()
            e.Handled = True
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            btnOK_Click(sender, e)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' PRESLIKAJ is set before the list dialog opens. If PONISTI is False after it closes, the
    ''' values left in Dekl.PreslIDBOtp and Dekl.preslRed_br are copied into the return's boxes.
    ''' This overwrites the shared PONISTI flag until OK or cancel here sets it again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ZDekl.PRESLIKAJ = True
        Dim frmListaTrebovanja As New frmListaTrebovanja
        frmListaTrebovanja.ShowDialog()
        frmListaTrebovanja.Dispose()

        If ZDekl.PONISTI = False Then
            txtIDOtpr.Text = Dekl.PreslIDBOtp
            txtRBOtpr.Text = Dekl.preslRed_br
        End If
        txtRBOtpr.Focus()

    End Sub

    ''' <summary>
    ''' Same flow as Button2_Click but for the receipt boxes, reading the same Dekl.PreslIDBOtp and
    ''' Dekl.preslRed_br fields.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmListaPrimki As New frmListaPrimki
        ZDekl.PRESLIKAJ = True
        frmListaPrimki.ShowDialog()
        frmListaPrimki.Dispose()

        If ZDekl.PONISTI = False Then
            txtIDPr.Text = Dekl.PreslIDBOtp
            txtRBPr.Text = Dekl.preslRed_br
        End If
        txtRBPr.Focus()
    End Sub

    Private Sub txtRBOtpr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRBOtpr.TextChanged

    End Sub

    Private Sub txtIDOtpr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIDOtpr.TextChanged

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
