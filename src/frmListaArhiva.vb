Imports System.Web.Services
Imports System.Net

''' <summary>
''' Shows the rows of the ListaArhiva table in the grid and lets the user open, add and delete
''' archive entries. The selected entry is handed to the rest of the program through the shared
''' RBARH, IDARH, ArhivaPath and ArhivaNaziv values, and all three loaded tables are saved back when
''' the form closes.
''' </summary>
Public Class frmListaArhiva
    Dim IZLAZ, TekPath As Object
    Dim TConnStr2 As Object
    ''' <summary>
    ''' Only indexes 1 to 3 are filled. The load call passes 3 together with both arrays, so slot 0
    ''' stays empty.
    ''' </summary>
    Dim StrSQLP(3) As String
    Dim ImenaTablica(3) As String
    ''' <summary>
    ''' Used only for loading. SpremiDataSet creates its own local instance for saving.
    ''' </summary>
    Dim ws As New Proizvodnja.RensaVia.FenmeFen ' Web servis
    Private WithEvents DAcc As DataAccessLayer.DataAccess
    Private ListaArhivaDV, DnevneArhiveDV, ArhiveDV As DataView
    Private ListaArhivaCM, DnevneArhiveCM, ArhiveCM As CurrencyManager
    Dim TRBArh As Object

    Private Sub frmListaArhiva_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim drwLstArh As DataRowView

        ' The position check covers an empty list. With no current row, the shared archive values
        ' keep whatever they held before.
        If ListaArhivaCM IsNot Nothing AndAlso ListaArhivaCM.Position >= 0 Then
            drwLstArh = ListaArhivaCM.Current
            RBARH = drwLstArh("RbArh")
            IDARH = drwLstArh("ID")
            ArhivaPath = drwLstArh("Staza")
            ArhivaNaziv = drwLstArh("Naziv")
        End If

        ' Showing and then closing frmPostava runs its Load and FormClosing handlers once, after
        ' the shared archive values above have been set.
        Dim frmPost As New frmPostava
        frmPost.Show()
        frmPost.Close()

        ' The save runs on every close, including the close from btnOK, and only after the
        ' selection has been copied out.
        SpremiDataSet()
    End Sub

    Private Sub frmListaArhiva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The application folder is where Arhiva.XML is read from when IzArhivaXML is True.
            TekPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            IZLAZ = True

            ' Fixed at 1, so the DnevneArhive view below shows only the daily archives of archive
            ' number 1.
            TRBArh = 1

            StrSQLP(1) = "SELECT * FROM ListaArhiva"
            ImenaTablica(1) = "ListaArhiva"
            StrSQLP(2) = "SELECT * FROM DnevneArhive"
            ImenaTablica(2) = "DnevneArhive"

            StrSQLP(3) = "SELECT * FROM Arhive"
            ImenaTablica(3) = "Arhive"

            ' The database name is PrefiksBaza followed by "Arhiva", so a prefix "P" gives
            ' "PArhiva". When Authent is not 1, the LoginID and Password values are placed in the
            ' connection string as plain text.
            If Authent = 1 Then    ' Windows authentification
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "Arhiva" + ";Integrated Security=SSPI"
            Else
                TConnStr2 = "Server=" + ImeServera + "; DataBase=" + PrefiksBaza + "Arhiva" + ";User Id=" + LoginID + ";" + "Password=" + Password + ";"
            End If

            DAcc = New DataAccessLayer.DataAccess

            ' There are two data sources. When IzArhivaXML is False, the three tables come from
            ' the database, either through the web service or through DAcc. When it is True, they
            ' come from the XML file. In both cases the result is merged into the existing
            ' dsListaArhiva.
            If IzArhivaXML = False Then
                If PREKO_WEB_SERVISA = True Then
                    Dim MyCredntl As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = MyCredntl
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    dsListaArhiva.Merge(ws.XMLDataSet(3, StrSQLP, ImenaTablica, PrefiksBaza + "Arhiva", TConnStr2))
                Else
                    dsListaArhiva.Merge(DAcc.XMLDataSetLok(3, StrSQLP, ImenaTablica, PrefiksBaza + "Arhiva", TConnStr2))
                End If
            End If

            If IzArhivaXML = True Then
                dsListaArhiva.ReadXml(IO.Path.Combine(TekPath, "Arhiva.XML"))
            End If

            ' Definira se prvi DataView nad dsListaArhiva iz ktorog se podatci sortiraju i filtriraju
            ListaArhivaDV = New DataView
            With ListaArhivaDV
                .Table = dsListaArhiva.Tables("ListaArhiva")
                .Sort = "RbArh"
            End With
            ' The CurrencyManager comes from the form's BindingContext for this same DataView.
            ' Because the grid is bound to that view below, ListaArhivaCM.Current follows the row
            ' selected in the grid.
            ListaArhivaCM = CType(BindingContext(ListaArhivaDV), CurrencyManager)
            ' setDataBinding data na grid
            C1TrueDBGrid1.SetDataBinding(ListaArhivaDV, "", True)


            DnevneArhiveDV = New DataView
            With DnevneArhiveDV
                .Table = dsListaArhiva.Tables("DnevneArhive")
                .Sort = "Red_br"
                ' Str puts a leading space before positive numbers, so with TRBArh = 1 the filter
                ' reads "RbArh= 1". DataView parses this correctly.
                .RowFilter = "RbArh=" + Str(TRBArh)
            End With
            DnevneArhiveCM = CType(BindingContext(DnevneArhiveDV), CurrencyManager)

            ArhiveDV = New DataView
            With ArhiveDV
                .Table = dsListaArhiva.Tables("Arhive")
                .Sort = "Red_br"
            End With
            ArhiveCM = CType(BindingContext(ArhiveDV), CurrencyManager)

            ' Button images are set first, and then the form's texts are translated to the
            ' language in JEZIK.
            SrediDugmadImages(Me)
            Prevedi(Me, 0, JEZIK)


        Catch ex As Exception
            ' Any failure stops the rest of the setup, so the views and bindings after the failing
            ' step are not created.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOtvori_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtvori.Click

        Dim drwLstArh As DataRowView

        ' The current grid row is copied into the shared values. NOVA = False tells frmPojArhiva
        ' that an existing entry is being edited.
        drwLstArh = ListaArhivaCM.Current
        RBARH = drwLstArh("RbArh")
        IDARH = drwLstArh("ID")
        ArhivaPath = drwLstArh("Staza")
        ArhivaNaziv = drwLstArh("Naziv")
        NOVA = False

        Dim frmPojArh As New frmPojArhiva
        frmPojArh.ShowDialog()
        frmPojArh.Dispose()

        ' When PONISTI is False, the dialog was accepted. Only Naziv and Staza are written back to
        ' the same row, so ID and RbArh stay unchanged.
        If PONISTI = False Then
            Dim drrLstArh As DataRow
            drrLstArh = drwLstArh.Row
            drrLstArh("Naziv") = ArhivaNaziv
            drrLstArh("Staza") = ArhivaPath
            drrLstArh.EndEdit()
        End If

    End Sub

    Private Sub btnNova_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNova.Click

        Dim drwLstArh As DataRowView

        ' Ako postoji slog u listi arhiva
        '  - IDARH postavi na slijedecu najvacu ID vrijednost
        '  - RBARH postavke na slijededi redni broj
        '  - ArhivaPath ostaje defaultna staza jer se pise na istu
        '  - ArhivaNaziv se postavi na Arhiva + RednBr
        If ListaArhivaDV.Count > 0 Then
            ' The view is sorted by RbArh, so this is the row with the highest sequence number.
            ' Both new numbers come from that row. For example, a last row with RbArh 4 and ID 7
            ' gives a new entry with RbArh 5, ID 8 and the name "Arhiva5".
            drwLstArh = ListaArhivaDV.Item(ListaArhivaDV.Count - 1)
            IDARH = drwLstArh("ID")
            IDARH += 1
            RBARH = drwLstArh("RbArh")
            RBARH += 1
        Else    ' Prvi slog u listi arhiva
            IDARH = 1
            RBARH = 1
        End If
        ' When the list is empty, drwLstArh stays Nothing and ArhivaPath keeps its previous value.
        If drwLstArh IsNot Nothing Then ArhivaPath = drwLstArh("Staza")
        ArhivaNaziv = "Arhiva" + RBARH.ToString
        NOVA = True

        Dim frmPojArh As New frmPojArhiva
        frmPojArh.ShowDialog()
        frmPojArh.Dispose()

        If PONISTI = False Then
            Dim drrLstArh As DataRow
            drrLstArh = dsListaArhiva.Tables("ListaArhiva").NewRow
            drrLstArh("ID") = IDARH
            drrLstArh("RbArh") = RBARH
            drrLstArh("Naziv") = ArhivaNaziv
            drrLstArh("Staza") = ArhivaPath

            ' After the row is added, _findRowLike looks up the new ID in the view behind
            ' ListaArhivaCM. The grid moves to that row only when the result is not -1.
            dsListaArhiva.Tables("ListaArhiva").Rows.Add(drrLstArh)
            drrLstArh.EndEdit()

            Dim Rez As Object
            Rez = _findRowLike(IDARH, "ID", ListaArhivaCM)    ' Pozicionira na ponudjeni slog
            If Rez > -1 Then ListaArhivaCM.Position = Rez


        End If

    End Sub

    Public Sub SpremiDataSet()
        Dim frmStat As New frmStatus
        frmStat.Show(prc("Snimam ...") + Chr(13) + prc("Pričekajte... "))
        Try
            StrSQLP(1) = "SELECT * FROM ListaArhiva"
            ImenaTablica(1) = "ListaArhiva"
            StrSQLP(2) = "SELECT * FROM DnevneArhive"
            ImenaTablica(2) = "DnevneArhive"
            StrSQLP(3) = "SELECT * FROM Arhive"
            ImenaTablica(3) = "Arhive"

            ' Ending the pending edits pushes any unfinished grid or bound edits into the rows, so
            ' HasChanges below sees them.
            Me.BindingContext(ListaArhivaDV).EndCurrentEdit()
            Me.BindingContext(dsListaArhiva.Tables("DnevneArhive")).EndCurrentEdit()
            Me.BindingContext(dsListaArhiva.Tables("Arhive")).EndCurrentEdit()

            ' The service or database is contacted only when at least one of the three tables has
            ' pending changes.
            If dsListaArhiva.HasChanges Then
                Cursor.Current = Cursors.WaitCursor
                Dim ws As New Proizvodnja.RensaVia.FenmeFen
                If PREKO_WEB_SERVISA = True Then
                    Dim MyCredntl As NetworkCredential = New NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                    ws.PreAuthenticate = True
                    ws.Credentials = MyCredntl
                    ws.Url = "http://" + IP_webservisa + "/RensaVia/FenmeFen.asmx"
                    ' On the web-service path, the first two tables are marked unchanged right
                    ' after each of their own updates. The third table is covered by the
                    ' AcceptChanges for the whole DataSet that follows.
                    ws.UpdateDst(StrSQLP(1), PrefiksBaza + "Arhiva", "ListaArhiva", dsListaArhiva, TConnStr2)
                    dsListaArhiva.Tables("ListaArhiva").AcceptChanges()
                    ws.UpdateDst(StrSQLP(2), PrefiksBaza + "Arhiva", "DnevneArhive", dsListaArhiva, TConnStr2)
                    dsListaArhiva.Tables("DnevneArhive").AcceptChanges()
                    ws.UpdateDst(StrSQLP(3), PrefiksBaza + "Arhiva", "Arhive", dsListaArhiva, TConnStr2)
                Else
                    DAcc.UpdateDstLok(StrSQLP(1), PrefiksBaza + "Arhiva", "ListaArhiva", dsListaArhiva, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(2), PrefiksBaza + "Arhiva", "DnevneArhive", dsListaArhiva, TConnStr2)
                    DAcc.UpdateDstLok(StrSQLP(3), PrefiksBaza + "Arhiva", "Arhive", dsListaArhiva, TConnStr2)
                End If
                dsListaArhiva.AcceptChanges()
            End If
            frmStat.Close()

        Catch ex As Exception
            ' After a failure, AcceptChanges is never reached, so the unsaved changes stay pending
            ' in dsListaArhiva.
            frmStat.Close()
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub btnBrisi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrisi.Click

        Try

            Dim Always0 As Object
            Dim IROW As System.Data.DataRowView

            ' Deletion is refused while the grid is adding a new row, when the list is empty, when
            ' the user answers No, or when the current entry is archive number 1.
            If C1TrueDBGrid1.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If ListaArhivaDV.Count = 0 Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            If MessageBox.Show("Briši redak?" & Chr(13) & "Jeste li sigurni?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If

            Dim drwLstArh As DataRowView
            drwLstArh = ListaArhivaCM.Current
            ' Ne smije obrisati prvi slog u ListaArhiva tablici.
            If drwLstArh("RbArh") = 1 Then
                MsgBox(prc("Ne možete obrisati arhivu broj 1."))
                C1TrueDBGrid1.Focus()
                Exit Sub
            End If
            ' The remaining rows are numbered again from 1 in their RbArh order, so there are no
            ' gaps. For example, deleting RbArh 3 out of 1 to 5 turns 4 and 5 into 3 and 4. The
            ' deleted row is no longer listed by the view, so it is skipped.
            drwLstArh.Delete()

            C1TrueDBGrid1.Focus()
            Always0 = C1TrueDBGrid1.Row()
            Dim IrbArh As Object = 1
            ' Ovdje prepisuje vrijednost RbArh u ListaArhiva tabici.
            For Each IROW In ListaArhivaDV
                Dim drrLstArh As DataRow
                drrLstArh = IROW.Row
                drrLstArh("RbArh") = IrbArh
                drrLstArh.EndEdit()
                IrbArh += 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub btnIzlaz_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim drwLstArh As DataRowView

        ' The selected row is copied here, and the closing handler copies it again before saving.
        drwLstArh = ListaArhivaCM.Current
        RBARH = drwLstArh("RbArh")
        IDARH = drwLstArh("ID")
        ArhivaPath = drwLstArh("Staza")
        ArhivaNaziv = drwLstArh("Naziv")

        Me.Close()
    End Sub

End Class
