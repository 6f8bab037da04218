''' <summary>
''' Switches the three databases named by IMEMDB, IMEUIMDB and IMELISTMDB between their original
''' data and a working copy, using SQL Server BACKUP and RESTORE to .bck files under App_path(). On
''' load, the global KOPIJA flag and the presence of the GL copy file decide the label text and the
''' button captions. The click handlers then choose their action by comparing those captions.
''' Kopiraj and Restauriraj send the SQL either through the web service or through DAcc, and a
''' return value of 5 counts as success. Kopiraj records failure in KopijaNeuspjela, which each
''' handler clears before a batch of backups and checks afterwards before changing data or setting
''' KOPIJA.
''' </summary>
Public Class frmKopija
    Dim ws As New RensaVia.FenmeFen
    Public WithEvents DAcc As DataAccessLayer.DataAccess
    ''' <summary>
    ''' Each database has a copy file and an "Original.bck" snapshot of its data from before copy
    ''' mode. For a database named Firma, the snapshot path is App_path() followed by
    ''' "FirmaOriginal.bck".
    ''' </summary>
    Dim Ime_backupaGL, ImePrivr_backupaGL, IMAKOPIJA, Ime_originala_u_backupuGL As Object
    Dim Ime_backupaUI, ImePrivr_backupaUI, Ime_originala_u_backupuUI As Object
    Dim Ime_backupaLI, ImePrivr_backupaLI, Ime_originala_u_backupuLI As Object
    Dim frmStatusMessage2 As New frmStatus
    ''' <summary>
    ''' Only Kopiraj sets this to True and nothing in Kopiraj resets it, so one failed backup in a
    ''' batch of three stays visible to the check after the batch.
    ''' </summary>
    Dim KopijaNeuspjela As Boolean
    Public glForm As frmGlavna
    Private Sub frmKopija_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DAcc = New DataAccessLayer.DataAccess
        IMAKOPIJA = False
        Ime_backupaGL = App_path() + IMEMDB + "KopijaGL.bck"
        ImePrivr_backupaGL = App_path() & "PRIVRKopijaGL.bck"
        Ime_originala_u_backupuGL = App_path() + IMEMDB + "Original.bck"

        Ime_backupaUI = App_path() + IMEUIMDB + "KopijaUI.bck"
        ImePrivr_backupaUI = App_path() & "PRIVRKopijaUI.bck"
        Ime_originala_u_backupuUI = App_path() + IMEUIMDB + "Original.bck"

        Ime_backupaLI = App_path() + IMELISTMDB + "KopijaLI.bck"
        ImePrivr_backupaLI = App_path() & "PRIVRKopijaLI.bck"
        Ime_originala_u_backupuLI = App_path() + IMELISTMDB + "Original.bck"
        Dim tekst
        ' KOPIJA False means the user is on the original data. Only the GL copy file is checked,
        ' so an existing copy is offered even if the UI or LI copy file is missing.
        If KOPIJA = False Then
            If System.IO.File.Exists(Ime_backupaGL) Then
                Dim x As Object = System.IO.File.GetLastWriteTime(Ime_backupaGL)
                tekst = "Kopija već postoji."
                tekst = tekst + Chr(13) + "Formirana je " + x + Chr(13)
                tekst = tekst + Chr(13) + "Ako želite preuzeti tu kopiju kliknite 'Preuzmi' "
                tekst = tekst + Chr(13) + "Ako želite formirati novu kopiju kliknite 'Formiraj novu kopiju' "
                Label1.Text = tekst
                Button1.Text = "Preuzmi"
                Button2.Text = "Formiraj novu kopiju"
            Else
                tekst = "Ovim možete formirati kopiju od trenutnih podataka"
                tekst = tekst + Chr(13) + "i raditi na kopiranim podacima dok originalni ostaju isti." + Chr(13)
                tekst = tekst + Chr(13) + "Na kraju rada sa kopiranim podaci možete prije prelaska na originalne i preuzeti kopiju tj. sve što ste napravili dok ste bili u kopiji."
                Label1.Text = tekst
                Button1.Visible = False
                Button2.Text = "Formiraj kopiju"
                Me.Height = 201
            End If
        Else
            tekst = "Prestanak rada s kopijom i prijelaz na originalne podatke."
            tekst = tekst + Chr(13) + "Podatke koje ste dodali ili promijenili dok ste bili u kopiji možete učiniti originalnim podacima."
            tekst = tekst + Chr(13) + "Ako se želite vratiti u original kakav je bio prije prelaska u kopiju kliknite 'Prijelaz u original' "
            tekst = tekst + Chr(13) + "Ako želite preuzeti tu kopiju o original kliknite 'Preuzmi kopiju u original' "
            Button1.Visible = True
            Button1.Text = "Preuzmi kopiju u original"
            Button2.Text = "Prijelaz u original"
            Label1.Text = tekst
        End If

        ' The handlers compare the button captions with the exact Croatian strings set above, so
        ' those captions must reach the handlers unchanged for any action to run.
        Prevedi(Me, 0, JEZIK)
    End Sub

    ''' <summary>
    ''' OK clears PONISTI and Cancel sets it, and both close the form without touching any database.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        PONISTI = False
        Me.Close()
    End Sub
    Private Sub btnOdustani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOdustani.Click
        PONISTI = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes a full backup of database TImeBaze into file Ime_fajla. WITH INIT overwrites any
    ''' backup sets already in the file, so each file holds only the latest backup.
    ''' </summary>
    Private Sub Kopiraj(ByVal TImeBaze, ByVal Ime_fajla)
        Try
            Dim strsql As String

            ' Single quotes in the path are doubled for the SQL literal, so O'Neil.bck becomes
            ' 'O''Neil.bck'. The database name is inserted as given.
            strsql = "BACKUP DATABASE " + TImeBaze + " TO DISK= '" + Replace(CStr(Ime_fajla), "'", "''") + "' WITH INIT"

            Dim ws As New RensaVia.FenmeFen
            ' The web-service route sends credentials up front and builds the service URL from
            ' ZDekl.IP_webservisa. Both routes treat any result other than 5 as failure.
            If PREKO_WEB_SERVISA = True Then
                Dim crd As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crd
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(strsql, TConnStr) <> 5 Then
                    KopijaNeuspjela = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(strsql, TConnStr) <> 5 Then
                    KopijaNeuspjela = True
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If

        Catch ex As Exception
            KopijaNeuspjela = True
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Here the live databases already hold the copy's data. After confirmation, only KOPIJA is
        ' cleared, which makes that data the original, and no restore runs because the caption is
        ' not "Preuzmi".
        If Button1.Text = "Preuzmi kopiju u original" Then
            If MessageBox.Show("Ovim ćete pregaziti original." + Chr(13) + _
                                 "Jeste li sigurni da to želite?", "Nordaza", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            KOPIJA = False
        End If

        Label1.Text = "Pričekajte...."
        If Button1.Text = "Preuzmi" Then
            If KOPIJA = True Then
                'Ja sam već u kopiji
                'Zato obavi restore
                frmStatusMessage2.Show("Preuzimam kopiju u original")
                Restauriraj(IMEMDB, Ime_backupaGL)
                Restauriraj(IMEUIMDB, Ime_backupaUI)
                Restauriraj(IMELISTMDB, Ime_backupaLI)
                frmStatusMessage2.Close()
                KOPIJA = False
            Else
                ' The current originals are snapshotted first, so the stored copy is restored over
                ' them only once a way back exists.
                frmStatusMessage2.Show("Formiram privremenu kopiju od originala")
                KopijaNeuspjela = False
                Kopiraj(IMEMDB, Ime_originala_u_backupuGL)
                Kopiraj(IMEUIMDB, Ime_originala_u_backupuUI)
                Kopiraj(IMELISTMDB, Ime_originala_u_backupuLI)
                ' If any of the three backups failed, the form closes before any restore, leaving
                ' the databases and KOPIJA unchanged.
                If KopijaNeuspjela Then
                    frmStatusMessage2.Close()
                    Me.Close()
                    Exit Sub
                End If
                frmStatusMessage2.Show("Preuzimam postojeću kopiju")
                ' Restore failures are not tracked, so KOPIJA becomes True even if a restore
                ' reported an error.
                Restauriraj(IMEMDB, Ime_backupaGL)
                Restauriraj(IMEUIMDB, Ime_backupaUI)
                Restauriraj(IMELISTMDB, Ime_backupaLI)
                frmStatusMessage2.Close()
                KOPIJA = True
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' From the original, both the Original snapshot and the copy file are written from the
        ' same current data, and the live databases are not changed. Work then continues in the
        ' same databases, with the snapshot as the way back.
        If Button2.Text = "Formiraj kopiju" Or Button2.Text = "Formiraj novu kopiju" Then
            'Ja sam u ORIGINALU
            Label1.Text = "Pričekajte...."
            frmStatusMessage2.Show("Formiram privremenu kopiju od originala")
            KopijaNeuspjela = False
            Kopiraj(IMEMDB, Ime_originala_u_backupuGL)
            Kopiraj(IMEUIMDB, Ime_originala_u_backupuUI)
            Kopiraj(IMELISTMDB, Ime_originala_u_backupuLI)
            frmStatusMessage2.Close()
            frmStatusMessage2.Show("Formiram kopiju za poslije")
            Kopiraj(IMEMDB, Ime_backupaGL)
            Kopiraj(IMEUIMDB, Ime_backupaUI)
            Kopiraj(IMELISTMDB, Ime_backupaLI)
            frmStatusMessage2.Close()
            ' The failure check runs only after all six backups, because the flag accumulates
            ' across both batches.
            If KopijaNeuspjela Then
                Me.Close()
                Exit Sub
            End If
            KOPIJA = True
            Me.Close()
        End If
        If Button2.Text = "Prijelaz u original" Then
            ' The current copy data is saved to the copy files first, so "Preuzmi" can bring it
            ' back later. If that backup fails, the originals are not restored.
            frmStatusMessage2.Show("Formiram kopiju za poslije")
            KopijaNeuspjela = False
            Kopiraj(IMEMDB, Ime_backupaGL)
            Kopiraj(IMEUIMDB, Ime_backupaUI)
            Kopiraj(IMELISTMDB, Ime_backupaLI)
            If KopijaNeuspjela Then
                frmStatusMessage2.Close()
                Me.Close()
                Exit Sub
            End If
            frmStatusMessage2.Show("Restauriram original")
            Restauriraj(IMEMDB, Ime_originala_u_backupuGL)
            Restauriraj(IMEUIMDB, Ime_originala_u_backupuUI)
            Restauriraj(IMELISTMDB, Ime_originala_u_backupuLI)
            frmStatusMessage2.Close()
            KOPIJA = False
            Me.Close()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
    ''' <summary>
    ''' Restores database TImeBaze from file ImeFajla, dispatched the same way as Kopiraj. A failure
    ''' only shows a message and does not set KopijaNeuspjela.
    ''' </summary>
    Private Sub Restauriraj(ByVal TImeBaze, ByVal ImeFajla)
        Try
            Dim sSql As String

            sSql = "RESTORE DATABASE " + TImeBaze + " FROM DISK='" + Replace(CStr(ImeFajla), "'", "''") + "'"
            Dim ws As New RensaVia.FenmeFen

            If PREKO_WEB_SERVISA = True Then
                Dim crd As New System.Net.NetworkCredential(CrdntKorisnIme, CrdntLozinka)
                ws.PreAuthenticate = True
                ws.Credentials = crd
                ws.Url = "http://" + ZDekl.IP_webservisa + "/RensaVia/FenmeFen.asmx"
                If ws.obaviSQLkomandu(sSql, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            Else
                If DAcc.obaviSQLkomanduLok(sSql, TConnStr) <> 5 Then
                    MsgBox("Ne  mogu otvoriti tu bazu na SQL Server ili MSDE")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
