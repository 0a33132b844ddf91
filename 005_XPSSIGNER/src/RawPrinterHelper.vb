Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Sends a file's bytes unchanged to a printer queue, bypassing the printer driver: through the
''' spooler's raw data type on Windows, through CUPS (lp -o raw) elsewhere.
''' </summary>
Public Class RawPrinterHelper

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Class DOCINFOW
        Public pDocName As String
        Public pOutputFile As String
        Public pDataType As String
    End Class

    Private Declare Unicode Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterW" (ByVal src As String, ByRef hPrinter As IntPtr, ByVal pd As IntPtr) As Boolean
    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Unicode Function StartDocPrinter Lib "winspool.drv" Alias "StartDocPrinterW" (ByVal hPrinter As IntPtr, ByVal level As Integer, <[In], MarshalAs(UnmanagedType.LPStruct)> ByVal di As DOCINFOW) As Boolean
    Private Declare Function EndDocPrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function StartPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function EndPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Boolean
    Private Declare Function WritePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr, ByVal pBytes As Byte(), ByVal dwCount As Integer, ByRef dwWritten As Integer) As Boolean

    ''' <summary>
    ''' True when the queue took every byte of the file.
    ''' </summary>
    Public Shared Function SendFileToPrinter(ByVal PrinterName As String, ByVal FileName As String) As Boolean
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The bytes go to lp on its standard input, so that a Windows path (as Mono's IOMAP maps
            ' it) is found.
            Dim Lp As Process = Process.Start(New ProcessStartInfo("lp", String.Format("-d ""{0}"" -o raw", PrinterName)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardInput = True})
            Dim Data As Byte() = File.ReadAllBytes(FileName)
            Lp.StandardInput.BaseStream.Write(Data, 0, Data.Length)
            Lp.StandardInput.Close()
            Lp.WaitForExit()
            Return Lp.ExitCode = 0
        End If

        Dim Bytes As Byte() = File.ReadAllBytes(FileName)
        Dim hPrinter As IntPtr
        Dim Written As Integer = 0
        Dim Success As Boolean = False
        If OpenPrinter(PrinterName.Normalize(), hPrinter, IntPtr.Zero) Then
            If StartDocPrinter(hPrinter, 1, New DOCINFOW With {.pDocName = Path.GetFileName(FileName), .pDataType = "RAW"}) Then
                If StartPagePrinter(hPrinter) Then
                    Success = WritePrinter(hPrinter, Bytes, Bytes.Length, Written) AndAlso Written = Bytes.Length
                    EndPagePrinter(hPrinter)
                End If
                EndDocPrinter(hPrinter)
            End If
            ClosePrinter(hPrinter)
        End If
        Return Success
    End Function

End Class
