Imports System.Reflection
Imports XPS_SIGNER

''' <summary>
''' The jobs of the signer's controls, driven through the controls of the running main window (the
''' default instance, which frmPassword and SaveLoadXML also reach). Dialogs are answered as they
''' open: message boxes with Yes (their texts kept in Shown), other dialogs with OK.
''' </summary>
Public Class HandlerTests
    Implements IDisposable

    ''' <summary>
    ''' Shared, so every test of the class uses one temporary folder, unique per run through the
    ''' GUID; the trailing "/" lets the constructor and tests append subfolder names by plain
    ''' concatenation.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "xpssigner-handlers-" & Guid.NewGuid().ToString("N")) & "/"
    ''' <summary>
    ''' Texts of the message boxes that Act's timer answered, in the order they were answered; a
    ''' test reads the last one to check the message a button gave.
    ''' </summary>
    Private ReadOnly Shown As New List(Of String)
    ''' <summary>
    ''' Bytes of each file kept next to the program as it was before the test, or Nothing when it
    ''' did not exist; Dispose uses this to put every file back or leave it absent.
    ''' </summary>
    Private ReadOnly Kept As New Dictionary(Of String, Byte())
    ''' <summary>One window for the class: Mono's modal loops stop working once a shown window is disposed.</summary>
    Private Shared Main As frmMain

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test; CreateDirectory
    ''' leaves folders that already exist as they are.
    ''' </summary>
    Public Sub New()
        For Each SubDir In {"capture", "signed", "esd", "esd-backup"}
            Directory.CreateDirectory(Dir & SubDir)
        Next
        ' The window takes its folders and language from these settings. Pointing them into Dir
        ' keeps the tests inside the temporary folder, and "GR" matches the Greek captions the
        ' tests assert, such as Αποθήκευση.
        With XPS_SIGNER.My.MySettings.Default
            .txtReadFromDir = Dir & "capture/"
            .txtSaveToDir = Dir & "signed/"
            .txtESDFiles = Dir & "esd/"
            .txtESDFilesBackup = Dir & "esd-backup/"
            .txtLanguage = "GR"
            .txtPass = ""
            .txtSaveList = ""
            .txtDefaultPrinter = ""
        End With
        ' The files the window keeps next to the program, as they were.
        For Each Name In {"printers.xml", frmMain.KeywordsFile, frmMain.BlackListFile}
            ' The file is saved and then deleted, so every test starts with no keywords or black
            ' list.
            If File.Exists(AtStart(Name)) Then Kept(Name) = File.ReadAllBytes(AtStart(Name)) Else Kept(Name) = Nothing
            File.Delete(AtStart(Name))
        Next
        ' printers.xml is recreated as a bare configuration element, so the capture-printer test
        ' starts from zero setup elements.
        Call New XElement("configuration").Save(AtStart("printers.xml"))
        ' The window is opened by the first test only. Controls are unlocked before each test
        ' because the password test locks them, and later tests need them usable.
        If Main Is Nothing Then Open()
        Main.LockUnlockControls(False)
    End Sub

    Private Shared Sub Open()
        ' The default instance of My.Forms, so any code that reaches frmMain that way acts on this
        ' same window.
        Main = XPS_SIGNER.My.MyProject.Forms.frmMain
        Main.Show()
        ' Out of the tray, as the user brings it with a double click on the icon.
        GetType(frmMain).GetMethod("ShowMe", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {True})
    End Sub

    ''' <summary>
    ''' The folder of the running program, where the window keeps printers.xml, the keywords file
    ''' and the black list.
    ''' </summary>
    Private Shared Function AtStart(Name As String) As String
        Return Path.Combine(Application.StartupPath, Name)
    End Function

    ''' <summary>
    ''' Runs after each test: it removes what the test left and writes back the saved bytes. A file
    ''' that was absent at the start stays absent.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Name In Kept.Keys
            File.Delete(AtStart(Name))
            If Kept(Name) IsNot Nothing Then File.WriteAllBytes(AtStart(Name), Kept(Name))
        Next
    End Sub

    ''' <summary>Runs a user's action, answering each dialog it opens.</summary>
    Private Sub Act(Action As Action)
        ' A Windows Forms timer ticks on the UI thread; a modal dialog opened inside Action keeps
        ' pumping that thread's messages, so the ticks go on while Action is blocked. Leaving the
        ' Using block disposes the timer and stops the ticks.
        Using T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   ' The forms are copied with ToList first, because clicking a
                                   ' button closes its form and changes OpenForms during the loop.
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) Not TypeOf X Is frmMain AndAlso Not X.IsDisposed).ToList
                                       Dim Buttons = F.Controls.OfType(Of Button).ToList
                                       ' Message boxes are found by their type name, and their
                                       ' text is read from the private field msgbox_text of the
                                       ' platform's message box form.
                                       If F.GetType.Name.Contains("MessageBox") Then
                                           Shown.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                       End If
                                       ' The first button captioned Yes or OK answers the dialog.
                                       ' A form with neither is closed instead.
                                       Dim Answer = Buttons.FirstOrDefault(Function(B) B.Text = "Yes" Or B.Text = "OK")
                                       If Answer IsNot Nothing Then Answer.PerformClick() Else F.Close()
                                   Next
                               End Sub
            T.Start()
            Action()
        End Using
    End Sub

    ''' <summary>Raises a protected On... event method of a control, as the user's mouse or keys do.</summary>
    Private Shared Sub Raise(Control As Control, Name As String, Args As EventArgs)
        ' The method is looked up by name and by the exact runtime type of Args, so Args must be
        ' the subclass that the On... method declares, such as KeyEventArgs for OnKeyUp; the
        ' handlers attached to the event then run.
        Control.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {Args.GetType}, Nothing).Invoke(Control, {Args})
    End Sub

    ''' <summary>Clicks a button as the user does: on its tab pages, brought to the front.</summary>
    Private Sub Click(Button As Button)
        ' The tab pages are selected first, because PerformClick clicks only a button that can
        ' take focus, which a button on a hidden page cannot.
        ShowTab(Button)
        Button.PerformClick()
    End Sub

    ''' <summary>Types into a control: a WM_CHAR message of each character through the message queue, as the keyboard gives it.</summary>
    Private Shared Sub TypeKeys(Control As Control, Text As String)
        ' Msg and XplatUI are internal types of the Windows Forms assembly, reached by reflection.
        ' &H102 is WM_CHAR, so vbCr arrives as a character 13, the Enter key.
        Dim Msg = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim Post = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), Msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        For Each C In Text
            Post.Invoke(Nothing, {Control.Handle, [Enum].ToObject(Msg, &H102), New IntPtr(AscW(C)), IntPtr.Zero})
        Next
        ' DoEvents drains the posted messages, so the control's key handlers have run before the
        ' method returns.
        Application.DoEvents()
    End Sub

    Private Shared Sub ShowTab(Control As Control)
        ' Walks from the control up to the form, selecting every enclosing TabPage in its
        ' TabControl, so nested tabs are all brought to the front.
        While Control IsNot Nothing
            If TypeOf Control Is TabPage Then CType(Control.Parent, TabControl).SelectedTab = Control
            Control = Control.Parent
        End While
    End Sub

    ''' <summary>
    ''' Follows a path of node texts from the top level down. First throws when a level has no such
    ''' text, which fails the test there. If two nodes share a text, the first one is taken.
    ''' </summary>
    Private Shared Function Node(Tv As TreeView, ParamArray Names As String()) As TreeNode
        Dim Nodes = Tv.Nodes
        Dim Found As TreeNode = Nothing
        For Each Name In Names
            Found = Nodes.Cast(Of TreeNode).First(Function(N) N.Text = Name)
            Nodes = Found.Nodes
        Next
        Return Found
    End Function

    <Fact>
    Public Sub SavingWithSpoolFilesTickedWatchesTheFolderPickedAfterTheTick()
        ' The box is filled after the box is ticked, so the watcher must follow the text present
        ' at Save. It is expected without the trailing separator that was typed.
        Directory.CreateDirectory(Dir & "spool")
        Main.chkSpoolFiles.Checked = True
        Main.txtSpoolFiles.Text = Dir & "spool\"
        Click(Main.btnSave)
        ' The watcher is a private field, read by reflection.
        Assert.Equal(Dir & "spool", CType(GetType(frmMain).GetField("watcher", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), FileSystemWatcher).Path)
    End Sub

    <Fact>
    Public Sub SavedSettingsComeBackWhenLoaded()
        ' Save must also write the keywords file. The boxes are then changed, and the privately
        ' held LoadSettings must bring back the saved values; the folder returns with a backslash,
        ' as Dir & "signed2\".
        Directory.CreateDirectory(Dir & "signed2")
        Main.txtSaveToDir.Text = Dir & "signed2"
        Main.rdProxy.Checked = True
        Click(Main.btnSave)
        Assert.True(File.Exists(AtStart(frmMain.KeywordsFile)))
        Main.txtSaveToDir.Text = ""
        Main.rdSerial.Checked = True
        GetType(frmMain).GetMethod("LoadSettings", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, Nothing)
        Assert.Equal(Dir & "signed2\", Main.txtSaveToDir.Text)
        Assert.True(Main.rdProxy.Checked)
    End Sub

    <Fact>
    Public Sub AFolderButtonBrowsesIntoItsBox()
        ' The folder dialog is answered with OK, so the box gets this preset path with a backslash
        ' appended.
        Main.fdDialog.SelectedPath = Dir & "esd"
        Act(Sub() Click(Main.btnSentTo))
        Assert.Equal(Dir & "esd\", Main.txtSentTo.Text)
    End Sub

    <Fact>
    Public Sub TheConnectionRadiosEnableTheirBoxes()
        Main.rdProxy.Checked = True
        Assert.True(Main.txtIpAddress.Enabled And Main.txtProxySn.Enabled)
        Assert.False(Main.cmbComPort.Enabled)
        Main.rdSerial.Checked = True
        Assert.True(Main.cmbComPort.Enabled)
        Assert.False(Main.txtIpAddress.Enabled Or Main.txtProxySn.Enabled)
    End Sub

    <Fact>
    Public Sub CopiesOfAForwardPrinterAreAddedRenamedDeletedAndOneIsTheOriginal()
        ShowTab(Main.TreeView1)
        Dim Root = Main.TreeView1.Nodes(0).Text
        Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF")
        Main.TextBox1.Text = "COPY A"
        Click(Main.btnAddNode)
        ' With COPY A selected, the add button renames that copy: afterwards only COPY B is listed
        ' under PDF, as the assertion below shows.
        Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF", "COPY A")
        Main.TextBox1.Text = "COPY B"
        Click(Main.btnAddNode)
        ' Enter in the emptied box of the Save mode: the disabled button saves nothing.
        Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF", "COPY B")
        Main.TextBox1.Text = ""
        ' Setting Text raises no key events, so the KeyUp the window reacts to is raised by hand;
        ' the Enter then comes through the message queue.
        Raise(Main.TextBox1, "OnKeyUp", New KeyEventArgs(Keys.Back))
        TypeKeys(Main.TextBox1, vbCr)
        ' Each entry is written as name;description;SignIt;DoublePrinting and the entries are
        ' joined by "|", so a single entry shows no "|".
        Assert.Equal("PDF;COPY B;True;False", String.Join("|", Main.PrintListTv1.Select(Function(P) P.PrinterName & ";" & P.Description & ";" & P.SignIt & ";" & P.DoublePrinting)))
        Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF")
        Click(Main.btnSetDefault)
        Assert.Equal("PDF", XPS_SIGNER.My.MySettings.Default.txtDefaultPrinter)
        Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF", "COPY B")
        ' The delete confirmation is answered Yes by Act, and the copy's entry leaves
        ' PrintListTv1.
        Act(Sub() Click(Main.btnDeleteNode))
        Assert.Empty(Main.PrintListTv1)
        ' Adding a description that is there already removes it, from the list too.
        For Each Attempt In {1, 2}
            Main.TreeView1.SelectedNode = Node(Main.TreeView1, Root, "PDF")
            Main.TextBox1.Text = "COPY C"
            Click(Main.btnAddNode)
        Next
        ' Two adds of COPY C leave neither the list entry nor the node, so only ΠΡΩΤΟΤΥΠΟ remains
        ' under PDF.
        Assert.Empty(Main.PrintListTv1)
        Assert.Equal({"ΠΡΩΤΟΤΥΠΟ"}, Node(Main.TreeView1, Root, "PDF").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
    End Sub

    <Fact>
    Public Sub TheDefaultPrinterButtonSetsAndUnsetsTheOriginalAfterALanguageSwitch()
        ShowTab(Main.TreeView1)
        Dim Printer = Node(Main.TreeView1, Main.TreeView1.Nodes(0).Text, "PDF")
        ' The ΠΡΩΤΟΤΥΠΟ nodes are removed first, so the assertion shows the button adding them
        ' back. Two language switches return the window to GR.
        Printer.Nodes.Cast(Of TreeNode).Where(Function(N) N.Text = "ΠΡΩΤΟΤΥΠΟ").ToList.ForEach(Sub(N) N.Remove())
        Main.TreeView1.SelectedNode = Printer
        Click(Main.btnChangeLanguage)
        Click(Main.btnChangeLanguage)
        Click(Main.btnSetDefault)
        Assert.Equal("PDF", XPS_SIGNER.My.MySettings.Default.txtDefaultPrinter)
        Assert.Contains("ΠΡΩΤΟΤΥΠΟ", Printer.Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        ' A second press on the same printer unsets the default.
        Click(Main.btnSetDefault)
        Assert.Equal("", XPS_SIGNER.My.MySettings.Default.txtDefaultPrinter)
    End Sub

    <Fact>
    Public Sub AKeywordGetsItsCopiesWhichAreCheckedAndItIsRemoved()
        ShowTab(Main.TreeView2)
        Dim Root = Main.TreeView2.Nodes(0).Text
        ' The keyword and its copy description are added under the Λέξη κλειδί node of PDF, then
        ' saved.
        Main.TreeView2.SelectedNode = Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί")
        Main.txtKeyword.Text = "INVOICE"
        Main.txtCopyDescriptions.Text = "COPY K"
        Click(Main.btnAdd)
        Click(Main.btnSave)
        Dim Copy = Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί", "INVOICE", "COPY K")
        Dim Original = Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί", "INVOICE", "ΠΡΩΤΟΤΥΠΟ")
        For Each N In {Copy, Original}
            ' The check events are raised as a mouse click would raise them. The box is unchecked
            ' only when BeforeCheck was not cancelled, and the original must end checked either
            ' way.
            Dim Before As New TreeViewCancelEventArgs(N, False, TreeViewAction.ByMouse)
            Raise(Main.TreeView2, "OnBeforeCheck", Before)
            If Not Before.Cancel Then N.Checked = False : Raise(Main.TreeView2, "OnAfterCheck", New TreeViewEventArgs(N, TreeViewAction.ByMouse))
        Next
        Assert.True(Original.Checked)
        ' The copy's entry carries its description with a trailing carriage return, so the lookup
        ' matches it that way.
        Assert.False(Main.PrintListTv2.Single(Function(P) P.Description = "COPY K" & vbCr).SignIt)
        Main.TreeView2.SelectedNode = Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί", "INVOICE")
        ' Removing the keyword is confirmed through Act and leaves Λέξη κλειδί with no child
        ' nodes.
        Act(Sub() Click(Main.btnRemove))
        Assert.Empty(Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί").Nodes)
    End Sub

    <Fact>
    Public Sub AKeywordGetsACopyForEachLineOfTheDescriptions()
        ShowTab(Main.TreeView2)
        Dim Root = Main.TreeView2.Nodes(0).Text
        Main.TreeView2.SelectedNode = Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί")
        Main.txtKeyword.Text = "RECEIPT"
        Main.txtCopyDescriptions.Text = ""
        ' The text is typed through the queue so the multiline box takes a real Enter between the
        ' two descriptions; the keyword then gets one copy per line after ΠΡΩΤΟΤΥΠΟ.
        TypeKeys(Main.txtCopyDescriptions, "COPY M" & vbCr & "COPY N")
        Click(Main.btnAdd)
        Click(Main.btnSave)
        Assert.Equal({"ΠΡΩΤΟΤΥΠΟ", "COPY M", "COPY N"}, Node(Main.TreeView2, Root, "PDF", "Λέξη κλειδί", "RECEIPT").Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        Assert.Contains("COPY N", File.ReadAllText(AtStart(frmMain.KeywordsFile)))
    End Sub

    <Fact>
    Public Sub LoadDemoOpensTheTrainingWindowOnTheSampleInvoice()
        ' The sample lies below the program's folder, where the signer runs.
        Dim Before = Environment.CurrentDirectory
        ' The current folder becomes the test assembly's folder and is put back after the click.
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        Dim Text As String = Nothing
        ' A second, faster timer reads the training window's rich text before Act's 200 ms timer
        ' answers that window. The check Text Is Nothing keeps only the first reading.
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   Dim F = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(X) X.Name = "frmTraining")
                                   If F IsNot Nothing And Text Is Nothing Then Text = F.Controls.Find("txtRich", True).Single().Text
                               End Sub
            T.Start()
            Act(Sub() Click(Main.btnLoadDemo))
        End Using
        Environment.CurrentDirectory = Before
        Assert.Contains("094014201", Text)
    End Sub

    <Fact>
    Public Sub CapturePrintersAreAddedRemovedAndEditedButNotWithoutAName()
        ' With no friendly name, the button only shows the message checked below.
        Act(Sub() Click(Main.btnAddCustomPrinter1))
        Assert.Equal("Το πεδίο της φιλικής ονομασίας του εκτυπωτή είναι υποχρεωτικό.", Shown.Last)
        Dim Add = Sub()
                      Main.txtFiliki1.Text = "LASER1"
                      Main.cmbFwdPrinterCust1.Text = "PDF"
                      Act(Sub() Click(Main.btnAddCustomPrinter1))
                      ' Selecting row 0's CapturePrinter cell points the remove and double-click
                      ' below at the printer just added.
                      Main.gridPrinters1.CurrentCell = Main.gridPrinters1.Rows(0).Cells("CapturePrinter")
                  End Sub
        Add()
        Act(Sub() Click(Main.btnRemoveCustomPrinter1))
        Assert.Empty(XElement.Load(AtStart("printers.xml")).Elements("setup"))
        Add()
        ' A double click opens the row for editing. After the size changes to 14, adding again
        ' must leave one setup holding LASER1 and 14, not a second one.
        Act(Sub() Raise(Main.gridPrinters1, "OnDoubleClick", EventArgs.Empty))
        Main.spSignSizeCust1.Value = 14
        Act(Sub() Click(Main.btnAddCustomPrinter1))
        Dim Setup = XElement.Load(AtStart("printers.xml")).Elements("setup").Single
        Assert.Equal("LASER1 14", Setup.Element("CapturePrinter").Value & " " & Setup.Element("SignSize").Value)
    End Sub

    <Fact>
    Public Sub ACustomerIsAddedEditedAndRemoved()
        Main.txtCustCompany.Text = "ACME SA"
        Main.txtCustAFM.Text = "099999999"
        Main.txtCustEmail.Text = "acme@localhost"
        Click(Main.btnAddCustomer)
        ' Reads the grid's DataTable anew on each call, giving one "AFM Email" string per row.
        Dim Rows = Function() CType(Main.gridCustomerData.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(R) R("AFM") & " " & R("Email")).ToList
        Assert.Equal({"099999999 acme@localhost"}, Rows())
        Main.txtCustCompany.Text = "BETA SA"
        Main.txtCustAFM.Text = "088888888"
        Main.txtCustEmail.Text = "beta@localhost"
        Click(Main.btnAddCustomer)
        Main.gridCustomerData.CurrentCell = Main.gridCustomerData.Rows(0).Cells("Email")
        ' The double click opens the customer on row 0, ACME SA, for editing.
        Raise(Main.gridCustomerData, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Main.txtCustEmail.Text = "sales@localhost"
        ' A click on another row before Save still saves the customer that was opened.
        Main.gridCustomerData.CurrentCell = Main.gridCustomerData.Rows(1).Cells("Email")
        Raise(Main.gridCustomerData, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Act(Sub() Click(Main.btnAddCustomer))
        Assert.Equal({"099999999 sales@localhost", "088888888 beta@localhost"}, Rows())
        Main.gridCustomerData.CurrentCell = Main.gridCustomerData.Rows(0).Cells("Email")
        ' Row 0 is selected and the removal is confirmed, leaving only BETA SA.
        Raise(Main.gridCustomerData, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Act(Sub() Click(Main.btnRemoveCustomer))
        Assert.Equal({"088888888 beta@localhost"}, Rows())
    End Sub

    <Fact>
    Public Sub TheBlackListIsKeptAndEditedFromItsGrid()
        For Each Afm In {"123456789", "987654321"}
            Main.txtAFM.Text = Afm
            Click(Main.btnBlackAdd)
        Next
        ' Traced: [123456789, 987654321]; editing row 1 gives [123456789, 111111111]; removing row
        ' 0 leaves [111111111] in both the list and the file.
        Main.gridCustomers.CurrentCell = Main.gridCustomers.Rows(1).Cells(0)
        Main.txtAFM.Text = "111111111"
        Click(Main.btnBlackEdit)
        Main.gridCustomers.CurrentCell = Main.gridCustomers.Rows(0).Cells(0)
        Click(Main.btnBlackRemove)
        Assert.Equal({"111111111"}, Main.BLACK_LIST)
        Assert.Equal({"111111111"}, File.ReadAllLines(AtStart(frmMain.BlackListFile)))
    End Sub

    <Fact>
    Public Sub TheLanguageButtonSwitchesTheCaptionsAndIsKept()
        ' Each press switches the captions and stores the language: GR to EN, then back to GR.
        Click(Main.btnChangeLanguage)
        Assert.Equal("Save", Main.btnSave.Text)
        Assert.Equal("EN", XPS_SIGNER.My.MySettings.Default.txtLanguage)
        Click(Main.btnChangeLanguage)
        Assert.Equal("Αποθήκευση", Main.btnSave.Text)
        Assert.Equal("GR", XPS_SIGNER.My.MySettings.Default.txtLanguage)
    End Sub

    <Fact>
    Public Sub TheAdministratorUnlocksTheSettingsWithThePassword()
        ' Locking disables the ESD group. The unlock button's dialog is answered with OK, using
        ' the password the constructor set.
        Main.LockUnlockControls(True)
        Assert.False(Main.grpESDSettings.Enabled)
        Act(Sub() Click(Main.btnUnlock))
        Assert.True(Main.grpESDSettings.Enabled)
    End Sub

    <Fact>
    Public Sub TypingTheCodeOnTheTabsTogglesTypeB()
        Dim Before = Main.WorkAsTypeB
        ' The code goes to the tab control as four key-downs, the third from the number pad. It
        ' flips WorkAsTypeB and stores the new value in rdWorkAsB.
        For Each K In {Keys.D1, Keys.D8, Keys.NumPad2, Keys.D1}
            Raise(Main.tabControl1, "OnKeyDown", New KeyEventArgs(K))
        Next
        Assert.Equal(Not Before, Main.WorkAsTypeB)
        Assert.Equal(Main.WorkAsTypeB, XPS_SIGNER.My.MySettings.Default.rdWorkAsB)
    End Sub

    <Fact>
    Public Sub ThePriorityBoxSetsTheProcessPriority()
        Main.cmbPriority.SelectedItem = "Below Normal"
        Assert.Equal(ProcessPriorityClass.BelowNormal, Process.GetCurrentProcess.PriorityClass)
        ' Normal is set back, so later tests run at normal priority.
        Main.cmbPriority.SelectedItem = "Normal"
        Assert.Equal(ProcessPriorityClass.Normal, Process.GetCurrentProcess.PriorityClass)
    End Sub
End Class
