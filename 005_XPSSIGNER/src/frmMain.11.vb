' Stamps signature text and QR codes into documents. InjectSignatureV2 edits the markup string of
' an XPS fixed page and writes it back into the unpacked package folder. InjectSignaturePDF uses
' the imported PDF library to build one PDF part per page, stamp the chosen pages, and queue each
' part in the shared OutputPdfsForMerge list, which MergePdfs then combines and empties. S_Method
' decides which pages get text and which page file is overwritten. FindCRLFV2, FindCRLF and
' CountCRLF scan a raw text from its end for line breaks; InjectRawSignatureV2 inserts lines at
' FindCRLFV2's positions, and UpdateSignDB adds a SignData row.
Imports System.IO
Imports PDFTech
Imports PDFTech.Barcodes
Imports PDFTech.Barcodes.Barcode2D

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts the glyph and, once per copy number, a QR image element into the page markup. It
    ''' then strips the RolloParse strings, the E-line glyph, the angle-bracket text and the enabled
    ''' keyword strings, and overwrites the matching .fpage file or one of its .piece files under
    ''' My.Settings.txtReadFromDir.
    ''' </summary>
    Private Sub InjectSignatureV2(ByVal FixedPage As String, ByVal GlyphToInsert As String, ByVal Rollo As Boolean, ByRef Xd As XDocument, ByVal AtPage As Int32, ByVal Copies As Int32, ByVal CurrentCopy As Int32, Optional ByVal E_LINE As String = "", Optional ByVal E_LINE_GL As String = "")
        Dim pos As Integer
        If Rollo Then
            ' For a roll, the glyph goes before a closing Canvas tag that sits right before
            ' </FixedPage> on the next line, otherwise before </FixedPage>. If neither is found,
            ' pos stays -1 and Insert throws ArgumentOutOfRangeException.
            pos = FixedPage.IndexOf("</Canvas>" & vbCrLf &
"</FixedPage>")
            If pos = -1 Then
                pos = FixedPage.IndexOf("</FixedPage>")
            End If
            FixedPage = FixedPage.Insert(pos, GlyphToInsert)
            ' Every string RolloParse returns from Xd is removed wherever it occurs, after the
            ' glyph is in, so matching text inside the glyph is removed too.
            Dim StringList As List(Of String) = (RolloParse(Xd))
            For Index As Integer = 0 To StringList.Count - 1
                FixedPage = FixedPage.Replace(StringList.Item(Index), "")
            Next
            ' The removals shift the text, so the insertion point is found again for the QR image
            ' markup below.
            pos = FixedPage.IndexOf("</Canvas>" & vbCrLf & "</FixedPage>")
            If pos = -1 Then
                pos = FixedPage.IndexOf("</FixedPage>")
            End If
        Else
            ' Non-roll pages take the glyph right before </FixedPage>; a missing tag makes Insert
            ' throw.
            pos = FixedPage.IndexOf("</FixedPage>")
            FixedPage = FixedPage.Insert(pos, GlyphToInsert)
        End If


        ' The same relative path names the folder on disk and the image reference written into the
        ' markup, so the two stay in step.
        Dim TargetDir As String = "/Documents/1/Resources/Images/"
        If Not Directory.Exists(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & TargetDir) Then
            Directory.CreateDirectory(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & TargetDir)
        End If

        ' The image file and its markup are produced only when QR_IMAGE_<CurrentCopy>.jpg is not
        ' yet in the package; a repeat call with the same CurrentCopy adds neither.
        If Not File.Exists(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & TargetDir & "QR_IMAGE_" & CurrentCopy & ".jpg") Then
            ' The QR text is rendered, cropped by 80 and resized to 100 through SQR, then saved as
            ' a JPEG. If the save fails, only a message box is shown, and the File.Copy below then
            ' has no temp file to copy.
            Dim mQR_BASE As Bitmap = SQR.CreateBarcode(QR)
            Dim mQR_CROPPED As Bitmap = SQR.Crop(mQR_BASE, 80)
            Dim mQR_IMAGE As Bitmap = SQR.ResizeImage(mQR_CROPPED, 100)
            ' QR_IMAGE is not declared in this method, so it is a class-level value; it holds the
            ' unique temp path until the copy below.
            QR_IMAGE = Path.GetTempPath & Guid.NewGuid.ToString & ".jpg"
            Try
                mQR_IMAGE.Save(QR_IMAGE, System.Drawing.Imaging.ImageFormat.Jpeg)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            mQR_IMAGE.Dispose()
            mQR_CROPPED.Dispose()
            mQR_BASE.Dispose()

            Dim fi As New FileInfo(QR_IMAGE)
            Dim QR_INJECTED_IMAGE As String
            Dim yCord As Integer = 0
            ' Roll pages place the QR relative to QR_LATEST_YPOS: above 12000 it is divided by
            ' v_spQRPositionY, otherwise offset by it. With v_spQRPositionY at 200, a latest
            ' position of 5000 gives 5200, and 15000 gives 75. Other pages use v_spQRPositionY
            ' unchanged.
            If Rollo Then
                If QR_LATEST_YPOS > 12000 Then
                    yCord = (QR_LATEST_YPOS / v_spQRPositionY)
                Else
                    yCord = (QR_LATEST_YPOS + v_spQRPositionY)
                End If

            Else
                yCord = v_spQRPositionY
            End If

            QR_INJECTED_IMAGE = AddImage(v_spQRPositionΧ, yCord, TargetDir & "QR_IMAGE_" & CurrentCopy & ".jpg")
            ' This reuses pos from the glyph insertion (found again for a roll after the
            ' removals), so the image markup goes in at that same point.
            FixedPage = FixedPage.Insert(pos, QR_INJECTED_IMAGE)
            ' The temp JPEG is copied into the package under the name the markup refers to, then
            ' removed from the temp folder. File.Copy would throw on an existing target, which the
            ' existence check above excludes.
            File.Copy(QR_IMAGE, My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & TargetDir & "QR_IMAGE_" & CurrentCopy & ".jpg")
            File.Delete(QR_IMAGE)
        End If

        ' Roll pages have the RolloParse strings removed again, now also from the markup that
        ' holds the QR image element.
        If Rollo Then
            pos = FixedPage.IndexOf("</Canvas>" & vbCrLf & "</FixedPage>")
            If pos = -1 Then
                pos = FixedPage.IndexOf("</FixedPage>")
            End If
            If Rollo Then pos = FixedPage.IndexOf("</FixedPage>")
            Dim StringList As List(Of String) = (RolloParse(Xd))
            For Index As Integer = 0 To StringList.Count - 1
                FixedPage = FixedPage.Replace(StringList.Item(Index), "")

            Next
        Else
            pos = FixedPage.IndexOf("</FixedPage>")
        End If

        ' Cleanup runs in this order: E-line glyph, angle-bracket text, then each keyword group
        ' whose flag is set. The master keyword is kept when chkPreserveKeyword is checked.
        FixedPage = RemoveE_LineGlygh(FixedPage, E_LINE, E_LINE_GL)
        FixedPage = RemoveGtLt(FixedPage)
        If MasterKeywordFound Then
            If Not chkPreserveKeyword.Checked Then
                FixedPage = RemoveEidiki(FixedPage, v_MasterKeyword)
            End If
        End If

        ' When any keyword was found, each keyword listed in PrintListTv2 is removed.
        If KeywordFound Then

            If PrintListTv2.Count > 0 Then
                For Each itm As CopiesPrinting In PrintListTv2
                    FixedPage = RemoveEidiki(FixedPage, itm.Keyword)
                Next

            End If

        End If

        If MasterEksagwgi Then
            FixedPage = RemoveEidiki(FixedPage, v_MasterExtract)

        End If

        If MasterFirstLine Then
            FixedPage = RemoveEidiki(FixedPage, v_MasterFirstLine)

        End If

        ' The target page number starts as the highest numeric name among the .fpage entries in
        ' Pages, counting both folders (pieced pages) and plain files. Each name is compared with
        ' an Integer, so it is converted to a number, and a non-numeric name throws. For example,
        ' 1.fpage and 3.fpage give 3.
        Dim FixedPageNumber As Integer = 0
        Dim BacktoLoop As Boolean = False
        Dim Message As String = ""
        'OVERWRITE PAGE FILE
        Dim di As New IO.DirectoryInfo(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & "\Documents\1\Pages")
        For Each itsm As System.IO.DirectoryInfo In di.GetDirectories("*.fpage")
            If itsm.Name.Replace(".fpage", "") > FixedPageNumber Then
                FixedPageNumber = itsm.Name.Replace(".fpage", "")
            End If
        Next

        For Each itsm As System.IO.FileInfo In di.GetFiles("*.fpage")
            If itsm.Name.Replace(".fpage", "") > FixedPageNumber Then
                FixedPageNumber = itsm.Name.Replace(".fpage", "")
            End If
        Next

        ' The sign method then picks the target. SignDocument and any unlisted method keep the
        ' highest page, SignByBatch uses AtPage, and SignEveryPage uses CurrentCopy + 1, so copy 0
        ' writes 1.fpage.
        Select Case S_Method
            Case SignMethod.SignDocument
                FixedPageNumber = FixedPageNumber
            Case SignMethod.SignByBatch
                FixedPageNumber = AtPage
            Case SignMethod.SignEveryPage
                FixedPageNumber = CurrentCopy + 1
        End Select
        'CHECK IF A PAGE WITH ONE PIECE EXISTS
        If File.Exists(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & "\Documents\1\Pages" & "\" & FixedPageNumber & ".fpage") Then
            ' A plain N.fpage file is overwritten whole with the edited markup.
            File.WriteAllText(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & "\Documents\1\Pages" & "\" & FixedPageNumber & ".fpage", FixedPage)
        Else
            ''GET LATEST PIECE NAME
            Dim diPiece As New IO.DirectoryInfo(My.Settings.txtReadFromDir & XPSFileName.Replace(".xps", "") & "\Documents\1\Pages" & "\" & FixedPageNumber & ".fpage")
            Dim PieceFileName As String = ""
            ' Otherwise N.fpage is read as a folder of pieces. CountPieceFiles is the number of
            ' files in it minus one, and the piece whose name contains [CountPieceFiles - 1].piece
            ' receives the whole markup. For example, [0].piece, [1].piece and [2].last.piece give
            ' 2, so [1].piece is written. If no name matches, nothing is written.
            Dim CountPieceFiles As Int32 = diPiece.GetFiles.Count - 1
            For Each itsm As FileInfo In diPiece.GetFiles("*.piece")
                If itsm.Name.Contains("[" & CountPieceFiles - 1 & "].piece") Then
                    File.WriteAllText(itsm.FullName, FixedPage)
                    Exit For
                End If
            Next


        End If

    End Sub

    ''' <summary>
    ''' Builds one part per page from InputFile and stamps text and QR codes as S_Method dictates.
    ''' Each part is saved as OutputFile's base name plus _&lt;page&gt;.pdf, queued in
    ''' OutputPdfsForMerge, and merged into OutputFile. When Training is set, the merged file is
    ''' only previewed and then deleted.
    ''' </summary>
    Private Sub InjectSignaturePDF(ByVal InputFile As String, ByVal OutputFile As String, ByVal Signature As String, ByVal Training As Boolean, ByVal PageNumber As Integer, ByVal AllPages As Integer, ByVal Copies As Integer, ByVal CurrentCopy As Integer, ByVal ListofSignatures As List(Of String))
        ' The E-line glyph text is replaced from InputFile into a temporary file, which is then
        ' used as the input before any page is built.
        If E_LIGN_GLYPH.Length > 0 Then
            Dim ReplacedFile As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".pdf")
            ReplacePDFText(E_LIGN_GLYPH, StringComparison.CurrentCultureIgnoreCase, InputFile, ReplacedFile)
            InputFile = ReplacedFile
        End If
        Dim Angle As Double = 0
        ' The signature is split into lines here; the loops below strip any LF left on a line with
        ' Replace or Trim.
        Dim SignArray() As String = Signature.Split(vbCrLf)

        ' Start positions come from the X and Y spinners and are advanced as lines are written;
        ' only SignEveryPage resets them for each page.
        Dim TextPostions As Integer = Convert.ToInt32(spSignPositionY.Value)
        Dim TextPostionsχ As Integer = Convert.ToInt32(spSignPositionX.Value)
        ' Loop through the page, adding a text

        ''GET SystemDirectory
        Dim SystemDriverInfo As System.IO.DirectoryInfo

        ' The system's font folder (Windows\Fonts; ~/.fonts under Mono, where the system folder is
        ' empty) supplies "verdana".

        'BASE FONT DIRECTORY
        Dim FontDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)

        ''2. Adding text to existing page
        Dim options As New PDFCreationOptions()
        ' With template loading, each part's page comes from InputFile through TemplatePageNumber;
        ' with simple loading, the page is pulled in by LoadPdf after the document is created.
        With options
            If rdLoadFromTemplate.Checked Then .TemplateFileName = InputFile
            .DefaultCharset = CType(1200, PDFTech.Charset)
            .PageSize = 2 ' 2 = A4
            .FontDirectory = FontDirectory
        End With
        Dim QR_IMAGE As String = ""
        Dim _InputFile As String = InputFile
        Select Case S_Method
            Case SignMethod.SignDocument
                ' Every page from PageNumber to PagesInPdfDocument becomes its own part, but only
                ' the last page gets text and QR codes; earlier pages are saved unstamped.
                For Pagi As Int32 = PageNumber To PagesInPdfDocument
                    options.TemplatePageNumber = Pagi
                    Dim doc As New PDFDocument(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf", options)
                    If rdLoadSimple.Checked Then
                        doc.LoadPdf(InputFile, Pagi, Pagi, "")
                    End If
                    Dim p1 As PDFPage
                    If Pagi = PagesInPdfDocument Then
                        'DO PRINTING
                        If ISDOUBLEPRINTING Then
                            ' In double printing, each ListofSignatures item is written as one
                            ' line, with CRLF turned into spaces. In portrait, each entry moves
                            ' down by the font size plus 2, and from the second entry on also by
                            ' spPrototypeDistance. The QR Y field moves by the same distance and
                            ' keeps that shift after this call. For example, start Y 100, size 10
                            ' and distance 50 put the entries at 112 and 174.
                            p1 = doc.Pages(0)
                            Dim sNegativesX As Integer = 4
                            If rdTraining.Checked Then
                                ' In training, the class-level QR text is replaced by a demo text,
                                ' and it stays replaced after this call.
                                QR = "This one is a demo"
                            End If
                            If chkSigLandOrientation.Checked Then
                                Angle = 90
                            End If
                            Dim myBarcode2 As QRCode = New QRCode(QR, UnitOfMeasure.Centimeters)
                            myBarcode2.SymbolSize = QRCodeSymbolSize.Px102
                            For sigCnt As Integer = 0 To ListofSignatures.Count - 1
                                doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))

                                Signature = ListofSignatures.Item(sigCnt)

                                Signature = Signature.Replace(vbCrLf, " ")

                                If chkSigLandOrientation.Checked Then
                                    TextPostionsχ += spSignSize.Value + 2

                                Else
                                    TextPostions += spSignSize.Value + 2

                                    If sigCnt > 0 Then
                                        TextPostions += spPrototypeDistance.Value
                                        v_spQRPositionY += spPrototypeDistance.Value
                                    End If


                                End If
                                doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))

                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, Signature)



                                ' Each QR is built from the ListOfQRs item at the same index, so
                                ' that list needs at least as many items as ListofSignatures. The
                                ' Px102 size set above is not applied to these codes.
                                myBarcode2 = New QRCode(ListOfQRs.Item(sigCnt), UnitOfMeasure.Centimeters)
                                If myBarcode2.IsCodeValid() Then
                                    doc.CurrentPage.Body.Add2DBarcode(myBarcode2, v_spQRPositionΧ, v_spQRPositionY)
                                End If


                            Next

                        Else
                            ' For a single signature, each line is written after its position is
                            ' advanced by size + 2, so the first line lands size + 2 past the
                            ' start. One QR built from QR follows at the QR position.
                            p1 = doc.Pages(0)
                            Dim sNegativesX As Integer = 4

                            If chkSigLandOrientation.Checked Then
                                Angle = 90
                            End If

                            Dim myBarcode2 As QRCode
                            For sigCnt As Integer = 0 To SignArray.Length - 1
                                Signature = SignArray(sigCnt)
                                Signature = Signature.Replace(vbLf, "")

                                If chkSigLandOrientation.Checked Then
                                    TextPostionsχ += spSignSize.Value + 2

                                Else
                                    TextPostions += spSignSize.Value + 2
                                End If
                                doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, Signature)

                            Next

                            If rdTraining.Checked Then
                                QR = "This one is a demo"
                            End If

                            myBarcode2 = New QRCode(QR, UnitOfMeasure.Centimeters)
                            myBarcode2.SymbolSize = QRCodeSymbolSize.Px102
                            If myBarcode2.IsCodeValid() Then
                                doc.CurrentPage.Body.Add2DBarcode(myBarcode2, v_spQRPositionΧ, v_spQRPositionY)
                            End If
                        End If
                    Else
                        p1 = doc.Pages(0)
                    End If

                    ' With simple loading, the document's first page (p1) is deleted before
                    ' saving.
                    If rdLoadSimple.Checked Then
                        doc.Pages.Delete(p1)
                    End If

                    doc.Save()


                    ' The part path is queued; MergePdfs loads the parts in queue order and then
                    ' deletes them.
                    OutputPdfsForMerge.Add(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf")
                Next
                ' Outside training, the parts are merged here with the creation options; in
                ' training the merge happens once at the end instead.
                If Not Training Then
                    MergePdfs(OutputFile, options)
                End If


            Case SignMethod.SignEveryPage


                ' Every page is signed in one pass, run only when PageNumber equals AllPages;
                ' other calls do nothing in this branch. ListofSignatures needs one entry per
                ' page, read at page number minus one.
                If PageNumber = AllPages Then

                    ' The queue is cleared first, so parts left from earlier calls are not merged
                    ' in.
                    OutputPdfsForMerge.Clear()
                    'MULTIPLE ITTERATE TO SIGN EVERY PAGE
                    PageNumber = 1
                    For Pagi As Int32 = PageNumber To PagesInPdfDocument
                        ' Positions are reset for each page, so every page gets the same layout.
                        TextPostions = Convert.ToInt32(spSignPositionY.Value)
                        TextPostionsχ = Convert.ToInt32(spSignPositionX.Value)

                        Signature = ListofSignatures.Item(Pagi - 1)

                        SignArray = Signature.Split(vbCrLf)

                        Dim doc As PDFDocument

                        Dim _OutputFile As String = OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf"


                        If Not rdLoadSimple.Checked Then
                            options.TemplatePageNumber = Pagi
                            options.TemplateFileName = InputFile
                        End If


                        doc = New PDFDocument(_OutputFile, options)
                        If rdLoadSimple.Checked Then
                            doc.LoadPdf(InputFile, Pagi, Pagi, "")

                        End If

                        doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                        Dim p1 = doc.CurrentPage

                        Dim sNegativesX As Integer = 4

                        ' Once set to 90, the angle stays 90 for the rest of the call.
                        If chkSigLandOrientation.Checked Then
                            Angle = 90
                        End If
                        Dim myBarcode2 As QRCode
                        For sigCnt As Integer = 0 To SignArray.Length - 1

                            Signature = SignArray(sigCnt)
                            Signature = Signature.Replace(vbLf, "")

                            If chkSigLandOrientation.Checked Then
                                TextPostionsχ += spSignSize.Value + 2

                            Else
                                TextPostions += spSignSize.Value + 2

                            End If
                            doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                            doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, Signature)
                        Next

                        If rdTraining.Checked Then
                            QR = "This one is a demo"
                        End If
                        ' This QR is built with decimeters as its unit, unlike the centimeters
                        ' used in SignDocument.
                        myBarcode2 = New QRCode(QR, UnitOfMeasure.Decimeters)
                        myBarcode2.SymbolSize = QRCodeSymbolSize.Px102
                        If myBarcode2.IsCodeValid() Then
                            doc.CurrentPage.Body.Add2DBarcode(myBarcode2, v_spQRPositionΧ, v_spQRPositionY)
                        End If

                        doc.Save()

                        OutputPdfsForMerge.Add(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf")
                    Next

                    If Not Training Then
                        ' Passing True makes MergePdfs take only page 2 of each part.
                        MergePdfs(OutputFile, options, True)
                    End If

                End If


            Case SignMethod.SignByKeyword
                'LOOP THORUGH PDF

                For Pagi As Int32 = PageNumber To PagesInPdfDocument
                    options.TemplatePageNumber = Pagi
                    Dim doc As New PDFDocument(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf", options)
                    doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                    Dim p1 As PDFPage
                    Dim myBarcode2 As QRCode
                    If Pagi = PagesInPdfDocument Then
                        p1 = doc.Pages(0)
                        Dim sNegativesX As Integer = 4

                        If chkSigLandOrientation.Checked Then
                            Angle = 90
                        End If

                        doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                        If Angle = 0 Then
                            ' In portrait, a signature starting with ΧΩΡ or WIT is replaced by
                            ' DummySignature, and the text is written whole in one TextOut. In
                            ' landscape, each trimmed line goes at the same X, with Y advanced by
                            ' size + 4 after each line.
                            If Signature.StartsWith("ΧΩΡ") Or Signature.StartsWith("WIT") Then
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, DummySignature)

                            Else
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, Signature)
                            End If
                        Else
                            For Each SignElement In SignArray
                                SignElement = SignElement.Trim
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, SignElement)
                                TextPostions += spSignSize.Value + sNegativesX
                            Next

                        End If


                    Else
                        p1 = doc.Pages(0)
                    End If

                    ' This step sits outside the last-page test, so every part in the range gets a
                    ' QR even when it gets no text.
                    If rdTraining.Checked Then
                        QR = "This one is a demo"
                    End If
                    myBarcode2 = New QRCode(QR, UnitOfMeasure.Decimeters)
                    myBarcode2.SymbolSize = QRCodeSymbolSize.Px102
                    If myBarcode2.IsCodeValid() Then
                        doc.CurrentPage.Body.Add2DBarcode(myBarcode2, v_spQRPositionΧ, v_spQRPositionY)
                    End If
                    doc.Save()
                    ' In training too, so all parts are merged into OutputFile and previewed
                    ' below.
                    OutputPdfsForMerge.Add(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf")

                Next
                If Not Training Then
                    MergePdfs(OutputFile)
                    If chkSavePDF.Checked Then
                        ' With chkSavePDF, the merged file is also copied to the save folder with
                        ' the first two characters of its file name dropped; File.Copy throws if
                        ' that name already exists there.
                        File.Copy(OutputFile, My.Settings.txtSaveToDir & OutputFile.Split("\").Last.ToString.Remove(0, 2))
                    End If
                End If


            Case SignMethod.SignByBatch
                'LOOP THORUGH PDF
                For Pagi As Int32 = PageNumber To PagesInPdfDocument
                    options.TemplatePageNumber = Pagi
                    Dim doc As New PDFDocument(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf", options)
                    doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))

                    Dim p1 As PDFPage
                    Dim myBarcode2 As QRCode

                    ' A page is signed only when its SignDocByKeywordList entry (index page - 1)
                    ' has the same PageNumber and PerformSign set. And evaluates both sides, so
                    ' the list needs an entry for every page in the range.
                    If Pagi = SignDocByKeywordList.Item(Pagi - 1).PageNumber And SignDocByKeywordList.Item(Pagi - 1).PerformSign = True Then

                        p1 = doc.Pages(0)

                        Dim sNegativesX As Integer = 4

                        If chkSigLandOrientation.Checked Then
                            Angle = 90
                        End If

                        doc.CurrentPage.Body.SetActiveFont("verdana", PDFFontStyles.Regular, Convert.ToDouble(spSignSize.Value))
                        If Angle = 0 Then
                            If Signature.StartsWith("ΧΩΡ") Or Signature.StartsWith("WIT") Then
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, DummySignature)

                            Else
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, Signature)
                            End If
                        Else
                            For Each SignElement In SignArray
                                SignElement = SignElement.Trim
                                doc.CurrentPage.Body.TextOut(TextPostionsχ, TextPostions, Angle, SignElement)
                                TextPostions += spSignSize.Value + sNegativesX
                            Next

                        End If
                    Else
                        p1 = doc.Pages(0)
                    End If

                    If rdTraining.Checked Then
                        QR = "This one is a demo"
                    End If
                    myBarcode2 = New QRCode(QR, UnitOfMeasure.Decimeters)
                    myBarcode2.SymbolSize = QRCodeSymbolSize.Px102
                    If myBarcode2.IsCodeValid() Then
                        doc.CurrentPage.Body.Add2DBarcode(myBarcode2, v_spQRPositionΧ, v_spQRPositionY)
                    End If
                    doc.Save()
                    OutputPdfsForMerge.Add(OutputFile.Replace(".pdf", "") & "_" & Pagi & ".pdf")

                Next
                If Not Training Then
                    MergePdfs(OutputFile)
                    If chkSavePDF.Checked Then
                        File.Copy(OutputFile, My.Settings.txtSaveToDir & OutputFile.Split("\").Last.ToString.Remove(0, 2))
                    End If
                End If
        End Select

        ' Training merges all queued parts without options, shows the result modally, then deletes
        ' the merged file so nothing is kept.
        If Training Then
            MergePdfs(OutputFile)
            Dim frm As New frmPdfPreview
            frm.PdfViewer1.DocumentFilePath = OutputFile
            frm.ShowDialog()
            frm.PdfViewer1.Dispose()
            frm.Dispose()
            File.Delete(OutputFile)
        End If
    End Sub

    ''' <summary>
    ''' Combines the queued parts into OutputFile in queue order, taking every page or only page 2
    ''' of each part. The combined document's first page is deleted before saving. The part files
    ''' are then deleted and the queue cleared, so the next merge starts from an empty queue.
    ''' </summary>
    Private Sub MergePdfs(ByVal OutputFile As String, Optional options As PDFCreationOptions = Nothing, Optional ByVal SignEveryPage As Boolean = False)
        Dim docCombined As New PDFDocument(OutputFile, options)

        For Each PDFItem As String In OutputPdfsForMerge
            If SignEveryPage Then
                docCombined.LoadPdf(PDFItem, 2, 2, "")

            Else
                docCombined.LoadPdf(PDFItem, "")

            End If

        Next
        docCombined.Pages.Delete(docCombined.Pages(0))
        docCombined.Save()
        For Each PDFItem As String In OutputPdfsForMerge
            File.Delete(PDFItem)
        Next
        OutputPdfsForMerge.Clear()
    End Sub

    ''' <summary>
    ''' Inserts TextToInsert(i) after the i-th line break counted from the end, searching for
    ''' LinesBefore breaks. Entry 0 is the last break, so working right to left keeps the positions
    ''' still to be used valid. When too few breaks exist, FindCRLFV2 returns Nothing and Crl(Index)
    ''' throws; TextToInsert must not hold more items than breaks found.
    ''' </summary>
    Private Sub InjectRawSignatureV2(ByRef MyStr As String, ByVal TextToInsert As List(Of String), ByVal LinesBefore As Short)
        Dim Crl As List(Of Crlf)
        Crl = FindCRLFV2(MyStr, LinesBefore)
        For Index As Integer = 0 To TextToInsert.Count - 1
            ' Position is one before the LF (for CRLF, the CR), so +2 places the text just after
            ' the LF.
            MyStr = MyStr.Insert(Crl(Index).Position + 2, TextToInsert(Index))
        Next
    End Sub

    ''' <summary>
    ''' Scans raw from its last character back to index 1; index 0 is never checked, so j - 1 stays
    ''' valid. Each LF is recorded as CRLF when a CR precedes it, with Position one before the LF.
    ''' The list is returned once RowsBeforeEnd breaks are found, or after the first when
    ''' RowsBeforeEnd is 0, otherwise Nothing. With FirstRun, any character code of 20 or more
    ''' returns Nothing. For example, "A\r\nB\r\n" with 2 gives positions 4, then 1.
    ''' </summary>
    Private Function FindCRLFV2(ByVal raw As String, ByVal RowsBeforeEnd As Integer, Optional ByVal FirstRun As Boolean = False)
        Dim StrLength As Integer = raw.Length - 1
        Dim i As Integer = 0
        Dim AsciiChar As Integer = 0
        Dim j As Integer = 0
        Dim crl As New List(Of Crlf)
        Dim LineBreak As New Crlf
        For j = StrLength To 1 Step -1
            AsciiChar = Asc(raw.Substring(j, 1))
            If AsciiChar >= 20 And FirstRun Then
                Return Nothing
            End If

            ' Both sides reduce to AsciiChar = 10, so every LF counts; the inner test only tells
            ' CRLF from a lone LF.
            If (AsciiChar = 10 And Asc(raw.Substring(j - 1, 1)) = 13) OrElse AsciiChar = 10 Then
                If AsciiChar = 10 And Asc(raw.Substring(j - 1, 1)) = 13 Then
                    LineBreak.Characters = "CRLF"
                    LineBreak.Length = 2

                Else
                    LineBreak.Characters = "LF"
                    LineBreak.Length = 1

                End If

                LineBreak.Position = j - 1

                crl.Add(LineBreak)
                i += 1
                If i = RowsBeforeEnd OrElse RowsBeforeEnd = 0 Then
                    Return crl
                End If

            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same scan as FindCRLFV2, except that Position is the LF's own index and the count is the
    ''' list length. Its ByRef parameters are not changed here.
    ''' </summary>
    Private Function FindCRLF(ByRef raw As String, ByRef RowsBeforeEnd As Integer, Optional ByVal FirstRun As Boolean = False)

        Dim StrLength As Integer = raw.Length - 1
        Dim i As Integer = 0
        Dim AsciiChar As Integer = 0
        Dim j As Integer = 0
        Dim crl As New List(Of Crlf)
        Dim LineBreak As New Crlf
        For j = StrLength To 1 Step -1
            AsciiChar = Asc(raw.Substring(j, 1))
            If AsciiChar >= 20 And FirstRun Then
                Return Nothing
            End If

            ' And binds tighter than Or, so this reads (LF after CR) Or LF, which is true for any
            ' LF.
            If AsciiChar = 10 And Asc(raw.Substring(j - 1, 1)) = 13 Or AsciiChar = 10 Then
                If AsciiChar = 10 And Asc(raw.Substring(j - 1, 1)) = 13 Then
                    LineBreak.Characters = "CRLF"
                    LineBreak.Length = 2

                Else
                    LineBreak.Characters = "LF"
                    LineBreak.Length = 1

                End If

                LineBreak.Position = j

                crl.Add(LineBreak)
                If crl.Count = RowsBeforeEnd Or RowsBeforeEnd = 0 Then
                    Return crl
                End If

            End If
        Next

        Return Nothing


    End Function

    ''' <summary>
    ''' Counts line breaks from the end of raw, stopping at RowsBeforeEnd; a RowsBeforeEnd of 0 or
    ''' less never matches, so every break is counted. With FirstRun, the first character with code
    ''' 20 or more returns the count so far, giving the number of trailing breaks. For example,
    ''' "ab\n\n" gives 2. Index 0 is not examined.
    ''' </summary>
    Private Function CountCRLF(ByVal raw As String, ByVal RowsBeforeEnd As Integer, Optional ByVal FirstRun As Boolean = False) As Integer
        Dim StrLength As Integer = raw.Length - 1
        Dim i As Integer = 0
        Dim AsciiChar As Integer = 0
        Dim j As Integer = 0
        For j = StrLength To 1 Step -1
            AsciiChar = Asc(raw.Substring(j, 1))
            If AsciiChar >= 20 And FirstRun Then
                Return i
            End If

            If (AsciiChar = 10 And Asc(raw.Substring(j - 1, 1)) = 13) OrElse AsciiChar = 10 Then
                i += 1
                If i = RowsBeforeEnd Then
                    Return i
                End If
            End If
        Next

        Return i
    End Function

    ' Updates the Sign Database
    Private Sub UpdateSignDB(ByVal FileID As String,
                             ByVal Sign As String,
                             ByVal InvoiceType As String,
                             ByVal rawEncoding As String,
                             ByVal RawSizePosition As Integer,
                             ByVal SignSize As Integer,
                             ByVal SignPosition As Integer,
                             ByVal Hmerominia As Date,
                             Optional ByVal InvNo As String = "",
                             Optional ByVal PrinterName As String = "",
                             Optional ByVal PortraitLandscape As String = "")

        ' A LATEST_Z_COUNT of -1 means it has not been loaded yet; it is fetched once and reused
        ' by later calls.
        If LATEST_Z_COUNT = -1 Then LATEST_Z_COUNT = GetLatestZCount(False)

        ' No row is written while chkSpoolFiles is checked.
        If chkSpoolFiles.Checked = False Then
            ' Values are placed in the SQL text as quoted literals, and text values have each
            ' single quote doubled so it stays inside its literal. Numbers, the Z count and
            ' Hmerominia use VB's default string conversion, and RawSizePosition fills the
            ' RowSizePosition column.
            I_OLE.DB_ExecuteOLE("INSERT INTO SignData (FileID, Sign, InvoiceType, [DateTime], rawEncoding, RowSizePosition, SignSize, SignPosition, InvNo, PrinterName, Z, PortraitLandscape) VALUES ('" & Replace(FileID, "'", "''") & "','" & Replace(Sign, "'", "''") & "','" & Replace(InvoiceType, "'", "''") & "','" & Hmerominia & "','" & Replace(rawEncoding, "'", "''") & "','" & RawSizePosition & "','" & SignSize & "','" & SignPosition & "','" & Replace(InvNo, "'", "''") & "','" & Replace(PrinterName, "'", "''") & "', '" & LATEST_Z_COUNT & "' , '" & Replace(PortraitLandscape, "'", "''") & "')")
        End If

    End Sub

End Class
