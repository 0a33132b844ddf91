' Prepares a captured print job for signing. GetVariables copies either per-document advanced
' settings or global settings into shared v_ fields. The raw text is then read, and MasterKeyword
' and the TV2 keyword list decide which printers receive copies. After that the text is cleaned,
' split or rewritten, and XPS page markup is adjusted. Most methods talk through form-level state
' rather than return values, mainly DocumentsInBuffer item 0, PrintList, ListofOutputs and the v_
' fields. GetVariables therefore has to run for the current document before RawProcessorBlock,
' GetFULLRAW, SetCanvasToZero or MasterKeyword read those fields.
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports EMF_ParserLib

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' The fourth space-separated token is read as yyMMddHHmm. For example, "2403151230" gives year
    ''' 24, month 03, day 15 and 12:30. Sign(3) is read outside any Try, so a signature with fewer
    ''' than four tokens raises here instead of falling back.
    ''' </summary>
    Private Function GetDateTimeFromSignature(ByVal Signature As String) As DateTime
        Dim Sign() As String = Signature.Split(" ")
        Dim DateStamp = Sign(3)
        If IsGreekCulture Then
            Try
                ' Greek culture builds day/month/year with "20" prefixed to the year, e.g.
                ' "#15/03/2024 12:30#". Any parse failure returns the current time instead.
                GetDateTimeFromSignature = DateTime.Parse(CDate($"#{DateStamp.Substring(4, 2)}/{DateStamp.Substring(2, 2)}/{"20" & DateStamp.Substring(0, 2)} {DateStamp.Substring(6, 2)}:{DateStamp.Substring(8, 2)}#"))
            Catch ex As Exception
                GetDateTimeFromSignature = DateTime.Now
            End Try
        Else
            Try
                ' Other cultures try month/day/two-digit year first, e.g. "03/15/24 12:30", parsed
                ' by CDate under the current culture.
                GetDateTimeFromSignature = CDate($"{DateStamp.Substring(2, 2)}/{DateStamp.Substring(4, 2)}/{DateStamp.Substring(0, 2)} {DateStamp.Substring(6, 2)}:{DateStamp.Substring(8, 2)}")
            Catch ex As Exception
                ' If the first parse fails, day and month are swapped, and the parsed value is
                ' reformatted as d/M/yyyy HH:mm before converting back.
                GetDateTimeFromSignature = CDate(Format(CDate($"{DateStamp.Substring(4, 2)}/{DateStamp.Substring(2, 2)}/{DateStamp.Substring(0, 2)} {DateStamp.Substring(6, 2)}:{DateStamp.Substring(8, 2)}"), "d/M/yyyy HH:mm"))
            End Try
        End If
    End Function

    ''' <summary>
    ''' Makes sure the page has a Canvas with a RenderTransform and replaces the fifth value of its
    ''' matrix with v_RolloOffsetY.
    ''' </summary>
    Private Function SetCanvasToZero(ByVal FixedPage As String) As String
        SetCanvasToZero = FixedPage
        Dim CanvasIndex As Integer = FixedPage.IndexOf("<Canvas RenderTransform=")
        Dim stmpDIF = ""
        Dim Newit As String

        If CanvasIndex = -1 Then
            stmpDIF = $"<Canvas RenderTransform=""1,0,0,1,0,0"">"
            ' With no Canvas present, an identity transform is inserted just after the first '>'
            ' in the markup. The matching closing tag goes right before </FixedPage>, so the page
            ' content is wrapped.
            FixedPage = FixedPage.Insert(FixedPage.IndexOf(">") + 1, stmpDIF)
            ' Searched again because the insertion moved the text.
            CanvasIndex = FixedPage.IndexOf("<Canvas RenderTransform=")
            FixedPage = FixedPage.Insert(FixedPage.IndexOf("</FixedPage>"), "</Canvas>")
        End If

        If CanvasIndex <> -1 Then
            Dim CanvasLastIndex As Integer = FixedPage.IndexOf(">", CanvasIndex)
            Dim CanvasText As String = FixedPage.Substring(CanvasIndex, (CanvasLastIndex - CanvasIndex) + 1)
            ' Skipping 25 characters passes over `<Canvas RenderTransform="`, and the length
            ' leaves out the closing quote and '>'. This assumes the tag holds only this
            ' attribute.
            Dim CanvasText_ As String = FixedPage.Substring(CanvasIndex + 25, CanvasLastIndex - CanvasIndex - 26)
            ' Splitting on the culture's decimal separator separates the matrix values only where
            ' that separator is a comma. For "1,0,0,1,0,0" this gives six parts, with index 4
            ' being the fifth. With a '.' separator there is a single part and the tag is rebuilt
            ' unchanged.
            Dim oFst() As String = CanvasText_.Split(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Dim CTextReplace As String = ""
            For count As Integer = 0 To oFst.Length - 1
                If count = 4 Then
                    oFst(count) = CStr(v_RolloOffsetY)
                End If
                CTextReplace &= oFst(count) & CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Next
            ' Drops the separator appended after the last value.
            CTextReplace = CTextReplace.Remove(CTextReplace.Length - 1, 1)
            Newit = $"<Canvas RenderTransform=""{CTextReplace}"">"
            ' Replace swaps every occurrence of the identical tag text, not just the first.
            FixedPage = FixedPage.Replace(CanvasText, Newit)
        End If

        Return FixedPage
    End Function

    ''' <summary>
    ''' Collects Clip attributes as Clip="..." strings from two passes. The first takes elements
    ''' whose OriginX is negative, the second those whose OriginY is at most 7. An element matching
    ''' both passes is added twice.
    ''' </summary>
    Private Function RolloParse(ByVal Xd As XDocument) As List(Of String)
        Dim List_ As New List(Of String)

        Dim OutputClip = (From c In Xd.Descendants() Where c.Attribute(Clip) IsNot Nothing Where c.Attribute(OriginX) IsNot Nothing _
                    AndAlso CDbl(c.Attribute(OriginX).Value) < 0 Select New With {.Clip = c.Attribute(Clip)})

        ' CDbl throws on non-numeric OriginX while the query is enumerated. The Catch then ends
        ' this pass, keeping the entries already added.
        Try
            For Each OUT In OutputClip
                List_.Add($"Clip=""{OUT.Clip.Value}""")
            Next
        Catch ex As Exception
        End Try

        Dim OutputClipY = (From c In Xd.Descendants() Where c.Attribute(Clip) IsNot Nothing Where c.Attribute(OriginY) IsNot Nothing _
                    AndAlso Val(c.Attribute(OriginY).Value) <= 7 Select New With {.Clip = c.Attribute(Clip)})

        Try
            For Each OUT In OutputClipY
                List_.Add($"Clip=""{OUT.Clip.Value}""")
            Next
        Catch ex As Exception
        End Try

        Return List_

    End Function

    ''' <summary>
    ''' Looks up printers.xml in the startup folder and returns the ForwardPrinter of the first
    ''' setup whose OutputFile equals the argument, or "" when none matches. No return type is
    ''' declared, so the result is an Object.
    ''' </summary>
    Private Function GetSets(ByVal OutputFile As String)
        Dim Setup = From q In XElement.Load(Application.StartupPath & "\printers.xml").Elements("setup") Where q.Element("OutputFile").Value = OutputFile Select ForwardPrinter = q.Element("ForwardPrinter").Value, OutFile = q.Element("OutputFile").Value
        If Setup.Count > 0 Then
            GetSets = Setup.ToList()(0).ForwardPrinter
        Else
            GetSets = ""
        End If
    End Function

    Function CountCharacter(ByVal value As String, ByVal ch As Char) As Integer
        Return value.Count(Function(c As Char) c = ch)
    End Function

    ''' <summary>
    ''' Builds a RawProcessor for the current document, with the third argument false for OEM 737
    ''' and true for Windows-1253. On success it sets BYTESCOUNT and Output from the processor's
    ''' first string and returns True.
    ''' </summary>
    Private Function RawProcessorBlock(ByRef RawPro As RawProcess.RawProcessor, ByRef Output As String) As Boolean
        If v_CmbRawEncoding = "OEM 737" Then
            RawPro = New RawProcess.RawProcessor(DocumentsInBuffer.Item(0).FullPath, Nothing, False)
        ElseIf v_CmbRawEncoding = "Windows-1253" Then
            RawPro = New RawProcess.RawProcessor(DocumentsInBuffer.Item(0).FullPath, Nothing, True)
        Else
            ' Any other encoding removes the document from the buffer and shows an error. Exit
            ' Function then returns the default False, leaving RawPro as Nothing.
            RawPro = Nothing
            DocumentsInBuffer.RemoveAt(0)
            ' The button reads "EN" while the interface is Greek, so the Greek message is shown in
            ' that case.
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show($"Η σήμανση του παραστατικού δεν θα πραγματοποιηθεί.{vbCrLf}Παρακαλώ επιλέξτε έγκυρη κωδικοποίηση χαρακτήρων και επαναλάβετε τη διαδικασία σήμανσης", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show($"Signing will not be performed.{vbCrLf}Please choose a valid character encoding and repeat the signing process.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Function
        End If
        BYTESCOUNT = RawPro.ANSI_Data.Length
        Output = RawPro._Strings(0)
        Return True
    End Function

    ''' <summary>
    ''' Copies the active settings into the v_ fields from one of three sources: MyFileProperties
    ''' when Paranomi is set, the document's Advanced block when IsAdvanced, or My.Settings
    ''' otherwise. The Paranomi branch sets only a subset and leaves DefEmSize and v_RawEncoding as
    ''' they were.
    ''' </summary>
    Private Sub GetVariables(ByVal IsAdvanced As Boolean)

        If Paranomi Then
            v_CmbRawEncoding = MyFileProperties.rawEncoding
            v_spSignPositionY = MyFileProperties.SignPositionY
            v_spSignPositionX = MyFileProperties.SignPositionX
            v_spRawSizePosition = MyFileProperties.RawSignPosition
            v_spSignSize = MyFileProperties.SignSize
            v_ForwardPrinter = My.Settings.txtDefaultPrinter
        Else
            If IsAdvanced Then

                v_PaperChemical = DocumentsInBuffer.Item(0).Advanced.PaperChemical
                v_spQRPositionΧ = DocumentsInBuffer.Item(0).Advanced.spQRPositionAdvancedX
                v_spQRPositionY = DocumentsInBuffer.Item(0).Advanced.spQRPositionAdvancedY
                v_Rollo = Not DocumentsInBuffer.Item(0).Advanced.PaperKindA4
                v_SignatureLines = DocumentsInBuffer.Item(0).Advanced.SignatureLines
                v_spSignSize = DocumentsInBuffer.Item(0).Advanced.SignSize
                v_spSignPositionY = DocumentsInBuffer.Item(0).Advanced.SignPositionY
                v_spSignPositionX = DocumentsInBuffer.Item(0).Advanced.SignPositionX
                v_spRawSizePosition = DocumentsInBuffer.Item(0).Advanced.RawPosition
                v_CondensedMode = DocumentsInBuffer.Item(0).Advanced.CondensedMode
                v_EscapeToLaser = DocumentsInBuffer.Item(0).Advanced.EscapeToLaser
                v_ForwardPort = DocumentsInBuffer.Item(0).Advanced.ForwardPort
                v_CapturePort = DocumentsInBuffer.Item(0).Advanced.CapturePort
                v_ForwardPrinter = DocumentsInBuffer.Item(0).Advanced.ForwardPrinter
                v_RolloOffsetY = DocumentsInBuffer.Item(0).Advanced.RolloOffsetY
                v_RolloOffsetX = DocumentsInBuffer.Item(0).Advanced.RolloOffsetX
                v_MasterKeyword = DocumentsInBuffer.Item(0).Advanced.SpecialKeyword
                v_chkLandscape = DocumentsInBuffer.Item(0).Advanced.chkLandscape
                v_chkUsePrinterDriverPort = DocumentsInBuffer.Item(0).Advanced.UsePrinterDriverPort
                v_chkUsePrinterDriverPortRAW = DocumentsInBuffer.Item(0).Advanced.UsePrinterDriverPortRAW
                v_CmbRawEncoding = DocumentsInBuffer.Item(0).Advanced.cmbRawEncodingADV
            Else
                With My.Settings
                    v_PaperChemical = .chkCarbonPaper
                    v_Rollo = .rdRollo
                    v_SignatureLines = .spSignatureLines
                    v_spSignSize = .spSignSize
                    v_spSignPositionY = .spSignPositionY
                    v_spQRPositionY = .spQRPositionY
                    v_spQRPositionΧ = .spQRPositionX
                    v_spSignPositionX = .spSignPositionX
                    ' This value comes from the form control, not from My.Settings.
                    v_spRawSizePosition = Convert.ToInt32(spRawSizePosition.Value)
                    v_CondensedMode = .cmbCondensedMode
                    v_EscapeToLaser = .chkEscToLaser
                    v_ForwardPort = .cmbLPTForward
                    v_CapturePort = .cmbLPTCapture
                    v_ForwardPrinter = .txtDefaultPrinter
                    v_RolloOffsetY = .spRolloYOffset
                    v_RolloOffsetX = .spRolloXOffset
                    v_MasterKeyword = .txtMasterKeyword
                    v_chkLandscape = .chkLandscape
                    v_chkUsePrinterDriverPort = .chkUsePrinterDriverPort
                    v_chkUsePrinterDriverPortRAW = .chkUsePrinterDriverPortRAW
                    v_CmbRawEncoding = .cmbRawEncoding
                End With
            End If

            ' The length test reads the global setting, while the arithmetic uses v_spSignSize,
            ' which may come from the document. "-15" takes the digit "1", giving base + 15, and
            ' "10" takes "0", giving base. A single digit such as 7 gives base + 105 - 105 = base,
            ' and 0 gives base - 105.
            If My.Settings.spSignSize.ToString.Length > 1 Then 'e.g. -15
                DefEmSize = CDbl(DefEmBaseSize) + (CDbl(v_spSignSize.ToString.Substring(1, 1)) * 15)
            Else
                DefEmSize = CDbl(DefEmBaseSize) + (v_spSignSize * 15) - 105
            End If

            ' Unrecognised encoding names fall back to code page 1253.
            Select Case v_CmbRawEncoding
                Case "OEM 737"
                    v_RawEncoding = 737
                Case "Windows-1253"
                    v_RawEncoding = 1253
                Case Else
                    v_RawEncoding = 1253
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only when EMF capture is off: Default.xps sources get a fixed driver name, PDF sources leave
    ''' the argument unchanged, and anything else is looked up in printers.xml by the document's
    ''' OutputFile.
    ''' </summary>
    Private Sub SettsFromPrinter(ByRef GetSettingsFromPrinter As String)
        If chkEMFActive.Checked = False Then
            If DocumentsInBuffer.Item(0).SourceFileName.EndsWith("Default.xps") Then
                GetSettingsFromPrinter = "SybeRa Printer Driver"
            ElseIf DocumentsInBuffer.Item(0).SourceFileName.EndsWith(".pdf") Then
            Else
                GetSettingsFromPrinter = GetSets(DocumentsInBuffer.Item(0).Advanced.OutputFile)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole current file with code page 737 for OEM 737 and 1253 for everything else.
    ''' FULLRAW is left untouched for non-raw data.
    ''' </summary>
    Private Sub GetFULLRAW(ByRef FULLRAW As String)
        If IsRawData Then
            If v_CmbRawEncoding = "OEM 737" Then
                FULLRAW = I_FILE.ReadFile(DocumentsInBuffer.Item(0).FullPath, 737)
            Else
                FULLRAW = I_FILE.ReadFile(DocumentsInBuffer.Item(0).FullPath, 1253)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replace removes every occurrence of the extension, not only the suffix. When no branch
    ''' applies, SiDoc keeps its previous value.
    ''' </summary>
    Private Sub GetSiDoc()

        If chkEMFActive.Checked Then
            SiDoc = XPSFileName.Replace(SPL_Extension, "")
        ElseIf XPSFileName.EndsWith(".xps") Then
            SiDoc = XPSFileName.Replace(".xps", "")
        ElseIf XPSFileName.EndsWith(".pdf") Then
            SiDoc = XPSFileName.Replace(".pdf", "")
        End If

    End Sub

    ''' <summary>
    ''' PrintList is the set of printer copies for the current document. PrintListTv2 holds the
    ''' keyword-routed entries that MasterKeyword checks.
    ''' </summary>
    Public Shared PrintList As List(Of CopiesPrinting)
    Public Shared PrintListTv2 As List(Of CopiesPrinting)


    Public Shared KeywordFound As Boolean

    ''' <summary>
    ''' Decides routing. If the master keyword appears as a whole token in Output, the page counts
    ''' as signed and all TV1 printers are used. Otherwise the first TV2 keyword found in FULLRAW
    ''' selects a printer and the matching print list.
    ''' </summary>
    Private Sub MasterKeyword(ByRef Output As String, ByRef tmpKey As String, ByRef FULLRAW As String, Optional OutputForPrint As String = "")
        ' And does not short-circuit, so the regex always runs. An empty keyword still falls to
        ' the Else branch through the length test.
        If Regex.IsMatch(Output, "(?<=^|\b|\s)" & Regex.Escape(v_MasterKeyword) & "(?=\s|\b|$)") And v_MasterKeyword.Length > 0 Then

            Select Case SPos
                Case SignaturePosition.SpecialKeyword
                    MASTERKEYWORDINDEX = OutputForPrint.IndexOf(v_MasterKeyword)
                Case Else
                    MASTERKEYWORDINDEX = -1
            End Select

            Select Case S_Method
                Case SignMethod.KeywordThenSpString, SignMethod.KeywordThenSpChar
                    If chkPreserveKeyword.Checked Then
                    Else
                        ' Removes every occurrence of the keyword from the text unless it is to be
                        ' preserved.
                        Output = Output.Replace(v_MasterKeyword, "")
                    End If
            End Select

            ' A copy, so later removals from PrintList leave PrintListTv1 intact.
            PrintList = New List(Of CopiesPrinting)(PrintListTv1)
            KeywordFound = False

            MasterKeywordFound = True

            PagesForSign += 1

        Else

            MASTERKEYWORDINDEX = -1
            PagesForSignNOT += 1

            If PrintListTv2.Count = 0 Then
                PrintList = New List(Of CopiesPrinting)(PrintListTv1)
                KeywordFound = False
            Else
                Dim lst As New List(Of CopiesPrinting)(PrintListTv2)
                ' Entries are tried in list order and the first match wins. A non-match resets
                ' PrintList to a TV1 copy, so if nothing matches the result is TV1 with
                ' KeywordFound False. tmpKey is left holding the last keyword tried.
                For X = 0 To PrintListTv2.Count - 1

                    tmpKey = lst.Item(X).Keyword

                    ' Non-raw data, or an empty FULLRAW, is searched through Output instead.
                    If IsRawData = False Then
                        FULLRAW = Output
                    End If
                    If FULLRAW = "" And Output <> "" Then
                        FULLRAW = Output
                    End If

                    If Regex.IsMatch(FULLRAW, "(?<=^|\b|\s)" & Regex.Escape(tmpKey) & "(?=\s|\b|$)") Then
                        THE_TV2_PRINTER = lst.Item(X).PrinterName
                        PrintList = RemovePrinterByKeyword(tmpKey, lst)
                        KeywordFound = True
                        TV2 = True
                        Exit For
                    Else
                        PrintList = New List(Of CopiesPrinting)(PrintListTv1)
                        KeywordFound = False
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filters PrintList and then sets Copies: 0 in training mode, the advanced copy descriptions
    ''' when IsAdvanced, and otherwise the list size.
    ''' </summary>
    Private Sub CleanPrintList(ByVal IsAdvanced As Boolean)

        RemoveFromPrintList(PrintList)

        If My.Settings.rdTraining Then
            Copies = 0
        Else

            If IsAdvanced Then
                Copies = DocumentsInBuffer.Item(0).Advanced.CopiesDescription.Count
            Else
                If chkEMFActive.Checked Then
                    Copies = PrintListTv1.Count
                    ' Assigns the same list object, not a copy, so later changes to PrintList also
                    ' change PrintListTv1.
                    PrintList = PrintListTv1
                Else
                    Copies = PrintList.Count
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' A single form feed is removed. With several, only the one found by the last search is
    ''' removed. For "A\fB\fC" the searches from positions 1 and 2 find indexes 1 and 3, giving
    ''' "A\fBC".
    ''' </summary>
    Private Sub OutputContainsVbFormFeed(ByRef Output As String)
        If Output.Contains(vbFormFeed) Then
            Dim formFeedCount As Integer = CountCharacter(Output, vbFormFeed)
            Dim IndexAtOutput As Integer = 0
            If formFeedCount = 1 Then
                Output = Output.Replace(vbFormFeed, "")
            ElseIf formFeedCount > 1 Then
                For XB = 0 To formFeedCount - 1
                    IndexAtOutput = Output.IndexOf(vbFormFeed, IndexAtOutput + 1)
                Next
                Output = Output.Remove(IndexAtOutput, vbFormFeed.Length)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs CleanChars unless BYPASS is set. For "PDF V9 Encoding", text is cleaned only for raw
    ''' data, after UNITEXT decodes its UTF-16 bytes.
    ''' </summary>
    Private Sub PerformCleanChars(ByRef BYPASS As Boolean, ByRef Output As String)
        If Not BYPASS Then
            Select Case S_Method
                Case SignMethod.SpecialKeywordPrefix
                    If v_CmbRawEncoding = "PDF V9 Encoding" Then
                        If IsRawData Then
                            Output = CleanChars(UNITEXT(System.Text.Encoding.Unicode.GetBytes(Output)))
                        End If
                    Else
                        Output = CleanChars(Output)
                    End If
                    ' The prefix method stores the cleaned text as the first output, so
                    ' ListofOutputs must already hold an item.
                    ListofOutputs.Item(0) = Output
                Case SignMethod.KeywordThenSpString, SignMethod.KeywordThenSpChar, SignMethod.SpecialKeywordBetween
                    ' These methods clean every collected output and leave Output unchanged.
                    For X = 0 To ListofOutputs.Count - 1
                        If v_CmbRawEncoding = "PDF V9 Encoding" Then
                            If IsRawData Then
                                ListofOutputs.Item(X) = CleanChars(UNITEXT(System.Text.Encoding.Unicode.GetBytes(ListofOutputs.Item(X))))
                            End If
                        Else
                            ListofOutputs.Item(X) = CleanChars(ListofOutputs.Item(X))
                        End If
                    Next
            End Select
        End If
    End Sub

    Private Function GetDoublePrintingOutput(Upper As Integer, Output As String) As String
        Dim OutputSub() As String = Output.Split(ControlChars.Lf)
        GetDoublePrintingOutput = ""
        Select Case Upper
            Case 0 'Upper
                DoublePrintingSplitLine = Math.Ceiling((OutputSub.Length - 1) / 2)
                For A = 0 To DoublePrintingSplitLine
                    GetDoublePrintingOutput &= OutputSub(A)
                Next
            Case 1 'Lower
                For A = DoublePrintingSplitLine + 1 To OutputSub.Length - 1
                    GetDoublePrintingOutput &= OutputSub(A)
                Next
        End Select
    End Function
    ''' <summary>
    ''' Joins the array with ";" after setting the element at InsertAtPos to a space. For
    ''' {"a","b","c"} at position 1 this gives "a; ;c". The caller's array is modified too, and a
    ''' position outside the array changes nothing.
    ''' </summary>
    Private Function GetE_LINEToStr(ByVal Arr() As String, ByVal InsertAtPos As Integer) As String
        GetE_LINEToStr = ""
        For i = 0 To Arr.Length - 1
            If i = InsertAtPos Then
                Arr(i) = " "
            End If
            GetE_LINEToStr &= Arr(i)
            If i < Arr.Length - 1 Then
                GetE_LINEToStr &= ";"
            End If
        Next
    End Function

End Class
