' Reprints a captured document to a chosen printer, builds one zip per selected document, and
' loads the tables for the electronic view. Reprinting refuses to run while the Xps_signer process
' is alive, then picks a route from IsEMF, IsPdf, IsRaw, chkEscToLaser and Market. For non-Greek
' XPS it copies the file into a work folder, calls LoadXpsDocument1 to fill the shared XDoc from
' page one, builds a Glyphs element with CreateSignGlyph, patches the relationship and
' content-type pieces, adds the font, rezips and prints. XpsDocument and XRead stay open from
' LoadXpsDocument1 until the caller closes them, which must happen before the copied file is
' deleted.
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Packaging
Imports System.Printing
Imports System.Text
Imports System.Windows.Xps.Packaging
Imports Ionic.Zip
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports System.Xml

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

    ''' <summary>
    ''' Font file name used by both UpdateContent_Types and UpdateRelsFile; CreateSignGlyph's
    ''' FontUri and the font zip path in btnReprint_Click repeat the same literal, so all of them
    ''' must change together.
    ''' </summary>
    Const ZenlavexFont As String = "547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf"
#End Region


#Region "XPS"

#End Region

    Public Sub FillDataElectronic()
        Try


            ' An empty path setting also takes this branch instead of opening the settings form.
            If IO.File.Exists(My.Settings.txtDBpath & "\SignDB.mdb") OrElse My.Settings.txtDBpath = "" Then
                Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;"
                Dt = DB_GetFromOleStr("Select * FROM CaptureDataV2", "CaptureDataV2")
                Dt = DB_GetFromOleStr("Select FileName, InvoiceName, TrainingCompleted, TrainingCompletedDate FROM PendingTraining", "PendingTraining")

            Else
                If IsGreekLanguage Then
                    XtraMessageBox.Show("Παρακαλώ ορίστε έγκυρη διαδρομή για τη βάση δεδομένων", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    XtraMessageBox.Show("Please choose a valid path for the database ", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' The settings form is shown modally, but the tables are not reloaded after it
                ' closes.
                frmSettings.ShowDialog()
            End If

        Catch ex As Exception
            ' Any failure while opening the database or running either query ends up here as a
            ' message box.
            XtraMessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


    Private Sub btnSettings_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSettings.ItemClick
        frmSettings.ShowDialog()
    End Sub


    ''' <summary>
    ''' Every selected document is checked for its XPS file first, and zips are written only when
    ''' none is missing. A missing FileA or FileB is not part of that check.
    ''' </summary>
    Private Sub ZipAndEmail_Click(sender As Object, e As EventArgs) Handles btnZipAndEmail.Click
        Dim ErroMsg As StringBuilder
        Dim Counter As Integer
        Dim SelSignResults As Filez.SignatureSplit

        If IsGreekLanguage Then
            ZipAsFilename = "Παραστατικά"
        Else
            ZipAsFilename = "Invoices"
        End If

        Try

            ErroMsg = New StringBuilder
            If IsGreekLanguage Then
                ErroMsg.Append("Δεν βρέθηκαν τα ακόλουθα αρχεία XPS:" & vbNewLine & vbNewLine)
            Else
                ErroMsg.Append("The following Xps files where not found:" & vbNewLine & vbNewLine)
            End If

            ' Baseline length of the header text; if nothing is appended during the check, the
            ' lengths stay equal and zipping is allowed.
            Dim LengthOfErrorMsgBeginningString As Int16 = ErroMsg.Length
            Counter = 0

            For i = 0 To Filez.SelectedDocs.Count - 1
                If Not File.Exists(Filez.SelectedDocs(i).FileName) Then
                    Counter += 1
                    ' Only the first five missing names are listed. With 8 missing files, names 1
                    ' to 5 are appended and the note below reports the total of 8.
                    If Counter < 6 Then
                        ErroMsg.Append(Filez.SelectedDocs(i).FileName & vbNewLine)
                    End If
                End If
            Next
            If Counter > 5 Then
                If IsGreekLanguage Then
                    ErroMsg.Append(vbNewLine & "(Εμφανίζονται τα πρώτα 5 αρχεία, από το σύνολο των " & Counter & " που δεν βρέθηκαν)")
                Else
                    ErroMsg.Append(vbNewLine & "(The first 5 files, from the total of " & Counter & " which were not found, are shown)")
                End If
            End If
            SelSignResults = Nothing

            'Αν βρέθηκαν όλα τα εκτυπωμένα αρχεία ραμά, δημιούργησε το zip
            If ErroMsg.Length = LengthOfErrorMsgBeginningString Then
                ' Each document gets its own ZipFile containing its XPS, FileA and FileB, saved as
                ' ZipName.zip in the spool path. After saving, the XPS entry is renamed to the
                ' TheSignature part returned by SplitSelectedSignature plus XPS_Extension.
                For i = 0 To Filez.SelectedDocs.Count - 1

                    Dim z As ZipFile = New ZipFile
                    z.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                    If Filez.SelectedDocs(i).FileName IsNot Nothing Then

                        ' An empty directory path in the archive places each file at the zip root,
                        ' so the three files must have different names.
                        z.AddFile(Filez.SelectedDocs(i).FileName, "")
                        z.AddFile(Filez.SelectedDocs(i).FileA, "")
                        z.AddFile(Filez.SelectedDocs(i).FileB, "")
                    End If

                    z.Save(ATs(My.Settings.txtSpoolPath) & Filez.SelectedDocs(i).ZipName & ".zip")
                    SelSignResults = Filez.SplitSelectedSignature(Filez.SelectedDocs(i).Ypografi)
                    'Μετονομασια του αρχειου τις xps για να βγει ο αριθμός επταψήφιος
                    Filez.RenameFileInZip(ATs(My.Settings.txtSpoolPath) & Filez.SelectedDocs(i).ZipName & ".zip", Filez.SelectedDocs(i).FileName, SelSignResults.TheSignature & XPS_Extension)
                Next

            Else
                XtraMessageBox.Show(ErroMsg.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As System.IO.FileNotFoundException
            If IsGreekLanguage Then
                XtraMessageBox.Show("Δεν βρέθηκε το αρχείο " & ex.FileName, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The following file was not found: " & ex.FileName, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        FillData()
    End Sub


    Private Sub btnCustomers_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCustomers.ItemClick
    End Sub

    ''' <summary>
    ''' Chooses the target printer, then prints by one of several routes. A result of None occurs
    ''' only when raw port printing skips the dialog, and it leads to PrintFullRaw.
    ''' </summary>
    Private Sub btnReprint_Click(sender As Object, e As EventArgs) Handles btnReprint.Click
        Dim result As DialogResult


        If IsProcessAlive("Xps_signer") Then
            If IsGreekLanguage Then
                XtraMessageBox.Show("Παρακαλώ απενεργοποιείστε πρώτα την εφαρμογή σήμανσης" & vbNewLine & "και επαναλάβετε τη διαδικασία επανεκτύπωσης.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("Please turn off the Signer application first" & vbNewLine & "and repeat the process of reprinting.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Exit Sub
        End If

        If IsPdf Then
            ' The dialog is shown again for as long as the chosen printer name starts with "MAT ";
            ' cancelling leaves the loop with result Cancel.
            Do
                result = PrintDialog1.ShowDialog
                If Not result = Windows.Forms.DialogResult.OK Then Exit Do
                If Not PrintDialog1.PrinterSettings.PrinterName.StartsWith("MAT ") Then
                    Exit Do
                Else
                    XtraMessageBox.Show("Παρακαλώ επιλέξτε διαφορετικό εκτυπωτή", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            Loop
        Else
            ' For raw documents with port printing checked, no dialog is shown and result keeps
            ' its default value, None.
            If Not IsRaw Then
                result = PrintDialog1.ShowDialog
            Else
                'Εάν είναι raw εκτύπωσε στο ραμά. Θα ρωτήσει μόνο για το port
                If IsRaw And Not chkPortPrinting.Checked Then
                    result = PrintDialog1.ShowDialog
                End If
            End If

        End If

        Select Case result
            Case DialogResult.OK

                ' Day, month, hour and minute are not zero-padded, so minute 7 appears as ":7".
                Dim TextForPDF As String = "Fiscal Invoice Reprinted on " & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & " @ " & DateTime.Now.Hour & ":" & DateTime.Now.Minute & "Hrs"

                'Cancel The RAW printing job of RAMA . Reprint Raw and Signature Row in normal printer
                If PrintDialog1.PrinterSettings.PrinterName.StartsWith("MAT ") Then
                    If IsGreekLanguage Then
                        XtraMessageBox.Show("Παρακαλώ επιλέξτε φυσικό εκτυπωτή για την εκτύπωση του εγγράφου.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        XtraMessageBox.Show("Please choose a physical printer for reprinting the document.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    Exit Sub
                End If


                If IsEMF Then


                    ' Every iteration processes the same FileToPrint with a fresh EMF object and
                    ' prints signed data at entry i of PrintSignedDataPositionArray. Only the last
                    ' entry sets the signature first.
                    For i As Integer = 0 To PrintSignedDataPositionArray.Count - 1 'EMF Printer must be the last page
                        emem = New EMF.EMF
                        If i = PrintSignedDataPositionArray.Count - 1 Then
                            'Must print Signature only at the last page of the document.
                            'The first EMF printer's page contains the header and the main data. All the sequentials pages contains the Order number
                            'and the proper data until the end of document
                            If Market = _Market.Zimbabue Then
                                emem.SetSignature(TextForPDF & vbNewLine & Filez.SelSig.Ypografi, 0, Filez.SelSig.SignPosition)
                            Else
                                emem.SetSignature("", 0, Filez.SelSig.SignPosition)
                            End If
                            emem.ProcessSPL(FileToPrint, Filez.SelSig.PrinterNameEMF, PrintDialog1.PrinterSettings.PrinterName, False)
                        Else
                            'These are the sequentials pages.
                            emem.ProcessSPL(FileToPrint, Filez.SelSig.PrinterNameEMF, PrintDialog1.PrinterSettings.PrinterName, False)
                        End If

                        emem.UpdatePreview()
                        emem.PrintSignedData(PrintSignedDataPositionArray(i))

                    Next
                    ' For the Greek market, the text files are printed after the EMF pages.
                    If Market = _Market.Greek Then
                        PrintTextFiles(True, True)
                    End If
                ElseIf IsPdf Then
                    ' A file that is neither PDF nor TIFF matches no branch here, so nothing is
                    ' printed.
                    If PDFView.ImageUtil.IsPDF(FileToPrint) Or PDFView.ImageUtil.IsTiff(FileToPrint) Then
                        If Market = _Market.Greek Then
                            PdfModule.PrintPDF(FileToPrint, PrintDialog1.PrinterSettings.PrinterName)
                            PrintTextFiles(True, True)
                        Else
                            ' The copy is named by removing the spool path from FileToPrint. Stale
                            ' copies are deleted first because File.Copy without overwrite throws
                            ' when the target exists.
                            If Not Directory.Exists(Application.StartupPath & "\tmp") Then
                                Directory.CreateDirectory(Application.StartupPath & "\tmp")
                            End If
                            Dim TempFile As String = Application.StartupPath & "\tmp\" & FileToPrint.Replace(My.Settings.txtSpoolPath, "")
                            Dim OutputFile As String = Application.StartupPath & "\tmp\" & "output.pdf"

                            If IO.File.Exists(TempFile) Then IO.File.Delete(TempFile)
                            If IO.File.Exists(OutputFile) Then IO.File.Delete(OutputFile)

                            File.Copy(FileToPrint, TempFile)
                            InjectSignaturePDF(TempFile, OutputFile, Filez.SelSig)
                            ' A second print dialog follows the injection; cancelling skips
                            ' printing, but both temporary files are still deleted.
                            result = PrintDialog1.ShowDialog

                            If result = Windows.Forms.DialogResult.OK Then
                                PdfModule.PrintPDF(OutputFile, PrintDialog1.PrinterSettings.PrinterName)
                            End If
                            If IO.File.Exists(TempFile) Then IO.File.Delete(TempFile)
                            If IO.File.Exists(OutputFile) Then IO.File.Delete(OutputFile)
                        End If

                    End If
                Else

                    If IsRaw Then
                        ' The value returned by PrintTextFiles(False, False) is what PrintRaw
                        ' sends to the selected printer.
                        PrintRaw(PrintTextFiles(False, False), PrintDialog1.PrinterSettings.PrinterName)
                    ElseIf chkEscToLaser.Checked = True Then
                        If result = Windows.Forms.DialogResult.OK Then
                            Dim EscToLaserObj As New EscToLaser.EscToLaser

                            Dim TempFile As String = ""
                            GetInputFile(TempFile)

                            ' The signature text is the reprint stamp plus Ypografi, broken by
                            ' SplitSignature into the number of lines typed in cmbSignatureLines,
                            ' and placed at the offset from spSignatureOffset.
                            InjectRawSignature(TempFile, TextForPDF & vbNewLine & SplitSignature(Filez.SelSig.Ypografi, CInt(cmbSignatureLines.Text)), spSignatureOffset.Value)

                            ' The text is converted to bytes with code page 1253 before it is sent
                            ' to the laser printer.
                            EscToLaserObj.PrintToLaser(PrintDialog1.PrinterSettings.PrinterName, StringToBytes(TempFile, 1253), Application.StartupPath, -1)
                        End If
                    Else
                        If Market = _Market.Greek Then
                            ' The Greek market prints the original XPS unchanged and adds the
                            ' signature through PrintTextFiles below.
                            PrintXpsDocument(FileToPrint)

                        Else

                            ' "tmp\" is appended straight to txtDBpath, so on this route the
                            ' setting must end with a path separator.
                            If Not Directory.Exists(My.Settings.txtDBpath & "tmp\") Then
                                Directory.CreateDirectory(My.Settings.txtDBpath & "tmp\")
                            End If
                            ' The work copy is named after Parastatiko; an old copy is deleted
                            ' first because File.Copy will not overwrite it.
                            Dim TargetFile As String = My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & XPS_Extension
                            If IO.File.Exists(TargetFile) Then IO.File.Delete(TargetFile)
                            File.Copy(FileToPrint, TargetFile)

                            ' The order matters. XDoc must be loaded from the first page before
                            ' CreateSignGlyph and InjectSignatureV2 read it, and the unzipped
                            ' folder (target name without extension) is where the rels,
                            ' content-type and font edits land.
                            LoadXpsDocument1(TargetFile)
                            UnZip(FileToPrint, TargetFile.Replace(XPS_Extension, ""), False)


                            ' With an X value of 40, CreateSignGlyph computes OriginX = 40 * 2 +
                            ' 20 = 100.
                            Dim NewSignGlyph As String = CreateSignGlyph(TextForPDF, Filez.SelSig.Ypos, Filez.SelSig.IsRollo, CDbl(40))
                            InjectSignatureV2(XDoc.ToString, NewSignGlyph, Filez.SelSig.IsRollo, XDoc, PagesInXPSFile, 0, 0)

                            ' Passing True selects the branch of UpdateRelsFile that edits *.piece
                            ' files inside subfolders of _rels.
                            UpdateRelsFile(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\Documents\1\Pages\_rels", True)

                            UpdateContent_Types()

                            ' The font is extracted into the work folder so that the new
                            ' relationship target and the content-type override point at a file
                            ' that exists.
                            UnZip(Application.StartupPath & "\547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf.zip", TargetFile.Replace(XPS_Extension, "") & FontsDirectory, False)

                            Zip(TargetFile.Replace(XPS_Extension, ""), TargetFile, True)

                            ' The package and the page reader opened by LoadXpsDocument1 keep the
                            ' work copy open, so both are closed before File.Delete.
                            XpsDocument.Close()
                            XRead.Close()

                            File.Delete(TargetFile)
                            ' The rezipped output, written as TargetFile plus ".zip", replaces the
                            ' work copy under its .xps name before printing.
                            File.Move(TargetFile & ".zip", TargetFile)

                            PrintXpsDocument(TargetFile)

                        End If
                    End If

                    ' PrintRaw has already printed the signature file beside the raw body.
                    If Market = _Market.Greek And Not IsRaw Then
                        PrintTextFiles(True, True)
                    End If


                End If

            ' Reached only when raw port printing skipped the dialog; the whole file goes to the
            ' port chosen in cmbPort.
            Case DialogResult.None
                If IsRaw Then
                    PrintFullRaw(FileToPrint, CStr(Me.cmbPort.EditValue))
                End If

            Case Windows.Forms.DialogResult.Cancel
                Exit Sub

        End Select


    End Sub

    ''' <summary>
    ''' PrintXps needs WPF (System.Printing), in a method of its own so that the other routes of
    ''' btnReprint_Click also run where WPF is missing (Mono); there it fails when reached.
    ''' </summary>
    Private Sub PrintXpsDocument(ByVal File As String)
        ' The job name is fixed as "test", and the orientation comes from CBool of
        ' PortraitLandscape.
        Dim PrintXPS As New PrintXps("test", File, PrintDialog1.PrinterSettings.PrinterName, CBool(Filez.SelSig.PortraitLandscape))
        PrintXPS.PrintXPS()
    End Sub

    ''' <summary>
    ''' The code treats [Content_Types].xml in the unzipped folder as a directory of *.piece files.
    ''' It appends a font Override to the first piece whose text mentions odttf, then stops; if no
    ''' piece mentions odttf, nothing is written.
    ''' </summary>
    Private Sub UpdateContent_Types()
        Dim TargetDirectory As New DirectoryInfo(My.Settings.txtDBpath & "tmp\" & Filez.SelSig.Parastatiko & "\[Content_Types].xml")
        Dim FileContent As String = ""
        Dim Str As String = String.Format("<Override PartName={0}/Documents/1/Resources/Fonts/{1}{0} ContentType={0}application/vnd.ms-package.obfuscated-opentype{0}/> ", ControlChars.Quote, ZenlavexFont)
        For Each tempFile As FileInfo In TargetDirectory.GetFiles("*.piece")
            FileContent = ReadFile(TargetDirectory.FullName & "\" & tempFile.Name, 1253)
            If FileContent.ToLower.Contains("odttf") Then
                WriteFile(TargetDirectory.FullName & "\" & tempFile.Name, FileContent & Str, 1253, True)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds a relationship to the font for each relationship part. With MatPrinter, each
    ''' subfolder's pieces are joined and parsed to find the Type of an existing odttf relationship,
    ''' and a new element is appended to the piece that held odttf. Otherwise each *.rels file is
    ''' read, extended by one row and written back.
    ''' </summary>
    Private Sub UpdateRelsFile(ByVal TargetDir As String, MatPrinter As Boolean)
        Using ds As New DataSet

            Dim NewRelationID As String = ""
            Dim tempFile As String
            Dim TypeOfRels As String = ""
            Dim NewTarget As String = "\Documents\1\Resources\Fonts\" & ZenlavexFont
            Dim DummyDirectory As DirectoryInfo = New DirectoryInfo(TargetDir)

            'For Mat Printer the relationships are said by multiple tags within *.pieces Files.
            If MatPrinter Then
                Dim WholeStr As String = ""
                Dim TempStr As String = "" 'Used to take the content of each file containing the tags.
                Dim PathOfRelsFIleContainingFOnt As String = ""

                ' ds is shared by every subfolder, so rows read for earlier subfolders stay in its
                ' first table and count toward the next Id.
                For Each sdir As DirectoryInfo In DummyDirectory.GetDirectories
                    WholeStr = "" 'Clear every time because we look in any subdirectory
                    TempStr = ""
                    PathOfRelsFIleContainingFOnt = ""
                    For Each tempFile2 As FileInfo In sdir.GetFiles("*.piece")
                        TempStr = ReadFile(String.Format("{0}\{1}", sdir.FullName, tempFile2.Name), 1253) 'Content of current file
                        If TempStr.StartsWith("</Relationships>") Then
                            'Do nothing, its the last relationship
                        Else
                            If TempStr.ToLower.Contains("odttf") Then
                                PathOfRelsFIleContainingFOnt = String.Format("{0}\{1}", sdir.FullName, tempFile2.Name)
                            End If
                            WholeStr &= TempStr
                        End If

                    Next

                    ' The piece starting with the closing tag is skipped in the loop and the tag
                    ' is re-added here, so the joined text is complete XML. It is written to a
                    ' temp file so DataSet.ReadXml can parse it.
                    WholeStr &= "</Relationships>"
                    WriteFile(Path.GetTempPath & "temp.txt", WholeStr, 1253, True)
                    ds.ReadXml(Path.GetTempPath & "temp.txt")

                    For ctr As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        If ds.Tables(0).Rows(ctr).Item("Target").ToString.ToLower.Contains("odttf") Then
                            TypeOfRels = ds.Tables(0).Rows(ctr).Item("Type")
                            Exit For
                        End If
                    Next
                    ' The Id is "R" plus the row count; with three existing relationships the new
                    ' Id is "R3".
                    NewRelationID = "R" & ds.Tables(0).Rows.Count()

                    If PathOfRelsFIleContainingFOnt <> "" Then
                        'merge wholestr with longer length with the new string
                        WholeStr = ReadFile(PathOfRelsFIleContainingFOnt, 1253)
                        WholeStr = WholeStr & " <Relationship Target=" & ControlChars.Quote & NewTarget & ControlChars.Quote & " Id=" & ControlChars.Quote & NewRelationID & ControlChars.Quote & " Type=" & ControlChars.Quote & TypeOfRels & ControlChars.Quote & "/>"
                        WriteFile(PathOfRelsFIleContainingFOnt, WholeStr, 1253, True)

                    End If

                Next

            Else
                'For other printers
                tempFile = ""

                For Each tempFile3 As FileInfo In DummyDirectory.GetFiles("*.rels")
                    tempFile = TargetDir & "\" & tempFile3.Name
                    ds.ReadXml(tempFile)

                    For ctr As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        If ds.Tables(0).Rows(ctr).Item("Target").ToString.ToLower.Contains("odttf") Then
                            TypeOfRels = ds.Tables(0).Rows(ctr).Item("Type")
                            Exit For
                        End If
                    Next

                    NewRelationID = "R" & ds.Tables(0).Rows.Count()
                    ' Rows.Add fills columns by position, so this relies on the first table's
                    ' columns being Target, Id and Type in that order.
                    ds.Tables(0).Rows.Add(NewTarget, NewRelationID, TypeOfRels)
                    ds.WriteXml(tempFile)
                Next
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Builds a Glyphs element string that draws UnicodeString in the font added to the package.
    ''' OriginX is Xposition * 2 + 20. MustHaveWeight holds the string "True", so a zero Ypos always
    ''' takes the minus-17 path: "0.0" becomes "-17.0".
    ''' </summary>
    Private Function CreateSignGlyph(ByVal UnicodeString As String, ByVal Ypos As String, ByVal Rollo As Boolean, ByVal Xposition As Double, Optional ByVal IsEMF As Boolean = False, Optional ByVal FILE_EXT_LOCAL As String = "") As String
        Dim MysGlyph As New StringBuilder
        Dim MustHaveWeight As String
        Dim C As Char = ControlChars.Quote
        Dim OriginX As Double
        OriginX = Xposition * 2 + 20

        MustHaveWeight = True

        If CDbl(Ypos) = 0 Then

            Dim Str() As String = Ypos.Split(".")

            If CBool(MustHaveWeight) Then Ypos = (Val(Str(0)) - 17) & "." & Str(1) Else Ypos = (Val(Str(0)) - 5) & "." & Str(1)

        End If


        MysGlyph.Append("<Glyphs ")
        ' The scale comes from GetRenderTransformOFLatestY and shrinks as the page holds more text
        ' lines.
        MysGlyph.Append("RenderTransform=" & C & GetRenderTransformOFLatestY() & C)


        MysGlyph.Append(" Fill=" & C & "#ff000000" & C)
        MysGlyph.Append(" FontUri=" & C & "\Documents\1\Resources\Fonts\547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf" & C)
        ' For roll pages, the stored FontRenderingEmSize is used only if the page already has a
        ' Glyphs element whose first attribute is RenderTransform; otherwise the size is 10.
        If Rollo Then
            If XDoc.ToString.Contains("<Glyphs RenderTransform") Then
                MysGlyph.Append(" FontRenderingEmSize=" & C & Filez.SelSig.FontRenderingEmSize & C)


            Else
                MysGlyph.Append(" FontRenderingEmSize=" & C & 10 & C)


            End If
        Else
            MysGlyph.Append(" FontRenderingEmSize=" & C & Filez.SelSig.FontRenderingEmSize & C)
        End If

        MysGlyph.Append(" StyleSimulations=" & C & GetStyleSimulations() & C)

        MysGlyph.Append(" OriginX=" & C & OriginX & C)
        ' XPS markup needs a dot as the decimal separator, so a comma produced by the local
        ' culture is replaced.
        MysGlyph.Append(" OriginY=" & C & Ypos.Replace(",", ".") & C)
        MysGlyph.Append(" UnicodeString=" & C & UnicodeString & C)


        MysGlyph.Append(" />")

        Return MysGlyph.ToString
    End Function
    ''' <summary>
    ''' Returns PageHeight minus GrammesApoTelos lines of FontHeigh, with commas turned into dots.
    ''' PageHeight 1000, 3 lines and FontHeigh 12 give "964".
    ''' </summary>
    Private Function Yposition(ByVal GrammesApoTelos As Object) As Object
        Dim Yposition2 As String

        Yposition2 = PageHeight - (GrammesApoTelos * FontHeigh)
        Yposition2 = Replace(Yposition2, ",", ".")


        Return Yposition2
    End Function

    ''' <summary>
    ''' Counts the XDoc elements that have the OriginY, UniStr and RenderTransform attributes and
    ''' returns Hack of that count. The sorting and grouping do not change the result.
    ''' </summary>
    Private Function GetRenderTransformOFLatestY() As String
        Dim Temp As String = "0.035,0,0,0.035,0,0"
        Dim q As IEnumerable(Of XElement) = From c In XDoc.Descendants() Where c.Attribute(OriginY) IsNot Nothing And c.Attribute(UniStr) IsNot Nothing And c.Attribute(RenderTransform) IsNot Nothing

        Dim i As IEnumerable(Of Xml.Linq.XElement) = From Grammes In q Order By Val(Grammes.Attribute("RenderTransform").Value)
        Dim Array = (From c As Xml.Linq.XElement In i Select New With {.RenderTransform = c.Attribute("RenderTransform").Value}).ToList
        Dim Temp1 = From list In Array Group list By list.RenderTransform Into Count() Order By Count Descending Select render = RenderTransform, Cnt = Count


        Return Hack(Array.Count)
    End Function

    ''' <summary>
    ''' Maps a line count to a uniform scale. Up to 23 lines gives 0.040, and each further band of
    ''' 41 lines lowers it by 0.0025, so 100 lines gives 0.035. Counts above 310 return 0.040 again.
    ''' </summary>
    Private Function Hack(ByVal Lines As Integer) As String

        If Lines <= 23 Then
            Return "0.040,0,0,0.040,0,0"
        End If

        If Lines <= 64 Then
            Return "0.0375,0,0,0.0375,0,0"
        End If

        If Lines <= 105 Then
            Return "0.035,0,0,0.035,0,0"
        End If

        If Lines <= 146 Then
            Return "0.0325,0,0,0.0325,0,0"
        End If

        If Lines <= 187 Then
            Return "0.030,0,0,0.030,0,0"
        End If

        If Lines <= 228 Then
            Return "0.0275,0,0,0.0275,0,0"
        End If

        If Lines <= 269 Then
            Return "0.025,0,0,0.025,0,0"
        End If

        If Lines <= 310 Then
            Return "0.0225,0,0,0.0225,0,0"
        End If

        Return "0.040,0,0,0.040,0,0"

    End Function
    ''' <summary>
    ''' "None" tells the XPS renderer not to apply any bold or italic simulation to the glyphs.
    ''' </summary>
    Private Function GetStyleSimulations() As Object
        Return "None"
    End Function


    ''' <summary>
    ''' Opens the work copy for read and write and looks up its package by absolute URI. It records
    ''' the page count of the first fixed document only and loads page 0 into XDoc. The caller must
    ''' close XpsDocument and XRead afterwards.
    ''' </summary>
    Sub LoadXpsDocument1(ByVal TheFile As String)
        XpsDocument = New XpsDocument(TheFile, FileAccess.ReadWrite)
        PackageUri = New Uri(TheFile, UriKind.Absolute)
        XpsPackage = System.IO.Packaging.PackageStore.GetPackage(PackageUri)
        Ixps = XpsDocument.FixedDocumentSequenceReader
        PagesInXPSFile = Ixps.FixedDocuments(0).FixedPages.Count

        IReader = Ixps.FixedDocuments(0)

        LoadPage1(0)

    End Sub

    ''' <summary>
    ''' PageNumber must be below the page count of the first fixed document. XRead is left open here
    ''' because XDoc is edited and the package is rezipped later.
    ''' </summary>
    Private Sub LoadPage1(ByVal PageNumber As Integer)
        Dim PageCounter As Integer = 0

        PageUri = IReader.FixedPages(PageNumber).Uri
        PagePkg = XpsPackage.GetPart(PageUri)


        XRead = Xml.XmlReader.Create(PagePkg.GetStream)

        XDoc = XDocument.Load(XRead)


    End Sub


End Class
