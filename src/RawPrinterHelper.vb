Imports System.Runtime.InteropServices

''' <summary>
''' Sends a file's bytes unchanged (e.g. ZPL for a label printer) to a printer: on Windows through
''' the spooler as a RAW job; elsewhere to the device or file when the name is a path, otherwise
''' through lpr.
''' </summary>
Public Class RawPrinterHelper

    ''' <summary>
    ''' Passed to StartDocPrinterW as a level-1 document info structure, so the field order and
    ''' Unicode strings must match it. pDataType "RAW" makes the spooler hand the bytes to the
    ''' printer without rendering them. pOutputFile is left Nothing, so the job goes to the printer
    ''' and not to a file.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Class DOCINFO
        Public pDocName As String = "Nordaza"
        Public pOutputFile As String
        Public pDataType As String = "RAW"
    End Class

    Private Declare Unicode Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterW" (ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Unicode Function StartDocPrinter Lib "winspool.drv" Alias "StartDocPrinterW" (ByVal hPrinter As IntPtr, ByVal Level As Integer, <[In]()> ByVal pDocInfo As DOCINFO) As Boolean
    Private Declare Function EndDocPrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function StartPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function EndPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function WritePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr, ByVal pBytes As Byte(), ByVal dwCount As Integer, ByRef dwWritten As Integer) As Boolean

    ''' <summary>
    ''' Returns True only when the spooler took every byte, the device or file write finished, or
    ''' lpr exited with code 0. Failing to read the file throws instead of returning False.
    ''' </summary>
    Public Shared Function SendFileToPrinter(ByVal szPrinterName As String, ByVal szFileName As String) As Boolean
        Dim Bajtovi() As Byte = IO.File.ReadAllBytes(szFileName)
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Dim hPrinter As IntPtr
            ' If the printer cannot be opened, the call returns False at once; once opened, the
            ' handle is closed on every later path.
            If Not OpenPrinter(szPrinterName, hPrinter, IntPtr.Zero) Then Return False
            Dim Napisano As Integer
            Dim OK As Boolean = StartDocPrinter(hPrinter, 1, New DOCINFO)
            If OK Then
                ' AndAlso stops at the first failed step. A short write, where Napisano is less
                ' than the length, also counts as a failure.
                OK = StartPagePrinter(hPrinter) AndAlso WritePrinter(hPrinter, Bajtovi, Bajtovi.Length, Napisano) AndAlso Napisano = Bajtovi.Length
                ' The page and the document are ended even after a failed write, so the job is not
                ' left open in the spooler.
                EndPagePrinter(hPrinter)
                EndDocPrinter(hPrinter)
            End If
            ClosePrinter(hPrinter)
            Return OK
        End If
        ' A name starting with "/" is treated as a device or file path and written directly,
        ' without the spooler.
        If szPrinterName.StartsWith("/") Then
            Using s As New IO.FileStream(szPrinterName, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
                s.Write(Bajtovi, 0, Bajtovi.Length)
            End Using
            Return True
        End If
        ' Otherwise the bytes go to lpr on standard input. An empty name uses the default queue,
        ' and "-o raw" asks for the data to be passed on unfiltered.
        Dim psi As New ProcessStartInfo("lpr", "-o raw")
        If szPrinterName <> "" Then psi.Arguments = "-P """ + szPrinterName + """ -o raw"
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.BaseStream.Write(Bajtovi, 0, Bajtovi.Length)
            ' Closing standard input ends lpr's input so it can finish; WaitForExit then makes
            ' ExitCode available.
            p.StandardInput.Close()
            p.WaitForExit()
            Return p.ExitCode = 0
        End Using
    End Function

End Class
