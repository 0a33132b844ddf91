' Handles the settings form's controls: printer connection and EMF spool capture, signing method,
' text (RAW) versus graphic output, the keyword-to-copy-descriptions tree, process priority, and
' electronic sending of unsent records. Most handlers only switch other controls on or off, but
' several cascade: setting a checkbox's Checked inside a handler raises that checkbox's own
' CheckedChanged, so chkEMFActive, chkXPS, chkPDF and rdText reach one another's handlers. The
' copies tree depends on form fields shared between handlers (OriginalKeyword, OriginalDescr,
' NodeFound, PrintListTv2). The language of labels and messages follows btnChangeLanguage.Text:
' when it reads "EN", Greek text is shown.
Imports Capture
Imports Capture.Capture
Imports itextsharp.text.pdf
Imports DevExpress.XtraPdfViewer
Imports System.Drawing.Printing
Imports System.IO
Imports Eltalio.Agent

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Printer Setup"

    'Serial1 Checked
    Private Sub rdSerial1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdSerial1.CheckedChanged, rdEthernet1.CheckedChanged, rdProxy1.CheckedChanged
        ' One handler serves all three connection radios and branches on the sender's control name
        ' through a late-bound call; a serial link uses the COM port box, while Ethernet and proxy
        ' use the IP address box.
        Select Case sender.name
            Case "rdSerial1"
                EnDis1(True, False)
                lblIpAddress1.Enabled = False
            Case "rdProxy1"
                EnDis1(False, True)
                lblIpAddress1.Enabled = True
            Case "rdEthernet1"
                EnDis1(False, True)
                lblIpAddress1.Enabled = True
        End Select
    End Sub

    'Enable/Disable Serial and IpAddress 
    Private Sub EnDis1(ByVal Serial As Boolean, ByVal IpAddress As Boolean)
        If Serial = True Then
            cmbComPort1.Enabled = True
        Else
            cmbComPort1.Enabled = False
        End If
        If IpAddress = True Then
            txtIpAddress1.Enabled = True
        Else
            txtIpAddress1.Enabled = False
        End If
    End Sub

    'Activate Work as ....
    Private Sub tabControl1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tabControl1.KeyDown
        ' Str is a form field holding the most recent key characters, so the match still succeeds
        ' after earlier stray keys.
        Dim ScretCode As String = "1821"
        Dim Numberwithoutpad As Integer = e.KeyValue
        ' Key values at or above NumPadNumber0 are shifted down by NumPadDifference before Chr
        ' turns them into a character.
        If e.KeyValue >= NumPadNumber0 Then 'if is PadNumber
            Numberwithoutpad = e.KeyValue - NumPadDifference
        End If
        ' Str works as a rolling window as long as ScretCode: until it is full, characters are
        ' appended; after that the oldest is dropped first. With a 4-character code, Str "wxyz"
        ' followed by key "q" becomes "xyzq".
        If Str.Length < ScretCode.Length Then
            Str &= Chr(Numberwithoutpad)
        Else
            Str = Str.Remove(0, 1)
            Str &= Chr(Numberwithoutpad)
        End If
        ' Each full match toggles WorkAsTypeB and saves it to settings, so typing the sequence
        ' again switches the mode back.
        If Str = ScretCode Then
            WorkAsTypeB = Not WorkAsTypeB
            lblWorkAsB.Visible = WorkAsTypeB
            My.Settings.rdWorkAsB = WorkAsTypeB
            My.Settings.Save()
        End If
    End Sub

    Private Sub cmbEMFCapturePrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbEMFCapturePrinter.SelectedIndexChanged
        Dim ImaginaryVariableRegistry As String
        Dim ObjReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
        Dim key As Microsoft.Win32.RegistryKey

        ' The selected printer gets its SpoolDirectory pointed at the Emf\tmp folder under
        ' txtReadFromDir, and every other non-empty item has SpoolDirectory set to an empty
        ' string, so only one listed printer spools into the capture folder.
        For Each ImaginaryVariableRegistry In cmbEMFCapturePrinter.Items
            ' ImaginaryVariableRegistry represents:
            ' Each Item in cmbEMFCapturePrinter
            On Error Resume Next
            If ImaginaryVariableRegistry = cmbEMFCapturePrinter.SelectedItem Then
                ' The printer's key is made where no spooler keeps it (Mono's registry holds none).
                key = ObjReg.CreateSubKey("SYSTEM\CurrentControlSet\Control\Print\Printers\" & cmbEMFCapturePrinter.SelectedItem & "\")
                key.SetValue("SpoolDirectory", My.Settings.txtReadFromDir & "Emf\tmp")
                key.Close()
            Else
                If ImaginaryVariableRegistry = "" Then
                Else
                    key = ObjReg.CreateSubKey("SYSTEM\CurrentControlSet\Control\Print\Printers\" & ImaginaryVariableRegistry & "\")
                    key.SetValue("SpoolDirectory", "")
                    key.Close()
                End If


            End If
        Next ImaginaryVariableRegistry
        ' The spooler is restarted only on request, after every key has been written; EMF_DPI is
        ' then read again for the newly chosen printer.
        If chkRestartSpooler.Checked = True Then
            RestartSpoolService(True)
        End If
        EMF_DPI = GetDpiOfPrinter(cmbEMFCapturePrinter.Text)
    End Sub

    Private Sub chkEMFActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMFActive.CheckedChanged
        SetCaptureDirectory()
    End Sub

    ''' <summary>
    ''' Adds the given amounts to the running VAT totals kept in settings and saves after every
    ''' call, so the totals persist across runs.
    ''' </summary>
    Private Sub AddVATS(A As Double, B As Double, C As Double, D As Double, E As Double, Total As Double)
        With My.Settings
            .VATA += A
            .VATB += B
            .VATC += C
            .VATD += D
            .VATE += E
            .VATTOTAL += Total
            .Save()
        End With
    End Sub

    Private Sub rdTraining_CheckedChanged(sender As Object, e As EventArgs) Handles rdTraining.CheckedChanged
        If rdTraining.Checked = True Then
        End If
    End Sub

    Private Sub btnLoadDemo_Click(sender As Object, e As EventArgs) Handles btnLoadDemo.Click
        ' Builds the parse context from saved settings, including the ten VAT rates in the order A
        ' to E and then the five "Sm" values, before running a capture on a fixed training PDF.
        OutputParse = New FieldName
        OutputParse.SN_EAFDSS = My.Settings.txtAm
        OutputParse.ekd_TaxRegistryVATVATNr_27 = My.Settings.txtAFMEkdotiIlektroniki
        OutputParse.EmailEkdoti = My.Settings.txtEmailAddressIlektroniki
        OutputParse.PasswordEkdoti = My.Settings.txtPasswordIlektroniki
        OutputParse.PublisherData = txtEkdotis.Text
        Dim FullPath As String = ""
        OutputParse.VATRates = New _VATRates(My.Settings.decVATAPercent, My.Settings.decVATBPercent, My.Settings.decVATCPercent, My.Settings.decVATDPercent, My.Settings.decVATEPercent, My.Settings.decVATAPercentSm, My.Settings.decVATBPercentSm, My.Settings.decVATCPercentSm, My.Settings.decVATDPercentSm, My.Settings.decVATEPercentSm)

        ' Avoids doubling the save folder: with txtSaveToDir "D:\Out\" and TrainingDirectory
        ' "Training\", FullPath becomes "D:\Out\Training\"; if TrainingDirectory already contains
        ' "D:\Out\", it is used unchanged.
        If SL.TrainingDirectory.Contains(My.Settings.txtSaveToDir) Then
            FullPath = SL.TrainingDirectory
        Else
            FullPath = My.Settings.txtSaveToDir & SL.TrainingDirectory
        End If

        Dim FixedTxt As String = "C:\Emf\Xps\Training\Veri.pdf"
        Dim strText As String = ""
        Dim PDFLib As New PDFTech.PDFOperation(FixedTxt, "")
        PagesInPdfDocument = PDFLib.PagesCount
        ' Only page 1 is extracted to a text file, which is then read back with code page 1253;
        ' the PDF is closed only after its page count and text have been taken.
        PDFLib.ExtractText(1, 1, PDFTech.LayoutType.OnePage, PDFTech.EncodingType.unicode, False, False, False, "C:\Emf\Xps\Training\Veri.txt")
        strText = I_FILE.ReadFile("C:\Emf\Xps\Training\Veri.txt", 1253)
        PDFLib.Close()
        ' The Using block has an empty body, so only the Capture constructor and its disposal run
        ' here.
        Using Cap As New Capture.Capture(strText, OutputParse, Locale, FullPath, True, SL.SuperList)

        End Using

    End Sub

#End Region

    'Set the Signing Method
#Region "Send Method for signing"

    Private Sub rdSignDocument_CheckedChanged(sender As Object, e As EventArgs) Handles rdSignDocument.CheckedChanged
        If rdSignDocument.Checked Then
            S_Method = SignMethod.SignDocument
        End If
    End Sub

    Private Sub rdSignEveryPage_CheckedChanged(sender As Object, e As EventArgs) Handles rdSignEveryPage.CheckedChanged
        If rdSignEveryPage.Checked Then
            S_Method = SignMethod.SignEveryPage
        End If
    End Sub

    ''' <summary>
    ''' Leaving keyword signing clears the master keyword and falls back to A4; rdKeyword can be
    ''' enabled only in text mode while keyword signing is chosen.
    ''' </summary>
    Private Sub rdSignFirstPage_CheckedChanged(sender As Object, e As EventArgs) Handles rdSignByKeyword.CheckedChanged
        If rdSignByKeyword.Checked Then
            S_Method = SignMethod.SignByKeyword
        End If
        If rdSignByKeyword.Checked = False Then
            txtMasterKeyword.Text = ""
            rdA4.Checked = True
        End If
        If rdText.Checked Then
            rdKeyword.Enabled = rdSignByKeyword.Checked
        Else
            rdKeyword.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Leaving batch signing resets the master keyword and paper choice as keyword signing does.
    ''' </summary>
    Private Sub rdSignByBatch_CheckedChanged(sender As Object, e As EventArgs) Handles rdSignByBatch.CheckedChanged
        If rdSignByBatch.Checked Then
            S_Method = SignMethod.SignByBatch
        End If
        If rdSignByBatch.Checked = False Then
            txtMasterKeyword.Text = ""
            rdA4.Checked = True
        End If
        If rdText.Checked Then
            rdKeyword.Enabled = rdSignByKeyword.Checked
        Else
            rdKeyword.Enabled = False
        End If
    End Sub

    Private Sub txtSerialNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSerialNumber.Validating
        If txtSerialNumber.TextLength = 0 Then
            ' Cancelling the Validating event keeps focus in the serial number box until it holds
            ' at least one character.
            e.Cancel = True
            ErrorProvider1.SetError(txtSerialNumber, "The Serial number field cannot be empty")
        Else
            ErrorProvider1.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Returns the RAW capture controls to blank text and zero values.
    ''' </summary>
    Private Sub ResetToDefaultRAW()
        cmbLPTCapture.Text = ""
        cmbLPTForward.Text = ""
        chkEscToLaser.Checked = False
        cmbCondensedMode.Text = ""
        spRawSizePosition.Value = 0

        spLineFeed.Value = 0
        spMinimumByteSize.Value = 0

    End Sub

    Private Sub EnableDisIlektronikiGroups(ByVal Enable As Boolean)
        grpIlektronikiSettings.Enabled = Enable
        grpIlektronikiApostoli.Enabled = Enable
        grpVatRates.Enabled = Enable
        grpCustomers.Enabled = Enable
    End Sub

    Private Sub rdGraphic_CheckedChanged(sender As Object, e As EventArgs) Handles rdGraphic.CheckedChanged
        chkXPS.Enabled = rdGraphic.Checked
        chkPDF.Enabled = rdGraphic.Checked
        chkPrintUsingAcrobat.Enabled = rdGraphic.Checked

        rdLoadSimple.Enabled = rdGraphic.Checked
        rdLoadFromTemplate.Enabled = rdGraphic.Checked
        ' The EMF printer picker is enabled only when graphic output and EMF capture are both on.
        If rdGraphic.Checked = True And chkEMFActive.Checked = True Then
            lblEMFCapturePrinter.Enabled = True
            cmbEMFCapturePrinter.Enabled = True
        Else
            lblEMFCapturePrinter.Enabled = False
            cmbEMFCapturePrinter.Enabled = False
        End If
        ' Graphic mode disables keyword-based placement and enables A4.
        If rdGraphic.Checked = True Then
            rdKeyword.Enabled = False
            rdA4.Enabled = True
        Else
            rdKeyword.Enabled = True
        End If
    End Sub

    Private Sub chkXPS_CheckedChanged(sender As Object, e As EventArgs) Handles chkXPS.CheckedChanged
        ' XPS output cannot be combined with EMF capture: when EMF is active the box is forced
        ' off, which raises this handler once more with the box already unchecked.
        If chkEMFActive.Checked Then
            chkXPS.Checked = False
        End If
        grpDoubleSided.Enabled = chkXPS.Checked
    End Sub

    Private Sub chkPDF_CheckedChanged(sender As Object, e As EventArgs) Handles chkPDF.CheckedChanged
        ' PDF output is likewise forced off while EMF capture is active; in text mode the
        ' landscape signature and Acrobat printing options are cleared and disabled whatever
        ' chkPDF says.
        If chkEMFActive.Checked Then
            chkPDF.Checked = False
        End If
        If rdText.Checked Then
            chkSigLandOrientation.Enabled = False
            chkSigLandOrientation.Checked = False
            chkPrintUsingAcrobat.Enabled = False
            chkPrintUsingAcrobat.Checked = False
        Else
            chkSigLandOrientation.Enabled = chkPDF.Checked
            chkPrintUsingAcrobat.Enabled = chkPDF.Checked
        End If
        chkSavePDF.Enabled = chkPDF.Checked
        ' This runs last, so chkPrintUsingAcrobat's enabled state follows chkPDF outside text
        ' mode.
        chkPrintUsingAcrobat.Enabled = chkPDF.Checked And Not rdText.Checked
    End Sub

    ''' <summary>
    ''' Checking EMF capture unchecks XPS and PDF and unchecking it checks both; those changes run
    ''' the chkXPS and chkPDF handlers, which then see the new EMF state.
    ''' </summary>
    Private Sub chkEMFActive_CheckedChanged_1(sender As Object, e As EventArgs) Handles chkEMFActive.CheckedChanged
        chkXPS.Checked = Not chkEMFActive.Checked
        chkPDF.Checked = Not chkEMFActive.Checked
        lblEMFCapturePrinter.Enabled = chkEMFActive.Checked
        cmbEMFCapturePrinter.Enabled = chkEMFActive.Checked
    End Sub

#End Region

#Region "Graphic Tab Items"
    Private Sub rdText_CheckedChanged(sender As Object, e As EventArgs) Handles rdText.CheckedChanged
        GraphicOrRAW(rdText.Checked)
    End Sub

    ''' <summary>
    ''' Text mode enables the RAW and encoding groups and disables the graphic-only ones; graphic
    ''' mode reverses this.
    ''' </summary>
    Sub GraphicOrRAW(rdTextChecked As Boolean)
        grpRaw.Enabled = rdTextChecked
        grpEncoding.Enabled = rdTextChecked
        grpGraphic.Enabled = Not rdTextChecked
        lblEMFCapturePrinter.Enabled = Not rdTextChecked
        cmbEMFCapturePrinter.Enabled = Not rdTextChecked
        grpEscapeCommands.Enabled = Not rdTextChecked
        grpDoubleSided.Enabled = Not rdTextChecked
        chkEMFActive.Enabled = Not rdTextChecked

        chkSigLandOrientation.Enabled = Not rdTextChecked
        chkSavePDF.Enabled = Not rdTextChecked

        ' Forcing EMF off in text mode runs the chkEMFActive handlers, which check XPS and PDF;
        ' the chkPDF handler then sees rdText checked and clears the landscape and Acrobat
        ' options. This happens only when EMF was on, since a Checked value that does not change
        ' raises no event.
        If rdTextChecked = True Then
            chkEMFActive.Checked = False
        End If

    End Sub

#End Region

    ''' <summary>
    ''' An empty master keyword means signing the whole document; any text switches placement to the
    ''' keyword.
    ''' </summary>
    Private Sub txtMasterKeyword_TextChanged(sender As Object, e As EventArgs) Handles txtMasterKeyword.TextChanged
        rdSignDocument.Checked = (txtMasterKeyword.TextLength = 0)
        rdKeyword.Checked = (txtMasterKeyword.TextLength > 0)
    End Sub

    Private Sub chkCarbonPaper_CheckedChanged(sender As Object, e As EventArgs) Handles chkCarbonPaper.CheckedChanged
        grpEkdotis.Enabled = chkCarbonPaper.Checked
    End Sub

    ''' <summary>
    ''' Two Tunnel objects are created in turn: the first for AppSettings, given the Advanced flag
    ''' from MyFileProperties, then one for CreateSchema.
    ''' </summary>
    Private Sub Button1_Click_2(sender As Object, e As EventArgs) Handles btnSchema.Click
        Dim t As New Tunnel(Tunnel.Action.AppSettings, "")
        t.Advanced = MyFileProperties.Advanced
        t = New Tunnel(Tunnel.Action.CreateSchema, "")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnUploadSettings.Click
        Dim t As New Tunnel(Tunnel.Action.WriteSettings, txtInstalledEMFPrinters)
    End Sub
#Region "Copies To Create Tab Items"
    Private Sub chkSpoolFiles_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSpoolFiles.CheckedChanged

        ' Unchecking detaches OnChanged from the watcher's Created event; checking starts watching
        ' through DO_WATCH only when TIMOLOGISI is set and the spool folder exists.
        If chkSpoolFiles.Checked = False Then
            RemoveHandler watcher.Created, AddressOf Me.OnChanged
        End If
        If TIMOLOGISI And chkSpoolFiles.Checked Then
            If System.IO.Directory.Exists(My.Settings.txtSpoolFiles) = True Then
                DO_WATCH(My.Settings.txtSpoolFiles)
            End If
        End If
        btnSpool.Enabled = chkSpoolFiles.Checked
        txtSpoolFiles.Enabled = chkSpoolFiles.Checked
    End Sub

    Private Sub txtKeyword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtKeyword.TextChanged, txtCopyDescriptions.TextChanged

        ' Sets the label and state of btnAdd: on the keyword category node it offers Add; on an
        ' existing keyword it offers Save once the keyword or descriptions differ from the copies
        ' recorded in TreeView2_AfterSelect; otherwise it is disabled.
        If TreeView2.SelectedNode Is Nothing = False Then

            If (txtKeyword.Text.Length > 0 And TreeView2.SelectedNode.Text = "Λέξη κλειδί") Or TreeView2.SelectedNode.Text = "Keyword" Then
                btnAdd.Enabled = True

                If btnChangeLanguage.Text = "EN" Then
                    btnAdd.Text = "Προσθήκη"
                Else
                    btnAdd.Text = "Add"
                End If
            ElseIf OriginalDescr <> txtCopyDescriptions.Text OrElse OriginalKeyword <> txtKeyword.Text Then

                btnAdd.Enabled = True

                If btnChangeLanguage.Text = "EN" Then
                    btnAdd.Text = "Αποθήκευση"
                Else
                    btnAdd.Text = "Save"
                End If

            Else
                btnAdd.Enabled = False
                If btnChangeLanguage.Text = "EN" Then
                    btnAdd.Text = "Προσθήκη"
                Else
                    btnAdd.Text = "Add"
                End If
            End If
        Else
            If btnChangeLanguage.Text = "EN" Then
                btnAdd.Text = "Προσθήκη"
            Else
                btnAdd.Text = "Add"
            End If
            btnAdd.Enabled = False
        End If


    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim S_Keyword As String = txtKeyword.Text
        Dim S_Descr As String = txtCopyDescriptions.Text
        ' An empty keyword is rejected before the tree is searched.
        If txtKeyword.Text = "" Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Δεν έχετε πληκτρολογήσει λέξη κλειδί.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("You have not entered the keyword.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
            Exit Sub
        End If
        ' SelectByText is called with depth 3 and sets NodeFound; an existing keyword whose
        ' description text was changed is treated as not found, so it can be saved as an edit.
        SelectByText(txtKeyword.Text, TreeView2, 3)
        If NodeFound = True Then
            If OriginalDescr <> txtCopyDescriptions.Text Then NodeFound = False
        End If
        If NodeFound = False Then
            ' In Save mode the old keyword node is removed and its parent selected, so the code
            ' below rebuilds the keyword under the same parent.
            If btnAdd.Text = "Αποθήκευση" Or btnAdd.Text = "Save" Then
                Dim T1 As TreeNode = TreeView2.SelectedNode.Parent
                TreeView2.SelectedNode.Remove()
                TreeView2.SelectedNode = T1
            End If
            ' Descriptions are split on line feeds only, so lines typed with CRLF keep a trailing
            ' carriage return, stripped per node below: "Copy A" CR LF "Copy B" gives nodes "Copy
            ' A" and "Copy B".
            Dim DescrList As List(Of String) = FormatValidateList(S_Descr.Split(vbLf))
            ' Add a new tree node.
            Dim newNode As New TreeNode
            newNode.Text = S_Keyword
            newNode.Checked = True
            TreeView2.SelectedNode.Nodes.Add(newNode)
            TreeView2.SelectedNode = newNode
            'Add the original 
            newNode = New TreeNode
            If btnChangeLanguage.Text = "EN" Then
                newNode.Text = "ΠΡΩΤΟΤΥΠΟ"
            Else
                newNode.Text = "ORIGINAL"
            End If
            newNode.Checked = True
            TreeView2.SelectedNode.Nodes.Add(newNode)

            'Add the other 
            For n As Integer = 0 To DescrList.Count - 1
                newNode = New TreeNode
                newNode.Text = DescrList.Item(n)
                newNode.Text = Replace(newNode.Text, vbCr, "")
                newNode.Checked = True
                TreeView2.SelectedNode.Nodes.Add(newNode)
            Next
            ' The description box is refilled from the tree, so it shows the lines as stored
            ' rather than as typed.
            UpdateDescrBox(GetChildren(TreeView2.SelectedNode, False))

            If btnChangeLanguage.Text = "EN" Then
                btnAdd.Text = "Προσθήκη"
            Else
                btnAdd.Text = "Add"
            End If

            btnAdd.Enabled = False
        Else
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Παρακαλώ πληκτρολογείστε μία διαφορετική λέξη κλειδί." & vbNewLine & "Η συγκεκριμένη υπάρχει ήδη.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Please choose a different keyword." & vbNewLine & "The specific one, already exists.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the text with a newline after every item, so ["A", "B"] becomes "A", newline, "B",
    ''' newline; each assignment to Text raises TextChanged, which reruns txtKeyword_TextChanged.
    ''' </summary>
    Private Sub UpdateDescrBox(Lst As List(Of String))
        txtCopyDescriptions.Text = ""
        For n As Integer = 0 To Lst.Count - 1
            txtCopyDescriptions.Text += Lst.Item(n) & vbNewLine
        Next
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim Txt As String = ""
        ' The selected node needs a parent and a grandparent: a grandparent named as the keyword
        ' category marks a description under a keyword, and anything else is treated as a keyword.
        ' Removing a keyword node removes its child descriptions with it.
        If TreeView2.SelectedNode.Parent.Parent.Text = "Λέξη κλειδί" Or TreeView2.SelectedNode.Parent.Parent.Text = "Keyword" Then
            'Remove Child 
            If btnChangeLanguage.Text = "EN" Then
                Txt = "Να γίνει διαγραφή της περιγραφής του αντίγραφου """ + TreeView2.SelectedNode.Text + """;"
            Else
                Txt = "Do you wish to remove the description of copy """ + TreeView2.SelectedNode.Text + """?"
            End If
        Else
            If btnChangeLanguage.Text = "EN" Then
                Txt = "Να γίνει διαγραφή της λέξης κλειδί """ + TreeView2.SelectedNode.Text + """;"
            Else
                Txt = "Do you wish to remove the keyword """ + TreeView2.SelectedNode.Text + """?"
            End If
        End If
        Dim answer As DialogResult = MessageBox.Show(Txt, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case answer
            Case DialogResult.Yes

                TreeView2.SelectedNode.Remove()
            Case DialogResult.No
        End Select
    End Sub

    Private Sub TreeView2_AfterCheck_1(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView2.AfterCheck
        Select Case e.Action
            ' Only user changes are copied into PrintListTv2, and only into the first entry whose
            ' Description (stored with a trailing carriage return) matches the node text.
            Case TreeViewAction.ByKeyboard, TreeViewAction.ByMouse
                For n As Integer = 0 To PrintListTv2.Count - 1
                    If e.Node.Text = PrintListTv2(n).Description.Replace(vbCr, "") Then
                        ' TmpCp is used without New, so CopiesPrinting is treated as a value type:
                        ' a changed copy is built and written back by removing and reinserting it
                        ' at the same index, keeping list order.
                        Dim TmpCp As CopiesPrinting
                        TmpCp.Description = PrintListTv2(n).Description
                        TmpCp.Keyword = PrintListTv2(n).Keyword
                        TmpCp.PrinterName = PrintListTv2(n).PrinterName
                        TmpCp.SignIt = e.Node.Checked
                        PrintListTv2.RemoveAt(n)
                        PrintListTv2.Insert(n, TmpCp)
                        Exit For
                    End If
                Next
        End Select
    End Sub

    Private Sub TreeView2_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView2.AfterSelect
        If e.Node.Parent Is Nothing = False Then
            ' A direct child of the keyword category is a keyword: its text and descriptions fill
            ' the boxes, and the originals are stored for the change check in
            ' txtKeyword_TextChanged. btnAdd is disabled after filling, overriding whatever the
            ' TextChanged handlers set while the boxes were filled.
            If e.Node.Parent.Text = "Λέξη κλειδί" Or e.Node.Parent.Text = "Keyword" Then
                txtKeyword.Text = e.Node.Text
                UpdateDescrBox(GetChildren(e.Node, False))
                btnAdd.Enabled = False
                btnRemove.Enabled = True
                OriginalKeyword = txtKeyword.Text
                OriginalDescr = txtCopyDescriptions.Text
            Else

                ' Any other node clears both boxes, so the length check that follows always
                ' disables btnAdd.
                txtKeyword.Text = ""
                txtCopyDescriptions.Text = ""
                If txtKeyword.Text.Length > 0 And txtCopyDescriptions.Text.Length > 0 Then
                    btnAdd.Enabled = True
                Else
                    btnAdd.Enabled = False
                End If
                ' Only description nodes below a keyword can be removed, and the original-copy
                ' node never can.
                If e.Node.Parent.Parent Is Nothing = False Then
                    If (e.Node.Parent.Parent.Text = "Λέξη κλειδί" And e.Node.Text <> "ΠΡΩΤΟΤΥΠΟ") _
                        Or (e.Node.Parent.Parent.Text = "Keyword" And e.Node.Text <> "ORIGINAL") Then
                        btnRemove.Enabled = True
                    Else
                        btnRemove.Enabled = False
                    End If

                ElseIf e.Node.Parent Is Nothing = False Then
                    btnRemove.Enabled = False
                End If
            End If
        End If

        ' The keyword and description boxes are editable for nodes at level 2 or deeper, except
        ' those at level 4.
        If e.Node.Level >= 2 And e.Node.Level <> 4 Then
            EnDisBoxes(True)
        Else
            EnDisBoxes(False)
        End If
        ' Every highlight is cleared before the selected node is marked, so only one node stays
        ' yellow.
        ClearBackColors(TreeView2)
        e.Node.BackColor = Color.Yellow
        If btnChangeLanguage.Text = "EN" Then
            btnAdd.Text = "Προσθήκη"
        Else
            btnAdd.Text = "Add"
        End If
    End Sub

    Private Sub EnDisBoxes(Boo As Boolean)
        lblKeyword.Enabled = Boo
        txtKeyword.Enabled = Boo
        lblCopyDescription.Enabled = Boo
        txtCopyDescriptions.Enabled = Boo
    End Sub

    Private Sub TreeView2_BeforeCheck_1(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles TreeView2.BeforeCheck
        Select Case e.Action
            Case TreeViewAction.ByKeyboard, TreeViewAction.ByMouse
                ' Users can toggle only nodes at level 4 or deeper, and never the original-copy
                ' node; checks made by code are not filtered.
                If e.Node.Level < 4 Or e.Node.Text = "ΠΡΩΤΟΤΥΠΟ" Or e.Node.Text = "ORIGINAL" Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
        End Select
    End Sub
#End Region


    Private Sub cmbPriority_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPriority.SelectedIndexChanged
        ' The combo text is mapped to a process priority class; text that matches no case leaves
        ' the priority unchanged.
        Select Case cmbPriority.Text
            Case "Real Time"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.RealTime
            Case "High"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.High
            Case "Above Normal"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.AboveNormal
            Case "Normal"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal
            Case "Below Normal"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.BelowNormal
            Case "Idle"
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Idle
        End Select

    End Sub

#Region "Send Settings"

    Private Sub chkSendElectronic_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendElectronic.CheckedChanged
        btnSendNowElectronic.Enabled = chkSendElectronic.Checked
        chkSentAtTimeElectronic.Enabled = chkSendElectronic.Checked
        ' Turning off electronic sending also unchecks scheduled sending, so it is not left on
        ' while disabled.
        If chkSendElectronic.Checked = False Then chkSentAtTimeElectronic.Checked = False
        txtTime.Enabled = chkSendElectronic.Checked
        rdViaEmail.Enabled = chkSendElectronic.Checked
        rdViaFTP.Enabled = chkSendElectronic.Checked
        grpSendSettings.Enabled = chkSendElectronic.Checked
        grpSendSettingsAT.Enabled = chkSendElectronic.Checked
    End Sub

    Private Sub btnSendNowElectronic_Click(sender As Object, e As EventArgs) Handles btnSendNowElectronic.Click
        If SendThem() Then
            GetFilesToSEND()
        End If
    End Sub

    Private Function SendThem() As Boolean
        ' The send method is checked only when scheduled sending is on; an immediate send with
        ' neither FTP nor Email selected still returns True.
        If chkSentAtTimeElectronic.Checked = False Then
            Return True
        End If
        If rdViaEmail.Checked = False And rdViaFTP.Checked = False Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Δεν έχετε επιλέξει τον τρόπο αποστολής των αρχείων (FTP ή Email)", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("You have not selected the method of sending the files (FTP or Email)", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Return False
        End If
        Return True
    End Function


    Private Sub GetFilesToSEND()
        Dim RowId As Integer = 0
        Dim FullPath As String = ""
        Dim ZipFilename As String = ""
        Dim S_File As New SendFiles
        ' Only records not yet sent (FileSentEfile = 0) are read, and the list is cleared first so
        ' files from an earlier run are not sent again.
        Using dt As DataTable = I_OLE.DB_GetFromOleStr("SELECT * FROM CaptureDataV2 WHERE FileSentEfile = 0")
            ListOfFilesToSent.Clear()
            For Each dr As DataRow In dt.Rows
                ' GetPath is the only call between clearing ListOfFilesToSent and checking its
                ' count, so the list entries come from it.
                GetPath(FileType.E_File, RowId, FullPath, dr)
            Next
        End Using
        ' With no pending files, no zip is made and no SendFiles object is created with a sending
        ' method.
        If ListOfFilesToSent.Count > 0 Then
            ZipFilename = AddToZip(FileType.E_File, ListOfFilesToSent)
            S_File = New SendFiles(SendFiles.FileType.E_File, ZipFilename, ListOfFilesToSent, GetSendMethod(), Nothing)
        End If

    End Sub

#End Region
End Class
