Imports Mono.Data.Sqlite

''' <summary>
''' The viewer (006) as it starts, over the folders of a signer (005 with its device stand-in): a
''' raw document in the capture folder, its _a/_b signature files and its SignData row.
''' </summary>
Public Class XPSVIEWERTests
    ''' <summary>
    ''' The serial is eleven characters long; it names the esd subfolder, prefixes the signature
    ''' files, and the zip check compares exactly the first eleven characters of an entry name
    ''' against it.
    ''' </summary>
    Private Const Serial As String = "ABC12345678"
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test builds its own store under a fresh
    ''' temporary folder.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "XPSVIEWER.Tests" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The viewer's generated settings class is not public, so its Default instance is fetched by
    ''' reflection; it is one process-wide object, which is why tests that change a value set it
    ''' back.
    ''' </summary>
    Private ReadOnly Settings As Configuration.ApplicationSettingsBase = CType(GetType(XPS_VIEWER.frmMain).Assembly.GetType("XPS_VIEWER.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
    Private ReadOnly Sign As String

    ''' <summary>The signer's store: SignDB.mdb, capture/UnSignedDoc_1.xps (ESC/P, 1253), esd/, save/.</summary>
    Public Sub New()
        For Each d In {"signed", "capture/Emf", "esd", "save"}
            Directory.CreateDirectory(Path.Combine(Dir, d))
        Next
        ' The raw document is kept as Windows-1253 bytes, the same bytes that are hashed and
        ' written to the _a file below.
        Dim Raw = Text.Encoding.GetEncoding(1253).GetBytes(ChrW(27) & "EΤΙΜΟΛΟΓΙΟ 0001" & ChrW(27) & "F" & vbCrLf & "ΣΥΝΟΛΟ 12,40" & vbCrLf & vbCrLf & vbCrLf)
        File.WriteAllBytes(Path.Combine(Dir, "capture/UnSignedDoc_1.xps"), Raw)
        ' Stamp is yyMMddHHmm; its first six digits, yyMMdd, name the signature files, and with 20
        ' in front they give the yyyyMMdd day folder.
        Dim Stamp = Date.Now.ToString("yyMMddHHmm")
        Dim Tail = " 0001 00000001 " & Stamp & " " & Serial
        Using Sha As New Security.Cryptography.SHA1Managed
            ' Sign is the SHA-1 of the raw bytes followed by the ASCII tail, as 40 upper-case hex
            ' digits, with the tail appended; tests take Substring(0, 40) to reach just the hash.
            Sign = String.Concat(Sha.ComputeHash(Raw.Concat(Text.Encoding.ASCII.GetBytes(Tail)).ToArray()).Select(Function(b) b.ToString("X2"))) & Tail
        End Using
        Dim Day = Path.Combine(Dir, "esd", Serial, "20" & Stamp.Substring(0, 6))
        Directory.CreateDirectory(Day)
        ' Both names are serial, yyMMdd and 00010001, with _a holding the hashed input and _b the
        ' finished signature.
        File.WriteAllBytes(Path.Combine(Day, Serial & Stamp.Substring(0, 6) & "00010001_a.txt"), Raw.Concat(Text.Encoding.ASCII.GetBytes(Tail)).ToArray())
        File.WriteAllText(Path.Combine(Day, Serial & Stamp.Substring(0, 6) & "00010001_b.txt"), Sign)
        Dim EColumns = "ekd_TaxRegistryVATVATNr_27 ago_TaxRegistryVATVATNr_66 SN_EAFDSS KartaSillogisApodeiksewn Hmerominia AA_HmerisiwnApodeiksewn AA_ProodeftikwnApodeiksewn LATEST_Z_COUNT InvoiceCode SeiraTheorisis vas_DocumentSequentialNr_13 KatharoA KatharoB KatharoC KatharoD KatharoE FpaA FpaB FpaC FpaD GenikoSynoloForologikouStoixeiou CurrencyCode HmerominiaDateTime InvoiceDescr CurrencyCodeDescr E_FILE_PATH Uploaded ByteYpografis ArithmosApallagis PosoParakratisis".Split(" "c)
        ' The SignData row starts with Sent 0 and Z '0', and its DateTime is written as dd/MM/yyyy
        ' HH:mm:00 text; each table gets exactly one row, which the grid test reads back as row 0.
        Sql("CREATE TABLE SignData (ID INTEGER PRIMARY KEY, FileID TEXT, Sign TEXT, InvoiceType TEXT, [DateTime] DATETIME, rawEncoding TEXT, RowSizePosition INTEGER, SignSize INTEGER, SignPosition INTEGER, InvNo TEXT, Sent YESNO, PrinterName TEXT, PortraitLandscape TEXT, Z TEXT)",
            "CREATE TABLE E_Files (ID INTEGER PRIMARY KEY, " & String.Join(" TEXT, ", EColumns) & " TEXT)",
            "INSERT INTO SignData (FileID, Sign, InvoiceType, [DateTime], rawEncoding, Sent, PrinterName, Z, PortraitLandscape) VALUES ('SignedDoc_1', '" & Sign & "', 'ΠΡΩΤΟΤΥΠΟ', '" & Date.Now.ToString("dd/MM/yyyy HH:mm:00") & "', 'Windows 1253', 0, 'PDF', '0', 'False')",
            "INSERT INTO E_Files (SN_EAFDSS, vas_DocumentSequentialNr_13, KatharoA, HmerominiaDateTime) VALUES ('ABC12345678', '0001', '100.00', '2026-12-15 10:30:00')")
        ' All four folders point into this test's own store, replacing whatever an earlier run
        ' persisted.
        Settings("txtDBpath") = Dir & "/signed/"
        Settings("txtSpoolPath") = Dir & "/capture/"
        Settings("txtYpografes") = Dir & "/esd/"
        Settings("txtSaveToDirectory") = Dir & "/save/"
        ' Index 0 is the state the other tests expect; RunDaemonAtStartup switches to 3 and back.
        Settings("rdApostoliSelectedIndex") = 0
    End Sub

    ''' <summary>
    ''' A fresh connection is opened per call and the statements run in order; the function returns
    ''' the scalar of the last one, so a SELECT must come last to read a value.
    ''' </summary>
    Private Function Sql(ParamArray Statements As String()) As Object
        ' The file keeps the .mdb name but is opened as SQLite.
        Using db As New SqliteConnection("Data Source=" & Path.Combine(Dir, "signed/SignDB.mdb"))
            db.Open()
            For Each Stmt In Statements
                Sql = New SqliteCommand(Stmt, db).ExecuteScalar()
            Next
        End Using
    End Function

    ''' <summary>The main window as it starts, with what a user's click reaches.</summary>
    Private Function Open() As XPS_VIEWER.frmMain
        Dim Main As New XPS_VIEWER.frmMain
        ' Show raises Load, and DoEvents lets queued messages run so startup work done through
        ' them has finished before the test inspects the form.
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    Private Shared Function Find(Of T As Control)(Main As Control, Name As String) As T
        ' Controls.Find with True searches nested containers; Single throws unless exactly one
        ' control has the name, so a renamed control fails the test at once.
        Return DirectCast(Main.Controls.Find(Name, True).Single(), T)
    End Function

    ''' <summary>Clicks the signed document's row, as a user selects it.</summary>
    Private Shared Sub SelectRow(Main As Control)
        ' The grid hosts a DataGridView; row 0's first visible cell is used because a DataGridView
        ' rejects a hidden cell as current.
        Dim Table = Find(Of DevExpress.XtraGrid.GridControl)(Main, "SignDataGridControl").Controls.OfType(Of DataGridView).Single()
        Table.CurrentCell = Table.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        Application.DoEvents()
    End Sub

    ''' <summary>Runs Action while a timer answers OK to the dialogs it opens (print dialog, message boxes).</summary>
    Private Shared Sub Answering(Main As Form, Action As Action)
        ' A Windows Forms timer ticks on the UI thread, so it still fires inside the message loop
        ' of a modal dialog that Action opens and waits on; disposing it afterwards stops the
        ' answering.
        Using Tm As New Timer With {.Interval = 300}
            AddHandler Tm.Tick, Sub()
                                    ' Only modal forms are answered, never the main window or a
                                    ' settings dialog, so the settings test's own dialog stays
                                    ' open.
                                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x IsNot Main AndAlso Not TypeOf x Is XPS_VIEWER.frmSettings).ToList()
                                        Dim Ok = If(TryCast(f.AcceptButton, Button), f.Controls.Find("", True).OfType(Of Button).FirstOrDefault())
                                        ' The AcceptButton is preferred; when no button is found,
                                        ' setting DialogResult closes the modal form as OK.
                                        If Ok IsNot Nothing Then Ok.PerformClick() Else f.DialogResult = DialogResult.OK
                                    Next
                                End Sub
            Tm.Start()
            Action()
        End Using
    End Sub

    Private Shared Sub WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 20)
        Dim Deadline = Date.Now.AddSeconds(Seconds)
        ' Polls every 100 ms while pumping messages; the deadline ends the wait without failing,
        ' so the assertion that follows decides the outcome.
        Do Until Condition() OrElse Date.Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    <Fact>
    Public Sub MainWindowListsTheSignedDocumentsAndElectronicInvoices()
        Using Main = Open()
            ' After Refresh, row 0 of each grid must be the single row the constructor inserted.
            Find(Of Button)(Main, "btnRefresh").PerformClick()
            Dim Signed = Find(Of DevExpress.XtraGrid.GridControl)(Main, "SignDataGridControl")
            Assert.Equal(Sign, DirectCast(Signed.MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(0)("Sign"))
            Dim EFiles = Find(Of DevExpress.XtraGrid.GridControl)(Main, "gridE_Files")
            Assert.Equal("ABC12345678", DirectCast(EFiles.MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(0)("SN_EAFDSS"))
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SelectingARawRowPreviewsItsTextThroughTheSignersRawProcessor()
        Using Main = Open()
            SelectRow(Main)
            ' Selecting a raw row switches to the second tab, index 1, and shows the text of the
            ' captured document.
            Assert.Equal(1, Find(Of DevExpress.XtraTab.XtraTabControl)(Main, "XtraTabControl1").SelectedTabPageIndex)
            Assert.Contains("ΣΥΝΟΛΟ 12,40", Find(Of TextBox)(Main, "txtRawData").Text)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAPdfRowPreviewsItsPagesWithTheSavedSpoolFolder()
        ' The folder as the settings dialog saves it, with backslashes.
        Settings("txtSpoolPath") = Dir & "\capture\"
        ' A FileID ending in .pdf makes the row a PDF document; the one-page file below is written
        ' under the matching UnSignedDoc_1 name.
        Sql("UPDATE SignData SET FileID = 'SignedDoc_1.pdf'")
        File.WriteAllText(Path.Combine(Dir, "capture/UnSignedDoc_1.pdf"), "%PDF-1.4" & vbLf & "1 0 obj <</Type /Catalog /Pages 2 0 R>> endobj" & vbLf & "2 0 obj <</Type /Pages /Kids [3 0 R] /Count 1>> endobj" & vbLf &
                          "3 0 obj <</Type /Page /Parent 2 0 R /MediaBox [0 0 200 200]>> endobj" & vbLf & "trailer <</Root 1 0 R>>" & vbLf & "%%EOF")
        Using Main = Open()
            ' Selection runs under Answering so any dialog the preview raises is confirmed.
            Answering(Main, Sub() SelectRow(Main))
            Assert.Equal(1, Find(Of DevExpress.XtraPdfViewer.PdfViewer)(Main, "PdfViewer1").PageCount)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ReprintOfARawRowPrintsTheDocumentAndItsSignatureToTheQueue()
        Using Main = Open()
            SelectRow(Main)
            Dim Since = Date.Now
            ' Reprint opens a print dialog, which Answering confirms; the printout must then
            ' contain the 40 hash digits of Sign.
            Answering(Main, Sub() Find(Of Button)(Main, "btnReprint").PerformClick())
            Dim Printed = WaitForPrintout(Since)
            Assert.Contains(Sign.Substring(0, 40), Printed)
            Main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SettingsSavedInTheDialogSurviveARestartAndTheTestMailReachesTheSmtpServer()
        Using Main = Open(), Dlg As New XPS_VIEWER.frmSettings
            Dlg.Show()
            Find(Of DevExpress.XtraEditors.RadioGroup)(Dlg, "rdApostoli").SelectedIndex = 2
            Find(Of DevExpress.XtraEditors.RadioGroup)(Dlg, "rdTropos").SelectedIndex = 0
            Find(Of TextBox)(Dlg, "txtAddress").Text = "viewer@localhost"
            Find(Of TextBox)(Dlg, "txtSmtp").Text = "127.0.0.1"
            Find(Of TextBox)(Dlg, "txtSmtpPort").Text = "25"
            Find(Of TextBox)(Dlg, "txtSentTo").Text = "reports@localhost"
            ' One second is taken off so a mail file written in the same second as the click still
            ' passes the timestamp check.
            Dim Since = Date.Now.AddSeconds(-1)
            Answering(Main, Sub() Find(Of Button)(Dlg, "btnTest").PerformClick())
            Dim Mails = "/home/xpsmail/Maildir/new"
            WaitFor(Function() Directory.Exists(Mails) AndAlso Directory.GetFiles(Mails).Any(Function(f) File.GetLastWriteTime(f) >= Since AndAlso File.ReadAllText(f).Contains("From: viewer@localhost")))
            Assert.Contains(Directory.GetFiles(Mails), Function(f) File.GetLastWriteTime(f) >= Since AndAlso File.ReadAllText(f).Contains("Test email"))
            ' Without the signatures folder the save stops, and nothing of the form is taken.
            Dim Signatures = Dlg.Controls.Find("txtYpografes", True).Single()
            Signatures.Text = ""
            ' With the signatures folder empty, txtYpografes stays Dir/esd/ and rdApostoli stays 0
            ' rather than the 2 chosen above.
            Answering(Main, Sub() Find(Of Button)(Dlg, "btnSave").PerformClick())
            Assert.Equal({Dir & "/esd/", "0"}, {Settings("txtYpografes"), CStr(Settings("rdApostoliSelectedIndex"))})
            Signatures.Text = Dir & "/esd/"
            Find(Of Button)(Dlg, "btnSave").PerformClick()
        End Using
        ' Reload discards the in-memory values and reads the stored ones, so these checks pass
        ' only if the second Save persisted them; index 0 is then restored for the other tests.
        Settings.Reload()
        Assert.Equal("reports@localhost", Settings("txtSentTo"))
        Assert.Equal(2, Settings("rdApostoliSelectedIndex"))
        Settings("rdApostoliSelectedIndex") = 0
    End Sub

    <Fact>
    Public Sub ElectronicInvoiceFilesInTheSpoolFolderLandInE_FilesAndAMalformedOneIsDropped()
        Using Main = Open()
            ' The running viewer takes files from the SpoolFiles folder beside its executable and
            ' deletes each one it handles, the malformed one with only two fields as well as the
            ' good one.
            Dim Spool = Application.StartupPath & "/SpoolFiles/"
            File.WriteAllText(Spool & "0_bad_e.txt", "ABC12345678;ONLY")
            ' Fields are semicolon-separated in code page 1253 and follow the E_Files column
            ' order, so the ninth, 173, is the InvoiceCode whose description is filled in.
            File.WriteAllText(Spool & "1_good_e.txt", "094012345;123456789;ABC12345678;1234;202612151030;0005;00000005;1;173;ΑΛΠ;5;10.00;0.00;0.00;0.00;0.00;2.40;0.00;0.00;0.00;12.40;EUR;X", Text.Encoding.GetEncoding(1253))
            WaitFor(Function() Not File.Exists(Spool & "1_good_e.txt"))
            Assert.False(File.Exists(Spool & "0_bad_e.txt"))
            Assert.Equal("ΑΠΟΔΕΙΞΗ ΛΙΑΝΙΚΗΣ ΠΩΛΗΣΗΣ", Sql("SELECT InvoiceDescr FROM E_Files WHERE InvoiceCode = '173'"))
            Main.Close()
        End Using
    End Sub

    ''' <summary>Starts the viewer with sending at startup to the save folder, until the document is sent.</summary>
    Private Sub RunDaemonAtStartup()
        Settings("rdApostoliSelectedIndex") = 3
        Settings("rdTroposSelectedIndex") = 1
        Using Main = Open()
            ' The wait ends once a file has reached the save folder and the row's Sent flag is
            ' non-zero, or after 20 seconds.
            WaitFor(Function() Directory.GetFiles(Path.Combine(Dir, "save")).Length > 0 AndAlso CInt(Sql("SELECT Sent FROM SignData")) <> 0)
            Main.Close()
        End Using
        Settings("rdApostoliSelectedIndex") = 0
    End Sub

    <Fact>
    Public Sub DaemonAtStartupZipsTheUnsentOriginalWithItsSignatureIntoTheSaveFolder()
        RunDaemonAtStartup()
        Using Zip = Ionic.Zip.ZipFile.Read(Directory.GetFiles(Path.Combine(Dir, "save")).Single())
            ' The first entry is the original named by the 40 hash digits of its signature, the
            ' second a file whose name starts with the 11-character serial.
            Assert.Equal({Sign.Substring(0, 40) & ".xps", Serial}, {Zip.Entries(0).FileName, Zip.Entries(1).FileName.Substring(0, 11)})
        End Using
        Assert.NotEqual(0, CInt(Sql("SELECT Sent FROM SignData")))
    End Sub

    <Fact>
    Public Sub TheDaemonFindsTheSignatureFilesInTheZFolderOfTheirOwnRow()
        Dim Day = Directory.GetDirectories(Path.Combine(Dir, "esd", Serial)).Single()
        ' With Z set to 7 the signature files exist only under esd/serial/Z-0007, so the zip
        ' appears only if the daemon builds that folder from the row's Z padded to four digits.
        Directory.Move(Day, Path.Combine(Dir, "esd", Serial, "Z-0007"))
        Sql("UPDATE SignData SET Z = '7'")
        RunDaemonAtStartup()
        Assert.Single(Directory.GetFiles(Path.Combine(Dir, "save")))
    End Sub

    <Fact>
    Public Sub LanguageSwitchChangesTheCaptionsAndTheMessagesLanguage()
        Using Main = Open()
            Dim Language = Find(Of DevExpress.XtraEditors.RadioGroup)(Main, "rdLanguage")
            ' EditValue True selects Greek; the captions change at once and the shared
            ' IsGreekLanguage flag follows, and False turns both back.
            Language.EditValue = True
            Assert.Equal("Επανεκτύπωση", Find(Of Button)(Main, "btnReprint").Text)
            Assert.True(XPS_VIEWER.frmMain.IsGreekLanguage)
            Language.EditValue = False
            Assert.Equal("Reprint", Find(Of Button)(Main, "btnReprint").Text)
            Assert.False(XPS_VIEWER.frmMain.IsGreekLanguage)
            Main.Close()
        End Using
    End Sub

End Class
