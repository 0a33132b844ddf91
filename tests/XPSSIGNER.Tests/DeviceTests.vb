Imports System.Reflection
Imports XPS_SIGNER

''' <summary>
''' The device jobs of the signer against the DocMsign stand-in: a device is a folder
''' &lt;txtESDFiles&gt;/&lt;SERIAL&gt;/ whose device.ini names its connection and keeps its Z number.
''' Message boxes are closed as they open and their texts kept in Shown.
''' </summary>
Public Class DeviceTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own window and its own
    ''' device folder, named by a GUID of 32 hex digits.
    ''' </summary>
    Private ReadOnly Main As New frmMain()
    Private ReadOnly Base As String = Path.Combine(Path.GetTempPath(), "xpssigner-esd-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Shown As New List(Of String)

    Public Sub New()
        AddDevice("ABC12345678", "COM1")
        AddDevice("ABC12345679", "TCP 127.0.0.1")
        ' These settings are shared by every instance, so each test points txtESDFiles at its own
        ' folder, with a trailing backslash, before any device job runs.
        With XPS_SIGNER.My.MySettings.Default
            .txtESDFiles = Base & "\"
            .txtESDFilesBackup = ""
            .chkESDShowMessages = False
        End With
        Main.btnChangeLanguage.Text = "GR"
        Main.rdSerial.Checked = True
        Main.cmbComPort.Text = "COM1"
    End Sub

    Private Sub AddDevice(Serial As String, Conn As String)
        Directory.CreateDirectory(Path.Combine(Base, Serial))
        ' A new device.ini holds only its conn line, so Kept returns Nothing for z until a Z
        ' report writes it.
        File.WriteAllText(Path.Combine(Base, Serial, "device.ini"), "conn=" & Conn & vbLf)
    End Sub

    Private Function Kept(Serial As String, Key As String) As String
        ' The prefix includes the "=", so Key "z" matches "z=2" but not "zfile=...". For "z=2",
        ' Substring(2) returns "2".
        Dim Line = File.ReadAllLines(Path.Combine(Base, Serial, "device.ini")).FirstOrDefault(Function(L) L.StartsWith(Key & "="))
        Return If(Line Is Nothing, Nothing, Line.Substring(Key.Length + 1))
    End Function

    ''' <summary>Runs a job of the window as a click does, closing each message box it opens.</summary>
    Private Sub Click(Name As String, ParamArray Args As Object())
        ' The private handler runs inside ClosingMessageBoxes, so any message box it opens is
        ' closed by the timer and its text added to Shown instead of blocking the test.
        ClosingMessageBoxes(Shown, Sub() GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Args))
    End Sub

    <Fact>
    Public Sub CheckConnectionOfAnExtraDeviceThatIsNotThereFails()
        Main.rdSerial1.Checked = True
        ' COM2 has no device folder under Base, so the check must fail and clear the stale serial
        ' shown for the extra device.
        Main.cmbComPort1.Text = "COM2"
        Main.txtSerialDevice1.Text = "stale"
        Click("btnCheckConnection_Click", Main.btnCheckConnection, EventArgs.Empty)
        Assert.Equal("", Main.txtSerialDevice1.Text)
        Assert.Equal({"The signing device did not answer."}, Shown)
    End Sub

    ''' <summary>A zreport file of the daemon, taken as its folder watcher queues it.</summary>
    Private Function ZReportFile() As String
        Dim Daemon = Path.Combine(Base, "zreport.txt")
        File.WriteAllText(Daemon, "")
        Dim Help = GetType(frmMain).GetField("HelpList", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' HelpList is replaced by a fresh, empty instance of its own declared type before the
        ' daemon job runs.
        Help.SetValue(Main, Activator.CreateInstance(Help.FieldType))
        GetType(frmMain).GetField("InvoicesInBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, New List(Of String) From {Daemon})
        Click("ProcessSign", frmMain._TrainingFileCaptured.Deamon)
        ' TimerSign is stopped once ProcessSign returns, so no later tick works on the buffer
        ' while the test checks results.
        Main.TimerSign.Stop()
        Return Daemon
    End Function

    <Fact>
    Public Sub ButtonTrayAndDaemonZReportsCloseTheDayOnTheMainDevice()
        Main.txtSerialNumber.Text = "demo"
        ' With serial "demo" no Z is kept; the second click, with an empty serial, writes z=1.
        Click("btnIssueZReport_Click", Main.btnIssueZReport, EventArgs.Empty)
        Assert.Null(Kept("ABC12345678", "z"))
        Main.txtSerialNumber.Text = ""
        Click("btnIssueZReport_Click", Main.btnIssueZReport, EventArgs.Empty)
        Assert.Equal("1", Kept("ABC12345678", "z"))
        Assert.Equal("The Z report was issued.", Shown.Last)
        Assert.True(File.Exists(Kept("ABC12345678", "zfile")))
        ' Each source raises the main device's count by one: the button gives 1, the tray item 2
        ' and the daemon file 3, and the daemon's file is deleted.
        Click("StripMenuItemClick", New ToolStripMenuItem("Issue Z"), EventArgs.Empty)
        Assert.Equal("2", Kept("ABC12345678", "z"))
        Dim Daemon = ZReportFile()
        Assert.Equal("3", Kept("ABC12345678", "z"))
        Assert.False(File.Exists(Daemon))
    End Sub

    <Fact>
    Public Sub TrayAndDaemonZReportsAreRefusedInDemo()
        Main.txtSerialNumber.Text = "demo"
        Click("StripMenuItemClick", New ToolStripMenuItem("Issue Z"), EventArgs.Empty)
        Dim Daemon = ZReportFile()
        Assert.Null(Kept("ABC12345678", "z"))
        Assert.False(File.Exists(Daemon))
        ' One demo-mode message comes from the tray item and one from the daemon file.
        Assert.Equal(2, Shown.Where(Function(S) S.StartsWith("The application is in demo mode.")).Count)
    End Sub

    <Fact>
    Public Sub ZReportOfAPrintersDeviceIsRefusedInDemo()
        Dim Zrs As New frmMain.ZReportSettings With {.txtIpAddressText = "127.0.0.1", .txtSerialNumber = "demo"}
        Dim Field = GetType(frmMain).GetField("ZRS", BindingFlags.NonPublic Or BindingFlags.Instance)
        Field.SetValue(Main, Zrs)
        Click("btnZAdvanced_Click", Main.btnIssueZReportAdvanced, EventArgs.Empty)
        ' In demo no z is written, so a missing value counts as "0".
        Assert.Equal("0", If(Kept("ABC12345679", "z"), "0"))
        Zrs.txtSerialNumber = "ABC12345679"
        Field.SetValue(Main, Zrs)
        Click("btnZAdvanced_Click", Main.btnIssueZReportAdvanced, EventArgs.Empty)
        Assert.Equal("1", Kept("ABC12345679", "z"))
        Assert.Null(Kept("ABC12345678", "z"))
    End Sub

    <Fact>
    Public Sub TheDeviceSpeaksTheLanguageOfTheLanguageButton()
        Main.btnChangeLanguage.Text = "gr"
        ESDC.GetESDSettings(False, New frmMain.FileProperties)
        ' Lowercase "gr" is set before settings are read and the Z is issued; switching to EN
        ' afterwards must not change the report already written in code page 1253.
        Click("IssueZ", Main.cmbComPort.Text, False, "", True, Main.btnIssueZReport)
        Main.btnChangeLanguage.Text = "EN"
        ESDC.GetESDSettings(False, New frmMain.FileProperties)
        Assert.StartsWith("ΑΝΑΦΟΡΑ Ζ 0001", File.ReadAllText(Kept("ABC12345678", "zfile"), Text.Encoding.GetEncoding(1253)))
    End Sub

    <Fact>
    Public Sub ChangeHeaderProgramsTheLinesGivenInTheControlWindow()
        File.WriteAllLines(Path.Combine(Base, "ABC12345678", "header.txt"), {"ΕΤΑΙΡΕΙΑ ΑΕ", "ΑΦΜ 123456789"})
        Click("btnChangeHeader_Click", Main.btnChangeHeader, EventArgs.Empty)
        Assert.Equal("ΕΤΑΙΡΕΙΑ ΑΕ", Kept("ABC12345678", "header1"))
        Assert.Equal("ΑΦΜ 123456789", Kept("ABC12345678", "header2"))
        ' The header lines become header1 and header2 without any message box.
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub ZimbabweDeviceTotalsReachTheDeviceBeforeTheZReport()
        Main.MARKET = frmMain._Markt.ZIMBABUE
        Main.rdOutOutputZw.Checked = True
        ' The six VAT values are passed to AddVATS; after the Z they must appear in the report as
        ' " A 1.50" and " 3.75", and the stored VATA must be back to 0.
        GetType(frmMain).GetMethod("AddVATS", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, New Object() {1.5, 2.25, 0, 0, 0, 3.75})
        Click("IssueZ", Main.cmbComPort.Text, False, "", True, Main.btnIssueZReport)
        Dim Report = File.ReadAllText(Kept("ABC12345678", "zfile"), Text.Encoding.GetEncoding(1253))
        Assert.Contains(" A 1.50", Report)
        Assert.Contains(" 3.75", Report)
        Assert.Equal(0, XPS_SIGNER.My.MySettings.Default.VATA)
    End Sub
End Class
