' Stands in for PDFView.PrinterUtil of the PDFView library: prints a PDF or TIFF file to a printer
' queue without a dialog. Hands the file's bytes to the CUPS queue through lp, which renders both.

Public Class PrinterUtil

    ''' <summary>
    ''' Prints FileName on PrinterName (the default queue when empty); the job is named JobTitle, or
    ''' the file's name. True when the queue accepted the job.
    ''' </summary>
    Public Shared Function PrintImagesToPrinterSilent(FileName As String, PrinterName As String, JobTitle As String) As Boolean
        Dim args As String = ""
        If PrinterName <> "" Then args &= "-d " & Quote(PrinterName) & " "
        args &= "-t " & Quote(If(JobTitle <> "", JobTitle, FileName.Split("\"c, "/"c).Last))
        Dim psi As New ProcessStartInfo("lp", args) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Try
            Using p = Process.Start(psi)
                Using fs = IO.File.OpenRead(FileName)
                    fs.CopyTo(p.StandardInput.BaseStream)
                End Using
                p.StandardInput.Close()
                p.StandardOutput.ReadToEnd()
                p.StandardError.ReadToEnd()
                p.WaitForExit()
                Return p.ExitCode = 0
            End Using
        Catch ex As ComponentModel.Win32Exception
            Return False
        End Try
    End Function

    Private Shared Function Quote(S As String) As String
        Return """" & S.Replace("""", "\""") & """"
    End Function

End Class
