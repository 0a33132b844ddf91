Imports System.Reflection
Imports XPS_SIGNER

''' <summary>
''' The signer's main job, ProcessSign, as its timers drive it: a job dropped where a capture
''' printer writes it is signed with the demo serial, stored, printed on the PDF queue and recorded.
''' Message boxes are closed as they open and their texts kept in Shown.
''' </summary>
Public Class SignTests
    Implements IDisposable

    ''' <summary>
    ''' The trailing "/" lets the tests add file names directly, as in Dir &amp; "Default1.pdf".
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "xpssigner-sign-" & Guid.NewGuid().ToString("N")) & "/"
    ''' <summary>
    ''' The form is created only after the settings are written. StartTests shows the window taking
    ''' its read-from folder from the saved setting when it opens.
    ''' </summary>
    Private ReadOnly Main As frmMain
    ''' <summary>
    ''' ClosingMessageBoxes adds the text of each box here in the order the boxes open. The tests
    ''' join the texts with " | " so a failure shows all of them.
    ''' </summary>
    Private ReadOnly Shown As New List(Of String)
    ' A valid issuer and customer VAT number, invoice type 173 (receipt), series A, number 15.
    Private Const DemoSignature As String = "ΧΩΡΙΣ ΣΗΜΑΝΣΗ"
    ''' <summary>
    ''' The fields are separated by ";". The tests make bad lines from this one by swapping its
    ''' first 9 characters or by emptying the ";A;" field.
    ''' </summary>
    Private Const ELine As String = "094019245;094014201;;173;A;15;10.00;0.00;0.00;0.00;0.00;1.30;0.00;0.00;0.00;0.00;11.30"

    Public Sub New()
        ' The save folder points at Dir/signed/, so it is made before the form starts.
        Directory.CreateDirectory(Dir & "signed")
        With XPS_SIGNER.My.MySettings.Default
            .txtReadFromDir = Dir
            .txtSaveToDir = Dir & "signed/"
            .txtDefaultPrinter = PdfQueue
            ' Each line of the print list is printer;description;flag;flag. Here there are two
            ' entries, both on the PDF queue, which is why the print tests expect two outputs.
            .txtSaveList = PdfQueue & ";ΠΡΩΤΟΤΥΠΟ;True;False" & vbLf & PdfQueue & ";ΑΝΤΙΓΡΑΦΟ;True;False"
            .rdTraining = False
            .chkEMFActive = False
            .chkPrintThem = True
            .rdSignDocument = True
            .rdLoadSimple = True
            .spSignatureLines = "2"
        End With
        Main = New frmMain()
        Main.Show()
        ' Both timers stop right after Show, so only the Tick calls drive the work and no real
        ' tick runs between a test's steps.
        Main.TimerRename.Stop()
        Main.TimerSign.Stop()
        Main.txtSerialNumber.Text = "demo"
        Main.rdIlektronikiOFF.Checked = True
        Main.THE_SEND_FEATURE = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Hidden, not disposed: Mono's Windows Forms keeps sending a disposed window messages.
        Main.TimerSendFiles.Stop()
        Main.Hide()
        ' The settings changed here are not left to the other test classes.
        XPS_SIGNER.My.MySettings.Default.Reload()
    End Sub

    ''' <summary>Runs the timers' ticks as the running signer does.</summary>
    Private Sub Tick(ParamArray Names As String())
        ' Handlers run in the order given, each with a Nothing sender like a timer event.
        ' StartTests shows the first rename tick leaving a new capture in place and the second
        ' renaming and queuing it, which is why the PDF tests call TimerRename_Tick twice before
        ' TimerSign_Tick.
        ClosingMessageBoxes(Shown, Sub()
                    For Each Name In Names
                        GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Nothing, EventArgs.Empty})
                    Next
                End Sub)
    End Sub

    ''' <summary>A one-page PDF whose lines are drawn in Helvetica.</summary>
    Private Shared Function Pdf(ParamArray Lines As String()) As Byte()
        ' Font F1 at 11 points, 14 points of leading, starting at 60,780. Each line is shown with
        ' Tj and then moved down with T*. For example, Pdf("A","B") gives "BT /F1 11 Tf 14 TL 60
        ' 780 Td (A) Tj T* (B) Tj T* ET".
        Dim Content = "BT /F1 11 Tf 14 TL 60 780 Td " & String.Join(" ", Lines.Select(Function(L) "(" & L & ") Tj T*")) & " ET"
        ' Objects are numbered 1 to 5 by their place in this array, so the "2 0 R", "3 0 R", "4 0
        ' R" and "5 0 R" references depend on this order. The page is 595 by 842 points.
        Dim Objs = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                    "<< /Length " & Content.Length & " >>" & vbLf & "stream" & vbLf & Content & vbLf & "endstream",
                    "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
        Dim S As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim Offsets As New List(Of Integer)
        For n = 0 To Objs.Length - 1
            ' Each object's start offset is kept for the xref table; again, characters equal
            ' bytes.
            Offsets.Add(S.Length)
            S.Append(n + 1 & " 0 obj" & vbLf & Objs(n) & vbLf & "endobj" & vbLf)
        Next
        Dim Xref = S.Length
        ' The xref subsection runs from object 0 for Length+1 = 6 entries, with entry 0 as the
        ' free head. Each entry is 20 bytes: 10 digits, space, "00000", space, "n", space, line
        ' feed.
        S.Append("xref" & vbLf & "0 " & Objs.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each O In Offsets
            S.Append(O.ToString("D10") & " 00000 n " & vbLf)
        Next
        ' startxref gives the byte offset of the "xref" keyword that was saved in Xref.
        S.Append("trailer" & vbLf & "<< /Size " & Objs.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & Xref & vbLf & "%%EOF")
        Return Text.Encoding.ASCII.GetBytes(S.ToString())
    End Function

    ''' <summary>A spool job of one page per array of lines, each line a text-out record.</summary>
    Private Shared Function Spl(ParamArray Pages As String()()) As Byte()
        ' Each line becomes a record at x 400, with y at 500 + n*100: the first line at 500, the
        ' second at 600.
        Return SpoolFile(Pages.Select(Function(Page) Page.Select(Function(L, n) TextW(400, 500 + n * 100, L)).ToArray()).ToArray())
    End Function

    ''' <summary>
    ''' Reads go through the signer's own I_OLE helper, so they query the database the signer wrote.
    ''' </summary>
    Private Function Rows(Sql As String) As DataTable
        Return I_OLE.DB_GetFromOleStr(Sql)
    End Function

    <Fact>
    Public Sub APdfIsSignedStampedPrintedAndRecorded()
        File.WriteAllBytes(Dir & "Default1.pdf", Pdf("INVOICE 15", "TOTAL 11.30", ELine))
        ' Since is taken before the ticks. WaitForPrintout and the PdfOut counts only consider
        ' files written after it, so earlier tests' printouts don't count.
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        ' With no boxes, String.Join of the empty list gives "", so the assert passes only when
        ' nothing was shown.
        Assert.Equal("", String.Join(" | ", Shown))
        ' The original, then the copy of the print list, each with the demo signature.
        Dim Printed = WaitForPrintout(Since)
        Assert.Contains("INVOICE 15", Printed)
        Assert.Contains("ΑΝΤΙΓΡΑΦΟ" & vbLf & DemoSignature, Printed)
        ' Exactly two outputs are expected, one for each entry of the print list set in the
        ' constructor.
        Assert.Equal(2, Directory.GetFiles(PdfOut).Count(Function(F) File.GetLastWriteTime(F) >= Since))
        ' Printed and removed from the queue; the captured file archived under the day's folder.
        Assert.Empty(Directory.GetFiles(Dir & "PrintQueue"))
        ' The archive folder is named after today's date as yyyyMMdd, eight digits.
        Assert.True(File.Exists(Dir & Now.ToString("yyyyMMdd") & "/UnSignedDoc_1.pdf"))
    End Sub

    ''' <summary>Raw jobs in Windows-1253, laid out by EscToLaser.</summary>
    Private Sub UseEscToLaser()
        With XPS_SIGNER.My.MySettings.Default
            .cmbRawEncoding = "Windows-1253"
            .chkEscToLaser = True
        End With
        Main.cmbRawEncoding.SelectedIndex = 1
        ' EscToLaser reads its layout from the program's folder (here the test runner's).
        For Each Ini In {"FilePrinter.ini", "DrawLines.ini"}
            ' Overwrite is True, so a later test that copies the files again doesn't fail on files
            ' already there.
            File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), Ini), Path.Combine(Application.StartupPath, Ini), True)
        Next
    End Sub

    <Fact>
    Public Sub ARawTextJobIsSignedStoredAndPrinted()
        UseEscToLaser()
        ' Chr(27) is ESC, so the job opens with two escape sequences. It is encoded in code page
        ' 1253 to match the raw encoding, and Chr(12), a form feed, ends the page.
        Dim Esc = Chr(27) & "@" & Chr(27) & "E"
        File.WriteAllBytes(Dir & "Default2.xps", Text.Encoding.GetEncoding(1253).GetBytes(Esc & "ΑΠΟΔΕΙΞΗ 15" & vbCrLf & "ΣΥΝΟΛΟ 11,30" & vbCrLf & ELine & vbCrLf & Chr(12)))
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        Dim Printed = WaitForPrintout(Since)
        Assert.Contains("ΑΠΟΔΕΙΞΗ 15", Printed)
        Assert.Contains("XXXXXXXXXXXXXXXX", Printed)
    End Sub

    <Fact>
    Public Sub ATwoPageEmfSpoolJobIsSignedAndPrinted()
        ' EMF capture is switched on both in the settings and on the form's checkbox, with the PDF
        ' queue as the capture printer.
        XPS_SIGNER.My.MySettings.Default.chkEMFActive = True
        Main.chkEMFActive.Checked = True
        Main.cmbEMFCapturePrinter.Text = PdfQueue
        ' Two pages: the first holds two lines, the second only the data line. The .SHD file holds
        ' a single zero byte.
        File.WriteAllBytes(Dir & "Emf/tmp/00001.SPL", Spl({"ΤΙΜΟΛΟΓΙΟ 15", "ΣΥΝΟΛΟ 11,30"}, {ELine}))
        File.WriteAllBytes(Dir & "Emf/tmp/00001.SHD", {0})
        Dim Since = DateTime.Now
        ' Unlike the PDF tests, a spool job gets only one rename tick before signing.
        Tick("TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        ' Both pages are printed (the drawn page has no text to read back); the last one carries
        ' the copy label and the demo signature.
        Dim Printed = WaitForPrintout(Since)
        Assert.Contains("ΑΝΤΙΓΡΑΦΟ" & vbLf & DemoSignature, Printed)
        Assert.True(Directory.GetFiles(PdfOut).Count(Function(F) File.GetLastWriteTime(F) >= Since) >= 2)
    End Sub

    <Fact>
    Public Sub AJobWithABadIssuerVatNumberIsRefused()
        ' Only the first 9 characters change, giving "123456789;094014201;;173;...". The customer
        ' VAT and the other fields stay valid.
        File.WriteAllBytes(Dir & "Default1.pdf", Pdf("INVOICE 16", "123456789" & ELine.Substring(9)))
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        ' Each pass (the original and the copy) refuses it.
        Assert.Equal({"Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο"}, Shown.Distinct())
    End Sub

    ''' <summary>
    ''' The same reflection helpers as in SendingTests, here bound to this class's window.
    ''' </summary>
    Private Sub SetField(Name As String, Value As Object)
        GetType(frmMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, Value)
    End Sub

    Private Function CallMain(Name As String, ParamArray Args As Object()) As Object
        Return GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Args)
    End Function

    <Fact>
    Public Sub AShortOrIncompleteDataLineIsRejected()
        ClosingMessageBoxes(Shown, Sub()
                    ' ValidityCheck returns True for both bad lines. Shown is compared in order:
                    ' the message for the short line first, then the one for the empty series.
                    Assert.True(CBool(CallMain("ValidityCheck", New Capture.FieldName, "094019245;094014201;;173")))
                    ' The replace empties the series field, giving "...;173;;15;...".
                    Assert.True(CBool(CallMain("ValidityCheck", New Capture.FieldName, ELine.Replace(";A;", ";;"))))
                End Sub)
        Assert.Equal({"Η γραμμή δεν περιέχει έγκυρους χαρακτήρες", "Το πεδίο της Σειράς θεώρησης είναι υποχρεωτικό"}, Shown)
    End Sub

    <Fact>
    Public Sub AKeywordOfTheSecondTreeChoosesItsPrinterAndCopies()
        ' PrintListTv1, PrintListTv2, PrintList and KeywordFound are reached through the type, not
        ' through Main.
        frmMain.PrintListTv1 = New List(Of frmMain.CopiesPrinting) From {New frmMain.CopiesPrinting With {.PrinterName = PdfQueue, .Description = "ΑΝΤΙΓΡΑΦΟ", .SignIt = True}}
        frmMain.PrintListTv2 = New List(Of frmMain.CopiesPrinting) From {
            New frmMain.CopiesPrinting With {.PrinterName = "Laser", .Keyword = "ΧΟΝΔΡΙΚΗ", .Description = "ΠΡΩΤΟΤΥΠΟ", .SignIt = True},
            New frmMain.CopiesPrinting With {.PrinterName = "Laser", .Keyword = "ΧΟΝΔΡΙΚΗ", .Description = "ΑΠΟΘΗΚΗ", .SignIt = True},
            New frmMain.CopiesPrinting With {.PrinterName = "Laser", .Keyword = "ΧΟΝΔΡΙΚΗ", .Description = "ΛΟΓΙΣΤΗΡΙΟ", .SignIt = False}}
        SetField("v_MasterKeyword", "")
        ' An Object() passed to a ParamArray goes through as the array itself, so MasterKeyword
        ' gets four arguments, the same as the inline call further down.
        Dim Args As Object() = {"ΤΙΜΟΛΟΓΙΟ ΧΟΝΔΡΙΚΗ 15", "", "", ""}
        CallMain("MasterKeyword", Args)
        ' Of the three keyword entries, only "ΑΠΟΘΗΚΗ" is left after cleaning.
        CallMain("CleanPrintList", False)
        Assert.True(frmMain.KeywordFound)
        Assert.Equal({"ΑΠΟΘΗΚΗ"}, frmMain.PrintList.Select(Function(P) P.Description))
        ' The expected value is written as 1S because Copies holds a Short. Assert.Equal on the
        ' boxed values would not count an Integer 1 as equal.
        Assert.Equal(1S, GetType(frmMain).GetField("Copies", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main))
        ' Without the keyword the first tree's list applies; in training no copies are printed.
        XPS_SIGNER.My.MySettings.Default.rdTraining = True
        CallMain("MasterKeyword", "ΤΙΜΟΛΟΓΙΟ 16", "", "", "")
        CallMain("CleanPrintList", False)
        Assert.False(frmMain.KeywordFound)
        Assert.Equal({"ΑΝΤΙΓΡΑΦΟ"}, frmMain.PrintList.Select(Function(P) P.Description))
        Assert.Equal(0S, GetType(frmMain).GetField("Copies", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main))
    End Sub

    ''' <summary>An XPS page as the signer unzips it into &lt;read-from&gt;UnSignedDoc_3\.</summary>
    Private Function XpsPage(Page As String) As String
        ' The page goes to Dir/UnSignedDoc_3/Documents/1/Pages/1.fpage, and XPSFileName is set to
        ' the matching .xps name.
        Dim Pages = Dir & "UnSignedDoc_3/Documents/1/Pages/"
        Directory.CreateDirectory(Pages)
        File.WriteAllText(Pages & "1.fpage", Page)
        SetField("XPSFileName", "UnSignedDoc_3.xps")
        Return Pages & "1.fpage"
    End Function

    <Fact>
    Public Sub TheSignatureAndQrAreWrittenIntoTheXpsPageAndTheDataLineTakenOut()
        ' The page has two glyph runs, the text at y 100 and the data line at y 120.
        Dim Page = "<FixedPage Width=""816"" Height=""1056"">" & vbCrLf &
                   "<Glyphs OriginX=""40"" OriginY=""100"" FontRenderingEmSize=""12"" UnicodeString=""INVOICE 15"" />" & vbCrLf &
                   "<Glyphs OriginX=""40"" OriginY=""120"" FontRenderingEmSize=""12"" UnicodeString=""" & ELine & """ />" & vbCrLf & "</FixedPage>"
        Dim File1 = XpsPage(Page)
        SetField("QR", "https://www1.aade.gr/tameiakes/myweb/q1.php?SIG=demo")
        SetField("E_LIGN_GLYPH", "")
        SetField("v_MasterKeyword", "")
        Dim Glyph = "<Glyphs OriginX=""40"" OriginY=""900"" FontRenderingEmSize=""10"" UnicodeString=""" & DemoSignature & """ />"
        ' The page is passed both as text and as a parsed XDocument. The result is read back from
        ' the file written by XpsPage.
        CallMain("InjectSignatureV2", Page, Glyph, False, XDocument.Parse(Page), 1, 0, 0, ELine, "")
        Dim Signed = File.ReadAllText(File1)
        Assert.Contains(Glyph, Signed)
        Assert.Contains("INVOICE 15", Signed)
        ' The signed page keeps the invoice text but no longer contains the data line, and it
        ' refers to a QR image that is written to the Images folder.
        Assert.DoesNotContain(ELine, Signed)
        Assert.Contains("/Documents/1/Resources/Images/QR_IMAGE_0.jpg", Signed)
        Assert.True(File.Exists(Dir & "UnSignedDoc_3/Documents/1/Resources/Images/QR_IMAGE_0.jpg"))
    End Sub

    <Fact>
    Public Sub OnRollPaperTheCanvasIsMovedAndTheCutOffClipsDropped()
        ' The offset is a Decimal, 5D.
        SetField("v_RolloOffsetY", 5D)
        Dim Page = CStr(CallMain("SetCanvasToZero", "<FixedPage><Path Clip=""M 0,0 L 9,9"" Data=""x"" /></FixedPage>"))
        ' RenderTransform is an XPS matrix of "M11,M12,M21,M22,OffsetX,OffsetY", so "1,0,0,1,5,0"
        ' is a plain shift of 5 along X around the page's content.
        Assert.Equal("<FixedPage><Canvas RenderTransform=""1,0,0,1,5,0""><Path Clip=""M 0,0 L 9,9"" Data=""x"" /></Canvas></FixedPage>", Page)
        ' Of three glyphs, the first (OriginX -3) and the second (OriginY 5) have their clips
        ' returned. The third (3,50) is left out.
        Dim Clips = CType(CallMain("RolloParse", XDocument.Parse("<FixedPage><Glyphs OriginX=""-3"" OriginY=""50"" Clip=""M 1"" /><Glyphs OriginX=""3"" OriginY=""5"" Clip=""M 2"" /><Glyphs OriginX=""3"" OriginY=""50"" Clip=""M 3"" /></FixedPage>")), List(Of String))
        Assert.Equal({"Clip=""M 1""", "Clip=""M 2"""}, Clips)
        ' MessageFile moves every page's canvas by the offset of the signature.
        Dim File1 = XpsPage(Page)
        ' The page already holds the 5,0 canvas. After the call the file holds a canvas shifted by
        ' 12.5 and 40, the two Decimals passed in.
        CallMain("MessageFile", Dir & "UnSignedDoc_3", 12.5D, 40D)
        Assert.Contains("<Canvas RenderTransform=""1,0,0,1,12.5,40"">", File.ReadAllText(File1))
    End Sub

    <Fact>
    Public Sub AnXpsFileAlreadySignedIsRefusedAndRemoved()
        Dim Xps = Dir & "UnSignedDoc_4.xps"
        Using Zip As New Ionic.Zip.ZipFile()
            Zip.AddEntry("[Content_Types].xml", "<Types />")
            ' The zip holds only a content-types entry and one font entry under this GUID path.
            ' IsXPSFileSigned returns True for it.
            Zip.AddEntry("Documents/1/Resources/Fonts/547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf/x", "")
            Zip.Save(Xps)
        End Using
        ' SiDoc is the captured file's name without ".xps".
        SetField("SiDoc", "UnSignedDoc_4")
        ClosingMessageBoxes(Shown, Sub() Assert.True(CBool(CallMain("IsXPSFileSigned", Xps))))
        Assert.False(File.Exists(Xps))
        Assert.Equal({"Το συγκεκριμένο αρχείο έχει ήδη υπογραφή!"}, Shown)
        ' A captured file that is no zip is raw printer data.
        File.WriteAllText(Xps, "ΑΠΟΔΕΙΞΗ")
        Assert.False(CBool(CallMain("IsXPSFileSigned", Xps)))
        Assert.True(CBool(GetType(frmMain).GetField("IsRawData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main)))
    End Sub

    <Fact>
    Public Sub ADevicesSignatureIsRecordedInSignDataAndE_Files()
        ' What ProcessSign records after a signature from a device (demo's dummy one is kept out).
        Const Sig As String = "A253E01A33656A054DFF336007A42E68D447432A 0001 00000001 2612151752 ABC12345678"
        ' LATEST_Z_COUNT is 7, the same as the 7 passed to both calls and the Z value read back
        ' below.
        Main.LATEST_Z_COUNT = 7
        CallMain("UpdateSignDB", "SignedDoc_5.pdf", Sig, "ΠΡΩΤΟΤΥΠΟ", "Windows-1253", 0, 7, 0, Now, "", PdfQueue, "False")
        ' The fields of O repeat parts of Sig, which is split by spaces.
        Dim O As New Capture.FieldName With {.SN_EAFDSS = "ABC12345678", .Hmerominia = "202612151752", .AA_HmerisiwnApodeiksewn = "0001", .AA_ProodeftikwnApodeiksewn = "00000001", .PAHPS = Sig}
        CallMain("InsertE_FilesV1", O, 7, ELine)
        Dim Sign = Rows("SELECT FileID, Z FROM SignData WHERE Sign = '" & Sig & "'").Rows.Cast(Of DataRow).Single()
        ' FileID is the first argument of UpdateSignDB, and Z comes back as the string "7".
        Assert.Equal({"SignedDoc_5.pdf", "7"}, {Sign("FileID").ToString(), Sign("Z").ToString()})
        ' "094014201" is the second field of ELine, so InsertE_FilesV1 took it from the data line.
        Assert.Equal("094014201", Rows("SELECT * FROM E_Files").Rows.Cast(Of DataRow).Single()("ago_TaxRegistryVATVATNr_66").ToString())
    End Sub

    <Fact>
    Public Sub TwoQueuedJobsAreEachSignedAndArchivedUnderTheirOwnName()
        File.WriteAllBytes(Dir & "Default1.pdf", Pdf("INVOICE 21", ELine))
        File.WriteAllBytes(Dir & "Default2.pdf", Pdf("INVOICE 22", ELine))
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        ' Both jobs are archived under the names they were renamed to. OrderBy makes the
        ' comparison independent of the order the folder lists them in.
        Assert.Equal({"UnSignedDoc_1.pdf", "UnSignedDoc_2.pdf"}, Directory.GetFiles(Dir & Now.ToString("yyyyMMdd")).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
        Assert.Empty(Directory.GetFiles(Dir, "UnSignedDoc_*"))
        Assert.NotNull(WaitForPrintout(Since))
    End Sub

    <Fact>
    Public Sub TwoEmfSpoolJobsOneAfterTheOtherAreBothPrinted()
        XPS_SIGNER.My.MySettings.Default.chkEMFActive = True
        Main.chkEMFActive.Checked = True
        Main.cmbEMFCapturePrinter.Text = PdfQueue
        ' Each job is written, ticked and waited for before the next is written, with Since taken
        ' again for each job. The second job therefore arrives after the first has printed.
        For Each Job In {"00001", "00002"}
            File.WriteAllBytes(Dir & "Emf/tmp/" & Job & ".SPL", Spl({"ΤΙΜΟΛΟΓΙΟ " & Job, ELine}))
            File.WriteAllBytes(Dir & "Emf/tmp/" & Job & ".SHD", {0})
            Dim Since = DateTime.Now
            Tick("TimerRename_Tick", "TimerSign_Tick")
            Assert.Contains(DemoSignature, WaitForPrintout(Since))
        Next
        Assert.Equal("", String.Join(" | ", Shown))
    End Sub

    <Fact>
    Public Sub InTypeBModeACapturedPdfGetsItsSgFileUnderTheSaveFolder()
        ' In this mode the .sg file is named after the captured file (Default7), not after the
        ' UnSignedDoc name. It is read back as code page 1253.
        Main.WorkAsTypeB = True
        File.WriteAllBytes(Dir & "Default7.pdf", Pdf("INVOICE 17", ELine))
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        Assert.Contains(DemoSignature, File.ReadAllText(Dir & "signed/Default7.sg", Text.Encoding.GetEncoding(1253)))
    End Sub

    <Fact>
    Public Sub APdfWithoutADataLineGoesThrough()
        ' Shown must hold exactly the two texts, in this order.
        XPS_SIGNER.My.MySettings.Default.rdTraining = True
        File.WriteAllBytes(Dir & "Default8.pdf", Pdf("INVOICE 18", "TOTAL 11.30"))
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        ' In training, without a trained template, it asks for training and finds no issuer.
        Assert.Equal({"Προσοχή! Για το συγκεκριμένο παραστατικό πρέπει να πραγματοποιήσετε εκπαίδευση", "Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο"}, Shown)
    End Sub

    ''' <summary>The window's message queue for the watcher's events (this runner doesn't hand them to the window).</summary>
    Private Class WindowQueue
        Implements ComponentModel.ISynchronizeInvoke
        Public ReadOnly Calls As New Concurrent.ConcurrentQueue(Of Action)

        ''' <summary>
        ''' Because this always returns True, the watcher hands every event to BeginInvoke instead
        ''' of raising it on its own thread.
        ''' </summary>
        Public ReadOnly Property InvokeRequired As Boolean Implements ComponentModel.ISynchronizeInvoke.InvokeRequired
            Get
                Return True
            End Get
        End Property

        Public Function BeginInvoke(Method As [Delegate], Args() As Object) As IAsyncResult Implements ComponentModel.ISynchronizeInvoke.BeginInvoke
            ' Events are only queued here. The test thread drains the queue, so each handler runs
            ' on the window's thread between ticks.
            Calls.Enqueue(Sub() Method.DynamicInvoke(Args))
            Return Nothing
        End Function

        Public Function EndInvoke(Result As IAsyncResult) As Object Implements ComponentModel.ISynchronizeInvoke.EndInvoke
            Return Nothing
        End Function

        ''' <summary>
        ''' Invoke runs the delegate at once on the caller's thread.
        ''' </summary>
        Public Function Invoke(Method As [Delegate], Args() As Object) As Object Implements ComponentModel.ISynchronizeInvoke.Invoke
            Return Method.DynamicInvoke(Args)
        End Function
    End Class

    <Fact>
    Public Sub TwoDaemonFilesInTheChosenSpoolFolderAreEachProcessedOnce()
        ' The folder as its folder button writes it, with a tail "\".
        Directory.CreateDirectory(Dir & "daemon")
        ' Both the setting and the checkbox are set, with the tail "\" kept as the folder button
        ' writes it.
        XPS_SIGNER.My.MySettings.Default.txtSpoolFiles = Dir & "daemon\"
        Main.chkSpoolFiles.Checked = True
        ' Its events come between the timer's ticks, as the window's queue hands them on.
        Dim Events As New WindowQueue
        ' The window's watcher is given this queue in place of its own synchronizing object.
        CType(GetType(frmMain).GetField("watcher", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), FileSystemWatcher).SynchronizingObject = Events
        For Each Name In {"inv1.txt", "inv2.txt"}
            ' Each file starts with ELine, and the writes are 500 ms apart so they raise separate
            ' events.
            File.WriteAllText(Dir & "daemon/" & Name, ELine & vbCrLf & "ΑΠΟΔΕΙΞΗ " & Name & vbCrLf, Text.Encoding.GetEncoding(1253))
            Threading.Thread.Sleep(500)
        Next
        ' Four rounds of waiting 500 ms, running the queued events and then one sign tick.
        For n = 1 To 4
            Threading.Thread.Sleep(500)
            Dim Handed As Action = Nothing
            While Events.Calls.TryDequeue(Handed)
                Handed()
            End While
            Tick("TimerSign_Tick")
        Next
        ' The buffer is empty and each file is archived exactly once under its own name.
        Assert.Empty(CType(GetType(frmMain).GetField("InvoicesInBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), List(Of String)))
        Assert.Equal({"inv1.txt", "inv2.txt"}, Directory.GetFiles(Dir & Now.ToString("yyyyMMdd")).Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
    End Sub

    <Fact>
    Public Sub ATickedPrinterWithTheOriginalAndACopyPrintsARawJobsTwoCopiesOnOnePage()
        ' The PDF queue is the default printer (ORIGINAL) with one copy; the user ticks it.
        XPS_SIGNER.My.MySettings.Default.txtSaveList = PdfQueue & ";ΑΝΤΙΓΡΑΦΟ;True;False"
        frmMain.PrintListTv1.Clear()
        ' The node for the PDF queue is found under the first root node, and its children are
        ' cleared before LoadList rebuilds the tree from txtSaveList.
        Dim Printer = Main.TreeView1.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(N) N.Text = PdfQueue)
        Printer.Nodes.Clear()
        CallMain("LoadList")
        ' OnBeforeCheck and OnAfterCheck are protected TreeView methods. Calling them by
        ' reflection raises the check events as a mouse click would.
        Dim Raise = Sub(Name As String, Args As EventArgs) GetType(TreeView).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.TreeView1, {Args})
        Dim Before As New TreeViewCancelEventArgs(Printer, False, TreeViewAction.ByMouse)
        ClosingMessageBoxes(Shown, Sub() Raise("OnBeforeCheck", Before))
        ' Cancel stays False, so the check is allowed. The node is then ticked, the after-check
        ' event raised, and the list saved.
        Assert.False(Before.Cancel)
        Printer.Checked = True
        Raise("OnAfterCheck", New TreeViewEventArgs(Printer, TreeViewAction.ByMouse))
        CallMain("SaveList", frmMain.PrintListTv1)
        ' The saved line's last field becomes True once the printer is ticked.
        Assert.EndsWith(";True", XPS_SIGNER.My.MySettings.Default.txtSaveList)
        UseEscToLaser()
        ' The receipt text appears twice, followed by a single form feed, so both copies are on
        ' one page.
        File.WriteAllBytes(Dir & "Default2.xps", Text.Encoding.GetEncoding(1253).GetBytes(Chr(27) & "@" & String.Concat(Enumerable.Repeat("ΑΠΟΔΕΙΞΗ 15" & vbCrLf & "ΣΥΝΟΛΟ 11,30" & vbCrLf & ELine & vbCrLf, 2)) & Chr(12)))
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        ' Each half of the page is signed on its own pass; the page comes out with both copies.
        Dim Printed = WaitForPrintout(Since)
        ' The first page is the text before the first form feed. Split gives one more part than
        ' there are matches, so the count is Length - 1 = 2.
        Assert.Equal(2, Printed.Split(ChrW(12))(0).Split({"ΑΠΟΔΕΙΞΗ 15"}, StringSplitOptions.None).Length - 1)
    End Sub

End Class
