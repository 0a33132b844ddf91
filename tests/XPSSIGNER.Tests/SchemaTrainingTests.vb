Imports System.Reflection
Imports Microsoft.Win32
Imports XPS_SIGNER

''' <summary>
''' The signer's schema update at the start, its EMF capture printer, its training, and the public
''' classes that nothing in it calls (Rs232MAT against a fiscal printer, Lexicon, RawProcessor).
''' </summary>
Public Class SchemaTrainingTests

    Private Shared Function NewFolder() As String
        Dim Dir = Path.Combine(Path.GetTempPath(), "xpssigner-schema-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(Dir)
        XPS_SIGNER.My.MySettings.Default.txtReadFromDir = Dir
        XPS_SIGNER.My.MySettings.Default.txtSaveToDir = Dir
        Return Dir
    End Function

    Private Shared Function CallMain(Main As frmMain, Name As String, ParamArray Args As Object()) As Object
        Return GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Args)
    End Function

    ''' <summary>
    ''' The start as the Load event runs it; the window itself is not shown, since under Mono a main
    ''' window shown and then disposed goes on taking mouse moves and ends later dialogs' loops.
    ''' </summary>
    Private Shared Function Started() As frmMain
        Started = New frmMain()
        CallMain(Started, "frmMain_Load", Nothing, EventArgs.Empty)
        Started.TimerSign.Stop()
    End Function

    ''' <summary>
    ''' Runs a test of this class again in a runner of its own, with the environment settings Env
    ''' (name, value, ...) added; True in that runner.
    ''' </summary>
    Private Shared Function InOwnRunner(Method As String, ParamArray Env As String()) As Boolean
        If Environment.GetEnvironmentVariable("XPSSIGNER_TEST_ALONE") = Method Then Return True
        Dim Runner = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe")
        Dim Info As New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" -noshadow -method Tests.SchemaTrainingTests.{2}", Runner, GetType(SchemaTrainingTests).Assembly.Location, Method)) With {.UseShellExecute = False}
        Info.EnvironmentVariables("XPSSIGNER_TEST_ALONE") = Method
        For I = 0 To Env.Length - 1 Step 2
            Info.EnvironmentVariables(Env(I)) = Env(I + 1)
        Next
        Using P = Process.Start(Info)
            Assert.True(P.WaitForExit(180000))
            Assert.Equal(0, P.ExitCode)
        End Using
        Return False
    End Function

    ''' <summary>Runs a job of the window as a click does; Answer plays the user on each dialog it opens.</summary>
    Private Shared Sub Click(Main As frmMain, Name As String, Answer As Action(Of Form))
        Using T As New Timer With {.Interval = 250}
            AddHandler T.Tick, Sub()
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) Not X.IsDisposed AndAlso X.Modal).ToList
                                       Answer(F)
                                   Next
                               End Sub
            T.Start()
            CallMain(Main, Name, Nothing, EventArgs.Empty)
        End Using
    End Sub

    <Fact>
    Public Sub TheStartBringsAnOlderSignDBUpToTheSignersTables()
        Dim Dir = NewFolder()
        ' A database of version 2.5, whose rules have no VAT block yet, gets its backup before the column changes.
        I_OLE.DB_ExecuteOLE("DROP TABLE Training")
        I_OLE.DB_ExecuteOLE("CREATE TABLE Training (ID COUNTER PRIMARY KEY, TyposPar TEXT(250))")
        Dim Older As New UpdateSchemaDB("V2.5")
        Assert.True(File.Exists(Dir & "SignDB.2-5.bak"))
        Started().Dispose()
        Assert.Equal(0, I_OLE.DB_GetFromOleStr("SELECT E_FILE_PATH, Uploaded FROM E_Files").Rows.Count)
        Assert.Equal(0, I_OLE.DB_GetFromOleStr("SELECT IsVATBlock, VATBlockIdx, txtInvoiceEnd, PureVAT, cmbVatRate FROM Training").Rows.Count)
        ' The signer's record of a document that needs training (frmMain.9.vb).
        Assert.True(I_OLE.DB_ExecuteOLE("INSERT INTO PendingTraining (FileName, TrainingFileCaptured, TrainingCompleted) VALUES ('UnSignedDoc_1.pdf','0','0')"))
    End Sub

    <Fact>
    Public Sub TheChosenEmfPrinterSpoolsToTheCaptureFolderWhoseJobsAreQueued()
        Dim Dir = NewFolder()
        Using Main = Started()
            Main.cmbEMFCapturePrinter.Items.AddRange({"EMF-Capture", "Other-Printer"})
            Main.cmbEMFCapturePrinter.SelectedItem = "EMF-Capture"
            Const Printers As String = "SYSTEM\CurrentControlSet\Control\Print\Printers\"
            Assert.Equal(Dir & "Emf\tmp", Registry.LocalMachine.OpenSubKey(Printers & "EMF-Capture\").GetValue("SpoolDirectory"))
            Assert.Equal("", Registry.LocalMachine.OpenSubKey(Printers & "Other-Printer\").GetValue("SpoolDirectory"))
            Main.chkEMFActive.Checked = True
            File.WriteAllBytes(Dir & "Emf/tmp/FP00001.SPL", {1, 0, 1, 0})
            File.WriteAllBytes(Dir & "Emf/tmp/FP00001.SHD", {0})
            CallMain(Main, "TimerRename_Tick", Nothing, EventArgs.Empty)
            Dim Queue = CType(GetType(frmMain).GetField("DocumentsInBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), List(Of frmMain.FileProperties))
            Assert.Equal("UnSignedDoc_1.SPL", Queue.Single().Name)
            Assert.True(File.Exists(Dir & "Emf/UnSignedDoc_1.SHD"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadDemoTrainsOnPageOneOfTheSampleAndOriginalEducateOpens()
        ' Dialogs of a runner whose earlier tests showed main windows do not stay open (see Started).
        If Not InOwnRunner("LoadDemoTrainsOnPageOneOfTheSampleAndOriginalEducateOpens") Then Return
        Dim Dir = NewFolder()
        Dim Here = Environment.CurrentDirectory
        Environment.CurrentDirectory = Dir
        Try
            ' The sample sits at the demo's fixed path C:\Emf\Xps\Training\Veri.pdf.
            Directory.CreateDirectory("C:/Emf/Xps/Training")
            Dim Pdf As New PDFTech.PDFDocument(Dir & "C:/Emf/Xps/Training/Veri.pdf", New PDFTech.PDFCreationOptions())
            Pdf.CurrentPage.Body.SetActiveFont("DejaVu Sans Mono", PDFTech.PDFFontStyles.Regular, 10)
            Pdf.CurrentPage.Body.AddText("ΤΙΜΟΛΟΓΙΟ 161" & vbLf & "ΣΥΝΟΛΟ 12,40")
            Pdf.Save()
            Dim Shown As New List(Of String)
            Using Main = Started()
                Click(Main, "btnLoadDemo_Click", Sub(F)
                                                     Shown.Add(F.GetType.Name & ": " & F.Controls.Find("txtRich", True).Single().Text)
                                                     F.Close()
                                                 End Sub)
                Click(Main, "Button1_Click_1", Sub(F)
                                                   Shown.Add(F.Name)
                                                   F.Close()
                                               End Sub)
            End Using
            Assert.StartsWith("frmTraining: ΤΙΜΟΛΟΓΙΟ 161", Shown(0))
            Assert.Contains("ΣΥΝΟΛΟ 12,40", Shown(0))
            Assert.Equal("original_frmEducate", Shown(1))
        Finally
            Environment.CurrentDirectory = Here
        End Try
    End Sub

    <Fact>
    Public Sub TheTrainedRuleOfAReceiptTypeGivesItsTotalAndVat()
        NewFolder()
        Dim Schema As New UpdateSchemaDB("V2.6")
        ' Type in columns 0-8, the lines between ΕΙΔΗ and ΣΥΝΟΛΟ, rate in field 1 and price in field 2, prices with VAT.
        Assert.True(I_OLE.DB_ExecuteOLE("INSERT INTO Training (TyposPar, TyposParIdx, ArithmosPar, Hmerominia, Start, PositionIdxStart, RepeatEvery, Stop, numFpaPercent, numFpaValue, SplitChar, IsVATBlock, VATBlockIdx, InvIncludesVAT, SalesTaxRate, txtInvoiceEnd, PureVAT, chkParseRight, cmbVatRate) " &
                                        "VALUES ('ΑΠΟΔΕΙΞΗ', '0-8', '', '', 'ΕΙΔΗ', 0, 0, 'ΣΥΝΟΛΟ', 1, 2, ' ', 0, '', 1, 0, '', 0, 0, '')"))
        XPS_SIGNER.My.MySettings.Default.decVATBPercent = 13
        XPS_SIGNER.My.MySettings.Default.decVATCPercent = 24
        Dim Receipt = "ΑΠΟΔΕΙΞΗ 0042" & vbLf & "ΕΙΔΗ" & vbLf & "ΨΩΜΙ 24% 12,40" & vbLf & "ΓΑΛΑ 13% 2,26" & vbLf & "ΣΥΝΟΛΟ 14,66"
        Using Main As New frmMain()
            Dim T = CType(CallMain(Main, "Extra", Receipt, False), Training)
            Assert.Equal(14.66, T.Synolo, 2)
            Assert.Equal(2.4, T.VatCAmount, 2)
            Assert.Equal(0.26, T.VatBAmount, 2)
            Assert.Null(CallMain(Main, "Extra", "ΤΙΜΟΛΟΓΙΟ 7", False))
        End Using
        ' A rule built whole, read from the right: the amount after Start goes to its rate's slot.
        Dim Rule As New Training("", "", 0, "ΦΠΑ Γ", 0, 0, 0, "ΣΥΝΟΛΟ", 0, "", "", 0, " ", False, "", True, 0, False, True, "VAT C", 0, "") With {.TyposParIdx = "0-8"}
        Rule = Training.ExportValues("ΑΠΟΔΕΙΞΗ" & vbLf & "ΦΠΑ Γ 2,40" & vbLf & "ΣΥΝΟΛΟ 12,40", Rule)
        Assert.Equal({2.4, 12.4}, {Rule.VatCAmount, Rule.Synolo})
    End Sub

    ''' <summary>
    ''' Rs232MAT against the fiscal printer stand-in (stubs/FiscalPrinter) at the far end of a socat
    ''' pseudo-terminal pair. A pseudo-terminal has no modem lines, which Mono's SerialPort sets on
    ''' opening a port: the test runs in a runner of its own with their stand-in libptyline.so preloaded.
    ''' </summary>
    <Fact>
    Public Sub Rs232MATGetsTheFiscalPrintersAnswersOnTheSerialLine()
        Dim Bin = Path.GetDirectoryName(GetType(SchemaTrainingTests).Assembly.Location)
        Dim Lines = Path.GetFullPath(Path.Combine(Bin, "../../../../stubs/native/libptyline.so"))
        Assert.True(File.Exists(Lines))
        If Not InOwnRunner("Rs232MATGetsTheFiscalPrintersAnswersOnTheSerialLine", "LD_PRELOAD", Lines) Then Return
        Dim Port = "/dev/ttyUSB" & Process.GetCurrentProcess().Id
        Dim Journal = Path.GetTempFileName()
        File.Delete(Journal)
        Using Socat = Process.Start("socat", String.Format("pty,raw,echo=0,link={0} ""EXEC:mono {1}/FiscalPrinter.exe {2}""", Port, Bin, Journal))
            Try
                Dim Until = Now.AddSeconds(20)
                Do Until (File.Exists(Port) And File.Exists(Journal)) Or Now > Until
                    Threading.Thread.Sleep(100)
                Loop
                Dim Mat As New Rs232MAT
                Assert.True(Mat.OpenPort(Port, 9600))
                Assert.Equal("00/00/00/1", Mat.Rs232Packet("1/RECEIPT/12.40"))
                Mat.Micrelec_LCD_Print(Rs232MAT.LCDLines.Second, "ΣΥΝΟΛΟ 12,40")
                Threading.Thread.Sleep(500)
                Mat.ClosePort()
            Finally
                Socat.Kill()
                File.Delete(Port)
            End Try
        End Using
        Assert.Equal({"1/RECEIPT/12.40", "LCD2: ΣΥΝΟΛΟ 12,40    "}, File.ReadAllLines(Journal))
    End Sub

    <Fact>
    Public Sub OperaToWinReadsTheFontsLettersAndKeepsTheRest()
        Dim Opera = String.Concat({&HF04D, &HF023, &HF033, &HF031, &HF035, &HF031}.Select(Function(C) ChrW(C)))
        Assert.Equal("Σύνολο 12,40", Lexicon.OperaToWin(Opera & " 12,40"))
    End Sub

    <Fact>
    Public Sub RawProcessorSplicesTheSignatureAtTheLastLineBreak()
        Dim Raw = Path.GetTempFileName()
        File.WriteAllBytes(Raw, Text.Encoding.ASCII.GetBytes("TOTAL 12.40" & vbCrLf & ChrW(12)))
        Dim Processor As New RawProcess.RawProcessor(Raw, Nothing, False)
        Dim Signed = Processor.Insert437SignatureNLinesAfter(Text.Encoding.ASCII.GetBytes("SIG"), 1)
        Assert.Equal("TOTAL 12.40" & vbCrLf & "SIG" & ChrW(12), Text.Encoding.ASCII.GetString(Signed))
    End Sub

End Class
