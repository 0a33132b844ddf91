' Builds the signature block for each printed copy and puts it into the spooled job, as raw
' printer text, as XPS glyphs or through InjectSignaturePDF, then writes or archives the result.
' GetSignatureDecription picks the copy label (Prototipo) and forward printer for a copy index.
' PerformCreateGlyph turns that label and the split signature lines into SignGlyph, which
' PerformGraphicData injects per file type and sign method. PerformRAWData builds a text block for
' raw jobs and hands it to PerformWriteFile. These methods share form-level state such as
' Prototipo, Signature, SignGlyph, XDoc, FilePath and FILE_Extension, so the label must be chosen
' before either builder reads Prototipo.
Imports PDFTechLib
Imports System.Security.Cryptography
Imports System.Net.NetworkInformation
Imports ErrorLogger
Imports EMF_ParserLib
Imports E_Lign_Ascii_Lib
Imports System.Linq
Imports DevExpress.XtraPdfViewer
Imports System.Collections.Generic
Imports RawProcess

'' Let PrintList Be of Public scope and GLOBAL.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the copy label and the forward printer. Index 0 is the original: the Greek label
    ''' when btnChangeLanguage shows "EN", otherwise "ORIGINAL". Later indexes read entry index
    ''' minus one, because the copy lists hold no entry for the original. For example, i = 2 reads
    ''' PrintList(1).
    ''' </summary>
    Private Sub GetSignatureDecription(ByRef i As Int32, ByRef SaveAsXps As String, ByRef FILE_EXT_LOCAL As String, ByRef IsAdvanced As Boolean,
                                       kkkk As Integer, copies As Integer, Copy As Integer)
        If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
            ' The spool number is cut by I_STRING.GetLeftOrRight around "_" from the file name
            ' with its extension removed. CInt throws if that part is not numeric.
            LatestSpool = CInt(I_STRING.GetLeftOrRight(XPSFileName.Replace(FILE_EXT_LOCAL, ""), "_", False))
            SaveAsXps = "SignedDoc_" & LatestSpool & FILE_EXT_LOCAL
        End If
        ' Every-page XPS signing with copies takes its label from the Copy argument instead of i,
        ' and bumps Var once per call. VB And evaluates all three tests.
        If S_Method = SignMethod.SignEveryPage And copies > 0 And FILE_EXT = ".xps" Then
            Var += 1
            If btnChangeLanguage.Text = "EN" Then
                Prototipo = "ΠΡΩΤΟΤΥΠΟ"
            Else
                Prototipo = "ORIGINAL"
            End If
            If Copy = 0 Then
                If btnChangeLanguage.Text = "EN" Then
                    Prototipo = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    Prototipo = "ORIGINAL"
                End If
            Else
                ' Copy = 3 reads PrintList(2).
                Prototipo = PrintList(Copy - 1).Description
            End If
        Else
            If i = 0 Then
                If btnChangeLanguage.Text = "EN" Then
                    Prototipo = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    Prototipo = "ORIGINAL"
                End If
                If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
                    LatestSpool = CInt(I_STRING.GetLeftOrRight(XPSFileName.Replace(FILE_EXT_LOCAL, ""), "_", False))
                    SaveAsXps = "SignedDoc_" & LatestSpool & FILE_EXT_LOCAL
                End If
                ' A found keyword sends the original to THE_TV2_PRINTER instead of leaving
                ' ForwardPrinter as it was.
                If KeywordFound Then
                    MyFileProperties.ForwardPrinter = CStr(THE_TV2_PRINTER)
                End If
            Else
                ' Advanced mode takes the label and printer from the first buffered document's own
                ' settings rather than from the global PrintList.
                If IsAdvanced Then
                    Prototipo = DocumentsInBuffer(0).Advanced.CopiesDescription(i - 1)
                    MyFileProperties.ForwardPrinter = DocumentsInBuffer(0).Advanced.ForwardPrinter
                Else
                    Prototipo = PrintList(i - 1).Description
                    MyFileProperties.ForwardPrinter = PrintList(i - 1).PrinterName
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the raw text block in OuPutPrint: label, signature lines, optional condensed start
    ''' and end codes, cut-paper and drawer escapes, then extra line feeds. It trims one trailing
    ''' line break from OutputForPrint per signature line. For Normal captures it then rereads the
    ''' buffered file, injects the block at v_spRawSizePosition and writes the result.
    ''' </summary>
    Private Sub PerformRAWData(ByRef OutputForPrint As String, ByRef FILE_EXT_LOCAL As String)
        ' "Not active" leaves SelectCondensed and CancelCondensed as they were. The later checks
        ' on v_CondensedMode keep them out of the output in that case.
        Select Case v_CondensedMode
            Case "Μη ενεργό", "Not active"
            Case "Epson"
                SelectCondensed = I_FILE.BytesToString({27, 15}, 737)
                CancelCondensed = I_FILE.BytesToString({18}, 737)
            Case "IBM"
                SelectCondensed = I_FILE.BytesToString({27, 33, 4}, 737)
                CancelCondensed = I_FILE.BytesToString({18}, 737)
        End Select
        ' Laser output blanks both codes, so the condensed prefix and suffix add nothing.
        If v_EscapeToLaser Then
            SelectCondensed = "" : CancelCondensed = ""
        End If

        ''; CREATE SIGNATURE WITHOUT
        If Signature.StartsWith("ΧΩΡΙΣ") Or Signature.StartsWith("WITHOUT") Then
            Signature = DummySignature
        End If

        Dim SignatureInParsedLines As List(Of String)

        SignatureInParsedLines = SplitSignature(Signature, v_SignatureLines)
        Dim OuPutPrint As String
        ' Under "OEM 737" the label goes through TranslateAnsiToDos and back to text as code page
        ' 737, so it matches how the raw file is read below.
        If v_CmbRawEncoding = "OEM 737" Then
            Dim Ansi() As Byte = RawProcess.DOS_To_ANSI.TranslateAnsiToDos(Prototipo)
            OuPutPrint = I_FILE.BytesToString(Ansi, 737)
        Else
            OuPutPrint = Prototipo
        End If
        ' With carbon paper a single-space label becomes empty and gets no newline, so the first
        ' signature line prints where the label would have been.
        If chkCarbonPaper.Checked Then
            If OuPutPrint = " " Then
                OuPutPrint = ""
            End If
        Else
            OuPutPrint = OuPutPrint & vbNewLine
        End If

        Dim lpp As Integer = 0
        If v_CondensedMode <> "Μη ενεργό" And v_CondensedMode <> "Not active" Then

            OuPutPrint = SelectCondensed & OuPutPrint
        End If

        ' Lines are appended from last to first, so the final entry from SplitSignature prints
        ' first. lpp ends equal to the line count, e.g. 3 for three lines.
        For j As Int32 = SignatureInParsedLines.Count - 1 To 0 Step -1
            OuPutPrint &= SignatureInParsedLines(j)
            OuPutPrint &= vbNewLine
            lpp += 1
        Next
        If v_CondensedMode <> "Μη ενεργό" And v_CondensedMode <> "Not active" Then

            OuPutPrint &= CancelCondensed
        End If
        Dim LineFeeds As Integer = CountCRLF(OutputForPrint, Val(v_spRawSizePosition), True)
        ' Cut-paper and drawer codes are added after the condensed cancel code, and before the
        ' extra line feeds.
        If (txtCutPaper.Text.Length > 0) Then
            OuPutPrint &= DecimalToEscapeCommand(txtCutPaper.Text)
        End If
        If (txtDrawerOpen.Text.Length > 0) Then
            OuPutPrint &= DecimalToEscapeCommand(txtDrawerOpen.Text)
        End If
        Dim LF As Boolean = False
        ' A trailing form feed is taken off first so the line breaks before it can be trimmed,
        ' then put back. With lpp = 2, "A\r\nB\r\n\r\n\f" becomes "A\r\nB\f".
        If OutputForPrint.EndsWith(vbFormFeed) Then
            OutputForPrint = OutputForPrint.Remove(OutputForPrint.Length - 1, 1)
            LF = True
        End If
        ' Each pass removes at most one CRLF or lone LF. Passes after the text stops ending in a
        ' break change nothing.
        For kl As Integer = 0 To lpp - 1
            If OutputForPrint.EndsWith(vbCrLf) Then
                OutputForPrint = OutputForPrint.Remove(OutputForPrint.Length - 2, 2)
            ElseIf OutputForPrint.EndsWith(vbLf) Then
                OutputForPrint = OutputForPrint.Remove(OutputForPrint.Length - 1, 1)
            End If
        Next
        If LF Then
            OutputForPrint = OutputForPrint & vbFormFeed
        End If
        For lkl As Integer = 0 To My.Settings.spLineFeed - 1
            OuPutPrint &= vbNewLine
        Next

        ' Only Normal captures reread the buffered file, in the code page matching
        ' v_CmbRawEncoding. The text read replaces OutputForPrint before InjectRawSignature places
        ' the block by v_spRawSizePosition.
        If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
            If v_CmbRawEncoding = "OEM 737" Then
                OutputForPrint = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath, 737)
            Else
                OutputForPrint = I_FILE.ReadFile(DocumentsInBuffer(0).FullPath, 1253)
            End If
            InjectRawSignature(OutputForPrint, OuPutPrint, CShort((v_spRawSizePosition)))
        End If

        ' FILE_Extension must be set before PerformWriteFile, which builds its ".txt" path by
        ' replacing this extension in FilePath.
        If chkEMFActive.Checked Then
            FILE_Extension = SPL_Extension
        Else
            FILE_Extension = ".xps"
        End If
        If TrainingFileCaptured = _TrainingFileCaptured.Normal Then
            PerformWriteFile(OutputForPrint)
        End If

        ' The companion text file is named by swapping the extension letters for "txt". For
        ' example, ".xps".Replace("xps", "txt") gives ".txt". An empty FILE_Extension falls back
        ' to FILE_EXT_LOCAL first.
        If Signature.StartsWith("ΧΩΡΙΣ") Or Signature.StartsWith("WITHOUT") Then
            If MasterKeywordFound Then
                If FILE_Extension = "" Then FILE_Extension = FILE_EXT_LOCAL
                IO.File.Delete(My.Settings.txtReadFromDir & SiDoc & FILE_Extension.Replace(FILE_Extension.Remove(0, 1), "txt"))
                ' The buffer zip check runs only outside training and electronic mode, and only
                ' for two customer values.
                If Not rdTraining.Checked And Not rdIlektronikiON.Checked Then
                    If CUST = CUSTOMER.BRIRENIX Or CUST = CUSTOMER.RALLETRA Then
                        DoCheckbuffersZip(FILE_Extension)
                    Else
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the current copy is a double-printing copy whose glyph was set aside. In
    ''' that case i is advanced and RemoveOneFromI is set so the caller can step back. Otherwise the
    ''' glyph is injected per file type and sign method, and False is returned.
    ''' </summary>
    Private Function PerformGraphicData(ByRef i As Int32, ByRef FILE_EXT_LOCAL As String, ByRef TempSignGlyph As String,
                                        ByRef RemoveOneFromI As Boolean, kkkk As Integer, Copies As Integer, CurrentCopy As Integer,
                                        Optional ByVal E_LINE As String = "") As Boolean
        ' Nothing is built unless signing is on or the signature is the dummy or "without" kind.
        ' In those other cases the method just returns False.
        If DoSign Or Signature = DummySignature Or Signature.StartsWith("ΧΩΡΙΣ") Or Signature.StartsWith("WITHOUT") Then
            ' The glyph size is adjusted only for XPS. An existing RenderTransform glyph keeps
            ' DefEmSize, and otherwise the sign size setting applies.
            If chkEMFActive.Checked Or FILE_EXT_LOCAL = ".pdf" Then
            Else
                If XDoc.ToString.Contains("<Glyphs RenderTransform") Then
                    DefEmSize = DefEmSize
                Else ' No sign size when [<Glyphs RenderTransform]
                    DefEmSize = v_spSignSize
                End If
            End If
            SignGlyph = ""
            PerformCreateGlyph(FILE_EXT_LOCAL)
            If SignGlyph.EndsWith(vbCrLf) Then SignGlyph = SignGlyph.Remove(SignGlyph.Length - vbCrLf.Length, vbCrLf.Length)
            ' Ordering by Not DoublePrinting puts double-printing entries first, because False
            ' sorts before True. This sorted list, not PrintList, is what i indexes below.
            Dim CopiesPrintingModifiedList As List(Of CopiesPrinting) = (From x In PrintList Order By Not x.DoublePrinting).ToList
            ' When i equals Copies, only the first sorted entry is checked, and its glyph is
            ' queued if it prints double.
            If i = Copies Then
                If CopiesPrintingModifiedList.Count > 0 Then
                    If CopiesPrintingModifiedList(0).DoublePrinting Then
                        SignGlyphDoublePrintingArray.Add(SignGlyph)
                    End If
                End If
            Else
                If CopiesPrintingModifiedList.Count > 0 Then
                    ' i must be below the PrintList count here, or the list index throws.
                    If CopiesPrintingModifiedList(i).DoublePrinting Then
                        ' EMF queues the glyph for later. XPS lays it out double-sided at
                        ' spPrototypeDistance and accumulates it in TempSignGlyph. Both paths add
                        ' an extra step to i so the caller skips the paired copy.
                        If chkEMFActive.Checked Then
                            SignGlyphDoublePrintingArray.Add(SignGlyph)
                            i += 1
                            RemoveOneFromI = True
                            Return True
                        Else
                            SignGlyph = FormatDoubleSidedSignature(SignGlyph, My.Settings.spPrototypeDistance)
                            TempSignGlyph = TempSignGlyph & SignGlyph
                            i += 1
                            RemoveOneFromI = True
                            Return True
                        End If
                    End If
                End If
            End If
            ' For XPS, any pending double-sided glyph in TempSignGlyph goes before the current
            ' one, and SignGlyph becomes the whole accumulation.
            If chkEMFActive.Checked Or FILE_EXT_LOCAL = ".pdf" Then
            Else
                TempSignGlyph = TempSignGlyph & SignGlyph
                SignGlyph = TempSignGlyph
            End If

                Select Case FILE_EXT_LOCAL

                    Case ".xps"
                        Select Case S_Method
                            Case SignMethod.SignDocument, SignMethod.SignByKeyword
                                InjectSignatureV2(XDoc.ToString, SignGlyph, v_Rollo, XDoc, PagesInXPSFile, Copies, CurrentCopy, E_LINE, E_LIGN_GLYPH)

                            Case SignMethod.SignByBatch
                                ' Batch signing signs one pending entry per call: the first with
                                ' PerformSign set and SignatureAdded clear. It goes onto that
                                ' entry's PageNumber plus one, and the entry is then removed. An
                                ' empty list signs the current XDoc like document mode.
                                If SignDocByKeywordList.Count > 0 Then
                                    Dim ka As Integer = 1
                                    For hh As Integer = 0 To SignDocByKeywordList.Count - 1
                                        If SignDocByKeywordList(hh).PerformSign = True And SignDocByKeywordList(hh).SignatureAdded = False Then
                                            XDoc = SignDocByKeywordList(hh).XDoc

                                            InjectSignatureV2(SignDocByKeywordList(hh).XDoc.ToString, SignGlyph, v_Rollo, XDoc, SignDocByKeywordList(hh).PageNumber + 1, Copies, CurrentCopy, "", "")
                                            SignDocByKeywordList(hh).SignatureAdded = True
                                            SignDocByKeywordList.RemoveAt(hh)

                                            Exit For
                                        End If
                                        ka += 1
                                    Next
                                Else
                                    InjectSignatureV2(XDoc.ToString, SignGlyph, v_Rollo, XDoc, PagesInXPSFile, Copies, CurrentCopy, E_LINE, E_LIGN_GLYPH)
                                End If
                            ' Every-page signing injects nothing here. Both branches queue the
                            ' same fields in a Help entry with XDoc from ListofXDocs(kkkk), so
                            ' HelpList can be processed later.
                            Case SignMethod.SignEveryPage
                                If Copies = 0 Then
                                    XDoc = ListofXDocs(kkkk)

                                    Dim H As New Help
                                    H.CurrentPage = i
                                    H.XDoc = XDoc
                                    H.SignGlyph = SignGlyph
                                    H.v_rollo = v_Rollo
                                    H.var = Var
                                    H.Copies = Copies
                                    H.CurrentCopy = kkkk
                                    H.PrototipoStr = Prototipo
                                    HelpList.Add(H)
                                Else
                                    XDoc = ListofXDocs(kkkk)

                                    Dim M As New Help
                                    M.CurrentPage = i
                                    M.XDoc = XDoc
                                    M.SignGlyph = SignGlyph
                                    M.v_rollo = v_Rollo
                                    M.var = Var
                                    M.Copies = Copies
                                    M.CurrentCopy = kkkk
                                    M.PrototipoStr = Prototipo
                                    HelpList.Add(M)
                                End If
                        End Select

                    Case ".pdf"
                        Select Case S_Method
                            Case SignMethod.SignDocument, SignMethod.SignByKeyword, SignMethod.SignEveryPage
                            ' The output path inserts "_" and i before ".pdf" in PrintQueue, so
                            ' "doc.pdf" with i = 1 becomes "doc_1.pdf". Insert throws if the name
                            ' lacks ".pdf".
                            InjectSignaturePDF(FilePath, My.Settings.txtReadFromDir & "PrintQueue\" & XPSFileName.Insert(XPSFileName.IndexOf(".pdf"), "_" & i), SignGlyph, rdTraining.Checked,
                                               kkkk + 1, PagesInPdfDocument, Copies, CurrentCopy, ListofSignatures)
                        End Select

                    Case SPL_Extension

                    Case Else ' EMF

                End Select
        Else

        End If
        Return False
    End Function

    ''' <summary>
    ''' Closes the XPS document and drops its package from the PackageStore (WPF, in a method of its
    ''' own so that PerformOnFailedDocument runs for the other formats where WPF is missing).
    ''' </summary>
    Private Sub CloseXpsPackage()
        ' PackageUri must already name this package. PerformOnFailedDocument sets it before
        ' calling here.
        XpsDocument.Close()
        System.IO.Packaging.PackageStore.RemovePackage(PackageUri)
    End Sub

    ''' <summary>
    ''' After a signing error, removes work files and warns the user. For the original or chemical
    ''' paper it also deletes the folder named like the file without ".xps", and closes the XPS
    ''' package for non-raw jobs. For other copies only the ".txt" companion is deleted.
    ''' </summary>
    Private Sub PerformOnFailedDocument()

        If Prototipo = "ΠΡΩΤΟΤΥΠΟ" Or Prototipo = "ORIGINAL" Or v_PaperChemical Then
            If IO.File.Exists(FilePath.Replace(".xps", ".txt")) Then
                IO.File.Delete(FilePath.Replace(".xps", ".txt"))
            End If
            If IO.Directory.Exists(FilePath.Replace(".xps", "")) Then
                IO.Directory.Delete(FilePath.Replace(".xps", ""), True)
            End If
            ' UriKind.Absolute makes this throw if FilePath is relative.
            PackageUri = New Uri(FilePath, UriKind.Absolute)
            If Not IsRawData Then
                CloseXpsPackage()
            End If

        Else
            If IO.File.Exists(FilePath.Replace(".xps", ".txt")) Then
                IO.File.Delete(FilePath.Replace(".xps", ".txt"))
            End If
        End If
        ' The message starts with the current copy label, so the user sees which copy failed.
        If btnChangeLanguage.Text = "EN" Then
            MessageBox.Show(Prototipo & ": Παρουσιάστηκε σφάλμα κατά τη σήμανση.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show(Prototipo & ": An error occured while signing.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    '' Perform Create Glyph function
    Private Sub PerformCreateGlyph(ByRef FILE_EXT_LOCAL As String)
        ' Roll mode stacks lines downward from MaxiY in em-size steps. With MaxiY 100, DefEmSize
        ' 10, Y setting 2 and three lines, the label sits at 130 and the lines at 140, 150 and
        ' 160. The last list entry is at 140, and QR_LATEST_YPOS ends at 160.
        If v_Rollo Then
            Dim SignatureInParsedLines As List(Of String)
            Dim ull As Decimal
            SignatureInParsedLines = SplitSignature(Signature, v_SignatureLines)
            Ypos = Val(MaxiY) + Val(DefEmSize) + Val(DefEmSize) + (v_spSignPositionY * Val(DefEmSize))
            Ypos -= Val(DefEmSize)
            SignGlyph = CreateSignGlyph(Prototipo, Ypos, True, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)
            For j As Int32 = SignatureInParsedLines.Count - 1 To 0 Step -1

                ull = Val(MaxiY) + Val(DefEmSize) + ((v_spSignPositionY * Val(DefEmSize)) + ((SignatureInParsedLines.Count - j) * Val(DefEmSize)))
                QR_LATEST_YPOS = Convert.ToInt32(ull)
                SignGlyph &= CreateSignGlyph(SignatureInParsedLines(j), ull, True, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)
            Next
        Else
            ' Page mode passes row numbers to Yposition. With Y setting 2 and three lines, the
            ' label gets row 5.3 and entries 2, 1 and 0 get rows 4.3, 3.3 and 2.3.
            Dim SignatureInParsedLines As List(Of String)
            SignatureInParsedLines = SplitSignature(Signature, v_SignatureLines)
            Ypos = Yposition(v_spSignPositionY + 0.3 + SignatureInParsedLines.Count)
            SignGlyph = CreateSignGlyph(Prototipo, Yposition(v_spSignPositionY + 0.3 + SignatureInParsedLines.Count), v_Rollo, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)
            For j As Int32 = SignatureInParsedLines.Count - 1 To 0 Step -1

                SignGlyph &= CreateSignGlyph(SignatureInParsedLines(j), Yposition((v_spSignPositionY + j) + 0.3), v_Rollo, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Outside training, and only for XPS with DoSign, rebuilds a label-only glyph at the position
    ''' SPos selects. With a real signature and no copies it injects an empty glyph, zips the SiDoc
    ''' folder into the save folder without "Un", and renames the zip to ".xps" unless that file
    ''' exists. A "without" signature instead closes the document and reader and deletes the text
    ''' companion.
    ''' </summary>
    Private Sub PerformStoreDirectory(ByRef FILE_EXT_LOCAL As String,
                                      kkkk As Integer, Copies As Integer, CurrentCopy As Integer)
        If My.Settings.rdTraining Then
        Else
            If DoSign Then
                If chkEMFActive.Checked Or FILE_EXT_LOCAL = ".pdf" Then
                Else
                    Select Case SPos
                        Case SignaturePosition.A4, SignaturePosition.SpecialKeyword
                            ' CInt rounds to the nearest even integer on a half before 1.3 is
                            ' added, so 2.5 gives row 3.3.
                            SignGlyph = CreateSignGlyph(Prototipo, Yposition(CInt(v_spSignPositionY) + 1.3), False, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)
                        Case SignaturePosition.Rollo
                            SignGlyph = CreateSignGlyph(Prototipo, Val(MaxiY) + Val(DefEmSize) + Val(DefEmSize), True, v_spSignPositionX, chkEMFActive.Checked, FILE_EXT_LOCAL)

                    End Select

                    If Not Signature.StartsWith("ΧΩΡΙΣ") And Not Signature.StartsWith("WITHOUT") Then
                        If Copies = 0 Then
                            If FILE_EXT_LOCAL = ".xps" Then
                                InjectSignatureV2(XDoc.ToString, "", v_Rollo, XDoc, kkkk + 1, Copies, CurrentCopy, "", "")
                            Else
                                InjectSignatureV2(XDoc.ToString, "", v_Rollo, XDoc, kkkk, Copies, CurrentCopy, "", "")
                            End If
                            I_ZIP.Zip(My.Settings.txtReadFromDir & SiDoc, My.Settings.txtSaveToDir & SiDoc.Replace("Un", ""), False)
                            If Signature <> DummySignature Then
                                If Not IO.File.Exists(My.Settings.txtSaveToDir & SiDoc.Replace("Un", "") & ".xps") Then
                                    IO.File.Move($"{My.Settings.txtSaveToDir}{SiDoc.Replace("Un", "")}.zip", My.Settings.txtSaveToDir & SiDoc.Replace("Un", "") & ".xps")
                                Else
                                    IO.File.Delete($"{My.Settings.txtSaveToDir}{SiDoc.Replace("Un", "")}.zip")
                                End If
                            End If
                        End If
                    Else
                        XpsDocument.Close()
                        XRead.Close()
                        IO.File.Delete(My.Settings.txtReadFromDir & SiDoc & ".xps".Replace("xps", "txt"))
                        If CUST = CUSTOMER.BRIRENIX Or CUST = CUSTOMER.RALLETRA Then
                            DoCheckbuffersZip(".xps")
                        Else
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes in code page 737 or 1253 according to v_CmbRawEncoding. EMF or driver-port RAW output
    ''' always goes to Print.txt in Printqueue under the read folder. Otherwise the file goes beside
    ''' the source, with FILE_Extension swapped for ".txt".
    ''' </summary>
    Private Sub PerformWriteFile(ByRef OutputForPrint As String)
        If v_CmbRawEncoding = "OEM 737" Then
            If chkEMFActive.Checked Or v_chkUsePrinterDriverPortRAW Then
                I_FILE.WriteFile($"{My.Settings.txtReadFromDir}\Printqueue\Print.txt", OutputForPrint, 737, True)
            Else
                I_FILE.WriteFile(FilePath.Replace(FILE_Extension, ".txt"), OutputForPrint, 737, True)
            End If
        Else
            If chkEMFActive.Checked Or v_chkUsePrinterDriverPortRAW Then
                I_FILE.WriteFile($"{My.Settings.txtReadFromDir}\Printqueue\Print.txt", OutputForPrint, 1253, True)
            Else
                I_FILE.WriteFile(FilePath.Replace(FILE_Extension, ".txt"), OutputForPrint, 1253, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' True when the count is a multiple of Var: 6 and 3 give True, 7 and 3 give False. A zero Var
    ''' makes Mod throw, which is caught and reported as True.
    ''' </summary>
    Public Function IsDiv(ByVal ListofOutputsCount As Integer, ByRef Var As Int32) As Boolean
        Try
            Return ListofOutputsCount Mod Var = 0
        Catch ex As Exception
            Return True
        End Try
    End Function

End Class
