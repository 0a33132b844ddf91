Imports System.Reflection
Imports Ionic.Zip
Imports XPS_SIGNER

''' <summary>
''' The signer's jobs that leave the machine, against the servers that build.sh starts: Postfix
''' (mail read back from ~xpsmail/Maildir), vsftpd (user xpsftp), the connector's outbox and the
''' tunnel service stand-in.
''' </summary>
Public Class SendingTests
    ''' <summary>
    ''' New mail is read from this Maildir "new" folder. MailWithZip matches a message by its text,
    ''' not by its file name, because the store is shared by all tests.
    ''' </summary>
    Private Const MailDir As String = "/home/xpsmail/Maildir/new"
    ''' <summary>
    ''' Uploads from xpsftp land here. The FTP tests find theirs by the txtAm prefix, since files
    ''' from other runs stay in this folder.
    ''' </summary>
    Private Const FtpHome As String = "/home/xpsftp"
    ''' <summary>
    ''' xUnit makes a new instance of the test class for each Fact, so every test gets its own
    ''' frmMain and its own Dir.
    ''' </summary>
    Private ReadOnly Main As New frmMain()
    ''' <summary>
    ''' The "N" format gives 32 hex digits without dashes. The folder is the save folder, and
    ''' AddUnsentInvoice opens SignDB.mdb in it.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "xpssigner-sending-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The settings are written to the shared MySettings.Default. This class reloads nothing, so
    ''' these values stay in place for the rest of the process.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        With XPS_SIGNER.My.MySettings.Default
            .txtSaveToDir = Dir & "/"
            .txtSmtpIP = "127.0.0.1"
            .cmbEmailPort = 25
            .txtEmailAddress = "signer@localhost"
            .txtEmailAddressReceiver = "reports@localhost"
            .txtFtpAddress = "127.0.0.1"
            .txtFtpUserName = "xpsftp"
            .txtFtpPassword = "xpsftp"
            ' A fresh 9-character txtAm is "T" plus the first 8 hex digits of a GUID, e.g.
            ' "T1a2b3c4d". The FTP asserts and the tunnel receiver are built from it, so each
            ' run's files can be told apart.
            .txtAm = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        End With
        ' These private fields are replaced by reflection, so the send code starts with an empty
        ' list of files and a new FileProperties.
        SetField("ListOfFilesToSent", New List(Of String))
        SetField("MyFileProperties", New frmMain.FileProperties)
        ' The database as the signer's start leaves it.
        Dim Schema As New UpdateSchemaDB("V" & GetType(frmMain).Assembly.GetName().Version.ToString(2))
    End Sub

    ''' <summary>
    ''' GetField returns Nothing for an unknown or public name, so a misspelt name fails here with a
    ''' NullReferenceException.
    ''' </summary>
    Private Sub SetField(Name As String, Value As Object)
        GetType(frmMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, Value)
    End Sub

    ''' <summary>
    ''' ParamArray packs the arguments into the Object array that Invoke needs. An exception thrown
    ''' inside the called method arrives wrapped in a TargetInvocationException.
    ''' </summary>
    Private Function CallMain(Name As String, ParamArray Args As Object()) As Object
        Return GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Args)
    End Function

    ''' <summary>A CaptureDataV2 row not yet sent, with its e-file &lt;RTPATH&gt;_e.txt.</summary>
    Private Function AddUnsentInvoice(Name As String) As String
        ' RTPATH is the invoice path without a suffix. The e-file next to it is RTPATH plus
        ' "_e.txt", e.g. "INV_FTP_e.txt", which is the entry name the FTP test expects in the zip.
        Dim RtPath As String = Dir & "\" & Name
        File.WriteAllText(RtPath & "_e.txt", "e-file of " & Name)
        ' The signer's OleDb (the stand-in over SQLite compiled into it), late bound.
        Dim OleDb = GetType(frmMain).Assembly
        ' The OleDb types are looked up by name in the signer's own assembly and created late
        ' bound. The row therefore goes in through the same connection type the signer reads with.
        Using Cn As IDisposable = Activator.CreateInstance(OleDb.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Dir & "/SignDB.mdb")
            Dim C As Object = Cn
            C.Open()
            ' OleDb binds "?" placeholders by position, so the name given to AddWithValue is only
            ' a label. FileSent is inserted as 0.
            Dim Cmd As Object = Activator.CreateInstance(OleDb.GetType("System.Data.OleDb.OleDbCommand"), "INSERT INTO CaptureDataV2 (RTPATH, FileSent) VALUES (?, 0)", Cn)
            Cmd.Parameters.AddWithValue("RTPATH", RtPath)
            Cmd.ExecuteNonQuery()
        End Using
        ' The caller keeps the path as the key that Marked later looks for.
        Return RtPath
    End Function

    ''' <summary>Whether the row of RtPath is marked in Column (FileSentEfile or FileSent).</summary>
    Private Function Marked(RtPath As String, Optional Column As String = "FileSentEfile") As Boolean
        ' The whole table is read through the signer's I_OLE helper and filtered in memory. A
        ' missing row gives False, like an unmarked one.
        Using Dt = I_OLE.DB_GetFromOleStr("SELECT * FROM CaptureDataV2")
            Return Dt.Rows.Cast(Of DataRow).Any(Function(R) R("RTPATH").ToString() = RtPath AndAlso CBool(R(Column)))
        End Using
    End Function

    ''' <summary>Pumps the window's messages (the mail's completion comes through them) until Done or timeout.</summary>
    Private Function WaitFor(Done As Func(Of Boolean), Optional Seconds As Integer = 30) As Boolean
        ' With the default 30 seconds and a 200 ms sleep, Done is checked roughly 150 times before
        ' the method gives up and returns False.
        Dim Deadline = Now.AddSeconds(Seconds)
        Do Until Done()
            If Now > Deadline Then Return False
            ' DoEvents handles the window messages waiting on this thread. Without it the loop
            ' would only sleep and the form's handlers would never run.
            Application.DoEvents()
            Threading.Thread.Sleep(200)
        Loop
        Return True
    End Function

    ''' <summary>The mail in the store with the zip that the signer made in Dir as its attachment.</summary>
    Private Function MailWithZip(Kind As String) As String
        ' SingleOrDefault gives Nothing when no zip matches and throws when two do. For Kind
        ' "E_File" the pattern is "E_File_*.zip".
        Dim Zip = Directory.GetFiles(Dir, Kind & "_*.zip").SingleOrDefault()
        ' If the zip or the Maildir folder is missing, the method returns Nothing instead of
        ' throwing. The caller's NotNull or Contains then fails with a readable message.
        If Zip Is Nothing OrElse Not Directory.Exists(MailDir) Then Return Nothing
        ' The zip's file name appears in the message as a MIME "filename=" parameter. Matching on
        ' it ties the mail to this test's zip.
        Return Directory.GetFiles(MailDir).Select(Function(F) File.ReadAllText(F)).FirstOrDefault(Function(T) T.Contains("filename=" & Path.GetFileName(Zip)))
    End Function

    ''' <summary>
    ''' The asserts follow the click with no wait, so the FTP upload and the marking of the row must
    ''' be finished when the handler returns.
    ''' </summary>
    <Fact>
    Public Sub SendNowByFtpUploadsTheZipOfTheUnsentEFilesAndMarksTheirRows()
        Dim RtPath = AddUnsentInvoice("INV_FTP")
        Main.rdViaFTP.Checked = True
        CallMain("btnSendNowElectronic_Click", Main.btnSendNowElectronic, EventArgs.Empty)

        ' Assert.Single fails if this run's txtAm prefix produced no upload or more than one.
        Dim Uploaded = Directory.GetFiles(FtpHome, XPS_SIGNER.My.MySettings.Default.txtAm & "_E_File_*.zip")
        Assert.Single(Uploaded)
        Using Zip = ZipFile.Read(Uploaded(0))
            ' EntryFileNames is compared as a sequence: exactly one entry, the e-file, with no
            ' folder part.
            Assert.Equal({"INV_FTP_e.txt"}, Zip.EntryFileNames)
        End Using
        Assert.True(Marked(RtPath))
    End Sub

    ''' <summary>
    ''' Only the password is wrong; the host, user and invoice row are set up as in the successful
    ''' FTP test.
    ''' </summary>
    <Fact>
    Public Sub SendNowWithAWrongFtpPasswordUploadsNothingAndLeavesTheRowsUnsent()
        Dim RtPath = AddUnsentInvoice("INV_BADFTP")
        XPS_SIGNER.My.MySettings.Default.txtFtpPassword = "wrong"
        Main.rdViaFTP.Checked = True
        CallMain("btnSendNowElectronic_Click", Main.btnSendNowElectronic, EventArgs.Empty)

        ' The pattern txtAm & "_*" matches any upload carrying this run's prefix, not only E_File
        ' zips.
        Assert.Empty(Directory.GetFiles(FtpHome, XPS_SIGNER.My.MySettings.Default.txtAm & "_*"))
        Assert.False(Marked(RtPath))
    End Sub

    <Fact>
    Public Sub SendingAtTheSetTimeMailsTheZipToTheReceiverAndMarksTheRows()
        Dim RtPath = AddUnsentInvoice("INV_MAIL")
        Main.chkSendElectronic.Checked = True
        Main.chkSentAtTimeElectronic.Checked = True
        Main.rdViaEmail.Checked = True
        ' The time is set to the current minute (HH:mm, e.g. "14:05"), so the single tick below
        ' falls on the set time.
        Main.txtTime.Text = Now.ToString("HH:mm")
        CallMain("TimerSendFiles_Tick", Main.TimerSendFiles, EventArgs.Empty)

        ' The mail completes through window messages, so the row is polled with WaitFor, not
        ' checked right away.
        Assert.True(WaitFor(Function() Marked(RtPath)))
        Dim Mail = MailWithZip("E_File")
        Assert.NotNull(Mail)
        Assert.Contains("To: reports@localhost", Mail)
        Assert.Contains("Subject: Invoice reports", Mail)
    End Sub

    <Fact>
    Public Sub TheSignedInvoiceIsMailedToItsCustomerAndStaysInTheBatch()
        ' Description is the PDF path, RTPATH plus ".pdf". The loop writes it and the _a.txt and
        ' _b.txt files, each holding its own path as text.
        Dim Output As New Capture.FieldName
        Output.RTPATH = AddUnsentInvoice("INV_CUST")
        Output.Description = Output.RTPATH & ".pdf"
        Output.ReceiverEmail = "customer@localhost"
        For Each F In {Output.Description, Output.RTPATH & "_a.txt", Output.RTPATH & "_b.txt"}
            File.WriteAllText(F, F)
        Next
        CallMain("CustomerSendFiles", Output)

        ' A customer mail is marked in FileSent. The assert below checks that FileSentEfile stays
        ' unset for the same row.
        Assert.True(WaitFor(Function() Marked(Output.RTPATH, "FileSent")))
        Assert.Contains("To: customer@localhost", MailWithZip("CustomerFile"))
        Assert.False(Marked(Output.RTPATH))
    End Sub

    <Fact>
    Public Sub TheEInvoiceGoesThroughTheConnectorIntoTheOutbox()
        ' If() with two arguments takes the environment value and falls back to
        ' /tmp/connector-outbox when the variable isn't set.
        Dim Outbox = If(Environment.GetEnvironmentVariable("CONNECTOR_OUTBOX"), "/tmp/connector-outbox")
        Dim O As New Capture.FieldName
        O.RTPATH = Dir & "\INV_EFILE"
        O.Description = O.RTPATH & ".pdf"
        O.ekd_TaxRegistryVATVATNr_27 = "099999999"
        O.ago_TaxRegistryVATVATNr_66 = "088888888"
        O.ago_TaxRegistryVATRegName_60 = "ΠΕΛΑΤΗΣ ΑΕ"
        O.EmailEkdoti = "ekdotis@localhost"
        O.PasswordEkdoti = "secret"
        ' The series is "A" plus 6 hex digits, so the outbox folder searched below ("<issuer
        ' VAT>_<series>_*") can only be this run's.
        O.vas_DocumentSeriesNr_12 = "A" & Guid.NewGuid().ToString("N").Substring(0, 6)
        O.Vat.TotalKatharo = 100D
        O.Vat.TotalFpa = 24D
        For Each F In {O.Description, O.RTPATH & "_a.txt", O.RTPATH & "_b.txt"}
            File.WriteAllText(F, F)
        Next
        ' The form's OutputParse field is set to the same object that is passed to both calls.
        ' DOJsonPart runs before TimologisiSEND.
        SetField("OutputParse", O)
        CallMain("DOJsonPart", O)
        CallMain("TimologisiSEND", O)

        Dim Sent = Directory.GetDirectories(Outbox, "099999999_" & O.vas_DocumentSeriesNr_12 & "_*")
        Assert.Single(Sent)
        Dim Record = File.ReadAllText(Path.Combine(Sent(0), "record.txt"))
        ' Decimal 100D and 24D are expected in the record with two decimals and a point, as
        ' "100.00" and "24.00".
        Assert.Contains("DocAmount01=100.00", Record)
        Assert.Contains("DocVatAmount01=24.00", Record)
        ' The .js file is named after the last part of RTPATH, "INV_EFILE".
        Assert.Contains("ΠΕΛΑΤΗΣ ΑΕ", File.ReadAllText(Path.Combine(Sent(0), "INV_EFILE.js")))
        ' Reading TJson back with Windows1253 must return the Greek name unchanged, which shows
        ' that the text survived that code page.
        Assert.Equal("ΠΕΛΑΤΗΣ ΑΕ", JSonHelper.JsonDeserialize(Of Capture.FieldName)(O.TJson, JSonHelper.Codepage.Windows1253).ago_TaxRegistryVATRegName_60)
    End Sub

    <Fact>
    Public Sub TheSchemaButtonPostsTheSettingsToTheTunnelService()
        Dim Store = If(Environment.GetEnvironmentVariable("TUNNEL_STORE"), "/tmp/tunnel-store")
        ' A receiver such as "tunnel-T1a2b3c4d@localhost" shows that settings_1.json was written
        ' by this run, since that file name is the same every time.
        XPS_SIGNER.My.MySettings.Default.txtEmailAddressReceiver = "tunnel-" & XPS_SIGNER.My.MySettings.Default.txtAm & "@localhost"
        ' A "+" reaches the service as it is, not as the space that form decoding makes of a bare one.
        XPS_SIGNER.My.MySettings.Default.txtEmailAddress = "signer+tunnel@localhost"
        ' The handler is called with btnSchema as its sender.
        CallMain("Button1_Click_2", Main.btnSchema, EventArgs.Empty)

        Dim Settings = File.ReadAllText(Path.Combine(Store, "settings_1.json"))
        Assert.Contains(XPS_SIGNER.My.MySettings.Default.txtEmailAddressReceiver, Settings)
        Assert.Contains("signer+tunnel@localhost", Settings)
        ' schema_1.txt must name at least the setting txtEmailAddressReceiver.
        Assert.Contains("txtEmailAddressReceiver", File.ReadAllText(Path.Combine(Store, "schema_1.txt")))
    End Sub
End Class
