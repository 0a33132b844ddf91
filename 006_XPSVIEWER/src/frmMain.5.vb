' Builds, prints and previews signed invoice output for the main form. Signature text is either
' spliced into the page markup of an unpacked XPS package or drawn onto a PDF through PDFTech. In
' the roll-paper case, certain Clip attributes are also stripped from the XPS markup so the added
' text is not cut off. PrintTextFiles finds the pair of text files for the selected signature (the
' _a body and the _b signature) and hands them to PrintGraphic, which feeds each through the
' shared streamToPrint reader that pd_PrintPage consumes page by page. Port printing instead
' copies files to a port with cmd TYPE via ExecuteCommand, whose returned error text doubles as
' the success test.
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing
Imports PDFTech
Imports System.Security.Principal
Imports DevExpress.XtraGrid.Views.Base
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Xml
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Signature Injection"
    ' Injects the signature to the document.
    Private Sub InjectSignatureV2(ByVal FixedPage As String, ByVal GlyphToInsert As String, ByVal Rollo As Boolean, ByRef Xd As XDocument, ByVal AtPage As Integer, ByVal Copies As Integer, ByVal CurrentCopy As Integer)
        ' FixedPage holds the page markup as text and gets GlyphToInsert spliced in before its
        ' closing tag. The result is written back over the highest-numbered page, or over AtPage
        ' when every page is signed. Xd is only read, through RolloParse. The markup must contain
        ' "</FixedPage>", otherwise IndexOf yields -1 and Insert throws.
        Dim Coord As Integer
        Dim NumOfPages As Integer
        Dim IsLast As Boolean
        Dim TempS As String
        Dim DI As DirectoryInfo
        Dim CuttingStrings As List(Of String)
        If Rollo Then
            ' Here it also puts the signature at the right
            ' following in such format:
            ' Year: xxxx
            ' Month: xx
            ' Day: xx
            ' Time: xx:xx:xx:xx
            ' Serial Number: szzzzzzzzzzzzzzz
            ' TaxId Number: nnnnnnnnn
            ' TaxId Branch: nnnnn
            ' Z: nnnn
            ' Regno: nnnnn
            ' However, because the XPS is prepared to fit pages to the
            ' dimensions of the available paper in the ROLLO machines
            ' we can't just put it anywhere into the page of the document.
            ' It will cut it off. Therefore, we have to find an empty
            ' space for it. As in every invoice fixed by us, that is the
            ' top-right space, we have to cut that space now from the page.
            ' We do that with an underrated, but powerful device: we use
            ' another Clip property which moves every object inside it's
            ' boundaries to the left, therewith cutting anything to the
            ' right of the cutting mark.
            ' This clip mark has always x="n" where n < 0 and 0 < y < 7
            Coord = FixedPage.IndexOf("</Canvas>" & vbCrLf & "</FixedPage>")
            ' The glyph goes inside the last Canvas when that Canvas closes right before the page
            ' ends; otherwise it goes just before the page's closing tag.
            If Coord = -1 Then
                Coord = FixedPage.IndexOf("</FixedPage>")
            End If
            FixedPage = FixedPage.Insert(Coord, GlyphToInsert)

            ' Each returned string is a whole Clip="..." attribute, so removing it from the text
            ' drops that clipping region from every element carrying the identical attribute text.
            CuttingStrings = RolloParse(Xd)

            For i As Integer = 0 To CuttingStrings.Count - 1
                FixedPage = FixedPage.Replace(CuttingStrings(i), "")
            Next
        Else

            ' No Clip attributes are removed in this branch; the glyph simply becomes the last
            ' content of the page.
            Coord = FixedPage.IndexOf("</FixedPage>")
            FixedPage = FixedPage.Insert(Coord, GlyphToInsert)

        End If

        ' Check where the document ends. We will insert the
        ' signature there
        NumOfPages = 0
        IsLast = False
        TempS = ""
        ' Pages sit under the settings path, then tmp\<Parastatiko>\Documents\1\Pages, one entry
        ' per page named N.fpage.
        DI = New DirectoryInfo(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\Documents\1\Pages")

        ' Page entries can be folders as well as files, so both are scanned for the largest N;
        ' e.g. files 1.fpage, 2.fpage and a folder 3.fpage give 3. A name whose stem is not a
        ' number makes CDbl throw.
        For Each dir As DirectoryInfo In (DI.GetDirectories("*.fpage"))
            If CDbl(dir.Name.Replace(".fpage", "")) > NumOfPages Then
                NumOfPages = dir.Name.Replace(".fpage", "")
            End If
        Next

        For Each fil As FileInfo In (DI.GetFiles("*.fpage"))
            If CDbl(fil.Name.Replace(".fpage", "")) > NumOfPages Then
                NumOfPages = fil.Name.Replace(".fpage", "")
            Else

            End If
        Next

        ' SignDocument keeps the last page found above; SignEveryPage targets the page the caller
        ' passes in AtPage.
        Select Case S_Method
            Case SignMethod.SignDocument
                NumOfPages = NumOfPages
            Case SignMethod.SignEveryPage
                NumOfPages = AtPage
        End Select

        ' Check if the file exists when we have fixed the pdf problem
        If File.Exists(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\Documents\1\Pages\" & NumOfPages & ".fpage") = True Then
            ' When the page is a single file, its whole content is replaced by the edited markup.
            File.WriteAllText(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\Documents\1\Pages\" & NumOfPages & ".fpage", FixedPage)
        Else
            ' here we have a problem with the pdf so we need to fix it
            DI = New DirectoryInfo(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\Documents\1\Pages\" & NumOfPages & ".fpage")
            ' When N.fpage is a folder, the edited markup is written into one of its .piece files
            ' instead.
            Dim LastPiece As String = ""
            ' The chosen piece is the one whose name contains "[k].piece", with k two less than
            ' the folder's file count; with four files that is "[2].piece". If no name matches,
            ' nothing is written.
            Dim LastPieceIndex As Integer = DI.GetFiles().Count - 1
            For Each Piece As FileInfo In DI.GetFiles("*.piece")
                If Piece.Name.Contains("[" & LastPieceIndex - 1 & "].piece") Then
                    File.WriteAllText(Piece.FullName, FixedPage)
                    Exit For
                End If
            Next
        End If

    End Sub

    ' Parses the E-invoice xml structure and returns a collection of strings that are
    ' to be replaced from the "FixedPage.Content" file.
    Private Function RolloParse(Xd As XDocument) As List(Of String)

        ' Two independent queries over every descendant element collect Clip attributes: those on
        ' elements with a negative OriginX, and those with OriginY at most 7. An element meeting
        ' both tests contributes the same string twice, which is harmless because the second
        ' Replace finds nothing.
        Dim StrBuffer As New List(Of String)
        Dim CC = From c As XElement In Xd.Descendants
                 Where c.Attribute(Clip) IsNot Nothing
                 Where c.Attribute(OriginX) IsNot Nothing AndAlso c.Attribute(OriginX).Value < 0
                 Select New With {.Clip = c.Attribute(Clip)}

        ' The query runs lazily here, so an OriginX value that cannot be converted throws during
        ' enumeration. The catch keeps whatever was added before the failure and moves on to the
        ' second query.
        Try
            For Each O In CC
                StrBuffer.Add($"Clip={Chr(34)}{O.Clip.Value}{Chr(34)}")
            Next

        Catch ex As Exception

        End Try


        ' Val reads the leading number of the attribute text, so "5.2" gives 5.2 and text with no
        ' leading digits gives 0, which also passes the <= 7 test.
        Dim CC1 = From c As XElement In Xd.Descendants
                  Where c.Attribute(Clip) IsNot Nothing
                  Where c.Attribute(OriginY) IsNot Nothing AndAlso Val(c.Attribute(OriginY).Value) <= 7
                  Select New With {.Clip = c.Attribute(Clip)}

        Try
            For Each O In CC1
                StrBuffer.Add($"Clip={Chr(34)}{O.Clip.Value}{Chr(34)}")
            Next

        Catch ex As Exception

        End Try

        ' The list may be empty, in which case the caller removes nothing.
        Return StrBuffer
    End Function
#End Region


#Region "File management"
    ' Reads the file to print with the encoding of the selected signature
    Private Sub GetInputFile(ByRef InputFile As String)

        ' Code page 737 is used only for the exact text "OEM 737"; any other value, including an
        ' empty one, falls to 1253. The result goes back through the ByRef argument.
        If Filez.SelSig.RawEncoding = "OEM 737" Then
            InputFile = I_FILE.ReadFile(FileToPrint, 737)
        Else
            InputFile = I_FILE.ReadFile(FileToPrint, 1253)
        End If
    End Sub

    ' Gets the white space to align the signature to the print media
    Private Function GetSignatureOffset() As String
        ' The loop runs from 0 to the spinner value inclusive, so it yields one more line break
        ' than the value: 0 gives one CRLF, 3 gives four, and a negative value gives none.
        Dim Rtrn As String
        Dim tmp As Integer
        Rtrn = ""
        tmp = Convert.ToInt32(spSignatureOffset.Value)
        For i As Integer = 0 To tmp
            Rtrn &= vbCrLf
        Next
        Return Rtrn
    End Function

#End Region

    ' Injects the signature to the PDF file!
    Private Sub InjectSignaturePDF(InputFile As String, OutputFile As String, SelSig As Filez.SignatureD)


        ' LandOrientation is the text angle in degrees: 0 for the normal footer layout, 90 when
        ' the rotate checkbox is ticked.
        Dim LandOrientation As Double = 0


        ' InputFile is the template the new PDF is built on. The margins put the writing start at
        ' x 20 and at y equal to the signature's configured position.
        Dim O As New PDFTech.PDFCreationOptions
        ' Lines are split on carriage return only; a following line feed stays at the start of the
        ' next piece and is removed by Trim below.
        Dim A() As String = SelSig.Ypografi.Split(Chr(13))
        Dim CurrentX As Integer = 20
        Dim CurrentY As Integer = SelSig.SignPosition
        Dim LineSpacing As Integer = 4
        O.TemplateFileName = InputFile
        O.SetMargin(CurrentX, CurrentY, 0, 0)
        Dim P1 As New PDFTech.PDFDocument(OutputFile, O)
        DirectCast(P1.CurrentPage.Body, PDFTech.Canvas).SetActiveFont("verdana", Nothing, SelSig.SignSize)
        Dim P2 As PDFTech.PDFPage = P1.Pages(0)

        If chkSigLandOrientation.Checked = True Then
            LandOrientation = 90
        End If
        If LandOrientation = 0 Then

            Dim Footer As String
            Footer = "Fiscal Invoice Reprinted on " & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & " @ " & Date.Now.Hour & ":" & Date.Now.Minute & "Hrs"
            ' The seven leading line breaks push the footer and signature down from the top
            ' margin. The timestamp parts are unpadded, so five past nine reads "9:5".
            DirectCast(P1.CurrentPage.Body, PDFTech.Canvas).AddText(vbCrLf.ToString & vbCrLf.ToString & vbCrLf.ToString & vbCrLf.ToString & vbCrLf.ToString & vbCrLf.ToString & vbCrLf.ToString & Footer & vbCrLf.ToString & SelSig.Ypografi)
        Else

            ' Rotated text is laid out in columns: each line goes at the current X, and X then
            ' grows by font size plus 4, so size 8 gives columns at 20, 32 and 44 while Y stays
            ' fixed.
            For Each J As String In A

                J = J.Trim

                DirectCast(P1.CurrentPage.Body, PDFTech.Canvas).TextOut(CurrentX, CurrentY, LandOrientation, J)
                CurrentX += SelSig.SignSize + LineSpacing

            Next
        End If

        ' Nothing reaches OutputFile until Save runs.
        P1.Save()

    End Sub

#Region "Printing"


    ' Finds the files of the selected signature and prints them if asked
    Private Function PrintTextFiles(Bypass As Boolean, DoPrint As Boolean) As Filez.FilesToPrint

        ' Three places are tried in order: the date folder under the signature's serial number,
        ' the Parastatiko path as a plain file, and the Z folder. Only the first and third search
        ' for files and can print; the second just pairs the file with its .sg companion.
        Dim Rtrn As New Filez.FilesToPrint

        Dim Raw As New Filez.SignatureSplit
        Raw = Filez.SplitSelectedSignature(Filez.SelSig)
        Dim Dir As String = I_STRING.ATs(My.Settings.txtYpografes) & I_STRING.ATs(Raw.SerialNumber) & I_STRING.ATs(Filez.GetDatePart(Raw))
        Dim NewDir As String
        ' An empty Z is set to "0" on the shared selected signature itself, so later readers see
        ' "0" too. Z "7" yields the folder name "Z-0007", and a non-numeric Z makes Integer.Parse
        ' throw.
        If Filez.SelSig.Z = "" Then Filez.SelSig.Z = "0"
        NewDir = I_STRING.ATs(My.Settings.txtYpografes) & I_STRING.ATs(Raw.SerialNumber) & "Z-" & Integer.Parse(Filez.SelSig.Z).ToString("0000")

        If Directory.Exists(Dir) Then
            ' A match is a _b.txt whose full text, read with code page 1253, equals the selected
            ' signature exactly; the body file is its _a.txt sibling.
            Dim F() As String = Directory.GetFiles(Dir, "*_b.txt")
            For i As Integer = 0 To F.Length - 1
                If I_FILE.ReadFile(F(i), 1253) = Filez.SelSig.Ypografi Then
                    Rtrn.BFile = F(i)
                    Rtrn.Afile = F(i).Replace("_b.txt", "_a.txt")
                    If Rtrn.Afile.EndsWith(".pdf.xps") = True Then
                        Rtrn.Afile = Rtrn.Afile.Replace(".pdf.xps", PDF_Extension)
                    End If
                    ' For non-PDF invoices, unless Bypass is set, the body is taken from the spool
                    ' copy named "Un" & Parastatiko & XPS_Extension instead of the _a.txt file.
                    If IsPdf = False Then
                        If Bypass = False Then
                            Rtrn.Afile = I_STRING.ATs(My.Settings.txtSpoolPath) & "Un" & Filez.SelSig.Parastatiko & XPS_Extension
                        End If
                    End If
                    Exit For
                End If
            Next
            ' If no file matched, Rtrn is printed and returned with the fields it was created
            ' with.
            If DoPrint = True Then
                PrintGraphic(Rtrn, PrintDialog1.PrinterSettings.PrinterName, Bypass)
            End If
            Return Rtrn
        ElseIf File.Exists(Filez.SelSig.Parastatiko) Then
            Rtrn.Afile = Filez.SelSig.Parastatiko
            ' The signature file is the invoice path with TXT_Extention replaced by ".sg".
            Rtrn.BFile = Filez.SelSig.Parastatiko.Replace(TXT_Extention, ".sg")
            Return Rtrn

        ElseIf Directory.Exists(NewDir) Then
            Dim F() As String = Directory.GetFiles(NewDir, "*_b.txt")
            For i As Integer = 0 To F.Length - 1
                If I_FILE.ReadFile(F(i), 1253) = Filez.SelSig.Ypografi Then
                    Rtrn.BFile = F(i)
                    Rtrn.Afile = F(i).Replace("_b.txt", "_a.txt")
                    If Rtrn.Afile.EndsWith(".pdf.xps") = True Then
                        Rtrn.Afile = Rtrn.Afile.Replace(".pdf.xps", PDF_Extension)
                    End If
                    If IsPdf = False Then
                        If Bypass = False Then
                            Rtrn.Afile = I_STRING.ATs(My.Settings.txtSpoolPath) & "Un" & Filez.SelSig.Parastatiko & XPS_Extension
                        End If
                    End If
                    Exit For
                End If
            Next
            If DoPrint = True Then
                PrintGraphic(Rtrn, PrintDialog1.PrinterSettings.PrinterName, Bypass)
            End If
            Return Rtrn
        Else
            ' Nothing is returned only from this branch, after the user has been shown the Z
            ' folder path that was not found.
            If IsGreekLanguage = True Then
                XtraMessageBox.Show("Η διαδρομή δίσκου " & NewDir & " δεν είναι έγκυρη.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The path " & NewDir & " is not valid.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Prints the body file and then the signature file as two separate print jobs, decoding both
    ''' with 737 when Is737 is set and 1253 otherwise. pd_PrintPage reads the shared streamToPrint
    ''' field, so the reader must be assigned before Print and closed after it. An error in either
    ''' job skips the rest and shows its message.
    ''' </summary>
    Private Sub PrintRaw(P As Filez.FilesToPrint, PrinterName As String)
        Try
            For t As Integer = 0 To 1
                Dim T_A As String = ""
                If t = 0 Then
                    T_A = P.Afile
                Else
                    T_A = P.BFile
                End If
                If Is737 = True Then
                    streamToPrint = New StreamReader(T_A, System.Text.Encoding.GetEncoding(737))
                Else
                    streamToPrint = New StreamReader(T_A, System.Text.Encoding.GetEncoding(1253))
                End If

                Try
                    ' Impersonating a zero token reverts the thread to the process account for the
                    ' job and restores the previous identity when the Using block ends.
                    Using WindowsIdentity.Impersonate(IntPtr.Zero)
                        printFont = New Font("Arial", 10)
                        Dim pd = New System.Drawing.Printing.PrintDocument()
                        pd.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
                        ' A new PrintDocument per file means each handler registration lives only
                        ' for that one job.
                        AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage
                        pd.PrinterSettings.PrinterName = PrinterName
                        pd.Print()
                    End Using
                Finally
                    streamToPrint.Close()
                End Try
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The body file is copied raw to the port first. The signature, cut into the number of lines
    ''' chosen in the combo, is then written to tmp.txt beside the executable and copied after it.
    ''' The combo text is converted to an Integer on the call, and error text from either copy is
    ''' not checked here.
    ''' </summary>
    Private Sub PrintFullRaw(P As Filez.FilesToPrint, Port As String)
        ' We print the first part of the file
        ExecuteCommand("TYPE " & QuoteCommandArgument(P.Afile) & " > " & QuoteCommandArgument(Port), True)
        ' Now we print the signature appropriately split!
        WriteTextFile(Application.StartupPath & "\tmp.txt", SplitSignature(I_FILE.ReadFile(P.BFile, 1253), cmbSignatureLines.Text))
        ExecuteCommand("TYPE " & QuoteCommandArgument(Application.StartupPath & "\tmp.txt") & " > " & QuoteCommandArgument(Port), True)
        If File.Exists(Application.StartupPath & "\tmp.txt") Then
            File.Delete(Application.StartupPath & "\tmp.txt")
        End If
    End Sub
    Private Sub PrintFullRaw(Filename As String, Port As String)
        Dim tmp As String = ExecuteCommand("TYPE " & QuoteCommandArgument(Filename) & " > " & QuoteCommandArgument(Port), True)

        ' The selected signature follows only when copying the file produced no error text;
        ' otherwise that text is shown and nothing more is sent.
        If tmp = "" Then
            ' Now we print the signature appropriately split!
            WriteTextFile(Application.StartupPath & "\tmp.txt", SplitSignature(Filez.SelSig.Ypografi, cmbSignatureLines.Text))
            ExecuteCommand("TYPE " & QuoteCommandArgument(Application.StartupPath & "\tmp.txt") & " > " & QuoteCommandArgument(Port), True)
            If File.Exists(Application.StartupPath & "\tmp.txt") Then
                File.Delete(Application.StartupPath & "\tmp.txt")
            End If
        Else
            XtraMessageBox.Show(tmp, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    ' Wraps a single argument in quotes for the command prompt
    Private Function QuoteCommandArgument(Value As String) As String
        ' Nothing becomes an empty pair of quotes, and C:\a b.txt becomes "C:\a b.txt". A value
        ' already holding a double quote is refused, because the added quotes would no longer
        ' delimit it.
        If Value Is Nothing Then Value = ""
        If Value.IndexOf(""""c) >= 0 Then
            Throw New ArgumentException("Invalid command argument.", "Value")
        End If
        Return """" & Value & """"
    End Function
    Private Sub WriteTextFile(FileName As String, Str As String)

        ' StreamWriter overwrites an existing file, and the Using block closes it before the
        ' caller runs TYPE on it.
        Using outFile As System.IO.StreamWriter = New System.IO.StreamWriter(FileName)
            outFile.Write(Str)
        End Using
    End Sub
    Private Sub PrintGraphic(P As Filez.FilesToPrint, PrinterName As String, Optional ByPassAlphaTxt As Boolean = False)

        ' If ByPassAlphaTxt is TRUE then the printing is directing from the Other Reporting function
        Try
            ' With ByPassAlphaTxt the loop runs once and prints only the signature file. Without
            ' it, the body file is printed as read and then the signature file split into lines,
            ' each as its own print job.
            Dim i As Integer = 0
            If ByPassAlphaTxt = True Then
                i = 0
            Else
                i = 1
            End If
            For t As Integer = 0 To i
                Dim T_A As String = ""
                If t = 0 Then
                    T_A = P.Afile
                Else
                    T_A = P.BFile
                End If
                If ByPassAlphaTxt = True Then
                    T_A = P.BFile
                End If

                ' Each file is read whole with code page 1253 and the reader closed at once, so
                ' the text can be reshaped before printing.
                streamToPrint = New StreamReader(T_A, System.Text.Encoding.GetEncoding(1253))

                Dim BufferString As String = streamToPrint.ReadToEnd
                streamToPrint.Close()
                ' Only the signature file passes through SplitSignature. With 2 or 4 lines it must hold at
                ' least 77 characters, or the split returns Nothing and printing stops with a
                ' message.
                If t = 1 OrElse ByPassAlphaTxt = True Then
                    BufferString = SplitSignature(BufferString, CInt(cmbSignatureLines.Text))
                End If
                ' The reshaped text goes back into streamToPrint, where pd_PrintPage reads it line
                ' by line.
                streamToPrint = GetSR(BufferString)

                Try
                    Using WindowsIdentity.Impersonate(IntPtr.Zero)
                        printFont = New Font("Arial", 10)
                        Dim pd = New PrintDocument()
                        pd.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
                        AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage
                        pd.PrinterSettings.PrinterName = PrinterName
                        pd.Print()
                    End Using
                Finally
                    streamToPrint.Close()
                End Try
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Function GetSR(Input As String) As StreamReader
        ' UTF-8 encoding keeps every character, Greek included.
        Return New StreamReader(New MemoryStream(Encoding.UTF8.GetBytes(Input)), Encoding.UTF8)
    End Function
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)


        ' Called once per page by PrintDocument, keeping no position of its own: progress lives in
        ' streamToPrint, so each call continues where the previous page stopped. linesPerPage is
        ' fractional, e.g. a height of 1000 with a line of 16 gives 62.5, and since count is
        ' tested before each line, up to 63 lines print.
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

            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            ' Lines are stacked in fixed steps of the font height below the top margin.
            yPos = topMargin + (count * printFont.GetHeight(ev.Graphics))

            ev.Graphics.DrawString(line, printFont, Brushes.Black, _
               leftMargin, yPos, New StringFormat())

            count += 1
        End While

        ' If more lines exist, print another page.
        If line IsNot Nothing Then

            ' A last read that is not Nothing means the loop stopped because the page was full, so
            ' another page is requested; Nothing means the stream ended.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

    ' Turns PORT PRINTING ON/OFF
    Private Sub chkPortPrinting_CheckedChanged(sender As Object, e As EventArgs) Handles chkPortPrinting.CheckedChanged

        ' The port combo is usable only while port printing is ticked.
        cmbPort.Enabled = chkPortPrinting.Checked
    End Sub

    ' Executes a DOS command from COMMAND PROMPT and returns any results
    Public Function ExecuteCommand(Command As String, Optional WaitForExit As Boolean = True) As String

        ' Runs the command through cmd /C with no window and captures only standard error;
        ' standard output is not redirected. Callers treat an empty return as success. Standard
        ' error is read to its end before the wait, so that read already lasts until the process
        ' closes the stream.
        Dim Res As String = ""
        Dim ProcessInfo As ProcessStartInfo
        Dim Process As Process
        ProcessInfo = New ProcessStartInfo("cmd", "/C " & Command)
        ProcessInfo.CreateNoWindow = True
        ProcessInfo.UseShellExecute = False
        ProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
        ProcessInfo.RedirectStandardError = True

        Try
            Process = Process.Start(ProcessInfo)
            Res = Process.StandardError.ReadToEnd()
            If WaitForExit = True Then
                Process.WaitForExit()
            End If
            Process.Dispose()
            Return Res
        Catch ex As Exception
            ' On a start failure the message goes through ShowWpfMessage and the empty Res is
            ' returned.
            ShowWpfMessage(Err.Description, "I_IO")
            Return Res
        End Try

    End Function

    ' Checks if a process whose name contains the given text is running
    Public Function IsProcessAlive(FormName As String) As Boolean

        ' Matching is case-insensitive and by substring, so "Xps_signer" also matches any longer
        ' process name containing it.
        For Each p As Process In Process.GetProcesses
            Try
                If p.ProcessName.ToLower.Contains(FormName.ToLower) Then Return True
            Catch ex As InvalidOperationException
                ' The process has exited since the list was taken.
            End Try
        Next
        Return False
    End Function

    ' Returns a string that has split to so many lines
    Private Function SplitSignature(Signature As String, SplitInLines As Integer) As String

        ' Cuts fixed spans from a signature at least 77 characters long: for 2 lines, characters
        ' 0-39 then 40-76; for 4 lines, 0-19, 20-39, 40-59 and 60-76. Pieces are added last-first
        ' and the loop walks the list backwards, so output is in reading order, each line ending
        ' in CRLF. Characters past 76 are dropped. A count of 1 returns the text plus one CRLF;
        ' any other count returns an empty string.
        Dim PieceCounter As Integer = -1
        Dim Rtrn As String = ""

        Try
            ' PieceCounter MANIPULATES THE BYTE LENGTH OF A LINE
            Dim SignatureLines As New List(Of String)
            Select Case SplitInLines
                Case 1
                    SignatureLines.Add(Signature)
                Case 2
                    PieceCounter = 40
                    SignatureLines.Add(Signature.Substring(PieceCounter, 77 - PieceCounter))
                    SignatureLines.Add(Signature.Substring(0, PieceCounter))
                Case 4
                    PieceCounter = 20
                    SignatureLines.Add(Signature.Substring(PieceCounter * 3, 17))
                    SignatureLines.Add(Signature.Substring(PieceCounter * 2, PieceCounter))
                    SignatureLines.Add(Signature.Substring(PieceCounter, PieceCounter))
                    SignatureLines.Add(Signature.Substring(0, PieceCounter))
            End Select

            For i As Integer = SignatureLines.Count - 1 To 0 Step -1
                Rtrn &= SignatureLines(i)
                Rtrn &= vbCrLf
            Next
            Return Rtrn

        Catch ex As Exception
            ' A too-short signature makes Substring throw; the message is shown and Nothing is
            ' returned to the caller.
            ShowWpfMessage(Err.Description, Text)
            Return Nothing
        End Try
    End Function

    ' Deletes a port
    Private Function DeletePort(LPTPort As String) As Boolean

        ' Each loop test runs net use /delete again and repeats while it reports an error. The
        ' first five failures are followed by one-second pauses, and the sixth brings up the Retry
        ' prompt. Yes starts another round of five and No returns False. True comes back as soon
        ' as one attempt is error-free.
        Dim Times As Integer = 0

        While ExecuteCommand("net use " & QuoteCommandArgument(LPTPort) & " /delete", True) <> ""
            If Times = 5 Then
                Dim LogMessage As String = ""
                If IsGreekLanguage = True Then
                    LogMessage = "Παρουσιάστηκε σφάλμα κατά την εκτύπωση." & vbCrLf & "Να γίνει επανάληψη της εκτύπωσης;"
                Else
                    LogMessage = "An error occured while printing." & vbCrLf & "Retry?"
                End If
                Select Case System.Windows.MessageBox.Show(LogMessage, Text, System.Windows.MessageBoxButton.YesNo, System.Windows.MessageBoxImage.Question, System.Windows.MessageBoxResult.No)
                    Case System.Windows.MessageBoxResult.Yes
                        Times = 0
                    Case System.Windows.MessageBoxResult.No
                        Return False
                End Select

            Else
                System.Threading.Thread.Sleep(1000)
                Times += 1
            End If
        End While
        Return True
    End Function
#End Region
#Region "Language management"
    ''' <summary>
    ''' Sets every visible caption from two fixed tables, Greek when SetGreek is True, English
    ''' otherwise. Message texts are not touched here; they pick their language from
    ''' IsGreekLanguage.
    ''' </summary>
    Private Sub ChangeLanguage(SetGreek As Boolean)

        If SetGreek = True Then
            ' Loads the form with greek characters!
            layInvoices.Text = "Παραστατικά"
            btnRefresh.Text = "Ανανέωση"
            layLines.Text = "Γραμμές υπογραφής"
            btnReprint.Text = "Επανεκτύπωση"
            chkPortPrinting.Text = "Επανεκτύπωση στη θύρα"
            btnZipAndEmail.Text = "Αποστολή"
            layPreview.Text = "Προεπισκόπηση"
            btnSettings.Caption = "Ρυθμίσεις"
            btnCustomers.Caption = "Κατάλογος πελατών"
            colFileID.Caption = "Παραστατικό"
            colSign.Caption = "Υπογραφή"
            colInvoiceType.Caption = "Περιγραφή"
            colDateTime.Caption = "Ημερομηνία"
            btnPrevious.Text = "Προηγούμενη σελίδα"
            btnNext.Text = "Επόμενη σελίδα"
            chkSigLandOrientation.Text = "Περιστροφή υπογραφής"
        Else
            ' Loads the form in English!
            layInvoices.Text = "Invoices"
            btnRefresh.Text = "Refresh"
            layLines.Text = "Lines of signature"
            btnReprint.Text = "Reprint"
            chkPortPrinting.Text = "Reprint at port"
            btnZipAndEmail.Text = "Send"
            layPreview.Text = "Preview"
            btnSettings.Caption = "Settings"
            btnCustomers.Caption = "Customers"
            colFileID.Caption = "Invoice"
            colSign.Caption = "Signature"
            colInvoiceType.Caption = "Description"
            colDateTime.Caption = "Date"
            btnPrevious.Text = "Previous page"
            btnNext.Text = "Next page"
            chkSigLandOrientation.Text = "Rotate signature"
        End If
    End Sub
    Private Sub rdLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdLanguage.SelectedIndexChanged
        ' EditValue is taken as a Boolean, True meaning Greek. Both forms are relabelled first,
        ' then the choice is stored and saved so the next start uses it.
        ChangeLanguage(rdLanguage.EditValue)
        frmSettings.ChangeLanguage(rdLanguage.EditValue)
        My.Settings.IsGreekLanguage = rdLanguage.EditValue
        ' The messages read the shared flag.
        IsGreekLanguage = rdLanguage.EditValue
        My.Settings.Save()
    End Sub
#End Region
    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' Paging has two fixed positions: Previous always shows page 0 and Next page 1.
        CurrentPos = 0
        LoadEMFDocumentPage(CurrentPos)
    End Sub
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        CurrentPos = 1
        LoadEMFDocumentPage(CurrentPos)
    End Sub
    Private Sub LoadEMFDocumentPage(Pos As Integer)
        ' Each call reloads FileToPrint into the preview with the signature's EMF printer, resets
        ' zoom to 100% and then moves to Pos, so every page change costs a full reload.
        ert.PreviewHandler = PrintPreviewControl1
        ert.ProcessViewer(FileToPrint, Filez.SelSig.PrinterNameEMF)
        ert.ViewerZoom("100%")
        ert.ViewerPaging(Pos)
    End Sub
    Private Sub TrackBarControl1_EditValueChanged(sender As Object, e As EventArgs)

    End Sub
    Private Sub ComboBoxEdit1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbZoomEscape.SelectedIndexChanged
        ' The combo text is a percentage, so "150" sets a zoom factor of 1.5; non-numeric text
        ' makes CDbl throw.
        PrintPreviewControl2.Zoom = CDbl(cmbZoomEscape.Text) / 100
        PrintPreviewControl2.Refresh()
    End Sub
    Private Sub GridControl2_DoubleClick(sender As Object, e As EventArgs) Handles gridE_Files.DoubleClick
        ' A double click on an electronic invoice goes back to the signed documents.
        XtraTabElectronic.SelectedTabPage = XtraTabPage1
    End Sub

    Private Sub btnDoTrain_Click(sender As Object, e As EventArgs)

        ' The Training xml count is taken only while the Signer process runs; otherwise the user
        ' is asked to start it and nothing is recorded.
        If IsProcessAlive("Xps_signer") = False Then
            If IsGreekLanguage = True Then
                XtraMessageBox.Show("Παρακαλώ ενεργοποιείστε πρωτίστως την εφαρμογή σήμανσης" & vbCrLf & "και επαναλάβετε τη διαδικασία εκπαίδευσης.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("Please turn on the Signer application first" & vbCrLf & "and repeat the process of training.", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Else
            ' CountBefore is a form field, so the count outlives this handler.
            CountBefore = Directory.GetFiles(My.Settings.txtDBpath & "\Training", "*.xml").Count

        End If


    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs)

        Dim Message As String = ""
        ' The prompt language comes from the saved setting rather than the shared IsGreekLanguage
        ' flag; rdLanguage_SelectedIndexChanged sets both together.
        Select Case My.Settings.IsGreekLanguage
            Case False
                Message = "Do you wish to remove the selected invoice from the list?"
            Case True
                Message = "Θέλετε να αφαιρέσετε το επιλεγμένο παραστατικό από τη λίστα;"
        End Select

        Select Case XtraMessageBox.Show(Message, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Windows.Forms.DialogResult.Yes
                ' Yes reloads the electronic list with FillDataElectronic; No leaves it as it is.
                FillDataElectronic()
            Case DialogResult.No

        End Select
    End Sub

    Private Sub GridControl2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnRefreshTraining_Click(sender As Object, e As EventArgs)
        If Market = _Market.Greek Then

        End If
    End Sub

    Private Sub tmRefresh_Tick(sender As Object, e As EventArgs) Handles tmRefresh.Tick
        If Market = frmMain._Market.Greek Then

        End If
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Opens the grid's own print preview of the electronic files.
        gridE_Files.ShowPrintPreview()
    End Sub

End Class
