Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security
Imports System.Data.Common

Partial Module Funkcije

#Region "OtvoriReportStariStari"

    ''' <summary>
    ''' Opens the template in place, without a working copy.
    ''' </summary>
    Public Sub OtvoriReportStari(ByVal PImeReporta)
        Try

            Dim ImePom As String
            ImePom = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            Dim ComandString2 = ImePom & "\Crystal Decisions\Crystal Reports 10\crw32.exe"
            If Not File.Exists(ComandString2) Then
                MsgBox("Nemate instaliran program Crystal Reports 10." & Chr(13) & ComandString2)
                Exit Sub
            End If

            If Not File.Exists(PImeReporta) Then
                MsgBox("Ne postoji fajl: " & PImeReporta)
                Exit Sub
            End If

            ComandString2 = Chr(34) & ComandString2 & Chr(34) & " " & Chr(34) & PImeReporta & Chr(34)
            MsgBox("To je " & ComandString2)
            Dim ControlID As Object = Shell(ComandString2, AppWinStyle.NormalFocus, False)
            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "OtvoriReport"
    Public Sub OtvoriReport(ByVal PImeReporta)
        Try
            Dim ImePom As String
            Dim dirReport As String
            Dim dirReportFull

            dirReport = "c:\NordazaReporti"

            If Not Directory.Exists(dirReport) Then
                MkDir(dirReport)
            End If


            ' The working copy is named from ImeFajlReport, not from PImeReporta.
            dirReportFull = dirReport & "\" & ImeFajlReport


            ImePom = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            Dim ComandString2 = ImePom & "\Crystal Decisions\Crystal Reports 10\crw32.exe"
            If Not File.Exists(ComandString2) Then
                MsgBox("Nemate instaliran program Crystal Reports 10." & Chr(13) & ComandString2)
                Exit Sub
            End If

            If Not File.Exists(PImeReporta) Then
                MsgBox("Ne postoji fajl: " & PImeReporta)
                Exit Sub
            End If

            ' Overwrites any earlier working copy, so unsaved edits left there are lost.
            File.Copy(PImeReporta, dirReportFull, True)

            ' The quotes keep paths with spaces, such as Program Files, as single arguments.
            ComandString2 = Chr(34) & ComandString2 & Chr(34) & " " & Chr(34) & dirReportFull & Chr(34)
            Dim ControlID As Object = Shell(ComandString2, AppWinStyle.NormalFocus, False)
            ' Shell with Wait set to False returns at once, so this question shows while the
            ' designer is still open. Answering Yes copies whatever is saved at that moment, so
            ' the report should be saved before answering.
            If MessageBox.Show("Želite li report koji ste uredili u fajlu" & Chr(13) & dirReportFull & Chr(13) & " prekopirati ponovo u radni direktorij u fajl" & Chr(13) & PImeReporta & "?", "Nordaza", MessageBoxButtons.YesNo) = DialogResult.No Then
                Exit Sub
            End If

            ' Overwrites the original template with the working copy.
            File.Copy(dirReportFull, PImeReporta, True)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
#End Region


#Region "ProcitajLISTETDOD"
    ''' <summary>
    ''' Fills LISTETDOD1 to LISTETDOD7 in order from a semicolon list. Missing items become "", and
    ''' anything after the seventh item is dropped. For example, "a;;c" gives "a", "", "c" and then
    ''' "" four times.
    ''' </summary>
    Sub ProcitajLISTETDOD(ByVal tLISTETDOD)
        Dim ImeString2, ImeString1, ZLista, PozTockaZarez
        ' A blank input leaves all seven values as they were from the previous call.
        If Trim(tLISTETDOD) = "" Then Exit Sub
        ZLista = tLISTETDOD
        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD1 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD1 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD2 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD2 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD3 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD3 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD4 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD4 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD5 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD5 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD6 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD6 = ZLista
            ZLista = ""
        End If

        PozTockaZarez = InStr(ZLista, ";")
        If PozTockaZarez <> 0 Then
            ImeString1 = Left(ZLista, PozTockaZarez - 1)
            ImeString2 = Right(ZLista, Len(ZLista) - PozTockaZarez)
            LISTETDOD7 = ImeString1
            ZLista = ImeString2
        Else
            LISTETDOD7 = ZLista
            ZLista = ""
        End If

    End Sub
#End Region

End Module
