Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Ionic.Zip
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module Funkcije
    ''' <summary>
    ''' A new PrinterSettings starts on the system default printer; any failure reading its name
    ''' gives "" instead of an exception.
    ''' </summary>
    Public Function DefaultPrinterName() As String
        Dim oPS As New System.Drawing.Printing.PrinterSettings
        Try
            DefaultPrinterName = oPS.PrinterName
        Catch ex As System.Exception
            DefaultPrinterName = ""
        Finally
            oPS = Nothing
        End Try
    End Function
    Public Sub SpremiReport(ByVal TFajl As Object, ByVal format As Object)
        Dim ApplicationPath As Object
        Dim frmx As frmStatus
        Dim rpt As ReportDocument
        Dim DiskOpcije As DiskFileDestinationOptions
        Dim ExpOpcije As ExportOptions
        Dim Nastavak As Object
        Dim Staza As Object
        ApplicationPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        ' The demo check runs before the status form is created, so no form is left open on this
        ' exit.
        If DEMO = True Then
            MsgBox("U DEMO verziji nema štampanja.")
            Exit Sub
        End If
        frmx = New frmStatus
        frmx.Show("Spremam report ...")
        ' The status form is closed on this early exit too; without that it would stay on screen.
        If File.Exists(PunoImeReporta) = False Then
            MsgBox(prc("Nema reporta.") + Chr(13) + Chr(13) + _
                "Nedostaje fajl:" + Chr(13) + "(" + PunoImeReporta + ")")
            frmx.Close()
            Exit Sub
        End If
        ReportFormula = ReportFormula
        rpt = New ReportDocument
        rpt.Load(PunoImeReporta)
        rpt.SetDataSource(dsRPT)
        rpt.RecordSelectionFormula = ReportFormula
        ExpOpcije = New ExportOptions
        DiskOpcije = ExportOptions.CreateDiskFileDestinationOptions()
        Nastavak = "doc"
        ' Only 1 (Word) and 2 (PDF) set an export format type. Any other value keeps the "doc"
        ' extension and sets no format type.
        If format = 1 Then
            ExpOpcije.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
            Nastavak = "doc"
        End If
        If format = 2 Then
            ExpOpcije.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
            Nastavak = "pdf"
        End If
        ExpOpcije.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
        Staza = ApplicationPath + "Log"
        If Not Directory.Exists(Staza) Then Directory.CreateDirectory(Staza)
        DiskOpcije.DiskFileName = Staza + "\" + TFajl + "." + Nastavak
        ' The mail attachment path is overwritten with each export's file name.
        Mail_AttachPath = DiskOpcije.DiskFileName
        ExpOpcije.ExportDestinationOptions = DiskOpcije
        rpt.Export(ExpOpcije)
        rpt.Close()
        rpt.Dispose()
        frmx.Close()
    End Sub
    
    Public Sub NadopuniBazuZlatar()
        Dim frmx As New frmStatus
        frmx.Show("Provjeravam bazu podataka za zlatare ...")
        DodajPolje(IMELISTMDB, "Roba", "Gramaza", "double precision")
        frmx.Close()
    End Sub
    Function ColumnExistsTDB(ByVal c1 As Object, ByVal tfield As Object) As Object
        Dim EXIST As Object
        Dim c As C1.Win.C1TrueDBGrid.C1DisplayColumn
        EXIST = False
        ' Only split 0 is searched, and matching is on DataField, not the caption.
        For Each c In c1.Splits(0).DisplayColumns
            If c.DataColumn.DataField = tfield Then EXIST = True
        Next
        ColumnExistsTDB = EXIST
    End Function
    Function TablicaPostoji(ByVal TImeTablice As Object, ByVal TIMeBaze As Object, ByVal TConn As Object) As Object
        Dim InfoSchema As String
        Dim TableDataA As SqlDataReader
        Dim TB_Table_name As String
        Dim DBCom As SqlCommand
        Dim DBConn As SqlConnection
        Dim TAtribut As Object
        Dim n As Object
        Dim TPos As Object
        Dim TPOstoji As Object
        ' information_schema.tables also lists views, and only the table name is compared, so a
        ' view or a table in any schema with that name gives True.
        InfoSchema = "select * from information_schema.tables"
        DBConn = New SqlConnection(TConn)
        DBCom = New SqlCommand(InfoSchema, DBConn)
        DBConn.Open()
        TableDataA = DBCom.ExecuteReader
        n = 1
        TPOstoji = False
        While TableDataA.Read()
            ' Only the value read from the database is trimmed; the passed name must match it
            ' exactly.
            TB_Table_name = Trim(TableDataA("Table_name").ToString)
            If TB_Table_name = TImeTablice Then
                TPOstoji = True
                Exit While
            End If
        End While
        TableDataA.Close()
        DBConn.Close()
        TablicaPostoji = TPOstoji
    End Function
    Function KontrolaPDVSifre() As Object
        Dim UnosOK As Object
        Dim ProveraBJP As Object
        Dim BROJ As Object
        Dim mSystemDir As Object
        Dim TImeAdpdv As Object
        Dim frmSifra As frmUpisiSifruZaPDV
        ' The order matters: demo-rent and the saved-code flag pass before status 3 can reject.
        If DEMORENT = True Then
            KontrolaPDVSifre = True
            Exit Function
        End If
        If VRZ_SIFRAPDV1 = True Then
            KontrolaPDVSifre = True
            Exit Function
        End If
        If STATDOZV = 3 Then
            KontrolaPDVSifre = False
            Exit Function
        End If
        UnosOK = False
        ' This is the parent of the system folder, e.g. C:\Windows\System32 gives C:\Windows.
        mSystemDir = System.IO.Path.GetDirectoryName(Environment.SystemDirectory)
        If Not File.Exists(mSystemDir + "\" + "adpdv.adc") Then
            frmSifra = New frmUpisiSifruZaPDV
            frmSifra.ShowDialog()
            frmSifra.Dispose()
            ' PONISTI is read after the dialog closes and decides the result.
            If PONISTI = True Then
                UnosOK = False
            Else
                UnosOK = True
            End If
        Else
            UnosOK = True
        End If
        KontrolaPDVSifre = UnosOK
    End Function
    Public Sub UcitajRjecnik()
        Dim ApplicationPath As Object
        Dim path As Object
        Dim ApplicationPath1 As Object
        Dim parentpath As String
        Dim parentpath1 As String
        Dim basepath As String
        Dim ApplicationPath2 As Object

        ' The flag is set only once the schema file is found, so a missing schema lets a later
        ' call try again.
        If RJECNIKUCITAN = True Then
            Exit Sub
        End If
        StrSQLRjc(1) = "SELECT * FROM Rjecnik"
        ImenaTablicaRjc(1) = "Rjecnik"
        dsRjecnik = New DataSet
        ApplicationPath = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        parentpath = System.IO.Directory.GetParent(ApplicationPath).FullName
        parentpath = System.IO.Directory.GetParent(parentpath).FullName
        path = IO.Path.Combine(parentpath, "Alati")
        Dim rjecnikschema As Object
        rjecnikschema = IO.Path.Combine(path, "DictSch.xml")
        If File.Exists(rjecnikschema) Then
            dsRjecnik.ReadXmlSchema(rjecnikschema)
        Else
            Exit Sub
        End If
        RJECNIKUCITAN = True
        Dim dv As Object = New DataView
        With dv
            .Table = dsRjecnik.Tables("Rjecnik")
            .Sort = "ID"
            .RowFilter = ""
        End With
        Dim rjecnikxml As Object
        ApplicationPath1 = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        rjecnikxml = ApplicationPath1 + "Dictionary.xml"
        ' -1 reads Dictionary.xml beside the program; other values read it from the same Alati
        ' folder as the schema.
        If TMODUL = -1 Then
            rjecnikxml = ApplicationPath1 + "Dictionary.xml"
        Else
            ApplicationPath2 = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            parentpath1 = System.IO.Directory.GetParent(ApplicationPath2).FullName
            parentpath1 = System.IO.Directory.GetParent(parentpath1).FullName
            basepath = IO.Path.Combine(parentpath, "Alati")
            rjecnikxml = IO.Path.Combine(basepath, "Dictionary.xml")
        End If
        ' The new dataset holds only the schema here, so the view is empty and the XML is read
        ' whenever the file exists.
        If dv.Count = 0 Then
            If File.Exists(rjecnikxml) Then
                dsRjecnik.ReadXml(rjecnikxml)
            End If
        End If
    End Sub


    ''' <summary>
    ''' This clears rows only. RJECNIKUCITAN stays True, so UcitajRjecnik will not reload
    ''' afterwards.
    ''' </summary>
    Public Sub OdspojiRjecnik()
        On Error Resume Next
        If Not dsRjecnik Is Nothing Then
            dsRjecnik.Clear()
        End If
    End Sub

End Module
