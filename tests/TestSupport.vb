''' <summary>
''' What the tests share: the PDF queue that .ci/run sets up, the folder its printouts land in, the
''' closing of message boxes, and EMF spool files.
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

    ''' <summary>
    ''' An EMF spool file: the header record, then per page an EMRI_METAFILE_DATA record (EMR_HEADER,
    ''' the page's records, EMR_EOF) and its EMRI_METAFILE_EXT.
    ''' </summary>
    Public Function SpoolFile(ParamArray Pages As Byte()()()) As Byte()
        Dim spl As New List(Of Byte)
        Dim name = Text.Encoding.Unicode.GetBytes("Invoice" & ChrW(0) & ChrW(0))
        spl.AddRange(Dw(&H10000, 16 + name.Length, 16, 0)) : spl.AddRange(name)
        For Each page In Pages
            Dim at = spl.Count
            Dim emf = Emr(1, Dw(0, 0, 4959, 7015, 0, 0, 21000, 29700, &H464D4520, &H10000, 0, page.Length + 2, 1, 0, 0, 0, 4960, 7016, 210, 297))
            emf = emf.Concat(page.SelectMany(Function(r) r)).Concat(Emr(14, Dw(0, 16, 20))).ToArray()
            BitConverter.GetBytes(emf.Length).CopyTo(emf, 48)
            spl.AddRange(Dw(&HC, emf.Length)) : spl.AddRange(emf)
            spl.AddRange(Dw(&HD, 8, spl.Count - at, 0))
        Next
        Return spl.ToArray()
    End Function

    Public Function Dw(ParamArray v As Integer()) As Byte()
        Return v.SelectMany(Function(x) BitConverter.GetBytes(x)).ToArray()
    End Function

    Public Function Emr(type As Integer, body As Byte()) As Byte()
        Return Dw(type, 8 + body.Length).Concat(body).ToArray()
    End Function

    Public Function TextW(x As Integer, y As Integer, s As String) As Byte()
        Return TextOut(&H54, x, y, s.Length, Text.Encoding.Unicode.GetBytes(s))
    End Function

    ''' <summary>EMR_EXTTEXTOUTW/A: bounds, mode, scales, then EmrText (string at 76, padded, then Dx).</summary>
    Public Function TextOut(type As Integer, x As Integer, y As Integer, n As Integer, chars As Byte()) As Byte()
        Dim str = chars.Concat(New Byte(2) {}).Take((chars.Length + 3) And Not 3).ToArray()
        Return Emr(type, Dw(x, y - 50, x + n * 40, y, 1, 0, 0, x, y, n, 76, 0, 0, 0, 0, 0, 76 + str.Length).Concat(str).Concat(Dw(Enumerable.Repeat(40, n).ToArray())).ToArray())
    End Function

    Private Function Run(cmd As String, args As String) As String
        Using p = Process.Start(New ProcessStartInfo(cmd, args) With {.RedirectStandardOutput = True, .UseShellExecute = False})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function
End Module
