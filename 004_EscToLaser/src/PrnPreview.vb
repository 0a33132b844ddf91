''' <summary>
''' Renders a raw printer byte stream as text pages, either sent to a printer or shown in a print
''' preview control, with an optional image and straight lines drawn on every page. SetDataToPrint
''' and SetDataToPreview load layout settings from DrawLines.ini and control codes from
''' FilePrinter.ini, split the bytes into per-page strings in StrBuild, and hook pd_PrintPage to the
''' shared PrintDocument. Each PrintPage event breaks the current page into lines and passes them to
''' PrintLine, which strips control codes, applies their font or position actions and draws the
''' rest. Fields such as printFont, topMargin, count and CurPage are shared state across these
''' calls, so the counters must be reset before every print or preview pass. The form's controls
''' edit the same layout values, and saving writes them back to DrawLines.ini.
''' </summary>
Public Class PrnPreview
    ''' <summary>
    ''' Control codes read by InitFilePrinter. Slot 0 is left empty and real entries start at 1,
    ''' which is why every matching loop counts from 1. After Sort the longest codes come first.
    ''' </summary>
    Public ControlString() As typStruct = Nothing
    ''' <summary>
    ''' One control code: Codex holds the raw character sequence to find in the data, and Action the
    ''' name that is compared in lower case to choose what happens.
    ''' </summary>
    Structure typStruct
        Dim Codex As String
        Dim Action As String
    End Structure
    ''' <summary>
    ''' One line drawn on each page, from (x1, y1) to (x2, y2), filled from the grid rows by
    ''' LoadSettings.
    ''' </summary>
    Structure ORN
        Dim x1 As Int32
        Dim y1 As Int32
        Dim x2 As Int32
        Dim y2 As Int32
        Dim Border As Int32

    End Structure
    Public GLPATH As String = ""
    ''' <summary>
    ''' Code page used in PrintLine; -1 keeps code page 737 on both sides of the text conversion.
    ''' </summary>
    Public CPG As Integer
    Public streamToPrint As Byte()
    Dim evv As System.Drawing.Printing.PrintPageEventArgs
    Dim pd As New System.Drawing.Printing.PrintDocument()
    ''' <summary>
    ''' Line counter within the current page. PrintLine uses it for the vertical position, and
    ''' pd_PrintPage resets it to 0 at each page.
    ''' </summary>
    Dim count As Integer
    ''' <summary>
    ''' Text of each page, indexed by page number, filled by the splitting loops and read back by
    ''' pd_PrintPage.
    ''' </summary>
    Dim StrBuild(100) As String
    Dim LINECNT As Integer = 0
    Dim Landscaped As Boolean = False
    Dim A3 As Boolean = False
    Dim ORNT As New List(Of ORN)
    Private printFont As System.Drawing.Font
    ''' <summary>
    ''' Page numbers are zero-based. CurPage is the page pd_PrintPage draws next and TotPages the
    ''' index of the last page, so a stream with no page break has TotPages 0 and one page.
    ''' </summary>
    Private CurPage As Single = 0
    Private TotPages As Single = 0
    Dim Fontsize As Integer = 11
    ''' <summary>
    ''' Set by the "h" action codes in PrintLine and used to size the vertical shifts of the "be",
    ''' "ee", "bp" and "ep" codes; 0 means no shift.
    ''' </summary>
    Dim LineHeight As Short
    Dim Pgnum As Integer = 0
    Dim img As String = ""
    ''' <summary>
    ''' Image rectangle: left and top position, then width and height, as passed to DrawImage.
    ''' </summary>
    Dim IX1, IY1, IX2, IY2 As Integer
    Dim FontFamilyy As String = "Courier New"
    Dim leftMargin As Single = 25
    Dim topMargin As Single = 25
    Dim extrastr As String = ""
    Dim InstalledFonts As New System.Drawing.Text.InstalledFontCollection()
    ' Get the array of FontFamily objects.
    Dim fontfamilies As FontFamily() = InstalledFonts.Families
    Public PrnName As String
    Public FntName As String
    Public FntSize As Int16
    Public TimInterval As Integer
    Public FilPath As String
    Public FilName As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after InitializeComponent().
    End Sub
    ''' <summary>
    ''' Applies the chosen language to the captions and fills the font family list with every
    ''' installed family; the parameterless constructor does neither.
    ''' </summary>
    Public Sub New(ByVal LoadGreek As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        SetLanguage(LoadGreek)
        ' Add any initialization after InitializeComponent().
        For Each FontFamily As FontFamily In fontfamilies
            CmbFontFamily.Items.Add(FontFamily.Name)
        Next
    End Sub
    ''' <summary>
    ''' Switches captions between Greek (LoadGreek True) and English; only texts change, no layout
    ''' values.
    ''' </summary>
    Public Sub SetLanguage(ByVal LoadGreek As Boolean)
        If LoadGreek = True Then
            lblMagnification.Text = "Μεγέθυνση"
            lblPage.Text = "Σελίδα"
            grpText.Text = "Κείμενο"
            lblMegethosKeimenou.Text = "Μέγεθος κειμένου"
            lblLeft.Text = "Αριστερά"
            lblUp.Text = "Επάνω"
            grpImage.Text = "Εικόνα"
            lblWidth.Text = "Πλάτος"
            lblHeight.Text = "Ύψος"

            btnRefresh.Text = "Ανανέωση"
            btnSave.Text = "Αποθήκευση"
            Me.Text = "Προεπισκόπηση"
        Else
            lblMagnification.Text = "Magnification"
            lblPage.Text = "Page"
            grpText.Text = "Text"
            lblMegethosKeimenou.Text = "Font size"
            lblLeft.Text = "Left"
            lblUp.Text = "Top"
            grpImage.Text = "Image"
            lblWidth.Text = "Width"
            lblHeight.Text = "Height"

            btnRefresh.Text = "Refresh"
            btnSave.Text = "Save"
            Me.Text = "Preview"
        End If
    End Sub
    ''' <summary>
    ''' Passes straight through to the preview control, so setting it replaces the document that
    ''' SetDataToPreview assigned.
    ''' </summary>
    Public Property Document() As System.Drawing.Printing.PrintDocument
        Get
            Return PrintPreviewControl1.Document
        End Get
        Set(ByVal Value As System.Drawing.Printing.PrintDocument)
            PrintPreviewControl1.Document = Value
        End Set
    End Property
    ''' <summary>
    ''' Prints the byte stream to the named printer. path is the folder holding both ini files and
    ''' cpgG the code page for PrintLine. LoadSettings runs before InitFilePrinter, so a left margin
    ''' stored in FilePrinter.ini overrides the one from the form.
    ''' </summary>
    Sub SetDataToPrint(ByVal PrinterName As String, ByVal data As Byte(), ByVal path As String, ByVal cpgG As Integer)
        Dim Codexc As String = ""
        Dim sss As String = ""
        count = 0
        GLPATH = path
        CPG = cpgG
        streamToPrint = data
        Dim rawtext As String = System.Text.Encoding.Default.GetString(data)
        pd.PrinterSettings.PrinterName = PrinterName
        ReadFile()

        ' Regular font at the current size. PrintLine replaces it as style codes appear, and the
        ' change persists across lines and pages because printFont is a field.
        printFont = New System.Drawing.Font(FontFamilyy, Fontsize)
        LoadSettings()
        InitFilePrinter()

        pd.DefaultPageSettings.Landscape = Landscaped
        If A3 = True Then
            ' PaperSize width and height are in hundredths of an inch, so these are 11.69 by 16.54
            ' inches for A3 and 8.27 by 11.69 for A4 below.
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A3", .Width = 1169, .Height = 1654}
        Else
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A4", .Width = 827, .Height = 1169}
        End If
        ' This counts page breaks per line. Every position of a line ending in LF is tested
        ' against every code, and each "np" occurrence adds a page. The bytes of that line have
        ' already gone into StrBuild(TotPages), so the break line ends the old page and the next
        ' byte starts the new one. StrBuild starts with slots 0 to 100 and grows with the pages.
        TotPages = 0
        ' Array.Clear sets the page strings to Nothing, and appending to Nothing in Visual Basic
        ' starts from an empty string, so text from an earlier stream does not remain.
        Array.Clear(StrBuild, 0, StrBuild.Length)
        ' UBound gives the last used index; since slot 0 is empty, j runs over exactly the real
        ' codes.
        Dim ncntrls As Integer = UBound(ControlString, 1) 'Έλεγχος με ακρίβεια στα προωθητικά
        For Each cc As Byte In streamToPrint
            StrBuild(TotPages) &= (Chr(cc))
            Codexc &= (Chr(cc))
            If (Chr(cc)) = vbLf Then
                Dim chrslen As Integer = Len(Codexc)
                For i As Integer = 1 To chrslen
                    For j As Integer = 1 To ncntrls
                        sss = Mid(Codexc, i, Len(ControlString(j).Codex))
                        If sss = ControlString(j).Codex Then
                            If LCase(ControlString(j).Action) = "np" Then
                                TotPages += 1
                                If TotPages > UBound(StrBuild) Then ReDim Preserve StrBuild(TotPages)
                            End If
                        End If
                    Next
                Next
                Codexc = ""
            End If
        Next

        ' The page spinner ranges from 0 to TotPages, matching the zero-based page numbers.
        spPage.Maximum = TotPages

        ' Counters are reset so the first PrintPage event starts at page 0, at the top.
        LINECNT = 0
        CurPage = 0
        ' Removing before adding keeps a single handler attached when this method or
        ' SetDataToPreview runs again on the same PrintDocument; a second handler would draw each
        ' page twice and advance CurPage twice.
        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' Print raises PrintPage once per page until pd_PrintPage sets HasMorePages to False.
        pd.Print()
    End Sub
    ''' <summary>
    ''' Same preparation as SetDataToPrint, but the document is handed to the preview control
    ''' instead of being printed. LoadSettings is not called here, so the image and lines come from
    ''' whatever the form last loaded.
    ''' </summary>
    Sub SetDataToPreview(ByVal PrinterName As String, ByVal data As Byte(), ByVal path As String, ByVal cpgG As Integer)
        Dim Codexc As String = Nothing
        Dim sss As String = ""
        Dim ssd As String = ""
        GLPATH = path
        CPG = cpgG
        streamToPrint = data

        ReadFile()
        printFont = New System.Drawing.Font(FontFamilyy, Fontsize)
        pd.PrinterSettings.PrinterName = PrinterName
        pd.DefaultPageSettings.Landscape = Landscaped
        If A3 = True Then
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A3", .Width = 1169, .Height = 1654}
        Else
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A4", .Width = 827, .Height = 1169}
        End If
        InitFilePrinter()

        TotPages = 0
        Array.Clear(StrBuild, 0, StrBuild.Length)
        Dim ncntrls As Integer = UBound(ControlString, 1) 'Έλεγχος με ακρίβεια στα προωθητικά
        ' Same per-line page splitting as in SetDataToPrint, with ssd playing the role Codexc has
        ' there.
        For Each cc As Byte In streamToPrint
            StrBuild(TotPages) &= (Chr(cc))
            ssd &= (Chr(cc))
            If (Chr(cc)) = vbLf Then
                Dim chrslen As Integer = Len(ssd)
                For i As Integer = 1 To chrslen
                    For j As Integer = 1 To ncntrls
                        sss = Mid(ssd, i, Len(ControlString(j).Codex))

                        If sss = ControlString(j).Codex Then
                            If LCase(ControlString(j).Action) = "np" Then
                                TotPages += 1
                                If TotPages > UBound(StrBuild) Then ReDim Preserve StrBuild(TotPages)
                            End If
                        End If
                    Next
                Next
                ssd = ""
            End If
        Next

        spPage.Maximum = TotPages

        LINECNT = 0
        CurPage = 0
        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' Assigning the document makes the preview control generate its pages by running
        ' pd_PrintPage from page 0.
        PrintPreviewControl1.Document = pd
    End Sub
    ''' <summary>
    ''' Re-renders the preview from the page texts already split by SetDataToPreview. The counters
    ''' must be reset first because pd_PrintPage continues from CurPage and count.
    ''' </summary>
    Public Sub PreviewData()
        count = 0
        LINECNT = 0
        CurPage = 0
        PrintPreviewControl1.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Draws one page: the image, then the lines, then each text line of StrBuild(CurPage). Lines
    ''' end at LF, which is removed before PrintLine. Afterwards CurPage is advanced so the next
    ''' event draws the next page.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim leftMarginw As Single = 0
        Dim bottomMargin As Single = topMargin + 65 * printFont.GetHeight(ev.Graphics)
        Dim RightMargink As Single = leftMargin + ev.MarginBounds.Width + 160
        Dim StrBuildLine As String = Nothing
        ' The image is loaded from disk on every page and released by Using right after drawing; a
        ' missing file is skipped without error.
        If img <> "" Then
            If System.IO.File.Exists(img) = True Then
                Using Img2 As System.Drawing.Image = System.Drawing.Image.FromFile(img)
                ev.Graphics.DrawImage(Img2, IX1, IY1, IX2, IY2)
                End Using
            End If
        End If
        For Each OR1 As ORN In ORNT
            ev.Graphics.DrawLine(System.Drawing.Pens.Black, OR1.x1, OR1.y1, OR1.x2, OR1.y2)
        Next
        StrBuildLine = ""
        ' count restarts at 0 so the first line of each page is drawn at topMargin.
        count = 0
        For i As Int32 = 0 To Len(StrBuild(CurPage)) - 1
            StrBuildLine &= StrBuild(CurPage).Substring(i, 1)
            If StrBuild(CurPage).Substring(i, 1) = vbLf Then
                LINECNT += 1
                StrBuildLine = StrBuildLine.Substring(0, Len(StrBuildLine) - 1)
                PrintLine(StrBuildLine, ev)
                StrBuildLine = ""
            End If
        Next

        ' With TotPages 2, pages 0, 1 and 2 are drawn: on page 2 CurPage equals TotPages and
        ' HasMorePages becomes False.
        If CurPage < TotPages Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

        CurPage += 1
        ' Text after the last LF of the page, with no line ending, is still drawn below the lines
        ' already printed.
        If StrBuildLine <> "" Then
            PrintLine(StrBuildLine, ev)
            StrBuildLine = ""
        End If
        evv = ev
    End Sub
    ''' <summary>
    ''' Draws one text line. Each position of txt is tested against the codes in order, and the
    ''' first match is skipped over with its action applied. Characters matching no code are
    ''' collected in sstr. Because Sort puts longer codes first, a code that begins with a shorter
    ''' one is matched whole. txt is ByRef, so the tab expansion also changes the caller's string.
    ''' </summary>
    Sub PrintLine(ByRef txt As String, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim sss As String
        Dim s As Boolean 'skip character
        Dim i As Integer 'control
        Dim j As Integer 'fileptr

        Dim sstr As String
        ' Text is turned into bytes with the CPG code page and read back as code page 737. With
        ' CPG -1, the same encoding is used both ways.
        Dim codepage737 As System.Text.Encoding = System.Text.Encoding.GetEncoding(737)
        Dim codepageW As System.Text.Encoding = System.Text.Encoding.GetEncoding(737)
        Dim y As Single = 0

        s = False
        i = 0
        j = 0
        sstr = ""
        ' Each tab becomes a fixed eight spaces, not a jump to a tab stop.
        txt = txt.Replace(vbTab, "        ")
        If CPG <> -1 Then
            codepageW = System.Text.Encoding.GetEncoding(CPG)
        End If

        Dim ncntrls As Integer = UBound(ControlString, 1) 'Έλεγχος με ακρίβεια στα προωθητικά
        For j = 1 To Len(txt)
            s = True
            For i = 1 To ncntrls
                sss = Mid(txt, j, Len(ControlString(i).Codex))
                If sss = ControlString(i).Codex Then
                    ' Moves j to the code's last character, so the For step lands on the character
                    ' after the code. Example: a 3-character code found at j = 5 sets j to 7, and
                    ' the next test starts at 8.
                    j += Len(ControlString(i).Codex) - 1
                    Select Case LCase(ControlString(i).Action)
                        Case "np"
                            ' A page break code inside a line pushes the next drawn line down one
                            ' extra line position.
                            count += 1
                            extrastr = ""
                        Case "tb"
                            extrastr = ""
                        Case "bb"
                            ' Each style code builds a new font with only that style, so a later
                            ' style replaces an earlier one instead of combining with it; the "e"
                            ' codes return to Regular.
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Bold)
                        Case "eb"
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Regular)
                        Case "bi"
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Italic)
                        Case "ei"
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Regular)
                        Case "bu"
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Underline)
                        Case "eu"
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize, System.Drawing.FontStyle.Regular)
                        Case "be"
                            ' Shifts later text by 1440 / (LineHeight * 2); with LineHeight 6 that
                            ' is 120. "be" and "ep" move text up, "ee" and "bp" move it down. The
                            ' shift stays in topMargin for all later lines and pages until the top
                            ' spinner sets topMargin again.
                            If LineHeight <> 0 Then topMargin -= (1440 / (LineHeight * 2))
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize - 2)
                        Case "ee"
                            If LineHeight <> 0 Then topMargin += (1440 / (LineHeight * 2))
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize - 2)
                        Case "bp"
                            If LineHeight <> 0 Then topMargin += (1440 / (LineHeight * 2))
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize - 2)

                        Case "ep"
                            If LineHeight <> 0 Then topMargin -= (1440 / (LineHeight * 2))
                            printFont = New System.Drawing.Font(FontFamilyy, Fontsize - 2)

                        ' "h2" stores 12 and "h1" stores -1; the negative value reverses the shift
                        ' direction, since 1440 / -2 gives -720.
                        Case "h6"
                            LineHeight = 6
                        Case "h8"
                            LineHeight = 8
                        Case "h2"
                            LineHeight = 12
                        Case "h4"
                            LineHeight = 4
                        Case "h3"
                            LineHeight = 3
                        Case "h1"
                            LineHeight = -1
                        Case Else
                            ' A numeric action resets the font to Regular at Fontsize.
                            If IsNumeric(ControlString(i).Action) Then
                                printFont = New System.Drawing.Font(FontFamilyy, Fontsize)
                            End If
                    End Select
                    ' s = False keeps the code's characters out of sstr, and Exit For ends the
                    ' code search at this position.
                    s = False
                    i = 0
                    Exit For
                End If
            Next
            If s = True Then
                sstr &= Mid(txt, j, 1)
            End If
        Next
        ' Draw the content.
        If (sstr <> "") Then
            ' Example: topMargin 25, font height 18 and count 3 give y = 25 + 54 = 79.
            y = topMargin + (count * printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(codepage737.GetString(codepageW.GetBytes(sstr)), printFont, System.Drawing.Brushes.Black, leftMargin, y, New System.Drawing.StringFormat())
            extrastr = ""
        End If
        count += 1
    End Sub
    ''' <summary>
    ''' Reads FilePrinter.ini from GLPATH when present: seven fixed fields in order (printer name,
    ''' font name, font size, interval, left margin, file path, file name), then one control code
    ''' for each further non-empty field. Without the file, ControlString and these fields keep
    ''' their previous values.
    ''' </summary>
    Public Sub InitFilePrinter()
        Dim fnum As Short
        Dim TempString As String = ""
        If System.IO.File.Exists(GLPATH & "\FilePrinter.ini") Then
            fnum = FreeFile()
            FileOpen(fnum, GLPATH & "\FilePrinter.ini", OpenMode.Input)
            Input(fnum, PrnName)
            Input(fnum, FntName)
            Input(fnum, FntSize)
            Input(fnum, TimInterval)
            Input(fnum, leftMargin)
            Input(fnum, FilPath)
            Input(fnum, FilName)

            ' Resets the array to the empty slot 0 alone, so codes from an earlier read are
            ' dropped and real entries start at 1.
            ReDim ControlString(0)
            While Not EOF(fnum)
                Input(fnum, TempString)
                If Len(TempString) <> 0 Then
                    ReDim Preserve ControlString(UBound(ControlString) + 1)
                    ControlString(UBound(ControlString)) = ReadCS(TempString)
                End If
            End While
            FileClose(fnum)
            ' Longest codes first, which the first-match search in PrintLine relies on.
            Sort(ControlString)
        End If
    End Sub
    ''' <summary>
    ''' Parses one entry. The first three characters, trimmed, are the action, and each following
    ''' group of three digits from position 4 is a decimal character number. Example: "bb 065066"
    ''' gives Action "bb" and Codex "AB".
    ''' </summary>
    Function ReadCS(ByRef Temp As String) As typStruct
        Dim i, len1 As Int16
        Dim C1 As New typStruct()
        C1.Action = Trim(Temp.Substring(0, 3))
        C1.Codex = ""
        len1 = Len(Temp)
        For i = 4 To len1 Step 3
            C1.Codex &= (Chr(Val(Mid(Temp, i, 3))))
        Next
        Return C1
    End Function
    ''' <summary>
    ''' Exchange sort of Arr(1) to Arr(UBound) by Codex length, longest first; slot 0 is left in
    ''' place. Example: codes of length 1, 3 and 2 end up ordered 3, 2, 1.
    ''' </summary>
    Public Sub Sort(ByRef Arr() As typStruct)
        Dim i, j, k, T1 As Int16
        Dim Tmp As typStruct
        i = 1
        j = UBound(Arr)
        ' j is below 0 only for an empty array; with slot 0 alone, j is 0 and the loops run zero
        ' times.
        If j < 0 Then
            Exit Sub
        End If
        For k = i To j - 1
            For T1 = k + 1 To j
                If Len(Arr(k).Codex) < Len(Arr(T1).Codex) Then
                    Tmp = Arr(k)
                    Arr(k) = Arr(T1)
                    Arr(T1) = Tmp
                End If
            Next
        Next
    End Sub



    ''' <summary>
    ''' Loads the saved layout and renders the preview once when the form opens; btnRefresh_Click
    ''' reads the file again.
    ''' </summary>
    Private Sub PrnPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadFile()
        btnRefresh_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies the grid rows into ORNT, and the image path and rectangle from the text boxes, so
    ''' page drawing uses the form's current values. a1 is a structure, so each Add stores its own
    ''' copy even though a1 is reused.
    ''' </summary>
    Private Sub LoadSettings()
        Dim a1 As New ORN
        ORNT.Clear()


        For i As Integer = 0 To DataGridView1.RowCount - 1
            a1.x1 = Val(DataGridView1.Rows(i).Cells(0).Value)
            a1.y1 = Val(DataGridView1.Rows(i).Cells(1).Value)
            a1.x2 = Val(DataGridView1.Rows(i).Cells(2).Value)
            a1.y2 = Val(DataGridView1.Rows(i).Cells(3).Value)
            ORNT.Add(a1)
        Next
        img = TextBox1.Text
        IX1 = Val(XX1.Text)
        IY1 = Val(YY1.Text)
        IX2 = Val(XX2.Text)
        IY2 = Val(YY2.Text)
    End Sub


    ''' <summary>
    ''' Loads DrawLines.ini. The first record holds eleven comma-separated fields: image x, y,
    ''' width, height, image path, font size, left, top, landscape flag, A3 flag and font family.
    ''' Each further record holds one line's x1, y1, x2 and y2 for the grid. If the file is missing,
    ''' defaults go into the controls and are saved at once through Button2_Click, which creates the
    ''' file.
    ''' </summary>
    Private Sub ReadFile()
        Dim fnum As Short
        Dim TempString As String = ""
        Dim TempStringArr(9) As String
        Dim counter As Int32 = 0
        If System.IO.File.Exists(GLPATH & "\DrawLines.ini") Then
            fnum = FreeFile()
            FileOpen(fnum, GLPATH & "\DrawLines.ini", OpenMode.Input)
            Input(fnum, TempString)
            ' The whole record comes back as one string because Button2_Click wrote it quoted, so
            ' Split has to break it at the commas.
            TempStringArr = TempString.Split(",")
            IX1 = Val(TempStringArr(0))
            IY1 = Val(TempStringArr(1))
            IX2 = Val(TempStringArr(2))
            IY2 = Val(TempStringArr(3))
            img = TempStringArr(4)

            Fontsize = Val(TempStringArr(5))
            spFontSize.Text = Fontsize
            spLeft.Text = Val(TempStringArr(6))
            spTop.Text = Val(TempStringArr(7))
            ' Only a flag of 1 changes the setting; any other value leaves it as it was.
            If Val(TempStringArr(8)) = 1 Then
                Landscaped = True
            End If
            LandScapechk.Checked = Landscaped
            If Val(TempStringArr(9)) = 1 Then
                A3 = True
            End If
            chkA3.Checked = A3
            FontFamilyy = TempStringArr(10)
            CmbFontFamily.Text = FontFamilyy
            DataGridView1.Rows.Clear()
            While Not EOF(fnum)
                Input(fnum, TempString)
                If Len(TempString) <> 0 Then
                    TempStringArr = TempString.Split(",")
                    DataGridView1.Rows.Add()
                    DataGridView1.Rows(counter).Cells(0).Value = TempStringArr(0)
                    DataGridView1.Rows(counter).Cells(1).Value = TempStringArr(1)
                    DataGridView1.Rows(counter).Cells(2).Value = TempStringArr(2)
                    DataGridView1.Rows(counter).Cells(3).Value = TempStringArr(3)
                    counter += 1
                End If
            End While
            FileClose(fnum)
        Else
            XX1.Text = 0
            YY1.Text = 0
            XX2.Text = 0
            YY2.Text = 0
            spFontSize.Text = 7
            spLeft.Text = 25
            spTop.Text = 25
            Landscaped = False
            A3 = False
            ' Writes the defaults now in the controls to a new DrawLines.ini.
            Button2_Click(0, Nothing)
        End If
        ' Runs in both branches, so the boxes always show the image values held in the fields.
        XX1.Text = IX1
        YY1.Text = IY1
        XX2.Text = IX2
        YY2.Text = IY2
        TextBox1.Text = img
    End Sub

    ''' <summary>
    ''' Saves the form to DrawLines.ini in the layout ReadFile expects, overwriting the file. Write
    ''' encloses each string in quotes, so every record, commas included, is read back as one field.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim fnum As Short
        Dim TempString As String = ""
        Dim L As String = "0"
        Dim A As String = "0"
        If Landscaped = True Then
            L = "1"
        End If
        If A3 = True Then
            A = "1"
        End If
        fnum = FreeFile()
        FileOpen(fnum, GLPATH & "\DrawLines.ini", OpenMode.Output)

        ' The field order here must match indexes 0 to 10 in ReadFile.
        TempString = XX1.Text & "," & YY1.Text & "," & XX2.Text & "," & YY2.Text & "," & TextBox1.Text & "," & spFontSize.Value & "," & spLeft.Value & "," & spTop.Value & "," & L & "," & A & "," & CmbFontFamily.Text
        Write(fnum, TempString)
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Rows with any empty cell, such as the grid's new-row placeholder, are not saved.
            If (DataGridView1.Rows(i).Cells(0).Value IsNot Nothing AndAlso
            DataGridView1.Rows(i).Cells(1).Value IsNot Nothing AndAlso
            DataGridView1.Rows(i).Cells(2).Value IsNot Nothing AndAlso
            DataGridView1.Rows(i).Cells(3).Value IsNot Nothing) Then
                TempString = DataGridView1.Rows(i).Cells(0).Value & "," & DataGridView1.Rows(i).Cells(1).Value & "," & DataGridView1.Rows(i).Cells(2).Value & "," & DataGridView1.Rows(i).Cells(3).Value
                Write(fnum, TempString)
            End If
        Next
        FileClose(fnum)
    End Sub

    ''' <summary>
    ''' The text is a percentage: "150" gives a zoom of 1.5. Non-numeric or non-positive text is
    ''' ignored.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZoom.TextChanged
        If IsNumeric(sender.text) AndAlso Val(sender.text) > 0 Then
            PrintPreviewControl1.Zoom = sender.text / 100
        End If
    End Sub

    ''' <summary>
    ''' The chosen path only takes effect after LoadSettings copies TextBox1 into img.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        OpenFileDialog1.DefaultExt = ".jpg"
        OpenFileDialog1.InitialDirectory = "\"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Keeps the grid filling the space above Panel1.
    ''' </summary>
    Private Sub PrnPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        DataGridView1.Height = Panel1.Top
    End Sub

    Private Sub PrnPreview_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub

    ''' <summary>
    ''' Fontsize only affects drawing once a new printFont is built, as btnRefresh_Click does.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spFontSize.ValueChanged
        Fontsize = Val(spFontSize.Text)
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spLeft.ValueChanged
        leftMargin = Val(spLeft.Text)
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spTop.ValueChanged
        ' Also clears any shift that the "be", "ee", "bp" or "ep" codes left in topMargin.
        topMargin = Val(spTop.Text)
    End Sub



    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spPage.ValueChanged, spFontSize.ValueChanged
        ' Shows the chosen zero-based page first in the preview; it also runs when the font size
        ' changes.
        PrintPreviewControl1.StartPage = Convert.ToInt32(spPage.Value)
    End Sub

    ''' <summary>
    ''' Reloads the saved settings, applies paper and font, copies the image and lines from the form
    ''' and re-renders. When DrawLines.ini exists, its values replace unsaved edits in the controls,
    ''' so changes must be saved first to survive a refresh.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReadFile()
        pd.DefaultPageSettings.Landscape = Landscaped
        If A3 = True Then
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A3", .Width = 1169, .Height = 1654}
        Else
            pd.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize() With {.PaperName = "A4", .Width = 827, .Height = 1169}
        End If
        printFont = New System.Drawing.Font(FontFamilyy, Fontsize)
        LoadSettings()
        PreviewData()
    End Sub

    Private Sub LandScapechk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandScapechk.CheckedChanged
        ' Read the next time paper settings are applied by a print, preview or refresh.
        Landscaped = LandScapechk.Checked

    End Sub

    Private Sub chkA3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkA3.CheckedChanged
        A3 = chkA3.Checked
    End Sub

    Private Sub cmbZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbZoom.SelectedIndexChanged

    End Sub

    Private Sub CmbFontFamily_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFontFamily.SelectedIndexChanged
        FontFamilyy = CmbFontFamily.Text
    End Sub
End Class
