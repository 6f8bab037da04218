Imports System.Data.SqlClient

''' <summary>
''' SQL Server login. A successful test connection sets ImeServera, Authent, LoginID and Password,
''' writes them to the settings file and clears PONISTI; Odustani leaves PONISTI True.
''' </summary>
Public Class frmLoginN

    Private Sub frmLoginN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' PONISTI starts True, so closing the form any way other than a successful login counts as
        ' cancelled.
        PONISTI = True
        txtServer.Text = ImeServera
        txtLoginID.Text = LoginID
        txtLozinka.Text = Password
        If Authent = 1 Then rbtWindows.Checked = True Else rbtLozinka.Checked = True
        ' The handler is called directly so the login fields' enabled state matches the loaded
        ' Authent even if setting Checked raised no CheckedChanged.
        rbtLozinka_CheckedChanged(sender, e)
        Prevedi(Me, 0, JEZIK)
    End Sub

    Private Sub rbtLozinka_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtLozinka.CheckedChanged
        txtLoginID.Enabled = rbtLozinka.Checked
        txtLozinka.Enabled = rbtLozinka.Checked
    End Sub

    Private Sub btnLogiraj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogiraj.Click
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = Trim(txtServer.Text)
        ' Only server reachability and credentials are tested, against master with a 10-second
        ' timeout.
        csb.InitialCatalog = "master"
        csb.ConnectTimeout = 10
        If rbtWindows.Checked Then
            csb.IntegratedSecurity = True
        Else
            csb.UserID = txtLoginID.Text
            csb.Password = txtLozinka.Text
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The connection is closed right after Open, because only a successful open matters.
            Using cn As New SqlConnection(csb.ConnectionString)
                cn.Open()
            End Using
        Catch ex As Exception
            MsgBox(prc("Ne mogu se spojiti na SQL Server.") & vbCr & vbCr & ex.Message)
            ' On failure no setting changes and the form stays open with PONISTI still True.
            Exit Sub
        End Try
        ' DataSource holds the trimmed server name, so the saved name has no surrounding spaces.
        ImeServera = csb.DataSource
        If rbtWindows.Checked Then
            Authent = 1
            LoginID = ""
            Password = ""
        Else
            Authent = 2
            LoginID = txtLoginID.Text
            Password = txtLozinka.Text
        End If
        ' The settings file is written only when WSERVER is 0; otherwise only the variables change
        ' here.
        If WSERVER = 0 Then
            PromijeniStavku(PostavaPath, "ImeServera", ImeServera)
            PromijeniStavku(PostavaPath, "Authent", Authent)
            PromijeniStavku(PostavaPath, "LoginID", LoginID)
            PromijeniStavku(PostavaPath, "Password", Password)
        End If
        MsgBox(prc("Uspješno spajanje na SQL Server."))
        ' PONISTI is cleared only after everything is stored, just before the form closes.
        PONISTI = False
        Me.Close()
    End Sub

    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub
End Class
