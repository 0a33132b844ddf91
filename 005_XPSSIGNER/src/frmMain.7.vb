' Prints one copy of a processed document along a route chosen by form checkboxes and settings:
' raw text to a printer driver port or PrintRaw, EMF spool data stamped with a signature glyph,
' PDF files, or XPS files through PrintXPSClass. PerformPrint picks the route, and SetEMFSignature
' places the signature and records its position in the SignData table. Once the last copy (i equal
' to Copies) is done, PerformCleanUp deletes the temporary files. Shared form fields such as
' v_ForwardPrinter and MyFileProperties.ForwardPrinter are read and also changed along the way, so
' later copies see what earlier ones set. Smaller helpers do SHA-1 and hex conversion, list upkeep
' and removal of a training file.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Xml
Imports System.Windows.Xps.Packaging
Imports System.Security.Cryptography
Imports System.Text
Imports System.Printing
Imports DevExpress.Pdf
Imports DevExpress.XtraPdfViewer
Imports Ionic.Zip
Imports EscToLaser
Imports PDFView

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Prints copy number i of the current document. The chosen branch depends on chkPrintThem, raw
    ''' mode or BYPASS, IsRawData, chkEMFActive, training mode, the file extension and S_Method.
    ''' Output and OutputForPrint are the document text, SaveAsXps is the working file name, and
    ''' kkkk indexes the EMF signature positions. FORCE_TO_PRINTER is a printer description that is
    ''' only looked up for SignEveryPage copies that are not originals.
    ''' </summary>
    Private Sub PerformPrint(ByRef i As Integer, ByRef BYPASS As Boolean, ByRef Output As String, ByRef SaveAsXps As String, ByRef FILE_EXT_LOCAL As String, ByRef OutputForPrint As String, ByRef GetSettingsFromPrinter As String, kkkk As Int32, Optional ByVal FORCE_TO_PRINTER As String = "")

        ' When chkPrintThem is unchecked, the method does nothing at all and every file is left in
        ' place.
        If chkPrintThem.Checked Then
            ' The plain text route is taken when the raw setting is on or when the caller passes
            ' BYPASS, whatever the input format.
            If My.Settings.chkPrintAsRaw Or BYPASS Then
                Dim RawText As String = ""
                Dim ExtraLines As List(Of String)
                ' With BYPASS the text is printed exactly as given, with no label and no signature
                ' lines added.
                If BYPASS Then
                    RawText = Output
                Else


                    ' Otherwise two blank lines and the Prototipo label follow the output, then
                    ' the signature lines in reverse order. For example, if SplitSignature returns
                    ' "a", "b", "c", the text ends with lines "c", "b", "a", each ending in CRLF.
                    RawText = Output & vbCrLf & vbCrLf & Prototipo & vbCrLf
                    ExtraLines = SplitSignature(Signature, v_SignatureLines)
                    For h = ExtraLines.Count - 1 To 0 Step -1
                        RawText = RawText & ExtraLines(h) & vbCrLf
                    Next

                End If

                ' Index 0 passes 737 and index 1 passes 1253 to WriteFile. Any other index writes
                ' no new Print.txt, so the steps below act on whatever file is at that path, if
                ' any.
                If cmbRawEncoding.SelectedIndex = 0 Then
                    I_FILE.WriteFile(My.Settings.txtReadFromDir & "\Printqueue\Print.txt", RawText, 737, True)
                ElseIf cmbRawEncoding.SelectedIndex = 1 Then
                    I_FILE.WriteFile(My.Settings.txtReadFromDir & "\Printqueue\Print.txt", RawText, 1253, True)
                End If


                ' On the driver port route, Print.txt is deleted only when SendFileToPrinter
                ' returns True, so after a failed send the file stays in the queue folder.
                If v_chkUsePrinterDriverPort Then


                    If File.Exists(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then

                        If RawPrinterHelper.SendFileToPrinter(v_ForwardPrinter, My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then

                            If File.Exists(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then
                                File.Delete(My.Settings.txtReadFromDir & "\Printqueue\Print.txt")
                            End If

                        End If
                    End If
                Else


                    ' On the PrintRaw route, Print.txt is deleted after the call no matter what
                    ' PrintRaw did.
                    PrintRaw(My.Settings.txtReadFromDir & "\Printqueue\Print.txt")
                    If File.Exists(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then
                        File.Delete(My.Settings.txtReadFromDir & "\Printqueue\Print.txt")
                    End If
                End If
            Else

                ' This is the branch for raw input that is neither in raw print mode nor bypassed.
                If IsRawData Then

                    ' For EMF or the RAW driver port, OutputForPrint is written to Print.txt only
                    ' when a master keyword is set but was not found. In every other case the
                    ' Print.txt already on disk is sent unchanged.
                    If chkEMFActive.Checked Or v_chkUsePrinterDriverPortRAW Then
                        If v_chkUsePrinterDriverPort Or v_chkUsePrinterDriverPortRAW Then

                            If v_MasterKeyword.Length > 0 And MasterKeywordFound = False Then
                                I_FILE.WriteFile(My.Settings.txtReadFromDir & "\Printqueue\Print.txt", OutputForPrint, v_RawEncoding, True)
                            End If


                            If RawPrinterHelper.SendFileToPrinter(v_ForwardPrinter, My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then
                                If File.Exists(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") Then File.Delete(My.Settings.txtReadFromDir & "\Printqueue\Print.txt")
                            End If
                        End If


                    Else

                        ' The first CopiesPrinting entry whose keyword occurs in the text wins.
                        ' Every occurrence of that keyword is removed from the text, and
                        ' v_ForwardPrinter is switched to the entry's printer. Because
                        ' v_ForwardPrinter is a field, the new printer stays in effect after this
                        ' call.
                        If KeywordFound Then
                            If PrintListTv2.Count > 0 Then
                                For Each CopyPrinter As CopiesPrinting In PrintListTv2
                                    If OutputForPrint.Contains(CopyPrinter.Keyword) Then
                                        OutputForPrint = OutputForPrint.Replace(CopyPrinter.Keyword, "")
                                        v_ForwardPrinter = CopyPrinter.PrinterName
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        ' When rdIlektronikiON is checked, nothing is printed on this branch.
                        If rdIlektronikiON.Checked = False Then
                            ' In training mode the copy is printed either by EscToLaser or by
                            ' PrintRaw of SaveAsXps. PrintPreview is then called in either case,
                            ' with the text converted using 1253.
                            If My.Settings.rdTraining Then
                                Dim ESCEXE As New EscToLaser.EscToLaser
                                If v_EscapeToLaser Then
                                    ESCEXE.PrintToLaser(v_ForwardPrinter, I_FILE.StringToBytes(OutputForPrint, 1253), Application.StartupPath, -1)
                                Else
                                    PrintRaw(SaveAsXps)
                                End If
                                ESCEXE.PrintPreview(v_ForwardPrinter, I_FILE.StringToBytes(OutputForPrint, 1253), Application.StartupPath, True, -1, False)
                            Else

                                If v_EscapeToLaser Then
                                    Dim ESCEXE As New EscToLaser.EscToLaser
                                    ESCEXE.PrintToLaser(v_ForwardPrinter, I_FILE.StringToBytes(OutputForPrint, 1253), Application.StartupPath, -1)

                                Else
                                    ' With the special keyword position and no master keyword
                                    ' found, the file with the "Un" prefix is printed instead of
                                    ' SaveAsXps.
                                    If SPos = SignaturePosition.SpecialKeyword And MasterKeywordFound = False Then
                                        PrintRaw("Un" & SaveAsXps)
                                    Else
                                        PrintRaw(SaveAsXps)
                                    End If
                                End If
                            End If
                        End If
                    End If


                Else

                    ' For non-raw input with EMF active, the signature is drawn into the spooled
                    ' data, and no PDF or XPS printing happens.
                    If chkEMFActive.Checked Then
                        SetEMFSignature(Output, kkkk, SaveAsXps)
                    Else


                        ' In training mode a PDF prints nothing here. Any other format prints
                        ' preview.xps from PrintQueue with printer index -1.
                        If My.Settings.rdTraining Then

                            If FILE_EXT_LOCAL = ".pdf" Then
                            Else

                                Dim PrintXps = NewPrintXPS(Prototipo, My.Settings.txtReadFromDir & "PrintQueue\" & "preview" & ".xps", -1, MyFileProperties.ForwardPrinter, GetSettingsFromPrinter, v_chkLandscape, rdRollo.Checked, spPageScalingFactor.Value)
                                PrintXps.PrintXPS()


                            End If
                        Else

                            ' The full route (page gate, keyword copy, default printer fallback)
                            ' runs only for copies carrying either original label, or when
                            ' chemical paper is set. Other copies take the shorter route further
                            ' down.
                            If Prototipo = "ΠΡΩΤΟΤΥΠΟ" Or Prototipo = "ORIGINAL" Or v_PaperChemical Then
                                If FILE_EXT_LOCAL = ".pdf" Then

                                    ' For keyword signing without a master keyword, the buffered
                                    ' document is copied into PrintQueue and that copy is printed.
                                    ' Otherwise the per-copy file is used. For example, SaveAsXps
                                    ' "doc.pdf" with i = 2 gives "Undoc_2.pdf" in PrintQueue.
                                    Dim PdfSource As String = ""
                                    If S_Method = SignMethod.SignByKeyword Then
                                        If MasterKeywordFound = False Then
                                            IO.File.Copy(DocumentsInBuffer(0).FullPath, My.Settings.txtReadFromDir & "\PrintQueue\" & DocumentsInBuffer(0).Name)
                                        End If
                                    End If

                                    If MasterKeywordFound = False And S_Method = SignMethod.SignByKeyword Then
                                        PdfSource = My.Settings.txtReadFromDir & "\PrintQueue\" & DocumentsInBuffer(0).Name
                                    Else
                                        PdfSource = My.Settings.txtReadFromDir & "PrintQueue\" & "Un" & SaveAsXps.Replace(FILE_EXT_LOCAL, "") & "_" & i & ".pdf"
                                    End If

                                    If ImageUtil.IsPDF(PdfSource) Or ImageUtil.IsTiff(PdfSource) Then
                                        ' The PDF is printed only when PageNumber equals the
                                        ' number of outputs, so a call made at any other page
                                        ' count prints nothing.
                                        If PageNumber = ListofOutputs.Count Then
                                            ' The Acrobat route deletes the source right after the
                                            ' call. The other two routes delete it only when they
                                            ' return True.
                                            If chkPrintUsingAcrobat.Checked Then
                                                PrintPdfSilent(PdfSource)

                                                File.Delete(PdfSource)
                                            Else

                                                If chkPDFAmmesiEktypwsi.Checked Then
                                                    If PrinterUtil.PrintImagesToPrinterSilent(PdfSource, My.Settings.txtDefaultPrinter, "") = True Then File.Delete(PdfSource)
                                                Else
                                                    If PrintPDF(PdfSource, My.Settings.txtDefaultPrinter) = True Then File.Delete(PdfSource)
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    Select Case S_Method
                                        Case SignMethod.SignDocument, SignMethod.SignByKeyword, SignMethod.SignByBatch

                                            ' Both branches build the same per-copy name. For
                                            ' example, "doc.xps" with i = 1 gives "doc_1.xps" in
                                            ' PrintQueue.
                                            Dim FinalPdfDocument As String = ""
                                            If MasterKeywordFound = False Then
                                                FinalPdfDocument = My.Settings.txtReadFromDir & "PrintQueue\" & SaveAsXps.Replace(".xps", "") & "_" & i & ".xps"
                                            Else
                                                FinalPdfDocument = My.Settings.txtReadFromDir & "PrintQueue\" & SaveAsXps.Replace(".xps", "") & "_" & i & ".xps"
                                            End If


                                            ' An empty forward printer is filled in from
                                            ' PrintList(i) when a keyword matched, or else from
                                            ' the default printer. The value is stored on
                                            ' MyFileProperties, so later copies reuse it.
                                            If MyFileProperties.ForwardPrinter = "" Then
                                                If KeywordFound = True Then
                                                    MyFileProperties.ForwardPrinter = PrintList(i).PrinterName
                                                Else
                                                    MyFileProperties.ForwardPrinter = My.Settings.txtDefaultPrinter
                                                End If
                                            End If

                                            Dim PrintXps = NewPrintXPS(Prototipo, FinalPdfDocument, -1, MyFileProperties.ForwardPrinter, GetSettingsFromPrinter, v_chkLandscape, rdRollo.Checked, spPageScalingFactor.Value)
                                            ' An empty forward printer stops the print, so a
                                            ' printer chosen by a keyword is still used.
                                            If MyFileProperties.ForwardPrinter = "" Then
                                                MessageBox.Show("Δεν έχετε επιλέξει default εκτυπωτή προώθησης" & vbCrLf & "Η εκτύπωση δεν θα πραγματοποιηθεί", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                            Else
                                                PrintXps.PrintXPS()
                                            End If


                                        ' SignEveryPage prints the whole signed XPS with no "_i"
                                        ' suffix and uses printer index -1.
                                        Case SignMethod.SignEveryPage
                                            If MyFileProperties.ForwardPrinter = "" Then
                                                If KeywordFound = True Then
                                                    MyFileProperties.ForwardPrinter = PrintList(i).PrinterName
                                                Else
                                                    MyFileProperties.ForwardPrinter = My.Settings.txtDefaultPrinter
                                                End If
                                            End If

                                            Dim PrintXps = NewPrintXPS(Prototipo, My.Settings.txtReadFromDir & "PrintQueue\" & SaveAsXps.Replace(".xps", "") & ".xps", -1, MyFileProperties.ForwardPrinter, GetSettingsFromPrinter, v_chkLandscape, rdRollo.Checked, spPageScalingFactor.Value)
                                            PrintXps.PrintXPS()
                                    End Select

                                End If

                            Else

                                ' Copies that are neither original nor chemical skip the
                                ' PageNumber check and always use the "Un" per-copy PDF. The
                                ' silent image route prints to the default printer, while PrintPDF
                                ' prints to the forward printer.
                                If FILE_EXT_LOCAL = ".pdf" Then

                                    Dim PdfSource As String = My.Settings.txtReadFromDir & "PrintQueue\" & "Un" & SaveAsXps.Replace(FILE_EXT_LOCAL, "") & "_" & i & ".pdf"


                                    If ImageUtil.IsPDF(PdfSource) Or ImageUtil.IsTiff(PdfSource) Then

                                        If chkPDFAmmesiEktypwsi.Checked Then
                                            If PrinterUtil.PrintImagesToPrinterSilent(PdfSource, My.Settings.txtDefaultPrinter, "") = True Then File.Delete(PdfSource)
                                        Else
                                            If PrintPDF(PdfSource, MyFileProperties.ForwardPrinter) = True Then File.Delete(PdfSource)
                                        End If
                                    End If

                                Else
                                    Select Case S_Method
                                        Case SignMethod.SignDocument, SignMethod.SignByKeyword, SignMethod.SignByBatch
                                            ' Here i - 1 is passed as the printer index, so copy 2
                                            ' passes 1, while the original-copy routes above pass
                                            ' -1.
                                            Dim PrintXps = NewPrintXPS(Prototipo, My.Settings.txtReadFromDir & "PrintQueue\" & SaveAsXps.Replace(".xps", "") & "_" & i & ".xps", i - 1, MyFileProperties.ForwardPrinter, GetSettingsFromPrinter, v_chkLandscape, rdRollo.Checked, spPageScalingFactor.Value)

                                            PrintXps.PrintXPS()
                                        Case SignMethod.SignEveryPage
                                            ' For SignEveryPage the printer comes from the
                                            ' PrintListTv1 entry whose description equals
                                            ' FORCE_TO_PRINTER, with the default printer used when
                                            ' none matches.
                                            Dim PptPrinterName As String = GetPrinterNameFromList(FORCE_TO_PRINTER)
                                            Dim PrintXps = NewPrintXPS(Prototipo, My.Settings.txtReadFromDir & "PrintQueue\" & SaveAsXps.Replace(".xps", "") & ".xps", i - 1, PptPrinterName, GetSettingsFromPrinter, v_chkLandscape, rdRollo.Checked, spPageScalingFactor.Value)
                                            PrintXps.PrintXPS()
                                    End Select
                                End If
                            End If

                        End If

                    End If


                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' A PrintXPSClass for one print of an XPS file (WPF printing, in a method of its own so that
    ''' PerformPrint prints the other formats where WPF is missing).
    ''' </summary>
    Private Function NewPrintXPS(JobN As String, Doc As String, PrinterInd As Integer, ForwardPrinter As String, MATPrinterName As String, chkLandscape As Boolean, isRollo As Boolean, PageScalingFactor As Integer) As Object
        ' The result is typed Object, so the callers' PrintXPS calls are bound at run time.
        Return New PrintXPSClass(JobN, Doc, PrinterInd, ForwardPrinter, MATPrinterName, chkLandscape, isRollo, PageScalingFactor)
    End Function

    ''' <summary>
    ''' PrintPage handler that prints streamToPrint line by line in printFont. The reader's position
    ''' carries over between pages, so each call resumes where the last one stopped.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        ' For example, a margin height of 900 with a font height of 18 gives 50 lines per page,
        ' and a fractional result allows one extra partial line, since count is compared below it.
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing

        ' Calculate the number of lines per page.
        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

        ' Print each line of the file.
        While count < linesPerPage
            ' HasMorePages depends on whether the last ReadLine returned text and the reader still
            ' has characters left, so output ending on a page's last line asks for no more pages.
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            ' Each line sits one font height below the one before it. With a top margin of 100 and
            ' a height of 18, the third line (count 2) is drawn at 136.
            yPos = topMargin + count * printFont.GetHeight(ev.Graphics)
            ev.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
        End While

        ' If more lines exist, print another page.
        If Not line Is Nothing AndAlso streamToPrint.Peek() >= 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the printer of the first PrintListTv1 entry whose description equals the given text,
    ''' or the default printer when no entry matches, including an empty description.
    ''' </summary>
    Private Function GetPrinterNameFromList(ByVal FORCE_TO_PRINTER As String)
        For Each Cp As CopiesPrinting In PrintListTv1
            If FORCE_TO_PRINTER = Cp.Description Then Return Cp.PrinterName
        Next
        Return My.Settings.txtDefaultPrinter
    End Function


    ''' <summary>
    ''' Sets the font and signature glyph on emem, then prints the signed spool data at one or more
    ''' recorded positions, depending on S_Method. kkkk selects the position for the per-page and
    ''' batch methods.
    ''' </summary>
    Private Sub SetEMFSignature(ByRef Output As String, kkkk As String, SaveAsXPS As String)

        ' The glyph size is in pixels, and the bold and italic checkboxes are combined with Or
        ' into one style.
        Dim CustomFont As New Font("Arial", v_spSignSize, IIf(chkBold.Checked, FontStyle.Bold, FontStyle.Regular) Or IIf(chkItalic.Checked, FontStyle.Italic, FontStyle.Regular), GraphicsUnit.Pixel)

        Select Case S_Method
            Case SignMethod.SignDocument, SignMethod.SignByKeyword
                ' With keyword signing and no master keyword found, the glyph is cleared, so the
                ' data is printed without a visible signature.
                If MasterKeywordFound = False And S_Method = SignMethod.SignByKeyword Then
                    SignGlyph = ""
                End If

                ' Each recorded position is printed. Only the last one gets the glyph and the
                ' database update; every earlier one gets an empty signature.
                For i As Integer = 0 To PrintSignedDataPositionArray.Count - 1

                    If i = PrintSignedDataPositionArray.Count - 1 Then
                        emem.SetFont_Brush(CustomFont, Brushes.Black)

                        ' When two glyphs are queued for double printing, the second one is used
                        ' and the list is cleared, so the next call falls back to SignGlyph.
                        If SignGlyphDoublePrintingArray.Count = 2 Then
                            v_spSignPositionY = emem.SignaturePosition
                            emem.SetSignature(SignGlyphDoublePrintingArray(1), v_spSignPositionX, v_spSignPositionY)
                            SignGlyphDoublePrintingArray.Clear()
                        Else
                            If rdRollo.Checked Then
                                ' On roll paper the recorded position is divided by the capture
                                ' printer's DPI, multiplied by 100 and offset by 20. For example,
                                ' 1200 at 600 DPI gives 1200 / 600 * 100 + 20 = 220, rounded on
                                ' assignment to the Integer field. The DPI (WPF's print ticket) is
                                ' looked up once, where it is used, and cached; a lookup that
                                ' returns 0 is repeated on every call.
                                If EMF_DPI = 0 Then EMF_DPI = GetDpiOfPrinter(cmbEMFCapturePrinter.Text)
                                v_spSignPositionY = emem.SignaturePosition / EMF_DPI * 100 + 20
                                ' A spinner value below 1 moves the position up by 20 per unit.
                                ' For example, -2 subtracts 40, and 0 subtracts nothing.
                                If spSignPositionY.Value < 1 Then
                                    v_spSignPositionY -= (spSignPositionY.Value * 20 * (-1))
                                End If
                                emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY)

                            Else
                                emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY)
                            End If
                        End If
                        ' The position stored is the one used for the glyph on this page, and it
                        ' is written to the SignData row for this file.
                        UpdateDatabaseOnEMF(v_spSignPositionY, SaveAsXPS)
                    Else
                        emem.SetSignature("", v_spSignPositionX, v_spSignPositionY)
                    End If

                    emem.UpdatePreview()
                    ' In training mode the spool file is processed before each PrintSignedData
                    ' call, so this happens once per position in the loop.
                    If My.Settings.rdTraining Then
                        emem.ProcessSPL(DocumentsInBuffer(0).FullPath, cmbEMFCapturePrinter.Text, v_ForwardPrinter, My.Settings.rdTraining)

                    End If

                    emem.PrintSignedData(PrintSignedDataPositionArray(i))
                Next


            ' SignEveryPage signs only the position at index kkkk, and the database is not updated
            ' on this path.
            Case SignMethod.SignEveryPage
                emem.SetFont_Brush(CustomFont, Brushes.Black)

                If SignGlyphDoublePrintingArray.Count = 2 Then
                    emem.SetSignature(SignGlyphDoublePrintingArray(1), v_spSignPositionX, v_spSignPositionY)
                    SignGlyphDoublePrintingArray.Clear()
                Else

                    If rdRollo.Checked Then
                        v_spSignPositionY = emem.SignaturePosition
                        ' On roll paper the glyph is pushed down by 4.9 for each line of the
                        ' output. For example, text with 9 line feeds splits into 10 parts and
                        ' adds 49.
                        emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY + Output.Split(vbLf).Count * 4.9)
                    Else
                        emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY)
                    End If
                End If


                emem.UpdatePreview()
                If My.Settings.rdTraining Then
                    emem.ProcessSPL(DocumentsInBuffer(0).FullPath, cmbEMFCapturePrinter.Text, v_ForwardPrinter, My.Settings.rdTraining)

                End If

                emem.PrintSignedData(PrintSignedDataPositionArray(kkkk))

        
            ' In batch mode, the PerformSign flag of entry kkkk decides whether this position gets
            ' the glyph or an empty signature.
            Case SignMethod.SignByBatch

                emem.SetFont_Brush(CustomFont, Brushes.Black)

                If SignDocByKeywordList(kkkk).PerformSign Then
                    If SignGlyphDoublePrintingArray.Count = 2 Then
                        emem.SetSignature(SignGlyphDoublePrintingArray(1), v_spSignPositionX, v_spSignPositionY)
                        SignGlyphDoublePrintingArray.Clear()
                    Else

                        If rdRollo.Checked Then
                            v_spSignPositionY = emem.SignaturePosition
                            emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY + Output.Split(vbLf).Count * 4.9)
                        Else
                            emem.SetSignature(SignGlyph, v_spSignPositionX, v_spSignPositionY)
                        End If
                    End If
                Else
                    emem.SetSignature("", v_spSignPositionX, v_spSignPositionY)
                End If


                emem.UpdatePreview()
                If My.Settings.rdTraining Then
                    emem.ProcessSPL(DocumentsInBuffer(0).FullPath, cmbEMFCapturePrinter.Text, v_ForwardPrinter, My.Settings.rdTraining)

                End If

                emem.PrintSignedData(PrintSignedDataPositionArray(kkkk))

               
        End Select
    End Sub


    ''' <summary>
    ''' Stores the signature position as text in the SignData row whose FileID matches the file
    ''' name, with single quotes doubled.
    ''' </summary>
    Private Sub UpdateDatabaseOnEMF(Position As Integer, SaveAsXps As String)
        I_OLE.DB_ExecuteOLE("UPDATE SignData SET SignPosition ='" & Position & "' WHERE FileID = '" & SaveAsXps.Replace("'", "''") & "'")
    End Sub

    ''' <summary>
    ''' Returns the vertical resolution from the default print ticket of the named printer's queue.
    ''' The Using blocks dispose the queue and the server, even on return.
    ''' </summary>
    Private Function GetDpiOfPrinter(PrinterName As String) As Integer
        Using LocalPrint As New LocalPrintServer
            Using Queue As PrintQueue = GetForwardPrintQueue(LocalPrint, PrinterName)
                Return Queue.DefaultPrintTicket.PageResolution.Y
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Runs only when copy i equals Copies, so the temporary files stay in place until the last
    ''' copy has been printed.
    ''' </summary>
    Private Sub PerformCleanUp(ByRef i As Integer, ByRef FILE_EXT_LOCAL As String, ByRef SaveAsXps As String)


        If i = Copies Then
            If IsRawData Then
                If chkEMFActive.Checked Then
                    ' For raw EMF input only Print.txt is removed.
                    File.Delete(My.Settings.txtReadFromDir & "\Printqueue\Print.txt")
                Else

                    File.Delete(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".xps", "") & ".txt")
                    ' The document's XPS is deleted only when no signing was done or training is
                    ' checked.
                    If Not DoSign Or rdTraining.Checked Then File.Delete(My.Settings.txtReadFromDir & "\" & SiDoc & ".xps")

                End If
            Else
                If chkEMFActive.Checked Or FILE_EXT_LOCAL = ".pdf" Then
                    If My.Settings.rdTraining Then
                        If FILE_EXT_LOCAL = ".pdf" Then
                            File.Delete(My.Settings.txtReadFromDir & "Un" & SaveAsXps)
                            File.Delete(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".pdf", ".txt"))
                        End If

                        ' The spool, shadow and text files in the Emf folder are deleted inside
                        ' one Try. A failure skips the remaining deletes with no error shown.
                        If FILE_EXT_LOCAL = SPL_Extension Then
                            Try
                                File.Delete(My.Settings.txtReadFromDir & "\Emf\Un" & SaveAsXps)
                                File.Delete(My.Settings.txtReadFromDir & "\Emf\Un" & SaveAsXps.Replace(SPL_Extension, SHD_Extension))
                                File.Delete(My.Settings.txtReadFromDir & "\Emf\Un" & SaveAsXps.Replace(SPL_Extension, ".txt"))
                            Catch ex As Exception
                            End Try

                        End If

                    Else

                    End If



                Else

                    ' Both readers are closed, with any failure ignored, before the extracted
                    ' folder named after FilePath without its extension is deleted together with
                    ' its contents.
                    Try
                        XpsDocument.Close()
                    Catch ex As Exception
                    End Try
                    Try
                        XRead.Close()
                    Catch ex As Exception
                    End Try

                    IO.Directory.Delete(FilePath.Replace(".xps", ""), True)
                    If MasterKeywordFound Then
                    End If
                    If Not DoSign Then File.Delete(My.Settings.txtReadFromDir & SiDoc & ".xps")

                    ' When Paranomi is set, the text file beside the extracted folder is removed
                    ' as well.
                    If Paranomi Then File.Delete(FilePath.Replace(".xps", "") & ".txt")


                    ' In training mode, the "Un" text and XPS files are removed, and the preview
                    ' path is handed to I_IO.ExecuteCommand.
                    If My.Settings.rdTraining Then
                        File.Delete(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".xps", "") & ".txt")


                        File.Delete(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".xps", "") & ".xps")
                        I_IO.ExecuteCommand(My.Settings.txtReadFromDir & "PrintQueue\" & "preview" & ".xps", True)
                    Else
                    End If
                End If

            End If

            If chkSentTo.Checked And My.Settings.rdTraining = False And ZipSignature <> DummySignature Then
                If ZipSignature.StartsWith("ΧΩΡΙΣ") = False Then
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the SHA-1 of the text's ASCII bytes as 40 lowercase hex digits. Characters outside
    ''' ASCII are turned into '?' by the encoder before hashing.
    ''' </summary>
    Private Function Test(ByVal Data As String)

        Dim sha1 As SHA1 = SHA1.Create()
        Dim originalFileData As Byte() = Encoding.ASCII.GetBytes(Data)
        Dim hash As Byte() = sha1.ComputeHash(originalFileData)

        ' Инициализираме променлива от тип стринг, в която записваме получения от горния ред хеш
        ' На променливата FileHash каст-ваме хеш-а в стринг  - използвайки BitConverter
        ' Като параметър задаваме масива (hash-а  - hash беше masiv!)

        Dim FileHash As String = BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant
        Return FileHash

    End Function



    ''' <summary>
    ''' Turns pairs of hex digits into bytes, high digit first. For example, "AF" gives 10 shifted
    ''' left by 4, plus 15, which is 175. Text of odd length throws.
    ''' </summary>
    Public Shared Function StringToByteArray(ByVal hex As String) As Byte()

        If hex.Length Mod 2 = 1 Then Throw New Exception("odd number of digits")

        Dim arr((hex.Length >> 1) - 1) As Byte
        For i As Integer = 0 To (hex.Length >> 1) - 1
            arr(i) = CByte(((GetHexVal(hex(i << 1)) << 4) + (GetHexVal(hex((i << 1) + 1)))))
        Next
        Return arr
    End Function

    Public Shared Function GetHexVal(ByVal hex As Char) As Integer

        Dim isNumber As Integer = AscW(hex)

        ' Characters below &H3A have NumPadDifference subtracted, and the rest have 55 subtracted,
        ' so 'A' (65) gives 10 and 'F' (70) gives 15.
        Return isNumber - If(isNumber < &H3A, NumPadDifference, 55)

    End Function

    ''' <summary>
    ''' Writes each byte as two uppercase hex digits with no separators. For example, bytes 10 and
    ''' 255 give "0AFF".
    ''' </summary>
    Public Shared Function BytesToStr(ByVal bytes As Byte()) As String
        Dim builder As New StringBuilder
        Dim i As Integer
        For i = 0 To bytes.Length - 1
            builder.AppendFormat("{0:X2}", bytes(i))
        Next
        Return builder.ToString
    End Function

    ''' <summary>
    ''' Removes only the first entry equal to the file name. Exiting right after RemoveAt matters
    ''' because the loop's upper bound was fixed at the start, and the list is now one shorter.
    ''' </summary>
    Private Sub RemoveFromProccessedList(SplFile As String)
        For i As Integer = 0 To ProccessedList.Count - 1
            If SplFile = ProccessedList(i) Then
                ProccessedList.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Deletes the first buffered document only when TimologisiTraining is set and the file still
    ''' exists.
    ''' </summary>
    Private Sub DeleteTrainingFile()
        If TimologisiTraining Then
            If File.Exists(DocumentsInBuffer(0).FullPath) Then
                Try
                    File.Delete(DocumentsInBuffer(0).FullPath)
                Catch ex As Exception
                    ' Only a lock failure (sharing or lock violation) is ignored. Any other
                    ' error is rethrown as a new Exception that carries just the message.
                    If ex.Message.StartsWith("The process cannot access the file") OrElse (TypeOf ex Is IOException AndAlso ((Marshal.GetHRForException(ex) And &HFFFF) = 32 OrElse (Marshal.GetHRForException(ex) And &HFFFF) = 33)) Then

                    Else
                        Throw New Exception(ex.Message)
                    End If
                End Try
            End If
        End If
    End Sub
End Class
