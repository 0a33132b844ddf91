Imports System.IO
Imports System.Globalization
Imports System.Data.OleDb
Imports Capture

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The keyword tree (TreeView2) is kept in this file next to the program, written by
    ''' SaveLoadXML.SerializeTreeView and read back at the start.
    ''' </summary>
    Public Const KeywordsFile As String = "keywords.xml"
    ''' <summary>
    ''' Length of each captured file at the previous TimerRename tick. A file is taken only when
    ''' its length has not changed since then, so a job still being written is left for later.
    ''' </summary>
    Private CapturedLengths As New Dictionary(Of String, Long)
    ''' <summary>
    ''' The day of the last scheduled sending, so TimerSendFiles sends once at txtTime.
    ''' </summary>
    Private LastSendDay As Date

    ''' <summary>
    ''' Mono raises Load again each time the window gets a new handle (ShowMe's ShowInTaskbar makes
    ''' one), so the start runs only the first time.
    ''' </summary>
    Private Started As Boolean

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Started Then Exit Sub
        Started = True
        ' The product as shipped here: the Greek market with electronic invoicing, its upload and
        ' the e-mail to the customer; a document without its data line asks for training.
        MARKET = _Markt.GREEK
        TIMOLOGISI = True
        THE_CONNECTOR = True
        THE_SEND_FEATURE = True
        ALWAYS_SIGN = False
        SIGN_WITHOUT_TRAINING = _SIGN_WITHOUT_TRAINING.No
        ' Greek formats write decimals with a comma (ReadPageSize, GetDateTimeFromSignature).
        IsGreekCulture = (CultureInfo.CurrentCulture.TwoLetterISOLanguageName = "el")

        ' The lists, queues and helpers that the code uses and nothing else creates.
        DocumentsInBuffer = New List(Of FileProperties)
        InvoicesInBuffer = New List(Of String)
        PrintListTv1 = New List(Of CopiesPrinting)
        PrintListTv2 = New List(Of CopiesPrinting)
        PrintList = New List(Of CopiesPrinting)
        HelpList = New List(Of Help)
        SignDocByKeywordList = New List(Of SignDocByKeyword)
        PrintSignedDataPositionArray = New List(Of Integer)
        SignGlyphDoublePrintingArray = New List(Of String)
        ProccessedList = New List(Of String)
        Plist = New List(Of Priters)
        ComboList = New List(Of Priters)
        CRLFList = New List(Of Crlf)
        XTempList = New List(Of XmlParseC)
        S = New List(Of TyposP)
        ListofOutputs = New List(Of String)
        ListofSignatures = New List(Of String)
        ListOfQRs = New List(Of String)
        ListofXDocs = New List(Of XDocument)
        MASTERListOfOutputs = New List(Of String)
        OutputPdfsForMerge = New List(Of String)
        FilesToUPLOADList = New List(Of FilesToUPLOAD)
        ListOfFilesToSent = New List(Of String)
        BLACK_LIST = New List(Of String)
        myConn = New OleDbConnection
        watcher = New FileSystemWatcher With {.SynchronizingObject = Me}
        OutputParse = New FieldName
        OutputParse.VATRates = New _VATRates(My.Settings.decVATAPercent, My.Settings.decVATBPercent, My.Settings.decVATCPercent, My.Settings.decVATDPercent, My.Settings.decVATEPercent, My.Settings.decVATAPercentSm, My.Settings.decVATBPercentSm, My.Settings.decVATCPercentSm, My.Settings.decVATDPercentSm, My.Settings.decVATEPercentSm)
        MyFileProperties = New FileProperties
        Cap = New Capture.Capture
        INV = New Invoices
        SL = New SuperListFiller(My.Settings.txtSaveToDir)
        SQR = New SuperQR
        V = New VAT
        ' CleanChars turns the control characters other than tab, line feed, form feed and
        ' carriage return into spaces.
        Table = New Integer(255) {}
        For i As Integer = 0 To 31
            If i <> 9 And i <> 10 And i <> 12 And i <> 13 Then Table(i) = 1
        Next
        Table(127) = 1
        Ports = {"LPT1", "LPT2", "LPT3"}
        ' FieldName members that are no columns of CaptureDataV2 (the same list as 003's Database).
        Exclude = {"Description", "Tooltip", "PasswordEkdoti", "ClrName"}
        ' The attributes of the XPS page markup (FixedPage, Glyphs, Path) the code looks up.
        OriginX = "OriginX"
        OriginY = "OriginY"
        sX = "OriginX"
        sY = "OriginY"
        PageW = "Width"
        PageH = "Height"
        UniStr = "UnicodeString"
        Indices = "Indices"
        FontEmSize = "FontRenderingEmSize"
        RenderTransform = "RenderTransform"
        ImageSource = "ImageSource"
        Clip = "Clip"
        DefEmBaseSize = "270"
        MaxiY = "0"
        ' No data line found yet (a PDF without one keeps it empty).
        E_LIGN_GLYPH = ""
        FailZipFileName = My.Settings.txtReadFromDir & "OnFail\OnFail.zip"

        ' The working folders under the read-from folder (the raw jobs' queue is spelled Printqueue,
        ' another folder where names are case-sensitive), and an empty printers.xml.
        If Directory.Exists(My.Settings.txtReadFromDir) Then
            For Each SubDir As String In {"Emf\tmp\", "Xps\tmp\", "PrintQueue\", "Printqueue\", "OnFail\"}
                Directory.CreateDirectory(My.Settings.txtReadFromDir & SubDir)
            Next
        End If
        If Not File.Exists(Application.StartupPath & "\printers.xml") Then
            Call New XElement("configuration").Save(Application.StartupPath & "\printers.xml")
        End If
        For Each PrinterName As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbEMFCapturePrinter.Items.Add(PrinterName)
        Next
        txtInstalledEMFPrinters = String.Join(";", cmbEMFCapturePrinter.Items.Cast(Of String))

        ' The captions of the saved language; the button shows the language to switch to.
        If My.Settings.txtLanguage = "EN" Then
            btnChangeLanguage.Text = "GR"
            Co = New Coala(Coala.Language.English, Me)
            Locale = Global.Capture.Capture.Language.English
        Else
            btnChangeLanguage.Text = "EN"
            Co = New Coala(Coala.Language.Greek, Me)
            Locale = Global.Capture.Capture.Language.Greek
        End If

        ' SignDB brought up to this version's tables and columns before anything reads it.
        UpShchema = New UpdateSchemaDB("V" & My.Application.Info.Version.ToString(2))
        LoadSettings()
        ' The forward printers first: LoadList puts the saved copies under them.
        MainRefresh()
        LoadList()
        LoadPrintersToGrid()
        populateCombo()
        PopulatePorts()
        GetCustomerData()
        If File.Exists(Application.StartupPath & "\" & KeywordsFile) Then
            SaveLoadXML.DeserializeTreeView(TreeView2, Application.StartupPath & "\" & KeywordsFile)
        Else
            ' No keywords saved yet: the forward printers, each with its keyword branch.
            AddPrintersToNode(TreeView2, TreeView2.Nodes.Add(TreeView1.Nodes(0).Text).Text)
        End If
        LoadBlackList()
        LockUnlockControls(True)
        ShowMe(False)

        TimerRename.Start()
        TimerSign.Start()
        TimerSendFiles.Start()
    End Sub

    ''' <summary>
    ''' Feeds the queue: EMF spool jobs through ProcessRenameEMF, and the XPS and PDF files the
    ''' capture printers write into the read-from folder.
    ''' </summary>
    Private Sub TimerRename_Tick(sender As Object, e As EventArgs) Handles TimerRename.Tick
        If Not Directory.Exists(My.Settings.txtReadFromDir) Then Exit Sub
        TimerRename.Enabled = False
        If chkEMFActive.Checked AndAlso Directory.Exists(My.Settings.txtReadFromDir & "Emf\tmp") Then
            ProcessRenameEMF(New DirectoryInfo(My.Settings.txtReadFromDir & "Emf\tmp").GetFiles("*" & SPL_Extension))
        End If
        EnqueueCaptured()
        TimerRename.Enabled = True
    End Sub

    ''' <summary>
    ''' Renames each captured Default&lt;N&gt;.xps/.pdf (or "Paranomi" file) to UnSignedDoc_&lt;N&gt; and
    ''' enqueues it with the settings of its file name and of its printers.xml entry.
    ''' </summary>
    Private Sub EnqueueCaptured()
        Dim ReadFrom As String = I_STRING.AppendTailSlash(My.Settings.txtReadFromDir)
        For Each Fi As FileInfo In New DirectoryInfo(ReadFrom).GetFiles()
            Dim Ext As String = Fi.Extension.ToLower
            If (Ext <> XPS_EXT And Ext <> PDF_EXT) OrElse Fi.Name.StartsWith("UnSignedDoc_") Then Continue For
            Dim LastLength As Long = -1
            CapturedLengths.TryGetValue(Fi.FullName, LastLength)
            CapturedLengths(Fi.FullName) = Fi.Length
            If LastLength <> Fi.Length Then Continue For
            CapturedLengths.Remove(Fi.FullName)

            Dim N As Long = GetNextSpoolName("_")
            While File.Exists(ReadFrom & "UnSignedDoc_" & N & XPS_EXT) OrElse File.Exists(ReadFrom & "UnSignedDoc_" & N & PDF_EXT) _
                  OrElse File.Exists(ReadFrom & "Emf\UnSignedDoc_" & N & SPL_Extension)
                N += 1
            End While
            MyFileProperties = New FileProperties
            GetSettingsFromFileName(ReadFrom & Fi.Name)
            MyFileProperties.TypeBOriginalFilename = Fi.Name
            MyFileProperties.TypeBOriginalFilenameExtention = Fi.Extension
            MyFileProperties.Name = "UnSignedDoc_" & N & Ext
            MyFileProperties.FullPath = ReadFrom & MyFileProperties.Name
            MyFileProperties.Advanced = GetAdvancedSettings(ReadFrom & Fi.Name)
            MyFileProperties.ForwardPrinter = MyFileProperties.Advanced.ForwardPrinter
            File.Move(Fi.FullName, MyFileProperties.FullPath)
            DocumentsInBuffer.Add(MyFileProperties)
        Next
    End Sub

    ''' <summary>
    ''' Signs what waits in the queues: captured documents first, then the daemon's text files.
    ''' ProcessSign switches this timer off while it works and on again at its end.
    ''' </summary>
    Private Sub TimerSign_Tick(sender As Object, e As EventArgs) Handles TimerSign.Tick
        If DocumentsInBuffer.Count > 0 Then
            FILE_EXT = Path.GetExtension(DocumentsInBuffer(0).FullPath).ToLower
            ProcessSign(_TrainingFileCaptured.Normal)
        ElseIf InvoicesInBuffer.Count > 0 Then
            FILE_EXT = Path.GetExtension(InvoicesInBuffer(0)).ToLower
            ProcessSign(_TrainingFileCaptured.Deamon)
        End If
    End Sub

    ''' <summary>
    ''' Sends the electronic files once a day at txtTime, when scheduled sending is on.
    ''' </summary>
    Private Sub TimerSendFiles_Tick(sender As Object, e As EventArgs) Handles TimerSendFiles.Tick
        If chkSendElectronic.Checked And chkSentAtTimeElectronic.Checked And Now.ToString("HH:mm") = txtTime.Text And LastSendDay <> Today Then
            LastSendDay = Today
            If SendThem() Then GetFilesToSEND()
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the tray icon brings the window back; minimizing sends it to the tray.
    ''' </summary>
    Private Sub ntIcon_DoubleClick(sender As Object, e As EventArgs) Handles ntIcon.DoubleClick
        ShowMe(True)
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If WindowState = FormWindowState.Minimized Then ShowMe(False)
    End Sub

End Class
