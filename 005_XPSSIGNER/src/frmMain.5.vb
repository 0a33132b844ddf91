' Turns a captured print job into text for signing, then tidies up once signing is done.
' PerformExportOutputForSign reads the first buffered document as raw data, EMF, PDF or XPS.
' According to S_Method it fills the shared ListofOutputs and, where it applies, ListofXDocs and
' SignDocByKeywordList. BatchInvoices cuts one text into per-invoice pieces, and SplitXpsFile cuts
' one XPS into one file per page. PerformSignDocument, PerformGetWithout,
' PerformUpdateSignaturesDatabase and UpdateYpos choose the signature text and record it. The
' clean-up methods then move or delete the signed zip and remove the head of DocumentsInBuffer and
' InvoicesInBuffer, which most of these methods read as item 0.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Globalization
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.Windows.Documents

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods"
    ''' <summary>
    ''' The day digits are appended after Path.Combine, so the result is txtReadFromDir joined with
    ''' one folder name of the form yyyyMMdd.
    ''' </summary>
    Private Function GetCurrentYearMonth() As String
        Return IO.Path.Combine(Me.txtReadFromDir.Text, DateTime.Now.Year.ToString("0000") + DateTime.Now.Month.ToString("00")) + DateTime.Now.Day.ToString("00")
    End Function
    Private Sub CommonBlock()
    End Sub
    ''' <summary>
    ''' Only builds and hands over the customer files when SendThem() returns True; otherwise
    ''' nothing is sent.
    ''' </summary>
    Private Sub CustomerSendFiles(Output As Capture.FieldName)
        If SendThem() = True Then
            GetFilesToSENDCust(Output)
        End If
    End Sub
    ''' <summary>
    ''' Collects up to three paths for one customer send: the OC description, then RTPATH &amp;
    ''' "_a.txt" and RTPATH &amp; "_b.txt". Each path is added only if it is not already listed.
    ''' Output must be a Capture.OC at run time, or the CType casts throw.
    ''' </summary>
    Private Sub GetFilesToSENDCust(Output As Capture.FieldName)
        Dim file As String = ""
        Dim eFile As New SendFiles
        Dim listFiles As New List(Of String)

        If listFiles.Contains(CType(Output, Capture.OC).Description) = False Then
            listFiles.Add(CType(Output, Capture.OC).Description)
        End If

        If listFiles.Contains(Output.RTPATH & "_a.txt") = False Then
            listFiles.Add(Output.RTPATH & "_a.txt")
        End If

        If listFiles.Contains(Output.RTPATH & "_b.txt") = False Then
            listFiles.Add(Output.RTPATH & "_b.txt")
        End If

        ' The zip is built first, so SendFiles receives both the zip path and the list of files
        ' that went into it.
        file = Me.AddToZip(FileType.CustomerFile, listFiles)
        eFile = New SendFiles(SendFiles.FileType.E_File, file, listFiles, SendFiles.SendMthd.EmailCustomer, Output)
    End Sub
    ''' <summary>
    ''' Deletes every file in the Xps\tmp folder but leaves subfolders alone. txtReadFromDir must
    ''' end with a backslash because it is joined by plain concatenation. DirectoryInfo.GetFiles
    ''' throws if the folder does not exist.
    ''' </summary>
    Private Sub DeleteTmpXpsFiles()
        Dim di As New IO.DirectoryInfo(My.Settings.txtReadFromDir + "Xps\tmp")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.*")
        Dim fRemove As IO.FileInfo

        For Each fRemove In aryFi
            File.Delete(fRemove.FullName)
        Next


    End Sub
    ''' <summary>
    ''' Splits Output into one entry per invoice in ListofOutputs. The marker text comes from the
    ''' INV_SelectedText of the Training returned by Extra. When that text is Nothing or empty, the
    ''' method exits before ListofOutputs is cleared, so the list keeps its earlier content.
    ''' </summary>
    Private Sub BatchInvoices(ByRef Output As String)
        Dim ttrain As Training
        ttrain = Me.Extra(Output, False)
        If ttrain Is Nothing Then
            Exit Sub
        End If
        Dim ItemToSearch As String
        ItemToSearch = ttrain.INV_SelectedText
        If ItemToSearch Is Nothing Then
            ItemToSearch = ""
        End If
        If ItemToSearch.ToString.Length = 0 Then
            Exit Sub
        End If

        ListofOutputs.Clear()
        ' The pieces are rejoined below in their original order. Any LF left in a piece is widened
        ' back to CRLF so the line breaks survive the rejoin.
        Dim subs() As String = Output.Split(vbCrLf)
        Dim line As String = ""
        Dim line1 As String = ""
        Dim i As Integer

        ' Walks the lines backwards and prepends each one to line1. When a line holds the marker,
        ' that line plus everything gathered after it becomes one entry. Example: lines L0, M1,
        ' L2, M3, L4 give ["M1L2", "M3L4"]. L0 comes before any marker, so it is gathered but
        ' never added.
        For i = subs.Length - 1 To 0 Step -1
            line = subs(i)
            If line.Contains(ItemToSearch) Then
                line = line.Replace(vbLf, vbCrLf)
                line1 = line1.Insert(0, line)
                ListofOutputs.Insert(0, line1)
                line1 = ""
            Else
                line = line.Replace(vbLf, vbCrLf)
                line1 = line1.Insert(0, line)
            End If
        Next

        Dim A1 As Integer = 0
        Dim A2 As Integer = 0

        ' Aligns every entry to the column of the marker in the first entry. For example, if the
        ' marker is at index 4 in entry 0 and at index 10 in entry 2, six leading characters are
        ' cut from entry 2. Entries whose marker is at or before column A1 are left as they are.
        For i = 0 To ListofOutputs.Count - 1 Step 1
            If i = 0 Then A1 = ListofOutputs(i).IndexOf(ItemToSearch)
            A2 = ListofOutputs(i).IndexOf(ItemToSearch)
            If A2 <= A1 Then

            Else
                ListofOutputs(i) = ListofOutputs(i).Remove(0, A2 - A1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes each of the first PagesInXpsFile pages of SourceDoc into Xps\tmp\0.xps, 1.xps and so
    ''' on. The written paths are listed in FileProperties.BatchFiles in page order. Only the first
    ''' document of the fixed sequence is read. A count larger than its page count makes
    ''' doc.Pages(i) throw.
    ''' </summary>
    Public Sub SplitXpsFile(ByVal SourceDoc As String, ByVal PagesInXpsFile As Integer)
        FileProperties.BatchFiles.Clear()
        DeleteTmpXpsFiles()
        Dim TmpFile As String = ""

        Using package As IO.Packaging.Package =
                  IO.Packaging.Package.Open(SourceDoc, FileMode.Open, FileAccess.ReadWrite)
            For i As Integer = 0 To PagesInXpsFile - 1 Step 1
                TmpFile = My.Settings.txtReadFromDir + "Xps\tmp\" & i & ".xps"
                Using Pkg As IO.Packaging.Package =
                          IO.Packaging.Package.Open(TmpFile)

                    Dim format1 As String = "memorystream://gipap.xps"
                    Dim newUri1 As New Uri(format1)
                    Dim doc1 As XpsDocument
                    Dim doc2 As XpsDocument

                    ' The source package is registered under a fixed URI so that XpsDocument can
                    ' be built over it. It is removed again at the end of each pass because
                    ' PackageStore.AddPackage throws when that URI is already registered, and the
                    ' next pass adds it again.
                    IO.Packaging.PackageStore.AddPackage(newUri1, package)
                    doc1 = New XpsDocument(package, IO.Packaging.CompressionOption.SuperFast, format1)
                    doc2 = New XpsDocument(Pkg, IO.Packaging.CompressionOption.SuperFast, TmpFile)

                    Dim fixedDocumentSequence As FixedDocumentSequence
                    Dim docReference As DocumentReference
                    Dim doc As FixedDocument
                    Dim content As PageContent
                    Dim fixedPage As FixedPage
                    Dim writter As XpsDocumentWriter

                    fixedDocumentSequence = doc1.GetFixedDocumentSequence()
                    docReference = fixedDocumentSequence.References.First()
                    doc = docReference.GetDocument(False)
                    content = doc.Pages(i)
                    fixedPage = content.GetPageRoot(False)
                    ' The writer serializes the single FixedPage into the new package, so each
                    ' temp file holds exactly one page.
                    writter = XpsDocument.CreateXpsDocumentWriter(doc2)
                    writter.Write(fixedPage)
                    doc2.Close()
                    doc1.Close()
                    IO.Packaging.PackageStore.RemovePackage(newUri1)
                End Using
                FileProperties.BatchFiles.Add(TmpFile)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Sets BYPASS only while EMF capture is on. A job whose BYTESCOUNT is below spMinimumByteSize
    ''' is bypassed, with Output replaced by FULLRAW; for example, a minimum of 500 and a count of
    ''' 300 gives BYPASS = True. Otherwise Output is left untouched.
    ''' </summary>
    Private Sub PerformDoNOTParseSmallEMFFile(ByRef BYPASS As Boolean, ByRef Output As String, ByRef FULLRAW As String)
        If chkEMFActive.Checked = True Then
            If BYTESCOUNT < My.Settings.spMinimumByteSize Then
                BYPASS = True
                Output = FULLRAW
            Else
                BYPASS = False
            End If
        Else
            BYPASS = False
        End If
    End Sub

    ''' <summary>
    ''' For raw data only, reads the first buffered document with code page 737 (OEM Greek) when the
    ''' encoding text is exactly "OEM 737", and with 1253 (Windows Greek) otherwise. For other data
    ''' the argument keeps its value.
    ''' </summary>
    Private Sub PerformGetPublicPrinterData(ByRef PublicPrinterData As String)
        If IsRawData = True Then
            If v_CmbRawEncoding = "OEM 737" Then
                PublicPrinterData = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath, 737)
            Else
                PublicPrinterData = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath, 1253)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only in Zimbabwe training mode, after the text has been shown in the modal
    ''' frmEducate. The Greek market and every other path return False.
    ''' </summary>
    Private Function PerformGarvedexParse(ByRef i As Integer, ByRef OutputForSign As String) As Boolean
        Select Case MARKET
            Case _Markt.GREEK
            Case _Markt.ZIMBABUE
                If rdOutTrainingZw.Checked Then
                    frmEducate.TextBox1.Text = OutputForSign
                    frmEducate.ShowDialog()
                    Return True
                Else
                    ' Extra is called only when Signature is exactly 77 characters and output mode
                    ' is on. It receives True for the first item (i = 0) and False for later
                    ' items.
                    If (Signature.Length = 77 And rdOutOutputZw.Checked) Then
                        If i = 0 Then
                            Dim training As Training
                            training = Extra(OutputForSign, True)
                        Else
                            Dim training As Training
                            training = Extra(OutputForSign, False)
                        End If
                    End If
                End If
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Runs pd.exe from the application folder hidden, blocks until it exits, and shows a message
    ''' for exit codes 1 to 6. Code 0 and any other code pass silently. The exit code comes back as
    ''' a String, and callers compare it with 0.
    ''' </summary>
    Private Function ExectutePD(ByVal args As String) As String
        Using p As New Process()
        p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        p.StartInfo.FileName = Application.StartupPath + "\pd.exe"
        p.StartInfo.Arguments = args
        p.Start()
        p.WaitForExit()


        Select Case p.ExitCode
            Case 0

            Case 1
                MessageBox.Show("Extract failed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("Parameters error", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 3
                MessageBox.Show("Source file not found", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 4
                MessageBox.Show("Load source file error", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 5
                MessageBox.Show("Output file error", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 6
                MessageBox.Show("Decrypt source failed", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
        Return p.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Returns True only when RawProcessorBlock fails, and False in every other case. The extracted
    ''' text goes into Output and is appended to ListofOutputs and the other shared lists, which are
    ''' not cleared here except ListofXDocs.
    ''' </summary>
    Private Function PerformExportOutputForSign(ByRef RawPro As RawProcess.RawProcessor, ByRef Output As String, ByVal copies As Integer) As Boolean
        If IsRawData = True Then
            Dim Msg As String = ""
            If RawProcessorBlock(RawPro, Msg) = False Then
                Return True
            End If
            Output = Msg

        Else
            If chkEMFActive.Checked = True Then
                EMFDataString = ""
                emem = New EMF.EMF()
                Dim MESSINEMFFILE As String
                MESSINEMFFILE = ""

                ' GetEMFData is expected to fill ListofOutputs. Output takes its first entry only
                ' when there is one; otherwise Output keeps its value.
                GetEMFData(DocumentsInBuffer(0).FullPath, MESSINEMFFILE)
                If ListofOutputs.Count > 0 Then
                    Output = ListofOutputs(0)
                End If

            Else
                ' PDF text is extracted into a .txt file beside the PDF, at the path with ".pdf"
                ' replaced by ".txt". The file is read back as code page 1253 and deleted after
                ' the loop. The simple option uses the library's ExtractText; the other option
                ' runs pd.exe with -B and -E page bounds.
                If DocumentsInBuffer(0).FullPath.EndsWith(".pdf") Then
                    Dim pdfo As New PDFTech.PDFOperation(DocumentsInBuffer(0).FullPath, "")
                    PagesInPdfDocument = pdfo.PagesCount
                    For i As Integer = 1 To pdfo.PagesCount Step 1
                        Select Case S_Method
                            Case SignMethod.SignEveryPage
                                If rdLoadSimple.Checked Then
                                    pdfo.ExtractText(i, i, PDFTech.LayoutType.Layout, PDFTech.EncodingType.Greek, False, False, False, DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"))
                                    Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                    ListofOutputs.Add(Output)
                                Else
                                    If ExectutePD(Chr(34) & DocumentsInBuffer(0).FullPath & Chr(34) + " -B" + i.ToString + " -E" & i.ToString) = 0 Then
                                        Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                        ListofOutputs.Add(Output)
                                    End If

                                End If

                            ' Whole-document signing extracts every page in one call and leaves
                            ' the loop after it succeeds, so ListofOutputs gets one entry.
                            Case SignMethod.SignDocument
                                If rdLoadSimple.Checked Then
                                    pdfo.ExtractText(1, PagesInPdfDocument, PDFTech.LayoutType.Layout, PDFTech.EncodingType.Greek, False, False, False, DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"))
                                    Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                    ListofOutputs.Add(Output)
                                    Exit For
                                Else
                                    If ExectutePD(Chr(34) & DocumentsInBuffer(0).FullPath & Chr(34)) = 0 Then
                                        Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                        ListofOutputs.Add(Output)
                                        Exit For
                                    End If

                                End If

                            Case SignMethod.SignByKeyword, SignMethod.SignByBatch
                                If rdLoadSimple.Checked Then
                                    pdfo.ExtractText(i, i, PDFTech.LayoutType.Layout, PDFTech.EncodingType.Greek, False, False, False, DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"))
                                    Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                Else
                                    If ExectutePD(Chr(34) & DocumentsInBuffer(0).FullPath & Chr(34) + " -B" + i.ToString + " -E" & i.ToString) = 0 Then
                                        Output = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"), 1253)
                                    Else
                                        Output = ""
                                    End If
                                End If

                                ' The escaped keyword must be bounded by start, a word boundary or
                                ' whitespace on each side. For example, "INV" matches in "No INV
                                ' 5" but not in "INVOICE". Every page gets a SignDocByKeyword
                                ' record; PageNumber is 1-based here because the PDF loop starts
                                ' at 1.
                                If Regex.IsMatch(Output, "(?<=^|\b|\s)" + Regex.Escape(Me.txtMasterKeyword.Text) + "(?=\s|\b|$)") Then
                                    ListofOutputs.Add(Output)
                                    Dim SS0 As New SignDocByKeyword
                                    SS0.PageNumber = i
                                    SS0.PerformSign = True
                                    SignDocByKeywordList.Add(SS0)
                                Else
                                    Dim SS As New SignDocByKeyword
                                    SS.PageNumber = i
                                    SS.PerformSign = False
                                    SignDocByKeywordList.Add(SS)
                                End If

                        End Select

                    Next

                    pdfo.Close()
                    File.Delete(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"))

                Else
                    ' From here on the document is treated as an XPS, and only the first
                    ' FixedDocument and its page count are used.
                    RawPro = Nothing
                    OpenXpsDocument()

                    Ixps = XpsDocument.FixedDocumentSequenceReader


                    PagesInXPSFile = Ixps.FixedDocuments(0).FixedPages.Count
                    IReader = Ixps.FixedDocuments(0)
                    MessFile = XpsDocument.Uri.AbsolutePath.ToString.Replace(".xps", "")
                    ListofXDocs.Clear()

                    ' Only SignByKeyword starts from an empty Output. SignDocument appends the
                    ' pages to whatever Output holds on entry.
                    If S_Method = SignMethod.SignByKeyword Then
                        Output = ""
                    End If

                    For i As Integer = 0 To PagesInXPSFile - 1
                        PageUri = IReader.FixedPages(i).Uri
                        PagePkg = XpsPackage.GetPart(PageUri)
                        ' The page part is loaded into the XDoc field, and its reader and stream
                        ' are closed before parsing. ParsePage gets only IsMATPrinter, so it works
                        ' from the state set here.
                        Dim PageStream As Stream = PagePkg.GetStream()
                        Xread = XmlReader.Create(PageStream)
                        XDoc = XDocument.Load(Xread)
                        Xread.Close()
                        PageStream.Close()

                        Select Case S_Method

                            ' The page texts are concatenated, and a single entry is added to
                            ' ListofOutputs after the last page.
                            Case SignMethod.SignDocument
                                Output = Output + ParsePage(IsMATPrinter)
                                If i = PagesInXPSFile - 1 Then
                                    ListofOutputs.Add(Output)
                                End If

                            Case SignMethod.SignEveryPage
                                Output = ParsePage(IsMATPrinter)
                                ListofOutputs.Add(Output)
                                ListofXDocs.Add(XDoc)
                            Case SignMethod.SignByKeyword
                                Output = Output + ParsePage(IsMATPrinter)
                                If i = PagesInXPSFile - 1 Then
                                    ListofOutputs.Add(Output)

                                End If

                            ' Batch mode tests each page against the txtSignByKeyword setting, not
                            ' the text box used in the PDF branch. Every page records its XDoc,
                            ' and PageNumber is 0-based here.
                            Case SignMethod.SignByBatch
                                Output = ParsePage(IsMATPrinter)
                                If Regex.IsMatch(Output, "(?<=^|\b|\s)" + Regex.Escape(My.Settings.txtSignByKeyword) + "(?=\s|\b|$)") Then
                                    ListofOutputs.Add(Output)
                                    ListofXDocs.Add(XDoc)
                                    Dim SS0 As New SignDocByKeyword
                                    SS0.PageNumber = i
                                    SS0.PerformSign = True
                                    SS0.XDoc = XDoc

                                    SignDocByKeywordList.Add(SS0)
                                Else
                                    Dim SS As New SignDocByKeyword
                                    SS.PageNumber = i
                                    SS.PerformSign = False
                                    SS.XDoc = XDoc
                                    SignDocByKeywordList.Add(SS)
                                End If


                        End Select
                    Next

                    ' After parsing, the page relationships and the content types of the extracted
                    ' package are updated for the number of copies. The content-types variant
                    ' depends on IsMATPrinter.
                    UpdateRelsFile(My.Settings.txtReadFromDir & SiDoc & "\Documents\1\Pages\_rels", IsMATPrinter, copies)
                    If IsMATPrinter = True Then
                        UpdateContent_Types(copies)
                    Else
                        UpdateContent_TypesV1(copies)
                    End If
                End If


            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Opens FilePath as an XPS document and its package (WPF, in a method of its own so that the
    ''' other formats pass PerformExportOutputForSign where WPF is missing).
    ''' </summary>
    Private Sub OpenXpsDocument()
        XpsDocument = New XpsDocument(FilePath, FileAccess.ReadWrite)
        PackageUri = New Uri(FilePath, UriKind.Absolute)
        ' The package is looked up by the absolute URI built from FilePath, so the result is
        ' whatever PackageStore holds under that key, or Nothing.
        XpsPackage = IO.Packaging.PackageStore.GetPackage(PackageUri)
    End Sub

    ''' <summary>
    ''' Moves page content by rewriting the first Canvas RenderTransform in every file under
    ''' Documents\1\Pages, including subfolders. When both offsets are zero, nothing is changed.
    ''' </summary>
    Private Sub MessageFile(ByVal Path As String, ByVal Xpos As Decimal, ByVal Ypos As Decimal)
        If Xpos = 0.0 And Ypos = 0.0 Then

        Else
            Dim asciichar As Char
            asciichar = Chr(34)
            Dim fiIn As IO.FileInfo
            Dim diPrev As New IO.DirectoryInfo(Path + "\Documents\1\Pages")
            Try

                Dim aryFi As IO.FileInfo() = diPrev.GetFiles("*.*", SearchOption.AllDirectories)

                For Each fiIn In aryFi

                    Dim s As String = I_FILE.ReadFile(fiIn.FullName, 1253)
                    ' The + 1 makes a missing tag give 0, which the test below catches. Mess
                    ' covers the whole tag body from "Canvas" to just before ">", so any other
                    ' attributes of that tag are replaced too.
                    Dim place As Integer = s.IndexOf("<Canvas RenderTransform=") + 1
                    Dim stay As Integer = s.IndexOf(">", place)
                    If place <> 0 And stay <> 0 Then

                        Dim Mess As String = s.Substring(place, stay - place)
                        ' Writes a translation-only matrix 1,0,0,1,X,Y. Commas in the decimals
                        ' become dots, so under a comma culture 12,5 is written as 12.5.
                        s = s.Replace(Mess, "Canvas RenderTransform=" & asciichar & "1,0,0,1," & Xpos.ToString.Replace(",", ".") & "," & Ypos.ToString.Replace(",", ".") & asciichar)
                        I_FILE.WriteFile(fiIn.FullName, s, 1253, True)

                    End If


                Next
            Catch ex As Exception
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Records the signature only when signing is on and the signature does not start with either
    ''' fallback prefix that PerformGetWithout writes. It is also skipped in training mode and for
    ''' the dummy signature. EMF, PDF and spool jobs keep the full file id and pass the EMF capture
    ''' printer; other jobs drop ".xps" and pass an empty printer.
    ''' </summary>
    Private Sub PerformUpdateSignaturesDatabase(ByRef SaveAsXps As String, ByRef FILE_EXT_LOCAL As String)
        If DoSign = True And Not Signature.StartsWith("ΧΩΡΙΣ") And DoSign = True And Not Signature.StartsWith("WITHOUT") Then
            If My.Settings.rdTraining = False Then
                If Signature <> DummySignature Then
                    If chkEMFActive.Checked = True Or FILE_EXT_LOCAL = ".pdf" Or FILE_EXT_LOCAL = SPL_Extension Then
                        UpdateSignDB(SaveAsXps, Signature, Prototipo, v_CmbRawEncoding, v_spRawSizePosition, v_spSignSize, v_spSignPositionY, GetDateTimeFromSignature(Signature), "", My.Settings.cmbEMFCapturePrinter, chkLandscape.Checked.ToString)
                    Else
                        UpdateSignDB(SaveAsXps.Replace(".xps", ""), Signature, Prototipo, v_CmbRawEncoding, v_spRawSizePosition, v_spSignSize, v_spSignPositionY, GetDateTimeFromSignature(Signature), "", "", chkLandscape.Checked.ToString)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same gate as PerformUpdateSignaturesDatabase and acts only when FILE_EXT is ".xps".
    ''' The row is matched by the file id without ".xps", with single quotes doubled as SQL string
    ''' literals require.
    ''' </summary>
    Private Sub UpdateYpos(ByVal SaveAsXps As String, ByVal FontRenderingEmSize As Integer)
        If DoSign = True And Not Signature.StartsWith("ΧΩΡΙΣ") And DoSign = True And Not Signature.StartsWith("WITHOUT") Then
            If My.Settings.rdTraining = False Then
                If Signature <> DummySignature Then
                    If FILE_EXT = ".xps" Then
                        I_OLE.DB_ExecuteOLE("UPDATE SignData SET Ypos = '" & Ypos & "', IsRollo = '" & TrueFalseToAccess(rdRollo.Checked) & "', FontRenderingEmSize = '" & FontRenderingEmSize & "' WHERE FileID = '" & SaveAsXps.Replace(".xps", "").Replace("'", "''") & "'")
                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deamon captures are always treated as ".txt". Otherwise the extension comes from the end of
    ''' XPSFileName, with ".xps" as the default.
    ''' </summary>
    Private Sub PerformGetExtension(ByRef FILE_EXT_LOCAL As String)
        If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then
            FILE_EXT_LOCAL = ".txt"
        Else
            If XPSFileName.EndsWith(".pdf") Then
                FILE_EXT_LOCAL = ".pdf"
            Else
                If XPSFileName.EndsWith(SPL_Extension) Then
                    FILE_EXT_LOCAL = SPL_Extension
                Else
                    FILE_EXT_LOCAL = ".xps"
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Replaces an empty or dummy signature with the fallback text ending in the txtAm setting. The
    ''' English text is chosen when the language button caption reads "gr", and the Greek text
    ''' otherwise.
    ''' </summary>
    Private Sub PerformGetWithout()
        If Signature = "" Or Signature = DummySignature Then
            If btnChangeLanguage.Text.ToLower = "gr" Then
                Signature = "WITHOUT SIGNATURE DUE TO ESD MALFUNCTION WITH S/N " & My.Settings.txtAm
            Else
                Signature = "ΧΩΡΙΣ ΣΗΜΑΝΣΗ ΛΟΓΩ ΒΛΑΒΗΣ ΤΗΣ ΕΑΦΔΣΣ ΜΕ ΑΡ. ΜΗΤΡΩΟΥ " & My.Settings.txtAm
            End If
        End If
    End Sub
    ''' <summary>
    ''' Decides what happens to the signed SiDoc.zip. In training mode it becomes
    ''' PrintQueue\preview.xps, and the old preview is deleted first because File.Move throws if the
    ''' target exists.
    ''' </summary>
    Private Sub PerformCleanTrainingFiles(ByRef i As Integer, ByRef SaveAsXps As String)
        If My.Settings.rdTraining = True Then
            If File.Exists(My.Settings.txtReadFromDir & "PrintQueue\preview.xps") = True Then
                File.Delete(My.Settings.txtReadFromDir & "PrintQueue\preview.xps")
            End If
            File.Move(My.Settings.txtReadFromDir & SiDoc & ".zip", String.Format("{0}PrintQueue\preview.xps", My.Settings.txtReadFromDir))

        Else

            If chkPrintThem.Checked = True Then
                ' Every-page signing targets Name.xps; the other methods target Name_i.xps, so
                ' SaveAsXps "A12.xps" with i = 2 becomes PrintQueue\A12_2.xps. An existing target
                ' is kept, and the new zip is deleted instead.
                If File.Exists(If(S_Method = SignMethod.SignEveryPage, String.Format("{0}PrintQueue\{1}.xps", My.Settings.txtReadFromDir, SaveAsXps.Replace(".xps", "")), String.Format("{0}PrintQueue\{1}_{2}.xps", My.Settings.txtReadFromDir, SaveAsXps.Replace(".xps", ""), i))) = True Then
                    File.Delete(String.Format("{0}{1}.zip", My.Settings.txtReadFromDir, SiDoc))
                Else
                    Dim FF As String = ""
                    Select Case S_Method
                        Case SignMethod.SignDocument, SignMethod.SignByKeyword, SignMethod.SignByBatch
                            FF = My.Settings.txtReadFromDir + "PrintQueue\" & SaveAsXps.Replace(".xps", "") & "_" & i & ".xps"
                            File.Move(String.Format("{0}{1}.zip", My.Settings.txtReadFromDir, SiDoc), FF)
                        Case SignMethod.SignEveryPage
                            FF = My.Settings.txtReadFromDir + "PrintQueue\" & SaveAsXps.Replace(".xps", "") & ".xps"
                            File.Move(String.Format("{0}{1}.zip", My.Settings.txtReadFromDir, SiDoc), FF)
                    End Select
                End If
            Else
                File.Delete(String.Format("{0}{1}.zip", My.Settings.txtReadFromDir, SiDoc))
            End If
        End If


    End Sub
    ''' <summary>
    ''' Does nothing when the buffer is empty. For EMF jobs, errors while deleting the shadow and
    ''' spool files are ignored. The first DocumentsInBuffer and InvoicesInBuffer entries are then
    ''' removed so the next job moves to index 0.
    ''' </summary>
    Private Sub PerformCleanEMFFiles()
        If DocumentsInBuffer.Count > 0 Then
            If chkEMFActive.Checked = True Then
                Try
                    File.Delete(DocumentsInBuffer(0).SPLFileName.Replace(SPL_Extension, SHD_Extension))
                    File.Delete(DocumentsInBuffer(0).SPLFileName)
                    RemoveFromProccessedList(DocumentsInBuffer(0).SPLFileName)
                Catch ex As Exception
                End Try

            End If
            If DocumentsInBuffer.Count > 0 Then
                DocumentsInBuffer.RemoveAt(0)
            End If
            If InvoicesInBuffer.Count > 0 Then
                InvoicesInBuffer.RemoveAt(0)
            End If

        End If
    End Sub
    ''' <summary>
    ''' In demo mode the signature is the dummy one, and the first item's text and Prototipo are
    ''' written to demo.txt. Any other serial deletes demo.txt. Training also gives the dummy
    ''' signature. When Paranomi is True, Signature is left as it is.
    ''' </summary>
    Private Sub PerformSignDocument(ByRef i As Integer, ByRef OutputForSign As String, ByRef FILE_EXT_LOCAL As String, ByRef IsAdvanced As Boolean, ByRef RTPATH As String, ByRef PrintAsRaw As String, ByVal E_LINE As String)
        If txtSerialNumber.Text.ToLower() = "demo" Then
            Signature = DummySignature
            If i = 0 Then
                I_FILE.WriteFile(Application.StartupPath + "\demo.txt", OutputForSign & vbCrLf & Prototipo, 1253, True)
            End If

        Else
            If File.Exists(Application.StartupPath + "\demo.txt") = True Then
                File.Delete(Application.StartupPath + "\demo.txt")
            End If
            If rdTraining.Checked = True Then
                Signature = DummySignature
            Else
                If Paranomi = False Then

                    ' Combo index 0 reads the .txt with code page 737 and index 1 with 1253. Any
                    ' other index leaves PrintAsRaw unchanged.
                    If cmbRawEncoding.SelectedIndex = 0 Then
                        PrintAsRaw = I_FILE.ReadFile(FilePath.Replace(FILE_EXT_LOCAL, ".txt"), 737)
                    ElseIf cmbRawEncoding.SelectedIndex = 1 Then
                        PrintAsRaw = I_FILE.ReadFile(FilePath.Replace(FILE_EXT_LOCAL, ".txt"), 1253)
                    End If

                    Select Case MARKET
                        Case _Markt.GREEK
                        Case _Markt.ZIMBABUE
                            If rdOutOutputZw.Checked = True Then
                                Try
                                    If i = 0 Then
                                        ' Only the first item carries the receipt total, and it is
                                        ' formatted with a dot decimal. For example, 1234.5 under
                                        ' a comma culture becomes "1234.50". Later items, errors
                                        ' and non-output mode set both totals to "0.00".
                                        SYNOLOAPODEIKSIS = Extra(OutputForSign, False).Synolo.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
                                    Else
                                        VAT_TOTAL = "0.00"
                                        SYNOLOAPODEIKSIS = "0.00"
                                    End If


                                Catch ex As Exception
                                    VAT_TOTAL = "0.00"
                                    SYNOLOAPODEIKSIS = "0.00"
                                End Try

                            Else
                                VAT_TOTAL = "0.00"
                                SYNOLOAPODEIKSIS = "0.00"
                            End If

                    End Select

                    Dim SignFooter As Boolean
                    If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then
                        SignFooter = False
                    Else
                        SignFooter = True
                    End If

                    ' The first item is always signed. A later item is signed when IsAdvanced is
                    ' set or PrintList(i - 1).SignIt is True, with the offset of one; otherwise it
                    ' gets the dummy signature.
                    If i = 0 Then
                        SignDoc(FilePath.Replace(FILE_EXT_LOCAL, ".txt"), IsAdvanced, DocumentsInBuffer(0), RTPATH, SignFooter, E_LINE, ALWAYS_SIGN)
                    Else
                        If IsAdvanced = True Then
                            SignDoc(FilePath.Replace(FILE_EXT_LOCAL, ".txt"), IsAdvanced, DocumentsInBuffer(0), RTPATH, SignFooter, E_LINE, ALWAYS_SIGN)
                        Else
                            If PrintList(i - 1).SignIt = True Then
                                SignDoc(FilePath.Replace(FILE_EXT_LOCAL, ".txt"), IsAdvanced, DocumentsInBuffer(0), RTPATH, SignFooter, E_LINE, ALWAYS_SIGN)

                            Else
                                Signature = DummySignature
                            End If

                        End If

                    End If

                End If
            End If
        End If
    End Sub

#End Region

End Class
