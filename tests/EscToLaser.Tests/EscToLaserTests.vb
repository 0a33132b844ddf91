Imports System.Text

''' <summary>The jobs of 002 and 004 as 005 and 006 call them.</summary>
Public Class EscToLaserTests
    ''' <summary>
    ''' Folder of the test assembly. Every PrintPreview and PrintToLaser call here passes it as the
    ''' startup folder.
    ''' </summary>
    Private ReadOnly StartupPath As String = Path.GetDirectoryName(GetType(EscToLaserTests).Assembly.Location)
    ' ESC E / ESC F (bold) and FF (new page) are control codes of FilePrinter.ini.
    Private Const Page1 As String = "INVOICE 001" & vbCrLf & ChrW(27) & "EΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ" & ChrW(27) & "F" & vbCrLf & ChrW(12) & vbCrLf
    ''' <summary>
    ''' Page1 ends in a form feed and Page2 has none, so Page1 &amp; Page2 lays out as two pages and
    ''' the text of Page2 lands on the second.
    ''' </summary>
    Private Const Page2 As String = "ΣΥΝΟΛΟ 12,40" & vbCrLf

    <Fact>
    Public Sub BuffersCompareOnTheirFirstLengthBytes()
        Dim cb As New CheckBuffers.ChBuffersClass()
        Dim a As Byte() = {1, 2, 3, 4}
        Assert.True(cb.AreBuffersEquals(a, New Byte() {1, 2, 3, 4}, 4))
        Assert.False(cb.AreBuffersEquals(a, New Byte() {1, 2, 9, 4}, 4))
        ' The buffers differ only at index 3, so comparing the first 3 bytes (indices 0 to 2)
        ' finds them equal.
        Assert.True(cb.AreBuffersEquals(a, New Byte() {1, 2, 3, 9}, 3))
    End Sub

    <Fact>
    Public Sub PreviewOfAnsiBytesHoldsTheGreekTextOnItsPages()
        ' The bytes are already code page 1253, and -1 is passed as the code page.
        Dim text = PrintPreviewed(Encoding.GetEncoding(1253).GetBytes(Page1 & Page2), -1)
        Assert.Contains("ΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ", text)
        Assert.Contains("ΣΥΝΟΛΟ 12,40", text)
        ' pdftotext ends each page with a form feed, so the piece after the last one is blank;
        ' counting the non-blank pieces counts the printed pages.
        Assert.Equal(2, text.Split(ChrW(12)).Count(Function(p) p.Trim() <> ""))
    End Sub

    <Fact>
    Public Sub APreviewOfMoreThanAHundredPagesHoldsThemAll()
        Dim escLaser As New EscToLaser.EscToLaser()
        ' 120 copies of Page1, each ending in a form feed, then Page2 make 121 pages.
        escLaser.PrintPreview(PdfQueue, Encoding.GetEncoding(1253).GetBytes(String.Concat(Enumerable.Repeat(Page1, 120)) & Page2), StartupPath, True, -1, True)
        Dim preview As New System.Drawing.Printing.PreviewPrintController()
        escLaser.Document.PrintController = preview
        ' Printing through a PreviewPrintController keeps the pages in memory instead of sending
        ' them to the queue, so all 121 can be counted directly.
        escLaser.Document.Print()
        Assert.Equal(121, preview.GetPreviewPageInfo().Length)
    End Sub

    <Fact>
    Public Sub PreviewOfDosGreekBytesTakesCodePage737()
        ' The bytes are encoded in code page 737 while 1253 is passed, yet the Greek title must
        ' still come out readable.
        Dim text = PrintPreviewed(Encoding.GetEncoding(737).GetBytes(Page1), 1253)
        Assert.Contains("ΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ", text)
    End Sub

    <Fact>
    Public Sub PrintToLaserLandsInThePrinterQueueAndAPreviewAfterItHoldsTheDocumentOnce()
        Dim since = DateTime.Now
        Dim escLaser As New EscToLaser.EscToLaser
        escLaser.PrintToLaser(PdfQueue, Encoding.GetEncoding(1253).GetBytes(Page1 & Page2), StartupPath, -1)
        Dim text = WaitForPrintout(since)
        Assert.Contains("INVOICE 001", text)
        Assert.Contains("ΣΥΝΟΛΟ 12,40", text)
        ' No ESC character may reach the printout: the control codes must be consumed, not printed
        ' as text.
        Assert.DoesNotContain(CStr(ChrW(27)), text)
        ' The signer's training previews the job it printed with the same EscToLaser.
        Assert.Equal(text, PrintPreviewed(Encoding.GetEncoding(1253).GetBytes(Page1 & Page2), -1, escLaser))
    End Sub

    <Fact>
    Public Sub ThePreviewListsTheInstalledFonts()
        ' With searchAllChildren True, Find also looks in nested containers; Single fails unless
        ' exactly one control has that name.
        Dim Fonts = CType(New EscToLaser.EscToLaser().Controls.Find("CmbFontFamily", True).Single(), ComboBox)
        Assert.NotEmpty(Fonts.Items)
    End Sub

    ''' <summary>Lays the bytes out as 006 does (only Document is taken) and prints that document.</summary>
    Private Function PrintPreviewed(data As Byte(), cpg As Integer, Optional escLaser As EscToLaser.EscToLaser = Nothing) As String
        Dim since = DateTime.Now
        If escLaser Is Nothing Then escLaser = New EscToLaser.EscToLaser()
        escLaser.PrintPreview(PdfQueue, data, StartupPath, True, cpg, True)
        Dim newDoc = escLaser.Document
        ' Only Document is taken from the preview and printed, which sends it to the PDF queue
        ' rather than to a window.
        newDoc.Print()
        Return WaitForPrintout(since)
    End Function
End Class
