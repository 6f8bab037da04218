' Shows a Crystal Reports file in a viewer form and controls printing, exporting and mailing of
' it. When the viewer loads, the form sizes and centres itself, then ucitajReport loads the report
' file, binds the shared dataset, applies any sort settings held in globals and sets the selection
' formula. Some report names, the outcome of code checks and the STATDOZV value then hide the
' export and print buttons and disable sending. Closing the form resets the shared sort settings
' and releases the report document. ApplyCRLogin copies one set of server credentials onto every
' table of a report.
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmReport

    ''' <summary>
    ''' Created by ucitajReport and closed and disposed in FormClosed.
    ''' </summary>
    Dim oRpt As ReportDocument

    Private WithEvents DAcc As DataAccessLayer.DataAccess

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Public Sub ucitajReport()
        Try
            oRpt = New ReportDocument
            oRpt.Load(PunoImeReporta)
            oRpt.SetDataSource(dsRPT)

            If RPTSortTableIme <> "" Then
                If RPTSortField1 <> "" Then
                    ' Each non-empty RPTSortField fills the sort slot with the same index, and all
                    ' three come from the one table named by RPTSortTableIme.
                    oRpt.DataDefinition.SortFields(0).Field = oRpt.Database.Tables.Item(RPTSortTableIme).Fields.Item(RPTSortField1)
                End If
                If RPTSortField2 <> "" Then
                    oRpt.DataDefinition.SortFields(1).Field = oRpt.Database.Tables.Item(RPTSortTableIme).Fields.Item(RPTSortField2)
                End If
                If RPTSortField3 <> "" Then
                    oRpt.DataDefinition.SortFields(2).Field = oRpt.Database.Tables.Item(RPTSortTableIme).Fields.Item(RPTSortField3)
                End If

                ' Only the first sort slot gets a direction: 1 means ascending, and any other
                ' value means descending.
                If RPTSortDirection = 1 Then
                    oRpt.DataDefinition.SortFields(0).SortDirection = SortDirection.AscendingOrder
                Else
                    oRpt.DataDefinition.SortFields(0).SortDirection = SortDirection.DescendingOrder
                End If
            End If

            ' A missing formula becomes an empty string, so the viewer is always given a string.
            If ReportFormula Is Nothing Then ReportFormula = ""
            CrystalReportViewer1.SelectionFormula = ReportFormula
            CrystalReportViewer1.ReportSource = oRpt

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.Load
        Try
            With Me
                ' On a 1920x1080 screen this gives a height of about 982 and a width of about
                ' 1772.
                .Height = Screen.GetBounds(Me).Height * 0.9090909090909091
                .Width = Screen.GetBounds(Me).Width * 0.9230769230769231
                .Text = "Report: " + ImeFajlReport
                ' BoundsSpecified.Location means only the position changes, which centres the
                ' form: (1920 - 1772) / 2 = 74 from the left edge.
                .SetBounds(Screen.GetBounds(Me).Width / 2 - Me.Width / 2, _
                           Screen.GetBounds(Me).Height / 2 - Me.Height / 2, Me.Width, Me.Height, _
                           BoundsSpecified.Location)
                CrystalReportViewer1.Width = Me.Width - 8
            End With
            ucitajReport()

            ' For these reports, a failed check leaves the report on screen but blocks printing,
            ' exporting and sending.
            If ImeReporta = "KnjUfaN" Or ImeReporta = "KnjIfaN" Or ImeReporta = "ZP" Or ImeReporta = "PDVS" Then
                If KontrolaPDVSifre() = False Then
                    CrystalReportViewer1.ShowExportButton = False
                    CrystalReportViewer1.ShowPrintButton = False
                    btnSalji.Enabled = False
                End If
            End If

            If ImeReporta = "ObrazacNN" Then
                If KontrolaPDVSifreN() = False Then
                    CrystalReportViewer1.ShowExportButton = False
                    CrystalReportViewer1.ShowPrintButton = False
                    btnSalji.Enabled = False
                End If
            End If
            ' A STATDOZV of 3 applies the same restriction to every report.
            If STATDOZV = 3 Then
                CrystalReportViewer1.ShowExportButton = False
                CrystalReportViewer1.ShowPrintButton = False
                btnSalji.Enabled = False
            End If
            Call Prevedi(Me, 0, JEZIK)
            Dim slika As Bitmap = Button1.Image
            slika.MakeTransparent()
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Error Loading Report.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Report greška")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared sort state so the next report opened does not inherit this one's sorting.
    ''' </summary>
    Private Sub frmReport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        RPTSortTableIme = ""
        HeadClickField = ""
        RPTSortDirection = 1
    End Sub

    ''' <summary>
    ''' The viewer is detached first so it no longer points at the document that is then closed and
    ''' disposed.
    ''' </summary>
    Private Sub frmReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        CrystalReportViewer1.ReportSource = Nothing
        If oRpt IsNot Nothing Then
            oRpt.Close()
            oRpt.Dispose()
            oRpt = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Copies the global connection settings into an ApplyCRLogin and applies them to the given
    ''' report.
    ''' </summary>
    Public Sub DoCRLogin(ByRef oRpt As ReportDocument)
        Dim apply As New ApplyCRLogin
        apply._dbName = IMELISTMDB
        apply._passWord = Password
        apply._serverName = ImeServera
        apply._userID = LoginID
        apply.ApplyInfo(oRpt)

        apply = Nothing
    End Sub


    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private StrSQLP(5) As String
    Private ImenaTablica(5) As String
    Private TConnStr2
    Private Sub btnSalji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalji.Click
        ' In these TVERZIJA modes, sending is refused with a message.
        If TVERZIJA = 8 Or TVERZIJA = 4 Or TVERZIJA = 1 Then
            MsgBox("U ovoj verziji nedostupno.")
            Exit Sub
        End If

        ' The name is the report name, followed by the current day.month.year and "_ID-" plus IDB.
        Dim PN As Object = ImeReporta + Now.ToString("dd.MM.yyyy") + "_ID-" + IDB.ToString
        SpremiReport(PN, 2)
        Dim F As New frmSaljiMailForm
        F.ovajtekst = "Komoiu"
        F.privstaza = Mail_AttachPath
        F.tomail = Mail_ToEmail
        F.tsubject = "Slanje izvještaja " + ImeReporta
        F.ShowDialog()
        F.Dispose()
        ' The mail globals are cleared once the dialog closes, so a later send starts empty.
        Mail_AttachPath = ""
        Mail_ToEmail = ""
    End Sub
End Class

''' <summary>
''' Holds the credentials in public fields, which must be set before ApplyInfo is called.
''' </summary>
Public Class ApplyCRLogin

    Public Sub ApplyInfo(ByRef _oRpt As ReportDocument)

        Dim crDatabase As CrystalDecisions.CrystalReports.Engine.Database
        Dim crTables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim crTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim crTableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo
        Dim myConnectionInfo As New ConnectionInfo

        crDatabase = _oRpt.Database
        crTables = crDatabase.Tables

        myConnectionInfo.DatabaseName = _dbName
        myConnectionInfo.ServerName = _serverName
        myConnectionInfo.UserID = _userID
        myConnectionInfo.Password = _passWord

        ' Every table receives the same ConnectionInfo object, and each table's LogOnInfo is
        ' fetched, changed and reapplied, because changing the fetched copy alone has no effect on
        ' the table.
        For Each crTable In crTables
            crTableLogOnInfo = crTable.LogOnInfo
            crTableLogOnInfo.ConnectionInfo = myConnectionInfo
            crTable.ApplyLogOnInfo(crTableLogOnInfo)
        Next

    End Sub

    Public _dbName As String
    Public _serverName As String
    Public _userID As String
    Public _passWord As String
End Class
