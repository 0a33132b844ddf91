''' <summary>
''' What the tests share: the PDF queue that .ci/run sets up, the folder its printouts land in, and
''' the closing of message boxes.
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

    ''' <summary>Runs a job of a window, closing each message box it opens; their texts go into Shown.</summary>
    Public Sub ClosingMessageBoxes(Shown As List(Of String), Job As Action)
        Using T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) X.GetType.Name.Contains("MessageBox")).ToList
                                       Shown.Add(CStr(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                       F.Close()
                                   Next
                               End Sub
            T.Start()
            Job()
        End Using
    End Sub

    Private Function Run(cmd As String, args As String) As String
        Using p = Process.Start(New ProcessStartInfo(cmd, args) With {.RedirectStandardOutput = True, .UseShellExecute = False})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function
End Module
