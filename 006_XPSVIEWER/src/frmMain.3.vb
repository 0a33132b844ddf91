' Lists previously signed print jobs from an Access table in a grid and shows the unsigned
' original of the focused row in the matching viewer: the XPS viewer, EMF pages, a PDF viewer, a
' raw text box or an ESC-to-laser print preview. Form load sets the language, connects to the
' database, fills the grids and starts the spool-folder timer. A selection change turns the row's
' FileID into the unsigned file name and picks the view by its extension. It also copies the row's
' signature fields into Filez.SelSig and the selected rows into SelectedDocs for reprinting or
' zipping. FillData and FillDataE bind the SignData and E_Files tables, and RefreshE then hides
' and renames E_Files columns by position.
Imports XPS_VIEWER.EMF
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports DevExpress.Data
Imports System.IO
Imports Ionic.Zip
Imports System.Windows.Documents
Imports System.Collections.Generic
Imports EscToLaser
Imports System.Printing
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Matched against the end of the file name with EndsWith, which is case-sensitive, so a
    ''' lower-case ".spl" falls through to the XPS branch.
    ''' </summary>
    Private Const SPL_Extension As String = ".SPL"
    Private Const PDF_Extension As String = ".pdf"
    Private Const TXT_Extention As String = ".txt"
    ''' <summary>
    ''' Keeps the open XPS package so the next load can close it, and only after the viewer has
    ''' switched to the new document; typed Object, so Close is resolved at run time.
    ''' </summary>
    Private LastXpsDocument As Object

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Market is set to Greek just above, so the Greek branch of the following If is the one
        ' taken from this method.
        Market = _Market.Greek

        rdLanguage.EditValue = My.Settings.IsGreekLanguage
        IsGreekLanguage = My.Settings.IsGreekLanguage
        ' The stored setting drives both the radio control and the IsGreekLanguage flag that the
        ' message boxes check, so all three agree from the start.
        ChangeLanguage(CBool(rdLanguage.EditValue))

        If Market = _Market.Greek Then
            layRotateSignature.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            laySignatureOffset.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            layRotateSignature.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            ' The electronic-files grid is filled only when TIMOLOGISI is set, and GroupSummaries
            ' is added on this first fill.
            If TIMOLOGISI Then RefreshE(True)
        Else
            layRotateSignature.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            laySignatureOffset.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            layRotateSignature.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            XtraTabElectronic.TabPages(1).PageVisible = False
        End If
        If Me.CUST = CUSTOMER.BRAVOLIA Then
            XtraTabElectronic.TabPages(1).PageVisible = False
        End If

        PDFTech.PDFDocument.License = "YOUR-PDFTECH-LICENSE-KEY"
        FillData()
        ' Set again after FillData, which builds the same string from the same setting.
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;"

        ' Send mode and method are rebuilt as Daemon enums from the indexes of the radio groups
        ' saved in settings.
        Dim Daemoni As New Daemon(CType(My.Settings.rdApostoliSelectedIndex, Daemon.Apostoli), CType(My.Settings.rdTroposSelectedIndex, Daemon.Tropos))
        Dim Directory = Application.StartupPath & "\SpoolFiles"
        ' The spool folder under the start-up path is created before Dir points at it and before
        ' SpoolFilesTimer starts.
        If Not System.IO.Directory.Exists(Directory) Then
            System.IO.Directory.CreateDirectory(Directory)
        End If
        Dir = New IO.DirectoryInfo(Directory)
        SpoolFilesTimer.Start()
    End Sub
    ''' <summary>
    ''' Binds E_Files and then hides and reorders its columns by index, so it depends on the table's
    ''' column order and needs at least 31 columns.
    ''' </summary>
    Private Sub RefreshE(ByVal AddGroupSummary As Boolean)
        FillDataE()
        For i As Integer = 0 To GridView2.Columns.Count - 1
            ' A column with no entry in ColumnNames keeps its own caption; the error is swallowed
            ' and the loop goes on.
            Try
                GridView2.Columns(i).Caption = ColumnNames(i)
            Catch ex As Exception
            End Try
        Next
        GridView2.Columns("HmerominiaDateTime").DisplayFormat.FormatType = FormatType.DateTime
        GridView2.Columns("HmerominiaDateTime").DisplayFormat.FormatString = "{0:dd/MM/yyyy HH:mm}"
        GridView2.Columns(0).Visible = False
        GridView2.Columns(5).Visible = False
        GridView2.Columns(23).VisibleIndex = 4
        GridView2.Columns(25).Visible = False
        GridView2.Columns(26).Visible = False
        GridView2.Columns(24).VisibleIndex = 9
        XtraTabElectronic.TabPages(1).PageVisible = True
        GridView2.Columns(27).Visible = False
        GridView2.Columns(28).Visible = False
        ' Each call of GroupSummaries adds another sum item to every column it touches.
        If AddGroupSummary Then GroupSummaries()

        ' These two captions are set after the ColumnNames loop and replace what it gave those
        ' columns.
        GridView2.Columns(29).Caption = "Αριθμός συναλλαγής"
        GridView2.Columns(30).Caption = "Ποσό παρακράτησης"
    End Sub
    ''' <summary>
    ''' Adds a footer sum, shown with a euro sign, for each net amount, each VAT amount, the
    ''' withholding amount and the document's grand total.
    ''' </summary>
    Private Sub GroupSummaries()

        GridView2.Columns("KatharoA").Summary.Add(SummaryItemType.Sum, "KatharoA", "{0} €")
        GridView2.Columns("KatharoB").Summary.Add(SummaryItemType.Sum, "KatharoB", "{0} €")
        GridView2.Columns("KatharoC").Summary.Add(SummaryItemType.Sum, "KatharoC", "{0} €")
        GridView2.Columns("KatharoD").Summary.Add(SummaryItemType.Sum, "KatharoD", "{0} €")
        GridView2.Columns("KatharoE").Summary.Add(SummaryItemType.Sum, "KatharoE", "{0} €")
        GridView2.Columns("FpaA").Summary.Add(SummaryItemType.Sum, "FpaA", "{0} €")
        GridView2.Columns("FpaB").Summary.Add(SummaryItemType.Sum, "FpaB", "{0} €")
        GridView2.Columns("FpaC").Summary.Add(SummaryItemType.Sum, "FpaC", "{0} €")
        GridView2.Columns("FpaD").Summary.Add(SummaryItemType.Sum, "FpaD", "{0} €")
        GridView2.Columns("PosoParakratisis").Summary.Add(SummaryItemType.Sum, "PosoParakratisis", "{0} €")
        GridView2.Columns("GenikoSynoloForologikouStoixeiou").Summary.Add(SummaryItemType.Sum, "GenikoSynoloForologikouStoixeiou", "{0} €")
    End Sub

    ''' <summary>
    ''' Removing the handler before adding it leaves exactly one DataForSign subscription however
    ''' often this runs. Each event raised during ProcessSPL appends to EMFDataString, and the
    ''' method returns that string once ProcessSPL returns. The data parameter is not read.
    ''' </summary>
    Private Function GetEMFData(ByVal Filename As String, ByVal data As String)
        RemoveHandler emem.DataForSign, AddressOf EMFData
        AddHandler emem.DataForSign, AddressOf EMFData
        emem.ProcessSPL(Filename, Filez.SelSig.PrinterNameEMF, Filez.SelSig.PrinterNameEMF, False)
        Return EMFDataString
    End Function
    Private Sub EMFData(ByVal data As String, ByVal pos As Integer)
        EMFDataString &= data
        ' Each page position is stored once, whatever the number of times an event reports it.
        If Not PrintSignedDataPositionArray.Contains(pos) Then PrintSignedDataPositionArray.Add(pos)
    End Sub
    ''' <summary>
    ''' Copies the focused row's signature and print fields into Filez.SelSig. Numeric fields go
    ''' through Val, so empty or non-numeric text becomes 0.
    ''' </summary>
    Private Sub LoadSelSig(ByVal SignedDoc As String)
        Filez.SelSig.Parastatiko = SignedDoc
        Filez.SelSig.Ypografi = GridView1.GetFocusedRowCellDisplayText("Sign")
        Filez.SelSig.Prototipo = GridView1.GetFocusedRowCellDisplayText("InvoiceType")
        ' Slashes become "@" and colons become "$", so "dd/MM HH:mm" text comes out as "dd@MM
        ' HH$mm".
        Filez.SelSig.Hmerominia = GridView1.GetFocusedRowCellDisplayText("DateTime").Replace("/", "@").Replace(":", "$")
        Filez.SelSig.RawEncoding = GridView1.GetFocusedRowCellDisplayText("rawEncoding")
        Filez.SelSig.RowSizePosition = Val(GridView1.GetFocusedRowCellDisplayText("RowSizePosition"))
        Filez.SelSig.SignSize = Val(GridView1.GetFocusedRowCellDisplayText("SignSize"))
        Filez.SelSig.SignPosition = Val(GridView1.GetFocusedRowCellDisplayText("SignPosition"))
        Filez.SelSig.ParanomoFileName = frmRePrint.GetDailyCount(GridView1.GetFocusedRowCellDisplayText("Sign"))
        Filez.SelSig.PrinterNameEMF = GridView1.GetFocusedRowCellDisplayText("PrinterName")
        Filez.SelSig.Z = GridView1.GetFocusedRowCellDisplayText("Z")
        Filez.SelSig.PortraitLandscape = GridView1.GetFocusedRowCellDisplayText("PortraitLandscape")
        ' IsRollo is a Yes/No column; rows written before it existed have none.
        Dim Rollo As Object = GridView1.GetFocusedRowCellValue("IsRollo")
        ' A missing column value or DBNull counts as False; CBool runs only when a real value is
        ' there.
        Filez.SelSig.IsRollo = Rollo IsNot Nothing AndAlso Not IsDBNull(Rollo) AndAlso CBool(Rollo)
        If GridView1.GetFocusedRowCellDisplayText("Ypos") = "" Then
            ' A row with an empty Ypos gets 900, and an empty FontRenderingEmSize gets 327 below;
            ' other text is converted implicitly from the displayed string.
            Filez.SelSig.Ypos = 900
        Else
            Filez.SelSig.Ypos = GridView1.GetFocusedRowCellDisplayText("Ypos")
        End If

        If GridView1.GetFocusedRowCellDisplayText("FontRenderingEmSize") = "" Then
            Filez.SelSig.FontRenderingEmSize = 327
        Else
            Filez.SelSig.FontRenderingEmSize = GridView1.GetFocusedRowCellDisplayText("FontRenderingEmSize")
        End If

    End Sub
    Private Sub LoadXpsDocument(ByVal UnSignedDoc As String)

        Try
            ' The package is opened read-only before the previous one is closed, so a failed open
            ' leaves the earlier document in place.
            Dim doc As System.Windows.Xps.Packaging.XpsDocument = New System.Windows.Xps.Packaging.XpsDocument(UnSignedDoc, IO.FileAccess.Read)
            UserControl12.DocumentViewer1.Document = doc.GetFixedDocumentSequence()
            If LastXpsDocument IsNot Nothing Then LastXpsDocument.Close()
            LastXpsDocument = doc
            btnReprint.Enabled = True
        Catch ex As FileNotFoundException
            btnReprint.Enabled = False
            UserControl12.DocumentViewer1.Document = Nothing
            btnZipAndEmail.Enabled = False
            If IsGreekLanguage Then
                XtraMessageBox.Show("Δεν βρέθηκε το αρχείο" & vbCrLf & ex.FileName, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                XtraMessageBox.Show("The file was not found" & vbCrLf & ex.FileName, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex1 As FileFormatException
            btnReprint.Enabled = False
            UserControl12.DocumentViewer1.Document = Nothing
            XtraMessageBox.Show(ex1.Message & vbCrLf & UnSignedDoc, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex0 As Exception
            btnReprint.Enabled = False
            XtraMessageBox.Show(Err.Description, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the preview for the focused row. CurrentPos and the EMF position list are reset
    ''' first, so page navigation starts from zero for every new selection.
    ''' </summary>
    Private Sub GridView1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles GridView1.SelectionChanged
        Try
            CurrentPos = 0
            PrintSignedDataPositionArray = New List(Of Integer)
            ' Reprint needs exactly one selected row; zero or several rows disable it.
            If GridView1.SelectedRowsCount = 1 Then
                btnReprint.Enabled = True
            Else
                btnReprint.Enabled = False
            End If
            If GridView1.SelectedRowsCount >= 1 And sender.isfocusedview = True Then
                Dim Filein As String = GridView1.GetFocusedRowCellDisplayText("FileID")
                Dim iindex As Integer = Filein.IndexOf("SignedDoc")
                ' "Un" goes in front of "SignedDoc", so "A_SignedDoc7.SPL" becomes
                ' "A_UnSignedDoc7.SPL". If FileID lacks "SignedDoc", IndexOf gives -1, Insert
                ' throws, and the outer Catch shows the message.
                Dim UnSignedFile As String = Filein.Insert(iindex, "Un")

                If UnSignedFile.EndsWith(SPL_Extension) Then
                    IsEMF = True
                    IsPdf = False
                    ' EMF spool files are read from the Emf subfolder of the spool path, and PDFs
                    ' from the spool path itself.
                    FileToPrint = My.Settings.txtSpoolPath & "Emf\" & UnSignedFile
                ElseIf UnSignedFile.EndsWith(PDF_Extension) Then
                    IsEMF = False
                    IsPdf = True
                    FileToPrint = My.Settings.txtSpoolPath & Filein.Insert(iindex, "Un")
                ElseIf UnSignedFile.EndsWith(TXT_Extention) Then
                    IsEMF = False
                    IsPdf = False
                    ' Text rows print the signed file named in FileID as it stands.
                    FileToPrint = Filein
                Else
                    IsEMF = False
                    IsPdf = False
                    ' Any other extension is taken to be an XPS job, and the XPS extension is
                    ' appended.
                    FileToPrint = My.Settings.txtSpoolPath & UnSignedFile & XPS_Extension
                End If

                Filez.SelSig.Z = GridView1.GetFocusedRowCellDisplayText("Z")

                GetSelectedDocs()
                ' GetSelectedDocs runs before LoadSelSig, and both read the grid's current
                ' selection and focused row.
                LoadSelSig(Filein)


                If IsEMF Then
                    ert = New EMF.EMF()
                    ' Filling EMFDataString and the position list comes first, because
                    ' LoadEMFDocumentPage then opens the page at CurrentPos, which is 0 here.
                    Dim SplData As String = GetEMFData(FileToPrint, "")
                    XtraTabControl1.SelectedTabPageIndex = 2
                    LoadEMFDocumentPage(CurrentPos)
                ElseIf IsPdf Then
                    XtraTabControl1.SelectedTabPageIndex = 3
                    PdfViewer1.DocumentFilePath = FileToPrint
                Else
                    ' An XPS document is a ZIP package, so a file that is not a ZIP is handled as
                    ' raw printer data instead.
                    If Ionic.Zip.ZipFile.IsZipFile(FileToPrint) Then
                        chkPortPrinting.Checked = False
                        chkPortPrinting.Enabled = False
                        IsRaw = False
                        XtraTabControl1.SelectedTabPageIndex = 0
                        LoadXpsDocument(My.Settings.txtSpoolPath & UnSignedFile & XPS_Extension)
                    Else
                        If (chkEscToLaser.Checked) Then
                            ' Reprint then takes the laser route, also after a raw row.
                            IsRaw = False
                            XtraTabControl1.SelectedTabPageIndex = 4
                            Dim escLaser As New EscToLaser.EscToLaser()
                            Dim RawData As String = ""
                            Dim newDoc As PrintDocument = New PrintDocument()
                            GetInputFile(RawData)
                            escLaser.PrintPreview(PrintDialog1.PrinterSettings.PrinterName,
                                         I_FILE.StringToBytes(RawData, 1253), Application.StartupPath, True, -1, True)
                            newDoc = escLaser.Document


                            PrintPreviewControl2.Document = newDoc
                            PrintPreviewControl2.InvalidatePreview()
                            ' The preview control keeps the document, and the converter's own
                            ' reference is cleared.
                            escLaser.Document = Nothing

                        Else

                            chkPortPrinting.Enabled = True
                            IsRaw = True
                            XtraTabControl1.SelectedTabPageIndex = 1

                            ' FileID is tried as a path first, then the XPS-named file in the
                            ' spool folder; if neither exists, the text box is cleared and reprint
                            ' is disabled.
                            If System.IO.File.Exists(Filein) Then
                                btnReprint.Enabled = True
                                ' For "OEM 737" rows the processor gets False as its third
                                ' argument, and for every other encoding True. Is737 records which
                                ' was used.
                                If SelSig.RawEncoding = "OEM 737" Then
                                    Is737 = True
                                    Dim raw As String = New RawProcess.RawProcessor(Filein, Nothing, False)._Strings(0)
                                    txtRawData.Text = raw
                                Else
                                    Is737 = False
                                    txtRawData.Text = New RawProcess.RawProcessor(Filein, Nothing, True)._Strings(0)
                                End If

                            ElseIf System.IO.File.Exists(My.Settings.txtSpoolPath & "\" & UnSignedFile & XPS_Extension) Then
                                btnReprint.Enabled = True
                                If SelSig.RawEncoding = "OEM 737" Then
                                    Is737 = True
                                    txtRawData.Text = New RawProcess.RawProcessor(My.Settings.txtSpoolPath & "\" & UnSignedFile & XPS_Extension, Nothing, False)._Strings(0)
                                Else
                                    Is737 = False
                                    txtRawData.Text = New RawProcess.RawProcessor(My.Settings.txtSpoolPath & "\" & UnSignedFile & XPS_Extension, Nothing, True)._Strings(0)
                                End If

                            Else
                                Is737 = False
                                btnReprint.Enabled = False
                                txtRawData.Text = ""
                                If IsGreekLanguage Then
                                    XtraMessageBox.Show("Δεν βρέθηκε το αρχείο" & vbCrLf & My.Settings.txtSpoolPath & UnSignedFile & XPS_Extension, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Else
                                    XtraMessageBox.Show("The file was not found" & vbCrLf & My.Settings.txtSpoolPath & UnSignedFile & XPS_Extension, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End If

                            End If
                        End If
                    End If

                End If
            Else
                btnZipAndEmail.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Builds SelectedDocs from every selected row. Rows with an empty FileID, or whose "Un" name
    ''' is already in Filez.SelectedDocs, are skipped.
    ''' </summary>
    Private Sub GetSelectedDocs()
        If GridView1.SelectedRowsCount = 0 Then Exit Sub
        SelectedDocs = New List(Of Selected)

        ' The array is sized from SelectedRowsCount, which the guard above has shown to be at
        ' least 1.
        Dim DataRows(GridView1.SelectedRowsCount - 1) As DataRow

        For i As Integer = 0 To GridView1.SelectedRowsCount - 1
            DataRows(i) = GridView1.GetDataRow(GridView1.GetSelectedRows(i))
            If Not Filez.FileExistsInList(Filez.SelectedDocs, "Un" & DataRows(i)("FileID").ToString) And DataRows(i)("FileID").ToString <> "" Then
                Dim SignDocName As New Selected
                SignDocName.Ypografi = DataRows(i)("Sign").ToString
                If DataRows(i)("FileID").EndsWith(SPL_Extension) Then
                    SignDocName.FileName = ATs(My.Settings.txtSpoolPath) & "Emf\" & "Un" & DataRows(i)("FileID").ToString
                    SelectedDocs.Add(GetAbFiles(SignDocName.Ypografi, SignDocName.FileName, DataRows(i)("Z").ToString))
                ElseIf DataRows(i)("FileID").EndsWith(PDF_Extension) Then
                    SignDocName.FileName = ATs(My.Settings.txtSpoolPath) & "Un" & DataRows(i)("FileID").ToString
                    SelectedDocs.Add(GetAbFiles(SignDocName.Ypografi, SignDocName.FileName, DataRows(i)("Z").ToString))
                ElseIf DataRows(i)("FileID").EndsWith(TXT_Extention) Then
                    SignDocName.FileName = DataRows(i)("FileID")
                    ' Text rows are added directly with the FileID as FileA; other types go
                    ' through GetAbFiles with the row's Z value.
                    SelectedDocs.Add(New Selected With {.FileA = SignDocName.FileName, .Ypografi = SignDocName.Ypografi})
                Else
                    SignDocName.FileName = ATs(My.Settings.txtSpoolPath) & "Un" & DataRows(i)("FileID").ToString & XPS_Extension
                    SelectedDocs.Add(GetAbFiles(SignDocName.Ypografi, SignDocName.FileName, DataRows(i)("Z").ToString))
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Inserts TextToInsert at the (LinesBefore+1)-th line break from the end of MyStr, so
    ''' LinesBefore = 2 places it at the third break from the end. MyStr needs at least that many
    ''' breaks, because FindCRLF otherwise returns Nothing and pos(0) throws.
    ''' </summary>
    Private Sub InjectRawSignature(ByRef MyStr As String, ByVal TextToInsert As String, ByVal LinesBefore As Short)
        Dim pos As List(Of Crlf) = FindCRLF(MyStr, LinesBefore + 1)
        Dim len As Integer = pos.Count - 1
        ' pos(0) is the last break in the string. If it is a bare LF, the text goes before the
        ' target LF; for CRLF it goes one character later, after the LF.
        If pos(0).Length = 1 Then
            MyStr = MyStr.Insert(pos(len).Position, TextToInsert)
        Else
            MyStr = MyStr.Insert(pos(len).Position + 1, TextToInsert)
        End If
    End Sub
    ''' <summary>
    ''' Scans backwards from the last character down to index 1, so index 0 is never tested, and
    ''' records each LF, marking it CRLF when a CR comes just before. It returns once RowsBeforeEnd
    ''' breaks are found, after the first break when RowsBeforeEnd is 0, or Nothing when there are
    ''' fewer.
    ''' </summary>
    Private Function FindCRLF(ByVal raw As String, ByVal RowsBeforeEnd As Integer, Optional ByVal FirstRun As Boolean = False)
        Dim len As Integer = raw.Length - 1
        Dim CurrentASCII As Integer = 0
        Dim si As Integer = 0
        Dim CRLFlist As New List(Of Crlf)
        Dim Entry As New Crlf
        For si = len To 1 Step -1
            CurrentASCII = Asc(raw.Substring(si, CInt(1)))
            ' With FirstRun set, the first character with code 20 or higher ends the scan with
            ' Nothing, so only trailing control characters are searched.
            If CurrentASCII >= 20 And FirstRun Then Return Nothing
            If CurrentASCII = 10 And Asc(raw.Substring(si - 1, CInt(1))) = 13 OrElse CurrentASCII = 10 Then
                If CurrentASCII = 10 And Asc(raw.Substring(si - 1, CInt(1))) = 13 Then
                    Entry.Characters = "CRLF"
                    Entry.Length = 2
                Else
                    Entry.Characters = "LF"
                    Entry.Length = 1
                End If
                ' Position is the index of the LF itself, even for a CRLF pair.
                Entry.Position = si
                CRLFlist.Add(Entry)

                If CRLFlist.Count = RowsBeforeEnd OrElse RowsBeforeEnd = 0 Then Return CRLFlist
            End If

        Next
        Return Nothing
    End Function
    Public Sub FillData()

        Try
            ' An empty database path also passes this test, and the source then becomes
            ' "\SignDB.mdb".
            If IO.File.Exists(My.Settings.txtDBpath & "\SignDB.mdb") OrElse My.Settings.txtDBpath = "" Then


                Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;"

                ' Rows come newest first (ID descending). The same table, held in Dt, is the
                ' grid's data source.
                Dt = I_OLE.DB_GetFromOleStr("Select * FROM SignData ORDER BY ID DESC", "SignData")
                SignDataGridControl.DataSource = Dt
                SetGridviewBestFit(Me.GridView1)
                ' The XPS viewer is emptied because the grid selection is cleared and no row is
                ' focused for it any more.
                If UserControl12 IsNot Nothing Then UserControl12.DocumentViewer1.Document = Nothing
            Else
                If IsGreekLanguage Then
                    XtraMessageBox.Show("Παρακαλώ ορίστε έγκυρη διαδρομή για τη βάση δεδομένων", Me.Text,
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    XtraMessageBox.Show("Please choose a valid path for the database ", Me.Text,
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' The settings dialog is shown modally; the grid is not refilled here after it
                ' closes.
                frmSettings.ShowDialog()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Binds E_Files the same way FillData binds SignData, but any exception reaches the caller,
    ''' because there is no Try here.
    ''' </summary>
    Public Sub FillDataE()
        If IO.File.Exists(My.Settings.txtDBpath & "\SignDB.mdb") OrElse My.Settings.txtDBpath = "" Then

            Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;"
            ' The Using block disposes the table when it ends, although the grid still refers to
            ' it as its data source.
            Using Dt As DataTable = I_OLE.DB_GetFromOleStr("Select * FROM E_Files ORDER BY ID DESC", "E_Files")
                Me.gridE_Files.DataSource = Dt
                SetGridviewBestFit(GridView2)
            End Using
        Else
            If IsGreekLanguage Then
                XtraMessageBox.Show("Παρακαλώ ορίστε έγκυρη διαδρομή για τη βάση δεδομένων", Me.Text,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                XtraMessageBox.Show("Please choose a valid path for the database ", Me.Text,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            frmSettings.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Selection is cleared before the columns are fitted and the groups expanded, so
    ''' SelectionChanged sees an empty selection after a rebind.
    ''' </summary>
    Private Sub SetGridviewBestFit(ByVal Gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Gv.ClearSelection()
        Gv.BestFitColumns()
        Gv.ExpandAllGroups()
    End Sub
End Class
