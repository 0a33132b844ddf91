Imports System.Drawing.Printing

''' <summary>The jobs of 001 as 005 and 006 call them, on a two-page spool file written here.</summary>
Public Class EMFTests

    ''' <summary>A two-page EMF spool file, each page with a filled box and text-out records.</summary>
    Friend Shared Function WriteSpl() As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, SpoolFile({Box(400, 300), TextW(400, 500, "ΤΙΜΟΛΟΓΙΟ 001"), TextW(1400, 900, "12,40"), TextW(400, 900, "ΣΥΝΟΛΟ")},
                                              {Box(400, 3000), TextA(400, 600, "ΣΕΛΙΔΑ 2")}))
        Return file
    End Function

    ''' <summary>EMR_POLYGON16 of a 1200 x 600 box at (x, y), in the default (black) brush.</summary>
    Private Shared Function Box(x As Integer, y As Integer) As Byte()
        Return Emr(&H56, Dw(x, y, x + 1200, y + 600, 4, x Or y << 16, (x + 1200) Or y << 16, (x + 1200) Or (y + 600) << 16, x Or (y + 600) << 16))
    End Function

    Private Shared Function TextA(x As Integer, y As Integer, s As String) As Byte()
        Return TextOut(&H53, x, y, s.Length, Text.Encoding.GetEncoding(1253).GetBytes(s))
    End Function

    <Fact>
    Public Sub ProcessSplHandsEachPagesTextForSigning()
        Dim got As New List(Of String)
        Dim emem As New EMF.EMF()
        AddHandler emem.DataForSign, Sub(data, pos) got.Add(pos & ":" & data)
        emem.ProcessSPL(WriteSpl(), PdfQueue, PdfQueue, False)
        Assert.Equal({"0:ΤΙΜΟΛΟΓΙΟ 001" & vbCrLf & "ΣΥΝΟΛΟ 12,40" & vbCrLf, "1:ΣΕΛΙΔΑ 2" & vbCrLf}, got)
        Assert.Equal(600, CInt(emem.SignaturePosition()))
    End Sub

    <Fact>
    Public Sub KeywordIsTakenOutAndPagesBeforeItReport9999()
        Dim got As New List(Of String)
        Dim emem As New EMF.EMF() With {.SetKeyword = True, .Keyword = "ΣΕΛΙΔΑ 2"}
        AddHandler emem.DataForSign, Sub(data, pos) got.Add(pos & ":" & data)
        emem.ProcessSPL(WriteSpl(), PdfQueue, PdfQueue, False)
        Assert.Equal({"9999:ΤΙΜΟΛΟΓΙΟ 001" & vbCrLf & "ΣΥΝΟΛΟ 12,40" & vbCrLf, "1:"}, got)
        ' The next file starts again with the keyword not found.
        emem.ProcessSPL(WriteSpl(), PdfQueue, PdfQueue, False)
        Assert.Equal("9999:ΤΙΜΟΛΟΓΙΟ 001" & vbCrLf & "ΣΥΝΟΛΟ 12,40" & vbCrLf, got(2))
    End Sub

    <Fact>
    Public Sub PrintSignedDataPrintsThePageWithItsSignatureOnce()
        Dim file = WriteSpl()
        Dim since = DateTime.Now
        Dim emem As New EMF.EMF()
        emem.ProcessSPL(file, PdfQueue, PdfQueue, False)
        emem.SetFont_Brush(New Font("Arial", 10), Brushes.Black)
        emem.SetInvoiceDescr("ΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ", 50, 600)
        emem.SetSignature("SIGN A1B2C3 0042", 50, 700)
        ' As 005 does in training: the file is processed again before each page is printed.
        emem.ProcessSPL(file, PdfQueue, PdfQueue, True)
        emem.PrintSignedData(0)
        Dim text = WaitForPrintout(since)
        Assert.Contains("ΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ", text)
        Dim pdf = Directory.GetFiles(PdfOut, "*.pdf").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
        ' Drawn once: -raw keeps a text that is drawn twice over itself.
        Assert.Single(System.Text.RegularExpressions.Regex.Matches(Run("pdftotext", "-raw """ & pdf & """ -"), "SIGN A1B2C3 0042"))
        Run("pdftoppm", "-r 100 -png -singlefile """ & pdf & """ /tmp/emf-printout")
        Using png As New Bitmap("/tmp/emf-printout.png")
            Assert.True(Dark(png, New Rectangle(0, 0, 400, 300)) > 200)
        End Using
    End Sub

    <Fact>
    Public Sub TrainingShowsThePageInThePreviewWindow()
        Dim emem As New EMF.EMF()
        emem.ProcessSPL(WriteSpl(), PdfQueue, PdfQueue, True)
        Dim prv = Application.OpenForms.OfType(Of EMF.Prviewer).Single()
        Dim ctl = prv.Controls.OfType(Of PrintPreviewControl).Single()
        Assert.True(prv.Visible)
        Assert.True(BoxAt(PageImage(ctl.Document), 50))
        CType(prv.Controls("btnNext"), Button).PerformClick()
        Assert.True(BoxAt(PageImage(ctl.Document), 500))
        ' What the Open button raises once a file is picked: the new file opens on its first page.
        CType(GetType(EMF.Prviewer).GetField("OpenFileEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(prv), [Delegate]).DynamicInvoke(WriteSpl())
        Assert.Equal(PdfQueue, ctl.Document.PrinterSettings.PrinterName)
        Assert.True(BoxAt(PageImage(ctl.Document), 50))
        prv.Close()
    End Sub

    <Fact>
    Public Sub ViewerPagesThroughTheFile()
        Dim emem As New EMF.EMF()
        Dim ctl As New PrintPreviewControl()
        emem.PreviewHandler = ctl
        emem.ProcessViewer(WriteSpl(), PdfQueue)
        emem.ViewerZoom("100%")
        Assert.Equal(1.0, ctl.Zoom)
        Assert.True(BoxAt(PageImage(ctl.Document), 50))
        emem.ViewerPaging(1)
        emem.ViewerPaging(1)
        Assert.True(BoxAt(PageImage(ctl.Document), 500))
        emem.ViewerPaging(0)
        Assert.True(BoxAt(PageImage(ctl.Document), 50))
    End Sub

    Private Shared Function Run(cmd As String, args As String) As String
        Dim psi As New ProcessStartInfo(cmd, args) With {.RedirectStandardOutput = True, .UseShellExecute = False}
        Using p = Process.Start(psi)
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function

    ''' <summary>The page as the preview draws it, at 1/100 inch per pixel.</summary>
    Private Shared Function PageImage(doc As PrintDocument) As Image
        Dim preview As New PreviewPrintController()
        doc.PrintController = preview
        doc.Print()
        Return preview.GetPreviewPageInfo()(0).Image
    End Function

    ''' <summary>Whether the page's box (2 x 1 inch, 2/3 inch from the left) is drawn at top (1/100 inch).</summary>
    Private Shared Function BoxAt(img As Image, top As Integer) As Boolean
        Return Dark(img, New Rectangle(55, top - 10, 225, 120)) > 300
    End Function

    Private Shared Function Dark(img As Image, r As Rectangle) As Integer
        Dim bmp As New Bitmap(img)
        Return (From y In Enumerable.Range(r.Top, r.Height) From x In Enumerable.Range(r.Left, r.Width) Where bmp.GetPixel(x, y).GetBrightness() < 0.5).Count()
    End Function
End Class
