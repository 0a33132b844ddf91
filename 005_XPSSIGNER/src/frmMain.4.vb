' Signs captured documents one at a time and then stores and prints the results. Each pass of the
' document loop takes the head of DocumentsInBuffer and looks for its e-line. That is a line of 17
' or more ';' fields, a [<]...[>] block, an export-prefixed line or the first line. The line's
' issuer and customer fields are checked with CheckAFM, a signature is obtained, and the output is
' written, zipped, stored and printed. Each document is split into ListofOutputs, and each output
' gets Copies + 1 passes: TPrint 0 is the original, and later passes reuse FirstLine with field 3
' set to 502 and its amounts zeroed. Almost all state lives in form fields shared with the
' Perform* helpers, so the resets at the top must come before the loop; afterwards each document
' is copied into the year-month folder and deleted, retrying until both succeed.
Imports Capture.Interface
Imports ClassLib
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Printing
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports CheckBuffers
Imports PDFTechLib
Imports ESCtoLaser
Imports EMF_PARSER
Imports System.Windows.Xps.Serialization
Imports System.Windows.Xps.Packaging

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' TrainingFileCaptured selects the mode. Deamon takes its single document from
    ''' InvoicesInBuffer(0) and writes signatures to files beside it. Normal reads printer settings
    ''' and the SiDoc name and prints. A value that is neither skips both sets of mode-specific
    ''' steps.
    ''' </summary>
    Private Sub ProcessSign(ByVal TrainingFileCaptured As _TrainingFileCaptured)

        ' TV2, MASTERFOUND and the other flags reset here are form fields, so values left by an
        ' earlier run would otherwise carry over into this one.
        TV2 = False

        ' The Z-report button comes back on only after the document loop at the end of the method;
        ' the early Z-report return below never reaches that line.
        btnIssueZReport.Enabled = False

        ' HelpList collects the per-copy entries that the SignEveryPage print step sorts and
        ' groups by PrototipoStr; clearing it keeps entries from an earlier run out of those
        ' groups.
        HelpList.Clear()


        MASTERFOUND = False

        If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then
            ' A Z-report file is not signed. IssueZ runs (refused in demo), the file is deleted and
            ' dequeued, and the method returns before any state below is reset.
            If InvoicesInBuffer(0).ToLower.Contains("zreport") Then
                TimerSign.Enabled = False
                If txtSerialNumber.Text = "demo" Then RefuseZInDemo() Else IssueZ(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, btnIssueZReport)
                ' Deleting the file and removing index 0 together drop the head of the queue, so
                ' the next call starts on the following captured file.
                IO.File.Delete(InvoicesInBuffer(0))
                InvoicesInBuffer.RemoveAt(0)
                TimerSign.Enabled = True
                Exit Sub
            End If
        End If
        ' TimerSign stays disabled from here until the last lines of the method. This also holds
        ' when the document loop is left early through Exit For, because those exits land just
        ' before the re-enable.
        DoNotUpload = False
        TimerSign.Enabled = False
        PagesInXPSFile = 0
        MasterEksagwgi = False
        MasterFirstLine = False
        ' TrainType starts as Training and is switched to Keyword or FirstLine when an
        ' export-prefixed line or a first-line e-line is found.
        Dim TrainType As TrainType = frmMain.TrainType.Training
        Me.TrainingFileCaptured = TrainingFileCaptured
        PrototipoPrinted = False
        SPos = GetSigPositionEnum()
        LatestTmpPrintListTv3 = 0
        SignDocByKeywordList.Clear()
        Dim IsXml As Boolean = False
        MasterKeywordFound = False
        DoSign = False
        IsRawData = False
        PagesForSign = 0
        PagesForSignNOT = 0
        Dim StrTemp As String = ""
        Dim SignDisplayLimit As String = ""
        ' The glyph and position lists are cleared once per run, not per document, so all
        ' documents of one run add to the same lists.
        SignGlyphDoublePrintingArray.Clear()
        PrintSignedDataPositionArray.Clear()
        ' Printer settings are read only in Normal mode; StrTemp is later handed to every
        ' PerformPrint call.
        If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
            SettsFromPrinter(StrTemp)
        End If
        ' In Deamon mode the head of InvoicesInBuffer is wrapped as a FileProperties with its full
        ' path and file name and becomes the document to process.
        If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then
            DocumentsInBuffer.Add(New FileProperties With {.FullPath = InvoicesInBuffer(0), .Name = Path.GetFileName(InvoicesInBuffer(0))})
        End If
        ' Each pass works on DocumentsInBuffer(0), not on item I. The upper bound is fixed when
        ' the loop starts, so the count check below ends the loop once the list has emptied.
        For I As Integer = 0 To DocumentsInBuffer.Count - 1

            If DocumentsInBuffer.Count = 0 Then Exit For

            ' Per-document result lists are rebuilt here. ListofOutputs holds the text of each
            ' output to sign; ListofSignatures and ListOfQRs collect this document's results. Var
            ' is reset so the batch tests (Var = ListofOutputs.Count) count from zero.
            Dim CurrentYearMonth As String = GetCurrentYearMonth()
            Var = 0
            ListofOutputs = New List(Of String)
            ListofSignatures = New List(Of String)
            ListOfQRs = New List(Of String)

            I_IO.FileInUse(DocumentsInBuffer(0).FullPath, CurrentYearMonth, txtReadFromDir.Text)
            MASTERKEYWORDINDEX = -1
            ' True when the document carries an output-file identifier. With double printing in
            ' training mode, the copy count then comes from Advanced.CopiesDescription rather than
            ' from PrintList.
            Dim STARTS_WITH_OUTPUT_FILE_IDENTIFIER As Boolean = Not (DocumentsInBuffer(0).Advanced.OutputFile = "")

            ' A non-empty ParanomiYpografi makes Paranomi True. That forces Copies to 0 and makes
            ' the stored text replace the signature.
            If DocumentsInBuffer(0).ParanomiYpografi = "" Then Paranomi = False Else Paranomi = True

            GetVariables(STARTS_WITH_OUTPUT_FILE_IDENTIFIER)

            Dim ALLCONTENT As String = ""
            ' ALLCONTENT is only read by the master-keyword search and the small-EMF step below.
            GetFULLRAW(ALLCONTENT)

            XPSFileName = DocumentsInBuffer(0).Name

            ' SiDoc, which names the zip and PrintQueue paths further down, is only fetched in
            ' Normal mode.
            If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
                GetSiDoc()
            End If

            ' Only a document that is not signed yet is processed; a signed one goes straight to
            ' the archive and delete steps after this block.
            If IsXPSFileSigned(DocumentsInBuffer(0).FullPath) = False Then

                Dim PrnGraph As String = ""
                Dim FilePrintingContent As String = ""
                Dim DocFilePath As String = ""
                Dim DocName As String = ""
                Dim rp As RawProcess.RawProcessor = Nothing
                Dim RawDataLocation As Integer = 0
                Dim EXTRACT As String = ""

                If MasterKeywordFound = False Then

                    MasterKeywordFound = False

                End If


                DoSign = False


                Dim _PrinterPublicPropertiesPrint As String = ""

                PerformGetPublicPrinterData(_PrinterPublicPropertiesPrint)

                ' The master keyword is searched here once per document and again per output
                ' below, but only while it has not been found yet.
                If MasterKeywordFound = False Then
                    MasterKeyword(PrnGraph, EXTRACT, ALLCONTENT, _PrinterPublicPropertiesPrint)
                End If


                ' Without a per-copy keyword, the first entry described as ORIGINAL (in Greek or
                ' English) is removed from PrintList. Exit For right after Remove stops the
                ' enumeration before it would advance over the changed list and throw.
                If KeywordFound = False Then
                    For Each cp As CopiesPrinting In PrintList
                        If cp.Description = "ΠΡΩΤΟΤΥΠΟ" Or cp.Description = "ORIGINAL" Then
                            PrintList.Remove(cp)
                            Exit For
                        End If
                    Next
                End If

                CleanPrintList(STARTS_WITH_OUTPUT_FILE_IDENTIFIER)

                If Paranomi = True Then
                    Copies = 0
                End If

                ' Paranomi and v_PaperChemical both force Copies to 0, so each output gets only
                ' the original pass, TPrint = 0.
                If v_PaperChemical Then Copies = 0

                ' A True result leaves the whole document loop. The archive, delete and EMF
                ' clean-up steps for this document are skipped, and control goes to re-enabling
                ' the timer.
                If PerformExportOutputForSign(rp, PrnGraph, Copies) = True Then
                    Exit For
                End If

                ' With EMF processing on and no graphic output yet, the raw processor supplies the
                ' text. An exception only shows a warning: prntstr stays empty, IsRawData stays
                ' False and an empty output is queued.
                If chkEMFActive.Checked And PrnGraph = "" Then
                    Dim prntstr As String = ""

                    Try

                        ' False from RawProcessorBlock leaves the document loop in the same way as
                        ' the export step above.
                        If RawProcessorBlock(rp, prntstr) = False Then Exit For

                    Catch ex As Exception

                        MessageBox.Show("Το αρχείο δεν φαίνεται να είναι έγκυρου τύπου", "Raw Proccess", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    End Try

                    If prntstr <> "" Then IsRawData = True

                    PrnGraph = prntstr

                    ListofOutputs.Add(PrnGraph)

                Else
                End If


                PerformDoNOTParseSmallEMFFile(IsXml, PrnGraph, ALLCONTENT)

                ' Guarantees at least one pass: if no step above queued an output, the current
                ' PrnGraph is used.
                If ListofOutputs.Count = 0 Then ListofOutputs.Add(PrnGraph)

                PerformCleanChars(IsXml, PrnGraph)


                ' Raw data is batched first only in the ZIMBABUE market; every other market goes
                ' on unchanged.
                If IsRawData Then
                    Select Case MARKET
                        Case _Markt.ZIMBABUE
                            BatchInvoices(PrnGraph)
                        Case Else
                    End Select
                End If

                ' One iteration per queued output. PageNumber is 1-based, so output L = 0 is page
                ' 1.
                For L As Integer = 0 To ListofOutputs.Count - 1


                    PrnGraph = ListofOutputs(L)

                    PageNumber = L + 1

                    OutputContainsVbFormFeed(PrnGraph)

                    Dim PrnGraph_RAW As String = PrnGraph

                    EXTRACT = ""

                    ' The keyword, ORIGINAL-removal and copy-forcing steps repeat per output so
                    ' each page is judged on its own text. Once any page has found the master
                    ' keyword, it stays found for later pages.
                    If MasterKeywordFound = False Then

                        MasterKeywordFound = False

                    End If


                    DoSign = False


                    Dim PrinterPublicPropertiesPrint As String = ""

                    PerformGetPublicPrinterData(PrinterPublicPropertiesPrint)

                    If MasterKeywordFound = False Then
                        MasterKeyword(PrnGraph, EXTRACT, ALLCONTENT, PrinterPublicPropertiesPrint)
                    End If


                    If KeywordFound = False Then
                        For Each cp As CopiesPrinting In PrintList
                            If cp.Description = "ΠΡΩΤΟΤΥΠΟ" Or cp.Description = "ORIGINAL" Then
                                PrintList.Remove(cp)
                                Exit For
                            End If
                        Next
                    End If

                    CleanPrintList(STARTS_WITH_OUTPUT_FILE_IDENTIFIER)

                    If Paranomi = True Then
                        Copies = 0
                    End If

                    If v_PaperChemical Then Copies = 0

                    ' Decides signing for this output. An electronic-invoice training document
                    ' never signs; otherwise training follows rdIlektronikiON when TIMOLOGISI is
                    ' set. ALWAYS_SIGN overrides both and clears training.
                    If DocumentsInBuffer(0).ElectronicInvoiceTraining = True Then
                        TimologisiTraining = True
                        DoSign = False

                    Else
                        If TIMOLOGISI Then
                            TimologisiTraining = rdIlektronikiON.Checked
                        Else
                            TimologisiTraining = False
                        End If
                    End If

                    If ALWAYS_SIGN Then
                        DoSign = True
                        TimologisiTraining = False
                    End If


                    If CBool(TimologisiTraining) = True Then
                        DoSign = False
                    Else

                        ' Signing needs either no master keyword configured or the keyword found.
                        ' Example: v_MasterKeyword = "" gives DoSign True, while a set keyword not
                        ' yet found gives False. The market's training radio can then turn signing
                        ' off.
                        If v_MasterKeyword.Length = 0 Or (v_MasterKeyword.Length <> 0 And MasterKeywordFound) Then
                            DoSign = True
                        Else
                            DoSign = False
                        End If


                        Select Case MARKET
                            Case _Markt.ZIMBABUE
                                If rdOutTrainingZw.Checked Then
                                    DoSign = False
                                End If
                            Case _Markt.GREEK
                                If rdOutTraining.Checked Then
                                    DoSign = False
                                End If
                        End Select
                    End If



                    ' OrderBy on Not DoublePrinting sorts False before True, so double-printing
                    ' entries come first. As a result lst(0).DoublePrinting is True whenever any
                    ' entry prints double.
                    Dim lst As List(Of CopiesPrinting) = PrintList.OrderBy(Function(x) Not x.DoublePrinting).ToList

                    If lst.Count > 0 Then

                        ' In training mode with double printing, Copies becomes the number of copy
                        ' descriptions (identifier case) or of PrintList entries, so each
                        ' described copy gets its own pass.
                        If rdTraining.Checked Then

                            If lst(0).DoublePrinting Then

                                If STARTS_WITH_OUTPUT_FILE_IDENTIFIER Then
                                    Copies = DocumentsInBuffer(0).Advanced.CopiesDescription.Count
                                Else
                                    Copies = PrintList.Count
                                End If
                            End If
                        End If
                    End If


                    PerformGetPublicPrinterData(PrinterPublicPropertiesPrint)
                    ' The master keyword text is cut from the printer properties so it does not
                    ' appear in the training output.
                    If MasterKeywordFound = True And v_MasterKeyword.Length > 0 And PrinterPublicPropertiesPrint.Length > 0 Then
                        PrinterPublicPropertiesPrint = PrinterPublicPropertiesPrint.Replace(v_MasterKeyword, "")
                    End If


                    DocFilePath = ""
                    ' DocFilePath is compared with ".pdf" and ".xps" below and replaced by ".txt"
                    ' inside FilePath to name the text files.
                    PerformGetExtension(DocFilePath)

                    Dim DocumentOutput As String = ""
                    Dim DocumentOutputTraining As String = ""
                    ' DocumentOutputRaw is the unmodified page text that each copy pass starts
                    ' from again.
                    Dim DocumentOutputRaw As String = PrnGraph

                    Dim E_LinePrint As String = ""
                    Dim FirstLine As String = ""
                    Dim EksagwgiFound As Boolean = False

                    ' Copies + 1 passes run: TPrint 0 is the original and each later value a copy.
                    ' Example: Copies = 2 runs TPrint 0, 1 and 2.
                    For TPrint As Integer = 0 To (Copies)

                        I_NEED_TRAINING = False
                        OutputParse.InvoiceCode = 0

                        ' E_LinePrint is cleared only on the original pass; copy passes build on
                        ' the line kept from it.
                        If TPrint = 0 Then
                            E_LinePrint = ""
                        End If

                        Dim IrrelevantInvoice As Boolean = False

                        ' The While normally runs once per pass and ends at Exit While. Continue
                        ' While after PerformGraphicData repeats the same pass from this point.
                        While True

                        Try

                            If IsXml Then
                                DoSign = False
                            End If

                            If lst.Count > 0 Then

                                ISDOUBLEPRINTING = lst(0).DoublePrinting

                                ' From TPrint 2 on, double printing is turned off and the raw text
                                ' is used. On passes 0 and 1 a double-printing entry takes its
                                ' output from GetDoublePrintingOutput.
                                If TPrint >= 2 Then ISDOUBLEPRINTING = False : PrnGraph = DocumentOutputRaw Else If ISDOUBLEPRINTING Then PrnGraph = GetDoublePrintingOutput(TPrint, DocumentOutputRaw)
                            Else

                                ISDOUBLEPRINTING = False
                                PrnGraph = DocumentOutputRaw
                            End If

                            ' DocumentOutput is carried across passes only while double printing.
                            If ISDOUBLEPRINTING = False Then DocumentOutput = ""

                            ' With chkSpoolFiles the content keeps its leading whitespace;
                            ' otherwise it is left-trimmed.
                            If chkSpoolFiles.Checked Then
                                FilePrintingContent = PrnGraph
                            Else
                                FilePrintingContent = PrnGraph.TrimStart
                            End If

                            DocumentOutputTraining = PrinterPublicPropertiesPrint


                            Dim InvoicesFound As Integer

                            ' Per-copy keywords are stripped from both the content and the
                            ' training text so they do not reach the signed or printed output.
                            If KeywordFound = True Then
                                If PrintListTv2.Count > 0 Then

                                    For Each lpv As CopiesPrinting In PrintListTv2
                                        If FilePrintingContent.Contains(lpv.Keyword) Then FilePrintingContent = FilePrintingContent.Replace(lpv.Keyword, "")

                                        If DocumentOutputTraining.Contains(lpv.Keyword) Then DocumentOutputTraining = DocumentOutputTraining.Replace(lpv.Keyword, "")

                                    Next


                                End If
                            End If

                            Dim UnparsedSign As String = ""
                            Dim SinedStartEnd_FirstPosition As Integer = 0
                            Dim SinedStartEnd_LastPosition As Integer = 0

                            ' Unless ALWAYS_SIGN is set, the e-line is found in two ways: first
                            ' any line with 17 or more ';'-separated fields, then a [<]...[>]
                            ' block. The block wins when both exist.
                            Dim spSplit() As String = PrnGraph.Split(vbCrLf)

                            If Not ALWAYS_SIGN Then

                                For SplitArray As Integer = 0 To spSplit.Length - 1

                                    ' The field count, not the content, identifies the e-line.
                                    ' Example: "a;b;c" gives 3 and is skipped, while a line with
                                    ' 16 semicolons gives 17 and is taken.
                                    InvoicesFound = spSplit(SplitArray).Split(";").Count

                                    If InvoicesFound >= 17 Then
                                        E_LIGN_GLYPH = spSplit(SplitArray)
                                        E_LinePrint = spSplit(SplitArray).TrimStart

                                        E_LinePrint = E_LinePrint.Replace("[ΕΙΚΟΝΑ]", "").Replace("[IMAGE]", "").TrimStart

                                        ' E_LIGN_GLYPH keeps the line with its spaces but without
                                        ' image tags; E_LinePrint loses all spaces next.
                                        E_LIGN_GLYPH = E_LinePrint

                                        E_LinePrint = E_LinePrint.Replace(" ", "")


                                        ' For the CUST value tested here, GetE_LINEToStr rewrites
                                        ' the line at that index. This applies to an 18-field line
                                        ' with an empty field 5, or a 17-field line with an empty
                                        ' field 4.
                                        If CUST = CUSTOMER.RALLETRA And E_LinePrint.Split(";").Length = 18 And E_LinePrint.Split(";")(5) = "" Then
                                            E_LinePrint = GetE_LINEToStr(E_LinePrint.Split(";"), 5)
                                        ElseIf CUST = CUSTOMER.RALLETRA And E_LinePrint.Split(";").Length = 17 And E_LinePrint.Split(";")(4) = "" Then
                                            E_LinePrint = GetE_LINEToStr(E_LinePrint.Split(";"), 4)
                                        End If

                                        ' A trailing ';' is dropped so later splits do not yield
                                        ' an extra empty last field.
                                        If E_LinePrint.EndsWith(";") Then E_LinePrint = E_LinePrint.Remove(E_LinePrint.Length - 1, 1)

                                        ' The export prefix is removed when the line starts with
                                        ' it.
                                        If txtEksagogi.Text.Length > 0 Then
                                            If E_LinePrint.StartsWith(txtEksagogi.Text) Then
                                                E_LinePrint = E_LinePrint.Replace(txtEksagogi.Text, "")
                                            End If
                                        End If

                                        Exit For

                                    End If

                                Next

                                UnparsedSign = ""

                                ' Start and end marker positions; the block is used only when both
                                ' markers exist.
                                SinedStartEnd_FirstPosition = PrnGraph.IndexOf("[<]")
                                SinedStartEnd_LastPosition = PrnGraph.IndexOf("[>]")


                                If SinedStartEnd_FirstPosition <> -1 And SinedStartEnd_LastPosition <> -1 Then

                                    ' The length also spans the closing marker, because "[>]" is 3
                                    ' characters. Example: start 10 and end 50 give length 43,
                                    ' ending at index 52.
                                    E_LinePrint = PrnGraph.Substring(SinedStartEnd_FirstPosition, SinedStartEnd_LastPosition - SinedStartEnd_FirstPosition + 3)

                                    E_LinePrint = E_LinePrint.Replace(" ", "")

                                    ' UnparsedSign keeps the block with its markers so it can be
                                    ' cut out of the output text later.
                                    UnparsedSign = E_LinePrint

                                    ' Markers and all line breaks are removed, leaving one line
                                    ' whose field count replaces the scan result.
                                    E_LinePrint = E_LinePrint.Replace("[<]", "").Replace("[>]", "").Replace(vbCrLf, "").Replace(vbLf, "").Replace(vbCr, "").Trim()

                                    InvoicesFound = E_LinePrint.Split(";").Count

                                End If

                            End If

                            Dim TimologisiImage As Boolean

                            If Not ALWAYS_SIGN Then
                                ' Fewer than 17 fields means no e-line was found, so electronic
                                ' invoicing part 1 runs; its fourth argument is True only on the
                                ' original pass. Otherwise the document is marked for signing.
                                If InvoicesFound < 17 Then

                                    TimologisiImage = True


                                    ElectronicInvoicingPart1(PrnGraph, "", "", (TPrint = 0), chkCheckCustomerVat.Checked)


                                Else

                                    TimologisiImage = False
                                    DoSign = True

                                End If

                            End If

                            If ALWAYS_SIGN Then DoSign = True

                            ' The master-keyword rule is applied again and sets DoSign whatever
                            ' value it was given earlier in this pass.
                            If v_MasterKeyword.Length = 0 Or (v_MasterKeyword.Length <> 0 And MasterKeywordFound) Then
                                DoSign = True
                            Else
                                DoSign = False
                            End If


                            ' Copy passes are tagged with InvoiceCode 502; the check after the
                            ' extraction steps uses this tag to refresh FirstLine.
                            If TPrint > 0 Then

                                OutputParse.InvoiceCode = 502

                            End If


                            If Copies > 0 Then
                                GetSignatureDecription(TPrint, DocName, DocFilePath, STARTS_WITH_OUTPUT_FILE_IDENTIFIER, PageNumber, Copies, TPrint)
                            Else
                                GetSignatureDecription(TPrint, DocName, DocFilePath, STARTS_WITH_OUTPUT_FILE_IDENTIFIER, PageNumber, Copies, TPrint)
                            End If


                            ' With Paranomi, the stored ParanomiYpografi text replaces whatever
                            ' Signature holds at this point.
                            If Paranomi Then Signature = DocumentsInBuffer(0).ParanomiYpografi

                            Dim SignatureEKSAGOGI As String = ""


                            ' Export-prefix mode. The prefix must stand as its own token: after
                            ' the start, a boundary or whitespace, and before whitespace, a
                            ' boundary or the end. Regex.Escape makes prefixes containing symbols
                            ' match literally. Once the prefix is found, EksagwgiFound keeps later
                            ' copies in this branch.
                            If txtEksagogi.TextLength > 0 And Not ALWAYS_SIGN Then
                                If (Regex.IsMatch(PrnGraph, "(?<=^|\b|\s)" & Regex.Escape(txtEksagogi.Text) & "(?=\s|\b|$)")) Or (EksagwgiFound And TPrint > 0) Then
                                    TimologisiImage = False
                                    EksagwgiFound = True
                                    ' FirstLine is taken only once: the text from the prefix to
                                    ' the next CRLF, with the prefix removed and trimmed.
                                    If FirstLine = "" Then
                                        Dim pos1 As Integer = PrnGraph.IndexOf(txtEksagogi.Text)
                                        Dim pos2 As Integer = PrnGraph.IndexOf(vbCrLf, pos1)

                                        E_LinePrint = PrnGraph.Substring(pos1, pos2 - pos1)
                                        E_LinePrint = E_LinePrint.Replace(txtEksagogi.Text, "")
                                        E_LinePrint = E_LinePrint.Trim()
                                        FirstLine = E_LinePrint
                                    End If
                                    MasterEksagwgi = True
                                    DoSign = True
                                    v_MasterExtract = txtEksagogi.Text & E_LinePrint
                                    ' Unless Cap.DoNotUpload is already set, field 0 (issuer) and
                                    ' field 1 (customer) go through CheckAFM. The customer test is
                                    ' skipped when field 3 is "173". A failure blocks both upload
                                    ' and signing.
                                    If Cap.DoNotUpload = False Then
                                        If Not CheckAFM(E_LinePrint.Split(";")(0)) Then
                                            MessageBox.Show("Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            DoNotUpload = True
                                            DoSign = False
                                        End If


                                        If Not CheckAFM(E_LinePrint.Split(";")(1)) And E_LinePrint.Split(";")(3) <> "173" Then
                                            MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            DoNotUpload = True
                                            DoSign = False
                                        End If
                                    End If

                                    TrainType = frmMain.TrainType.Keyword

                                    ' The extracted line is put in front of both texts. In Deamon
                                    ' mode the buffered file is rewritten with it in code page
                                    ' 1253 (Greek).
                                    FilePrintingContent = E_LinePrint & vbCrLf & FilePrintingContent

                                    DocumentOutputTraining = E_LinePrint & vbCrLf & DocumentOutputTraining

                                    If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then System.IO.File.WriteAllText(InvoicesInBuffer(0), FilePrintingContent, System.Text.Encoding.GetEncoding(1253))

                                End If
                            Else

                                ' First-line mode applies only to the original pass. Lines are
                                ' split on CR; if the first is empty, the second, trimmed, is
                                ' used.
                                If chkExtractFromFirstLine.Checked = True And TPrint = 0 And Not ALWAYS_SIGN Then

                                    TimologisiImage = False

                                    Dim Lines() As String = PrnGraph.Split(vbCr)
                                    E_LinePrint = Lines(0)
                                    If E_LinePrint = "" Then E_LinePrint = Lines(1).Trim

                                    MasterFirstLine = True
                                    v_MasterFirstLine = E_LinePrint
                                    DoSign = True

                                    If Cap.DoNotUpload = False Then

                                        If Not CheckAFM(E_LinePrint.Split(";")(0)) Then
                                            MessageBox.Show("Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            DoNotUpload = True
                                            DoSign = False
                                        End If


                                        ' If the customer test throws, the catch repeats it on
                                        ' field 3 alone. A line whose field 3 is not "173" is then
                                        ' still refused.
                                        Try

                                            If Not CheckAFM(E_LinePrint.Split(";")(1)) And E_LinePrint.Split(";")(3) <> "173" Then
                                                MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                DoNotUpload = True
                                                DoSign = False
                                            End If

                                        Catch ex As Exception
                                            If E_LinePrint.Split(";")(3) <> "173" Then
                                                MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                DoNotUpload = True
                                                DoSign = False
                                            End If

                                        End Try

                                    End If

                                    FirstLine = E_LinePrint

                                    TrainType = frmMain.TrainType.FirstLine
                                    ' The first line is removed from all three texts so it is not
                                    ' printed with the document.
                                    PrnGraph = PrnGraph.Replace(E_LinePrint, "")

                                    FilePrintingContent = FilePrintingContent.Replace(E_LinePrint, "")

                                    DocumentOutputTraining = DocumentOutputTraining.Replace(E_LinePrint, "")

                                    If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then System.IO.File.WriteAllText(InvoicesInBuffer(0), FilePrintingContent, System.Text.Encoding.GetEncoding(1253))

                                End If
                            End If

                            ' On copy passes InvoiceCode is 502, so FirstLine follows E_LinePrint
                            ' here.
                            If OutputParse.InvoiceCode = "502" Then FirstLine = E_LinePrint


                            If TPrint > 0 Then

                                ' Copy passes rebuild the line from FirstLine. Field 3 becomes
                                ' 502, and the amount fields (6 to 11, 13 to 15 and the index held
                                ' in FontHeigh) become "0.00". FirstLine needs at least 16 fields;
                                ' a shorter one throws into the pass's catch.
                                If (MasterEksagwgi Or MasterFirstLine Or OutputParse.InvoiceCode = "502") Then

                                    If E_LinePrint.Length > 0 Then

                                        If Not ALWAYS_SIGN Then

                                            E_LinePrint = ""

                                            Dim InvoiceLine() As String = FirstLine.Split(";")


                                            InvoiceLine(3) = 502
                                            InvoiceLine(6) = "0.00"
                                            InvoiceLine(7) = "0.00"
                                            InvoiceLine(8) = "0.00"
                                            InvoiceLine(9) = "0.00"
                                            InvoiceLine(10) = "0.00"
                                            InvoiceLine(11) = "0.00"
                                            InvoiceLine(FontHeigh) = "0.00"
                                            InvoiceLine(13) = "0.00"
                                            InvoiceLine(14) = "0.00"
                                            InvoiceLine(15) = "0.00"

                                            ' Joining adds ';' after every field. Example: "1;2;3"
                                            ' becomes "1;2;3;". If the last field was empty the
                                            ' result ends in ";;" and one ';' is removed.
                                            For Each s As String In InvoiceLine
                                                E_LinePrint = E_LinePrint & s & ";"
                                            Next


                                            If E_LinePrint.EndsWith(";;") Then E_LinePrint = E_LinePrint.Remove(Len(E_LinePrint) - 1, 1)

                                            v_MasterExtract = txtEksagogi.Text & FirstLine
                                            v_MasterFirstLine = FirstLine

                                            ' The original line, and in export mode the prefix,
                                            ' are removed from the training text so they are not
                                            ' printed with the copy.
                                            If DocumentOutputTraining.Length > 0 Then
                                                DocumentOutputTraining = DocumentOutputTraining.Replace(FirstLine, "")
                                                If MasterEksagwgi Then
                                                    DocumentOutputTraining = DocumentOutputTraining.Replace(txtEksagogi.Text, "")
                                                End If
                                            End If

                                            ' FirstLine now holds the rebuilt copy line, and the
                                            ' next copy pass starts from it.
                                            FirstLine = E_LinePrint

                                        End If
                                    End If
                                End If
                            End If

                            ' Part 2 of electronic invoicing runs only for a document without an
                            ' e-line that is going to be signed.
                            If DoSign Then

                                If Not ALWAYS_SIGN Then

                                    If TimologisiImage = True Then


                                        ElectronicInvoicingPart2(SignatureEKSAGOGI, IsXml, OutputParse, E_LinePrint)


                                    End If

                                End If
                            End If

                            If ALWAYS_SIGN Then DoSign = True

                            If v_MasterKeyword.Length = 0 Or (v_MasterKeyword.Length <> 0 And MasterKeywordFound) Then
                                DoSign = True
                            Else
                                DoSign = False
                            End If

                            If Not ALWAYS_SIGN Then E_LinePrint = E_LinePrint.Replace("[ΕΙΚΟΝΑ]", "").Replace("[IMAGE]", "").Trim()

                            If DoSign = True Then
                                ' Normal mode builds qwr, the text sent for signing. With
                                ' ALWAYS_SIGN it is the page text as is. Otherwise the e-line is
                                ' put first and the [<]...[>] block removed.
                                If TrainingFileCaptured = _TrainingFileCaptured.Normal Then

                                    Dim qwr As String = ""

                                    If ALWAYS_SIGN Then

                                        qwr = PrnGraph

                                    Else

                                        If E_LinePrint.Length > 0 Then
                                            If Not FilePrintingContent.StartsWith(E_LinePrint) Then FilePrintingContent = E_LinePrint & vbCrLf & FilePrintingContent
                                        End If

                                        If UnparsedSign.Length > 0 Then FilePrintingContent = FilePrintingContent.Replace(UnparsedSign, "")

                                        FilePrintingContent = FilePrintingContent.TrimStart

                                        Dim Liness As List(Of String) = FilePrintingContent.Split(vbLf).ToList

                                        Liness(0) = Liness(0).TrimEnd

                                        If Liness(0).EndsWith(";") Then Liness(0) = Liness(0).Remove(Liness(0).Length - 1, 1)

                                        ' With the issuer setting on, the lines of txtEkdotis are
                                        ' inserted right after the e-line, the first one prefixed
                                        ' with CRLF. Example: two issuer lines become items 1 and
                                        ' 2.
                                        If My.Settings.chkEkdotisEnergo Then

                                            Dim Arr As List(Of String) = txtEkdotis.Text.Split(vbLf).ToList

                                            For J As Integer = 0 To Arr.Count - 1
                                                Dim Txt As String = Arr(J)

                                                If J = 0 Then Txt = vbCrLf & Arr(J)
                                                Liness.Insert(J + 1, Txt)
                                            Next

                                        End If

                                        For A As Integer = 0 To Liness.Count - 1


                                            qwr = qwr & Liness(A) & vbCrLf


                                        Next

                                        Dim Field As New Capture.FieldName

                                        ' Validation runs on the e-line's fields. An invalid
                                        ' issuer (field 0), an invalid customer (field 1, when
                                        ' checked and field 3 is not "173") or a True
                                        ' ValidityCheck records DummySignature and jumps past
                                        ' signing.
                                        Dim SPLITED As String() = Liness(0).Split(";")

                                        If CheckAFM(SPLITED(0)) = False Then
                                            MessageBox.Show("Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            DoNotUpload = True
                                            DoSign = False
                                            Signature = DummySignature
                                            GoTo Ενέργεια_Μη_εκτύπωση
                                        End If

                                        If chkCheckCustomerVat.Checked Then

                                            If Not CheckAFM(SPLITED(1)) And SPLITED(3) <> "173" Then
                                                MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                DoNotUpload = True
                                                DoSign = False
                                                Signature = DummySignature
                                                GoTo Ενέργεια_Μη_εκτύπωση
                                            End If

                                        End If

                                        If ValidityCheck(Field, Liness(0)) Then
                                            DoSign = False
                                            Signature = DummySignature
                                            GoTo Ενέργεια_Μη_εκτύπωση
                                        End If

                                    End If

                                    ' Extraction leftovers are removed from qwr: the master
                                    ' extract, per-copy keywords, the glyph line unless it opens
                                    ' the text, and the e-line itself.
                                    If v_MasterExtract = Nothing Then v_MasterExtract = ""

                                    If qwr Is Nothing Then
                                        qwr = FilePrintingContent
                                    End If


                                    If qwr.Contains(v_MasterExtract) And v_MasterExtract.Length > 0 Then
                                        qwr = qwr.Replace(v_MasterExtract, "")
                                    End If


                                    If KeywordFound = True Then
                                        If PrintListTv2.Count > 0 Then

                                            For Each lpv As CopiesPrinting In PrintListTv2
                                                If qwr.Contains(lpv.Keyword) Then qwr = qwr.Replace(lpv.Keyword, "")

                                            Next


                                        End If
                                    End If


                                    If E_LIGN_GLYPH.Length > 0 Then
                                        If qwr.Contains(E_LIGN_GLYPH) Then
                                            If Not qwr.StartsWith(E_LIGN_GLYPH) Then
                                                qwr = qwr.Replace(E_LIGN_GLYPH, "")
                                            End If
                                        End If
                                    End If

                                    If E_LinePrint.EndsWith(";") Then
                                        E_LinePrint = E_LinePrint.Remove(E_LinePrint.Length - 1, 1)
                                        If qwr.Contains(E_LinePrint) Then
                                            qwr = qwr.Replace(E_LinePrint, "")
                                        End If
                                    Else
                                        If qwr.Contains(E_LinePrint) Then
                                            qwr = qwr.Replace(E_LinePrint, "")
                                        End If

                                    End If


                                    ' The .txt path comes from replacing the extension text in
                                    ' FilePath. Example: ...\doc.xps with ".xps" gives
                                    ' ...\doc.txt. The content is written in code page 1253 with
                                    ' Prototipo appended.
                                    I_FILE.WriteFile(FilePath.Replace(DocFilePath, ".txt"), qwr & vbCrLf & Prototipo & vbCrLf, 1253, True)


                                    ' Signing happens here. Afterwards the prefixed line is
                                    ' removed and the remaining text becomes the training output.
                                    PerformSignDocument(TPrint, qwr, DocFilePath, STARTS_WITH_OUTPUT_FILE_IDENTIFIER, SignatureEKSAGOGI, SignDisplayLimit, E_LinePrint)

                                    If txtEksagogi.Text.Length > 0 Then
                                        If qwr.Contains(txtEksagogi.Text & E_LinePrint) Then qwr = qwr.Replace(txtEksagogi.Text & E_LinePrint, "")
                                    End If

                                    DocumentOutputTraining = qwr

                                    If ALWAYS_SIGN = False Then DocumentOutputTraining = DocumentOutputTraining.Replace(E_LinePrint, "")

                                Else


                                    ' Deamon mode writes the .txt before validation. After
                                    ' signing, the buffered file is replaced by a .sg file holding
                                    ' the signature.
                                    If FilePrintingContent.StartsWith(E_LinePrint) = False Then FilePrintingContent = E_LinePrint & vbCrLf & FilePrintingContent
                                    If FilePrintingContent.Contains(UnparsedSign) And UnparsedSign.Length > 0 Then FilePrintingContent = FilePrintingContent.Replace(UnparsedSign, "")

                                    If v_MasterExtract Is Nothing Then v_MasterExtract = ""

                                    If FilePrintingContent.Contains(v_MasterExtract) And v_MasterExtract.Length > 0 Then FilePrintingContent = FilePrintingContent.Replace(v_MasterExtract, "")



                                    I_FILE.WriteFile(FilePath.Replace(DocFilePath, ".txt"), FilePrintingContent & vbCrLf & Prototipo & vbCrLf, 1253, True)

                                    Dim Liness As String = ""
                                    Dim LinesList As List(Of String) = FilePrintingContent.Split(vbLf).ToList

                                    LinesList(0) = LinesList(0).TrimEnd


                                    If My.Settings.chkEkdotisEnergo Then

                                        Dim Arr As List(Of String) = txtEkdotis.Text.Split(vbLf).ToList

                                        For J As Integer = 0 To Arr.Count - 1
                                            Dim Txt As String = Arr(J)

                                            If J = 0 Then Txt = vbCrLf & Arr(J)
                                            LinesList.Insert(J + 1, Txt)
                                        Next

                                    End If

                                    For A As Integer = 0 To LinesList.Count - 1


                                        Liness = Liness & LinesList(A) & vbLf


                                    Next

                                    Dim Field As New Capture.FieldName

                                    Dim SPLITED As String() = LinesList(0).Split(";")

                                    ' An invalid issuer records DummySignature without a jump. The
                                    ' buffered file then stays in place, because its delete sits
                                    ' in the Else branch.
                                    If CheckAFM(SPLITED(0)) = False Then
                                        MessageBox.Show("Το πεδίο του ΑΦΜ Εκδότη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        DoNotUpload = True
                                        DoSign = False
                                        Signature = DummySignature
                                    Else

                                        ' chkDisableTraining skips both the customer test and
                                        ' ValidityCheck.
                                        If chkDisableTraining.Checked = False Then
                                            If chkCheckCustomerVat.Checked Then
                                                If Not CheckAFM(SPLITED(1)) And SPLITED(3) <> "173" Then
                                                    MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    DoNotUpload = True
                                                    DoSign = False
                                                    Signature = DummySignature
                                                    GoTo Ενέργεια_Μη_εκτύπωση
                                                End If
                                            End If
                                        End If


                                        If chkDisableTraining.Checked = False Then
                                            If ValidityCheck(Field, LinesList(0)) Then
                                                Signature = DummySignature
                                                GoTo Ενέργεια_Μη_εκτύπωση
                                            End If
                                        End If


                                        FilePrintingContent = Liness
                                        ' Signature, QR and QR_IMAGE are cleared so a value from
                                        ' the previous pass cannot be taken as this one's.
                                        Signature = ""
                                        QR = ""
                                        QR_IMAGE = ""
                                        PerformSignDocument(TPrint, FilePrintingContent, DocFilePath, STARTS_WITH_OUTPUT_FILE_IDENTIFIER, SignatureEKSAGOGI, SignDisplayLimit, E_LinePrint)

                                        ' The .sg name replaces .txt in any of three casings.
                                        ' Example: IN\A.TXT becomes IN\A.sg. The file is written
                                        ' only when a real signature came back.
                                        If Signature <> DummySignature Then


                                            Dim SgFile As String = InvoicesInBuffer(0)

                                            SgFile = SgFile.Replace(".txt", ".sg")
                                            SgFile = SgFile.Replace(".TXT", ".sg")
                                            SgFile = SgFile.Replace(".Txt", ".sg")
                                            IO.File.WriteAllText(SgFile, Signature, System.Text.Encoding.GetEncoding(1253))
                                        End If



                                        ' The buffered input is deleted once it has passed
                                        ' validation, whether or not a signature was produced.
                                        File.Delete(InvoicesInBuffer(0))
                                    End If
                                End If
                            Else

                                ' Not signing records DummySignature, which keeps the
                                ' signature-parsing block below from running.
                                Signature = DummySignature
                            End If
Ενέργεια_Μη_εκτύπωση:

                            ' Every pass adds an entry here, dummy signatures included.
                            ListofSignatures.Add(Prototipo & vbCrLf & Signature)

                            ' A real signature is split on spaces. Token 4 is the serial, token 1
                            ' is padded to 4 digits and token 2 to 8 digits. The stored date value
                            ' is "20" followed by the first 10 characters of token 3. Example:
                            ' token 1 "7" gives "0007".
                            If Not ALWAYS_SIGN AndAlso Signature <> DummySignature And Signature.Length > 0 Then
                                Try


                                    Dim NumOfSigns As String() = Signature.Split(" ")

                                    OutputParse.SN_EAFDSS = NumOfSigns(4)

                                    OutputParse.PAHPS = (Signature)

                                    OutputParse.AA_HmerisiwnApodeiksewn = Integer.Parse(NumOfSigns(1)).ToString("0000")
                                    OutputParse.AA_ProodeftikwnApodeiksewn = Integer.Parse(NumOfSigns(2)).ToString("00000000")
                                    OutputParse.Hmerominia = "20" & NumOfSigns(3).Substring(0, 6) & NumOfSigns(3).Substring(6, 2) & NumOfSigns(3).Substring(8, 2)

                                    LATEST_Z_COUNT = GetLatestZCount(False)

                                    Dim E_LINE_SIGNATURE As String() = E_LinePrint.Split(";")


                                    ' The QR query joins four parts: the serial, the 8-digit
                                    ' number, the part of FullSignature after its last ';' up to
                                    ' the first '|', and e-line field 15. A line with fewer than
                                    ' 16 fields throws here; the catch shows the message, so no
                                    ' record is inserted.
                                    Dim SIGNATURE_FOR_QR As String = Signature
                                    Dim DICAIOUXOS_SIGN_POINTS As String = E_LINE_SIGNATURE(15)
                                    Dim VECTOR_SIGNATURE As String = FullSignature.Split(";").Last.Split("|").First

                                    QR = String.Format("https://www1.aade.gr/tameiakes/myweb/q1.php?SIG={0}{1}{2}{3}", OutputParse.SN_EAFDSS, OutputParse.AA_ProodeftikwnApodeiksewn, VECTOR_SIGNATURE, DICAIOUXOS_SIGN_POINTS)

                                    ' QR strings are only listed when double printing.
                                    If ISDOUBLEPRINTING Then
                                        ListOfQRs.Add(QR)
                                    End If


                                    Dim EMENO_GR_NEW As String = ""


                                    ' For RALLETRA an 18-field line loses field 3 and becomes 17
                                    ' fields before it is stored. E_LIGN_GLYPH keeps the untouched
                                    ' line when it was still empty.
                                    If CUST = CUSTOMER.RALLETRA Then
                                        If E_LINE_SIGNATURE.Length = 18 Then
                                            For J As Integer = 0 To E_LINE_SIGNATURE.Length - 1
                                                If Not J = 3 Then
                                                    EMENO_GR_NEW = EMENO_GR_NEW & E_LINE_SIGNATURE(J) & ";"
                                                End If
                                            Next
                                            If E_LIGN_GLYPH.Length = 0 Then E_LIGN_GLYPH = E_LinePrint
                                            ' Each kept field was followed by ';', so the last
                                            ' character is removed and the array is split again to
                                            ' match.
                                            E_LinePrint = EMENO_GR_NEW.Remove(EMENO_GR_NEW.Length - 1, 1)
                                            E_LINE_SIGNATURE = (E_LinePrint).Split(";")

                                        End If
                                    End If


                                    ' The record is stored with the parsed signature values, the Z
                                    ' count and the final e-line.
                                    InsertE_FilesV1(OutputParse, LATEST_Z_COUNT, E_LinePrint)

                                Catch ex As Exception

                                    MessageBox.Show(ex.Message, "", MessageBoxButtons.OK)

                                End Try
                            End If


                            ' An empty or dummy signature clears DoSign, but the master-keyword
                            ' rule below sets it again.
                            If Signature = DummySignature Or Signature = "" Then
                                DoSign = False
                            End If

                            If ALWAYS_SIGN Then DoSign = True

                            If v_MasterKeyword.Length = 0 Or (v_MasterKeyword.Length <> 0 And MasterKeywordFound) Then
                                DoSign = True
                            Else
                                DoSign = False
                            End If

                            ' When nothing was signed and no e-line was found, the user is told to
                            ' train the document, unless electronic invoicing is switched on.
                            If DoSign = False Then

                                If InvoicesFound <= 16 And TimologisiImage = True Then

                                    If rdIlektronikiON.Checked = False Then
                                        MessageBox.Show("Για το συγκεκριμένο παραστατικό πρέπει να πραγματοποιήσετε εκπαίδευση", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If

                                End If
                            End If


                            Select Case TrainType

                                Case frmMain.TrainType.Keyword

                                Case frmMain.TrainType.FirstLine

                                Case frmMain.TrainType.Training

                            End Select


                            ' Only a 77-character or empty signature continues to output; any
                            ' other value goes to PerformOnFailedDocument.
                            If Signature.Length = 77 OrElse Signature = "" Then

                                ' XML documents and electronic-invoice training produce no output
                                ' here.
                                If IsXml Or TimologisiTraining = True Then

                                Else

                                    PerformGetWithout()

                                    ' Training output. With EMF on, the signature is placed at the
                                    ' preview's signature Y and the preview refreshed; ZIMBABUE
                                    ' also shows the content in frmEducate. The radio of the
                                    ' current market then skips to CLEAN, leaving out storing and
                                    ' printing.
                                    If rdOutTraining.Checked Or rdOutTrainingZw.Checked Then


                                        If chkEMFActive.Checked Then


                                            v_spSignPositionY = CInt(emem.SignaturePosition)


                                            emem.SetSignature(Signature, v_spSignPositionX, v_spSignPositionY)

                                            emem.UpdatePreview()


                                            Select Case MARKET
                                                Case _Markt.ZIMBABUE

                                                    frmEducate.TextBox1.Text = FilePrintingContent
                                                    frmEducate.ShowDialog()

                                                Case _Markt.GREEK


                                            End Select
                                        Else


                                            Select Case MARKET
                                                Case _Markt.ZIMBABUE

                                                    frmEducate.TextBox1.Text = FilePrintingContent
                                                    frmEducate.ShowDialog()

                                                Case _Markt.GREEK


                                            End Select

                                        End If


                                        Select Case MARKET
                                            Case _Markt.ZIMBABUE
                                                If rdOutTrainingZw.Checked Then
                                                    GoTo CLEAN
                                                End If
                                            Case _Markt.GREEK
                                                If rdOutTraining.Checked Then
                                                    GoTo CLEAN
                                                End If

                                        End Select

                                    End If

                                    ' Type B writes only a .sg file to the save folder. Its path
                                    ' is FilePath with the read folder cut, the file name swapped
                                    ' for TypeBOriginalFilename and that extension swapped for
                                    ' .sg.
                                    If WorkAsTypeB Then
                                        I_FILE.WriteFile(txtSaveToDir.Text & FilePath.Replace(txtReadFromDir.Text, "").Replace(MyFileProperties.Name, MyFileProperties.TypeBOriginalFilename).Replace(MyFileProperties.TypeBOriginalFilenameExtention, ".sg"), Signature & vbCrLf, 1253, True)
                                        GoTo CLEAN
                                    End If

                                    ' A True result from PerformGarvedexParse ends the pass at the
                                    ' clean-up step.
                                    If PerformGarvedexParse(TPrint, FilePrintingContent) Then GoTo CLEAN

                                    ' ZipSignature keeps only the original pass's signature.
                                    If TPrint = 0 Then ZipSignature = Signature

                                    If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then

                                        DocName = InvoicesInBuffer(0)

                                    End If

                                    ' subs is the document path under the month folder with the
                                    ' configured read folder removed; it is passed to the database
                                    ' update.
                                    Dim subs As String = IO.Path.Combine(CurrentYearMonth, DocName).Replace(My.Settings.txtReadFromDir, "")

                                    PerformUpdateSignaturesDatabase(subs, DocFilePath)


                                    ' With chemical paper the Prototipo label is blanked to a
                                    ' single space.
                                    If v_PaperChemical Then
                                        Prototipo = " "
                                    End If

                                    If IsRawData Then

                                        PerformRAWData(DocumentOutputTraining, DocFilePath)

                                    Else

                                        ' True from PerformGraphicData updates Y and restarts this
                                        ' same pass through Continue While; False updates Y and
                                        ' continues.
                                        If PerformGraphicData(TPrint, DocFilePath, DocumentOutput, IrrelevantInvoice, L, Copies, TPrint, E_LinePrint) = True Then

                                            UpdateYpos(DocName, DefEmSize)
                                            Continue While
                                        Else
                                            UpdateYpos(DocName, DefEmSize)

                                        End If

                                        ' Zipping is skipped for EMF and for PDF output.
                                        ' SignDocument and SignByKeyword zip every pass, and
                                        ' SignEveryPage zips later while printing. SignByBatch
                                        ' zips once: at the last output when Copies is 0, or when
                                        ' Var equals the output count.
                                        If chkEMFActive.Checked Then

                                        Else

                                            If DocFilePath = ".pdf" Then

                                            Else

                                                MessageFile(MessFile, v_RolloOffsetX, v_RolloOffsetY)

                                                Select Case S_Method

                                                    Case SignMethod.SignDocument, SignMethod.SignByKeyword
                                                        I_ZIP.Zip(My.Settings.txtReadFromDir & SiDoc, My.Settings.txtReadFromDir & SiDoc, False)
                                                        PerformCleanTrainingFiles(TPrint, DocName)

                                                    Case SignMethod.SignByBatch

                                                        If Copies = 0 Then
                                                            If L = ListofOutputs.Count - 1 And TPrint = Copies Then
                                                                I_ZIP.Zip(My.Settings.txtReadFromDir & SiDoc, My.Settings.txtReadFromDir & SiDoc, False)
                                                                PerformCleanTrainingFiles(TPrint, DocName)

                                                            End If
                                                        Else
                                                            If Var = ListofOutputs.Count Then
                                                                I_ZIP.Zip(My.Settings.txtReadFromDir & SiDoc, My.Settings.txtReadFromDir & SiDoc, False)
                                                            End If
                                                        End If

                                                    Case SignMethod.SignEveryPage
                                                End Select
                                            End If
                                        End If

                                        ' Document, keyword and every-page signing store the
                                        ' directory on the original pass. Batch mode stores it
                                        ' only at the end. For XPS with copies, the zip is first
                                        ' moved into PrintQueue with "Un" taken out of the SiDoc
                                        ' name.
                                        Select Case S_Method
                                            Case SignMethod.SignDocument, SignMethod.SignByKeyword
                                                If TPrint = 0 Then

                                                    PerformStoreDirectory(DocFilePath, L, Copies, TPrint)

                                                End If
                                            Case SignMethod.SignByBatch
                                                If Copies = 0 Then
                                                    If L = ListofOutputs.Count - 1 And TPrint = Copies Then
                                                        PerformStoreDirectory(DocFilePath, L, Copies, TPrint)
                                                    End If
                                                Else
                                                    If Var = ListofOutputs.Count Then

                                                        If FILE_EXT = ".xps" Then
                                                            System.IO.File.Move(My.Settings.txtReadFromDir & SiDoc & ".zip", My.Settings.txtReadFromDir & "PrintQueue\" & SiDoc.Replace("Un", "") & FILE_EXT)
                                                            PerformStoreDirectory(DocFilePath, L, Copies, TPrint)
                                                        End If

                                                    End If
                                                End If


                                            Case SignMethod.SignEveryPage
                                                If TPrint = 0 Then
                                                    PerformStoreDirectory(DocFilePath, L, Copies, TPrint)
                                                End If
                                        End Select
                                    End If
                                End If

                                ' Deamon mode skips printing and clean-up and goes straight to
                                ' FINISH.
                                If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then GoTo FINISH

                                ' Electronic-invoice training deletes TrainingSettings.txt instead
                                ' of printing, and e-invoicing training prints nothing.
                                If DocumentsInBuffer(0).ElectronicInvoiceTraining Then
                                    IO.File.Delete(Application.StartupPath & "\TrainingSettings.txt")
                                Else
                                    If TimologisiTraining = True Then

                                    Else

                                        Select Case S_Method

                                            Case SignMethod.SignDocument, SignMethod.SignByKeyword

                                                ' Document and keyword signing print on every pass.
                                                PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, L, "")

                                            Case SignMethod.SignByBatch

                                                ' Batch XPS prints once: at the last output when
                                                ' Copies is 0, or when Var reaches the output count.
                                                ' The second case also marks Prototipo printed and
                                                ' resets Var. Non-XPS batch output prints every
                                                ' pass.
                                                If DocFilePath = ".xps" Then
                                                    If Copies = 0 Then
                                                        If L = ListofOutputs.Count - 1 And TPrint = Copies And DocFilePath = ".xps" Then
                                                            PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, L, "")

                                                        End If


                                                    Else
                                                        If Var = ListofOutputs.Count Then
                                                            PrototipoPrinted = True
                                                            Var = 0
                                                            PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, L, "")
                                                        End If
                                                    End If
                                                Else
                                                    PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, L, "")
                                                End If

                                            Case SignMethod.SignEveryPage

                                                ' Every-page signing prints only at the last
                                                ' output's last copy. A PDF prints directly; other
                                                ' files are grouped from HelpList.
                                                If L = ListofOutputs.Count - 1 And TPrint = Copies Then
                                                    If FILE_EXT.ToLower = ".pdf" Then

                                                        PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, TPrint, "")

                                                    Else

                                                        ' Entries are sorted by PrototipoStr, then
                                                        ' CurrentCopy, and each is injected. When the next
                                                        ' entry has another PrototipoStr, or none is left,
                                                        ' the group is zipped, moved to PrintQueue and
                                                        ' printed. Example: A/1, A/2, B/1 prints A after A/2
                                                        ' and B after B/1.
                                                        Dim __SortLst As IOrderedEnumerable(Of Help) = HelpList.Select(Function(c) c).OrderBy(Function(c) c.PrototipoStr).ThenBy(Function(c) c.CurrentCopy)

                                                        For A As Integer = 0 To __SortLst.Count - 1

                                                            Dim Temp As Help = __SortLst(A)


                                                            InjectSignatureV2(Temp.XDoc.ToString, Temp.SignGlyph, Temp.v_rollo, Temp.XDoc, Temp.CurrentPage, Temp.Copies, Temp.CurrentCopy, E_LinePrint, E_LIGN_GLYPH)

                                                            If A = __SortLst.Count - 1 OrElse __SortLst(A).PrototipoStr <> __SortLst(A + 1).PrototipoStr Then

                                                                Prototipo = __SortLst(A).PrototipoStr

                                                                I_ZIP.Zip(My.Settings.txtReadFromDir & SiDoc, My.Settings.txtReadFromDir & SiDoc, False)
                                                                System.IO.File.Move(My.Settings.txtReadFromDir & SiDoc & ".zip", My.Settings.txtReadFromDir & "PrintQueue\" & SiDoc.Replace("Un", "") & FILE_EXT)

                                                                PerformPrint(TPrint, IsXml, PrnGraph, DocName, DocFilePath, DocumentOutputTraining, StrTemp, __SortLst(A).CurrentCopy, __SortLst(A).PrototipoStr)

                                                            End If

                                                        Next

                                                    End If
                                                Else
                                                End If
                                        End Select
                                    End If
                                End If
' At the last output's last copy, clean-up runs. For e-invoicing with the send feature, outside
' training, CustomerSendFiles follows.
CLEAN:
                                If L = ListofOutputs.Count - 1 And TPrint = Copies Then

                                    PerformCleanUp(TPrint, DocFilePath, DocName)

                                    If TIMOLOGISI Then

                                        If THE_SEND_FEATURE Then
                                            If TimologisiTraining = False Then
                                                CustomerSendFiles(OutputParse)
                                            End If
                                        End If

                                    End If
                                End If
                            Else

                                PerformOnFailedDocument()

                            End If

' Reached by every pass that does not throw, Deamon mode included, so the training file is deleted
' each time.
FINISH:

                            DeleteTrainingFile()
                        Catch ex As Exception

                            ' On any error the device is released, the error shown and, if an LPT
                            ' capture port is set, the MAT printer shared again; the pass then
                            ' ends.
                            ESDC.CVB_FSL_ReleaseDevice()

                            MessageBox.Show(Err.Description, Err.Source, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            If My.Settings.cmbLPTCapture <> "" Then ShareUseMATPrinter(v_CapturePort, "MAT")

                        End Try

                        Exit While

                        End While

                    Next
                Next
            End If

            ' The month folder is created before the document is archived into it.
            If Not Directory.Exists(CurrentYearMonth) Then

                Directory.CreateDirectory(CurrentYearMonth)

            End If

            While True

                Try

                    Try
                        ' Close errors are ignored so that the copy below still runs.
                        XpsDocument.Close
                    Catch expm As Exception

                    End Try

                    Try
                        XRead.Close
                    Catch ex2 As Exception

                    End Try


                    ' The document is copied into the month folder, overwriting any file with the
                    ' same name.
                    If File.Exists(DocumentsInBuffer(0).FullPath) Then
                        System.IO.File.Copy(DocumentsInBuffer(0).FullPath, System.IO.Path.Combine(CurrentYearMonth, DocumentsInBuffer(0).Name), True)
                    End If

                    ' When the path contains no ".pdf", Replace returns it unchanged, so this
                    ' deletes the document itself after the copy above.
                    If File.Exists(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt")) Then File.Delete(DocumentsInBuffer(0).FullPath.Replace(".pdf", ".txt"))

                Catch ex As Exception

                    ' The document in hand is always the head of the queue. There is no retry
                    ' limit; this loop only ends once the copy and delete finish without an
                    ' exception.
                    Continue While
                End Try

                Exit While

            End While

            While True

                Try
                    ' Deletion retries until it succeeds. For XPS, the folder with the same name
                    ' minus the extension is removed recursively.
                    If File.Exists(DocumentsInBuffer(0).FullPath) Then File.Delete(DocumentsInBuffer(0).FullPath)

                    If DocumentsInBuffer(0).FullPath.EndsWith(".xps") Then
                        If System.IO.Directory.Exists(DocumentsInBuffer(0).FullPath.Replace(".xps", "")) Then System.IO.Directory.Delete(DocumentsInBuffer(0).FullPath.Replace(".xps", ""), True)
                    End If

                Catch ex As Exception

                    Continue While

                End Try

                Exit While

            End While

            ' EMF files are cleaned once per document, after archiving.
            PerformCleanEMFFiles()

        Next


        ' Reached when the loop ends or is left by Exit For; the timer and the Z button come back
        ' on.
        TimerSign.Enabled = True

        btnIssueZReport.Enabled = True

    End Sub

End Class
