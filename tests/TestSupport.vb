''' <summary>
''' What the tests share: the PDF queue that .ci/run sets up, and the folder its printouts land in.
''' </summary>
Public Module TestSupport
    Public ReadOnly PdfQueue As String = If(Environment.GetEnvironmentVariable("PDF_QUEUE"), "PDF")
    Public ReadOnly PdfOut As String = If(Environment.GetEnvironmentVariable("PDF_OUT"), "/var/spool/cups-pdf/ANONYMOUS")

    ''' <summary>Waits for the queue to empty and a new PDF in its output and returns its text (pdftotext).</summary>
    Public Function WaitForPrintout(since As DateTime, Optional seconds As Integer = 60) As String
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < deadline
            If IO.Directory.Exists(PdfOut) Then
                Dim f = IO.Directory.GetFiles(PdfOut, "*.pdf").Where(Function(p) IO.File.GetLastWriteTime(p) >= since).OrderBy(Function(p) IO.File.GetLastWriteTime(p)).LastOrDefault()
                If f IsNot Nothing AndAlso Run("lpstat", "-o") = "" Then
                    Threading.Thread.Sleep(1000)
                    Return Run("pdftotext", "-enc UTF-8 """ & f & """ -")
                End If
            End If
            Threading.Thread.Sleep(500)
        Loop
        Return Nothing
    End Function

    Private Function Run(cmd As String, args As String) As String
        Using p = Process.Start(New ProcessStartInfo(cmd, args) With {.RedirectStandardOutput = True, .UseShellExecute = False})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function
End Module
