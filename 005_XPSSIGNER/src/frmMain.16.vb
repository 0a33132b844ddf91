' Handles the customer register, the settings lock, the printer tree and printers.xml, and the
' device VAT totals for the main form. Customer rows follow one path: a double-click copies a grid
' row into the text boxes and into EditCustomerRow, and switches btnAddCustomer to Save mode.
' btnAddCustomer_Click then inserts or updates through SQL text escaped by SqlText, and
' GetCustomerData rebinds the grid. Every bilingual message depends on btnChangeLanguage.Text,
' which names the language the button switches to, so "EN" means the interface is currently Greek.
' LoadPrintersToPrintList rebuilds Plist from printers.xml, and ZBLock sends the stored VAT totals
' and clears them only on success.
Imports System.Xml

Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Net.Mail

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal, for
    ''' example O'Neil becomes O''Neil; every text value in the INSERT and UPDATE statements goes
    ''' through it.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' The AFM box is checked first and the Email box second, and only the first empty one is
    ''' reported and focused. The button text then selects the mode: Add checks for duplicates and
    ''' inserts, Save updates the row loaded by a double-click. A validation failure or a duplicate
    ''' leaves through Exit Sub before the grid is refreshed.
    ''' </summary>
    Private Sub btnAddCustomer_Click(sender As Object, e As EventArgs) Handles btnAddCustomer.Click
        If txtCustAFM.Text.Length = 0 Then
            ' "EN" on the language button means the Greek interface is active, so the Greek text
            ' is shown here.
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Το πεδίο του ΑΦΜ αποδέκτη είναι υποχρεωτικό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The VAT receiver is mandatory", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            txtCustAFM.Focus()
        ElseIf txtCustEmail.Text.Length = 0 Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Το πεδίο της διεύθυνσης email αποδέκτη είναι υποχρεωτικό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The email receiver is mandatory", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            txtCustEmail.Focus()
        Else

            ' Both the Greek and the English captions are matched, because the caption depends on
            ' the active language.
            Select Case btnAddCustomer.Text
                Case "Προσθήκη", "Add"
                    'CHECK IF THE VAT NUMBER ALREADY EXISTS
                    If RecordExists("AFM", txtCustAFM.Text) Then
                        If btnChangeLanguage.Text = "EN" Then
                            MessageBox.Show("Το συγκεκριμένο ΑΦΜ είναι ήδη καταχωρημένο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("The specific VAT number already exists", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Exit Sub
                    End If
                    'CHECK IF THE EMAIL ALREADY EXISTS
                    If RecordExists("Email", txtCustEmail.Text) Then
                        If btnChangeLanguage.Text = "EN" Then
                            MessageBox.Show("Το συγκεκριμένο Email είναι ήδη καταχωρημένο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("The specific Email address already exists", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Exit Sub
                    End If

                    ' The boxes are cleared only when DB_ExecuteOLE reports success, so after a
                    ' failed insert the typed values stay for another try.
                    If DB_ExecuteOLE("INSERT INTO CustomerData (Company, Ypefthinos, Phone1, Phone2, AFM, Email, Sms) VALUES ('" & SqlText(txtCustCompany.Text) & "','" & SqlText(txtCustYpefthinos.Text) & "','" & SqlText(txtCustPhone1.Text) & "','" & SqlText(txtCustPhone2.Text) & "','" & SqlText(txtCustAFM.Text) & "','" & SqlText(txtCustEmail.Text) & "','" & SqlText(txtCustSms.Text) & "')") Then
                        ClearCustomerBoxes()
                        txtCustCompany.Focus()
                    End If
                Case "Αποθήκευση", "Save"
                    ' Saving needs the row loaded by a double-click in the grid, since its ID cell
                    ' selects the record to update.
                    If EditCustomerRow Is Nothing OrElse EditCustomerRow.Index = -1 Then
                        Exit Sub
                    End If
                    ' The key comes from the ID cell of the row saved at double-click time, not
                    ' from the grid's current row, so single clicks on other rows after loading do
                    ' not change which record is updated.
                    If DB_ExecuteOLE("UPDATE CustomerData SET Company = '" & SqlText(txtCustCompany.Text) & "', Ypefthinos = '" & SqlText(txtCustYpefthinos.Text) & "', Phone1 = '" & SqlText(txtCustPhone1.Text) & "', Phone2='" & SqlText(txtCustPhone2.Text) & "', AFM='" & SqlText(txtCustAFM.Text) & "', Email='" & SqlText(txtCustEmail.Text) & "', Sms='" & SqlText(txtCustSms.Text) & "' WHERE ID=" & EditCustomerRow.Cells("ID").Value & "") Then
                        If btnChangeLanguage.Text = "EN" Then
                            MessageBox.Show("Η αποθήκευση έγινε με επιτυχία", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Update completed successfully", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        ' A successful save puts the button back into Add mode, in the current
                        ' language, so the next click inserts again.
                        If btnChangeLanguage.Text = "EN" Then
                            btnAddCustomer.Text = "Προσθήκη"
                        Else
                            btnAddCustomer.Text = "Add"
                        End If
                        ClearCustomerBoxes()
                        txtCustAFM.Focus()
                    End If
            End Select


            ' Runs after either branch finishes without Exit Sub, including a failed insert or
            ' update, so the grid shows what is stored in the database.
            GetCustomerData()
        End If
    End Sub
    ''' <summary>
    ''' Empties every customer input box; it does not change the Add/Save mode of btnAddCustomer.
    ''' </summary>
    Private Sub ClearCustomerBoxes()
        txtCustCompany.Text = ""
        txtCustYpefthinos.Text = ""
        txtCustPhone1.Text = ""
        txtCustPhone1.Text = ""
        txtCustPhone2.Text = ""
        txtCustAFM.Text = ""
        txtCustEmail.Text = ""
        txtCustSms.Text = ""
    End Sub
    Private Sub GetCustomerData()

        ' Binds the grid to a fresh query result, so the columns are named as selected here, and
        ' the other handlers read cells by these names (ID, Email, AFM and so on).
        Using dt As DataTable = DB_GetFromOleStr("SELECT ID, AFM, Email, Company, Ypefthinos, Phone1, Phone2,  Sms  FROM CustomerData")
            Me.gridCustomerData.DataSource = dt
        End Using
    End Sub
    ''' <summary>
    ''' The grid row loaded for editing by a double-click; Save mode reads its ID cell to build the
    ''' WHERE clause.
    ''' </summary>
    Private EditCustomerRow As DataGridViewRow
    ''' <summary>
    ''' A single click only records the current row and enables Remove; it does not load the row for
    ''' editing.
    ''' </summary>
    Private Sub gridCustomerData_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridCustomerData.MouseClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        CurrentCustomerRow = dgv.CurrentRow
        ' Index is checked as well, because CurrentRow can be Nothing when the grid has no rows.
        If CurrentCustomerRow IsNot Nothing AndAlso CurrentCustomerRow.Index >= 0 Then
            btnRemoveCustomer.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Copies the current row's cells into the input boxes and flips btnAddCustomer to Save, so the
    ''' next click updates this record instead of inserting one.
    ''' </summary>
    Private Sub gridCustomerData_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridCustomerData.MouseDoubleClick
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        CurrentCustomerRow = dgv.CurrentRow
        EditCustomerRow = CurrentCustomerRow
        txtCustCompany.Text = CurrentCustomerRow.Cells("Company").Value
        txtCustYpefthinos.Text = CurrentCustomerRow.Cells("Ypefthinos").Value
        txtCustPhone1.Text = CurrentCustomerRow.Cells("Phone1").Value
        txtCustPhone2.Text = CurrentCustomerRow.Cells("Phone2").Value
        txtCustAFM.Text = CurrentCustomerRow.Cells("AFM").Value
        txtCustEmail.Text = CurrentCustomerRow.Cells("Email").Value
        txtCustSms.Text = CurrentCustomerRow.Cells("Sms").Value
        If btnChangeLanguage.Text = "EN" Then
            btnAddCustomer.Text = "Αποθήκευση"
        Else
            btnAddCustomer.Text = "Save"
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation before deleting the selected record by its ID. If no valid row is
    ''' selected, the button is disabled again and nothing happens.
    ''' </summary>
    Private Sub btnRemoveCustomer_Click(sender As Object, e As EventArgs) Handles btnRemoveCustomer.Click
        If CurrentCustomerRow Is Nothing OrElse CurrentCustomerRow.Index = -1 Then
            btnRemoveCustomer.Enabled = False
            Exit Sub
        End If

        Dim TXT As String = ""
        If btnChangeLanguage.Text = "EN" Then
            TXT = "Θέλετε να αφαιρέσετε την εγγραφή με διεύθυνση email " & CurrentCustomerRow.Cells("Email").Value & " και αριθμό ΑΦΜ " & CurrentCustomerRow.Cells("AFM").Value
        Else
            TXT = "Would you like to remove the record with email " & CurrentCustomerRow.Cells("Email").Value & " and VAT number " & CurrentCustomerRow.Cells("AFM").Value
        End If
        ' Button2 (No) is the default, so pressing Enter on the dialog does not delete.
        Select Case MessageBox.Show(TXT, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Windows.Forms.DialogResult.Yes
                ' After a successful delete the grid is reloaded, Remove is disabled until a row
                ' is clicked again, and the form returns to Add mode with empty boxes.
                If DB_ExecuteOLE("DELETE From CustomerData WHERE ID = " & CurrentCustomerRow.Cells("ID").Value) Then
                    If btnChangeLanguage.Text = "EN" Then
                        MessageBox.Show("Η διαγραφή έγινε με επιτυχία", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Record removed successfully", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    GetCustomerData()
                    btnRemoveCustomer.Enabled = False
                    If btnChangeLanguage.Text = "EN" Then
                        btnAddCustomer.Text = "Προσθήκη"
                    Else
                        btnAddCustomer.Text = "Add"
                    End If
                    ClearCustomerBoxes()
                End If
            Case Windows.Forms.DialogResult.No
        End Select
    End Sub

    Private Sub btnLockUnlock_Click(sender As Object, e As EventArgs) Handles btnUnlock.Click
        frmPassword.ShowDialog()
    End Sub
    ''' <summary>
    ''' Passing True disables or makes read-only every settings group listed here, and False enables
    ''' them again, so one call switches the whole settings area.
    ''' </summary>
    Public Sub LockUnlockControls(ByVal lock As Boolean)
        chkPrintThem.Enabled = Not lock
        grpPaper.Enabled = Not lock
        grpSpecialKeyword.Enabled = Not lock
        grpRaw.Enabled = Not lock
        grpGraphic.Enabled = Not lock
        grpEncoding.Enabled = Not lock
        grpESDSettings.Enabled = Not lock
        grpESDFiles.Enabled = Not lock
        grpXPSFiles.Enabled = Not lock
        grpConnectionType.Enabled = Not lock
        grpTraining.Enabled = Not lock

        txtSerialNumber.ReadOnly = lock
        grpKleidi.Enabled = Not lock
        grpSentTo.Enabled = Not lock


        btnChangeLanguage.Enabled = Not lock

        SplitContainer2.Panel1.Enabled = Not lock
        grpDoubleSided.Enabled = Not lock
        grpOptions.Enabled = Not lock
        grpEscapeCommands.Enabled = Not lock
        grpFutureZw.Enabled = Not lock

        'ILEKTRONIKI TIMOLOGISI
        grpIlektronikiSettings.Enabled = Not lock
        grpIlektronikiApostoli.Enabled = Not lock
        grpVatRates.Enabled = Not lock
        grpCustomers.Enabled = Not lock
        chkShutDown.Enabled = Not lock
        chkCarbonPaper.Enabled = Not lock
        grpOperationType.Enabled = Not lock
        cmbSignatureLines.Enabled = Not lock

        grpSpoolFiles.Enabled = Not lock
        grpSap.Enabled = Not lock

        ' chkCarbonPaper.Enabled was just set to Not lock, so when unlocked grpEkdotis follows the
        ' carbon-paper checkbox, and when locked it is disabled.
        If chkCarbonPaper.Enabled = True Then
            grpEkdotis.Enabled = chkCarbonPaper.Checked
        Else
            grpEkdotis.Enabled = Not lock
        End If


        lblSignatureLines.Enabled = Not lock
        TreeView1.Enabled = Not lock
        lblPrinterCopyDescription.Enabled = Not lock
        chkLandscape.Enabled = Not lock
        grpPriority.Enabled = Not lock


        grpSendDataMASTER.Enabled = Not lock
        grpParametroi.Enabled = Not lock
        grpEksagogi.Enabled = Not lock
        grpAFMEKDOTINEW.Enabled = Not lock
        grpCustomer.Enabled = Not lock
        chkDisableTraining.Enabled = Not lock
        grpCUST.Enabled = Not lock

        ' Runs after the group-wide assignments, so whatever grpDiSTrain sets is applied last and
        ' is not overwritten by them.
        If chkDisableTraining.Checked = True Then grpDiSTrain()

        lblPageScalingFactor.Enabled = Not lock
        spPageScalingFactor.Enabled = Not lock
    End Sub
    ''' <summary>
    ''' Pressing Enter in the unlock box acts like the unlock button and opens frmPassword modally;
    ''' the handler ignores the Nothing arguments.
    ''' </summary>
    Private Sub txtUnlock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnlock.KeyPress
        If e.KeyChar = vbCr Then btnLockUnlock_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The six VAT totals are formatted with two decimals and a dot separator before they go to
    ''' ESDC. For example, 12.5 under a Greek culture gives "12,50", which is sent as "12.50".
    ''' </summary>
    Private Sub ZBLock()
        Dim cmsettings As My.MySettings = My.Settings
        Dim vatA As String = cmsettings.VATA.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim vatB As String = cmsettings.VATB.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim vatC As String = cmsettings.VATC.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim vatD As String = cmsettings.VATD.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim vatE As String = cmsettings.VATE.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim vatTotal As String = cmsettings.VATTOTAL.ToString("0.00", CultureInfo.CurrentCulture).Replace(",", ".")
        Dim result As Short
        result = ESDC.CVB_FSL_SetDeviceTotals(vatA, vatB, vatC, vatD, vatE, vatTotal)
        ' Only a return of 0 clears the stored totals; any other code is shown and the totals stay
        ' in settings for another attempt.
        If result = 0 Then
            ClearVats()
        Else
            MsgBox("Error code: " & result)
        End If
        cmsettings = Nothing
    End Sub
    ''' <summary>
    ''' Sets all six VAT totals to zero and saves them at once, so the reset is kept after a
    ''' restart.
    ''' </summary>
    Private Sub ClearVats()
        Dim cmsettings As My.MySettings = My.Settings
        cmsettings.VATA = 0
        cmsettings.VATB = 0
        cmsettings.VATC = 0
        cmsettings.VATD = 0
        cmsettings.VATE = 0
        cmsettings.VATTOTAL = 0
        cmsettings.Save()
        cmsettings = Nothing
    End Sub
    ''' <summary>
    ''' Adds a top node with the label for the current language, selects it, and fills it with
    ''' printers under that label.
    ''' </summary>
    Private Sub MainRefresh()
        Dim myNode3 As New TreeNode
        myNode3 = New TreeNode
        If btnChangeLanguage.Text = "EN" Then
            myNode3.Text = "Εκτυπωτές προώθησης"
        Else
            myNode3.Text = "Forward printers"
        End If
        TreeView1.Nodes.Add(myNode3)
        TreeView1.SelectedNode = myNode3
        AddPrintersToNode(Me.TreeView1, myNode3.Text)

    End Sub

    ''' <summary>
    ''' Adds each installed printer under the node named NodeToAdd, except printers already in
    ''' AdVPrinters and names containing "MAT" (case-sensitive). For the named trees, each printer
    ''' also gets a keyword child node.
    ''' </summary>
    Private Sub AddPrintersToNode(Tv As TreeView, NodeToAdd As String)


        SelectByText(NodeToAdd, Tv, -1)
        For Each iNAME In PrinterSettings.InstalledPrinters
            If Not PrinterExistsInAdvanced(iNAME, AdVPrinters) Then
                ' Selects the parent again on each pass, because adding a keyword child below
                ' moves the selection to the printer node.
                SelectByText(NodeToAdd, Tv, -1)
                If Not iNAME.Contains("MAT") Then
                    Tv.SelectedNode.Nodes.Add(iNAME)
                    If Tv.Name = "TreeView2" Or Tv.Name = "Treeview1" Then
                        SelectByText(iNAME, Tv, -1)

                        If btnChangeLanguage.Text = "EN" Then

                            Tv.SelectedNode.Nodes.Add("Λέξη κλειδί")
                        Else
                            Tv.SelectedNode.Nodes.Add("Keyword")
                        End If

                    End If


                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Needs a selected node in TreeView1, because its text becomes SetDefaultPrinterV1 before the
    ''' add-node logic runs with the same arguments.
    ''' </summary>
    Private Sub btnSetDefault_Click(sender As Object, e As EventArgs) Handles btnSetDefault.Click
        SetDefaultPrinterV1 = Me.TreeView1.SelectedNode.Text
        btnAddNode_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Collects the texts of all descendants depth-first, with each node before its children. An
    ''' ORIGINAL/ΠΡΩΤΟΤΥΠΟ node is added only when AddPrototipo is True, but its children are always
    ''' visited. For example, with children [ORIGINAL→[X], Y] and False, the list receives X, Y.
    ''' </summary>
    Public Sub GetGrandChildren(parentNode As TreeNode, nodes As List(Of String), Optional AddPrototipo As Boolean = False)
        If parentNode Is Nothing Then
            Return
        End If
        For Each childNode As TreeNode In parentNode.Nodes
            If (childNode.Text = "ΠΡΩΤΟΤΥΠΟ" Or childNode.Text = "ORIGINAL") And AddPrototipo = True Then
                nodes.Add(childNode.Text)
            ElseIf (childNode.Text = "ΠΡΩΤΟΤΥΠΟ" Or childNode.Text = "ORIGINAL") And AddPrototipo = False Then
                ' Skips only the add; the jump lands on the recursive call, so the descendants of
                ' the original node are still collected.
                GoTo nx
            Else
                nodes.Add(childNode.Text)
            End If
nx:
            GetGrandChildren(childNode, nodes, AddPrototipo)
        Next
    End Sub

    ''' <summary>
    ''' The escape-command group can be edited only while rdRollo is checked.
    ''' </summary>
    Private Sub rdRollo_CheckedChanged(sender As Object, e As EventArgs) Handles rdRollo.CheckedChanged
        grpEscapeCommands.Enabled = rdRollo.Checked


    End Sub

    Private Sub chkPrintThem_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintThem.CheckedChanged
        chkLandscape.Enabled = chkPrintThem.Checked
    End Sub

    ''' <summary>
    ''' The checkbox is usable only when txtEkdotis has text, and clearing the text also unchecks
    ''' it, so it can't stay checked with an empty value.
    ''' </summary>
    Private Sub txtEkdotis_TextChanged(sender As Object, e As EventArgs) Handles txtEkdotis.TextChanged
        chkEkdotisEnergo.Enabled = txtEkdotis.Text.Length > 0
        If txtEkdotis.TextLength = 0 Then chkEkdotisEnergo.Checked = False
    End Sub

    ''' <summary>
    ''' Switches the language first, then relabels the grid and both trees, so they pick up the new
    ''' setting.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnChangeLanguage.Click
        ToggleLanguage()

        SwitchLangToGrid()
        ChangeTv(TreeView1)
        ChangeTv(TreeView2)
    End Sub
    ''' <summary>
    ''' When the button reads "GR", the interface becomes Greek and the button then offers "EN", and
    ''' the reverse. Both branches end with the same Save, so the choice is kept.
    ''' </summary>
    Private Sub ToggleLanguage()
        If btnChangeLanguage.Text = "GR" Then

            btnIssueZReportAdvanced.Text = "Έκδοση Z"

            Dim zCoalaInports As New Coala(Coala.Language.Greek)
            btnChangeLanguage.Text = "EN"
            ' Persisted so the chosen language is kept after a restart (the language shown, as
            ' SaveSettings stores it).
            My.Settings.txtLanguage = "GR"
        Else
            btnIssueZReportAdvanced.Text = "Issue Z"
            Dim zCoalaInports As New Coala(Coala.Language.English)
            btnChangeLanguage.Text = "GR"
            My.Settings.txtLanguage = "EN"

        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The label, the text box and the browse button follow the checkbox together.
    ''' </summary>
    Private Sub chkSentTo_CheckedChanged(sender As Object, e As EventArgs) Handles chkSentTo.CheckedChanged
        lblSentTo.Enabled = chkSentTo.Checked
        txtSentTo.Enabled = chkSentTo.Checked
        btnSentTo.Enabled = chkSentTo.Checked
    End Sub

    ''' <summary>
    ''' Rebuilds Plist from scratch from printers.xml in the startup folder. Setup elements that are
    ''' empty or have an empty CapturePrinter are skipped. Any error, such as a missing file or a
    ''' missing child element, shows its message and stops the loop, and Plist keeps the printers
    ''' parsed up to that point.
    ''' </summary>
    Private Sub LoadPrintersToPrintList()
        Try
            Plist.Clear()

            Dim copies_description As New List(Of String)
            Dim xmlstr1 As IEnumerable(Of XElement) = From cc In XElement.Load(Application.StartupPath & "\printers.xml").Elements("setup") Select cc
            For Each printerEl As XElement In xmlstr1
                Dim printerObj As New Priters
                If printerEl.ToString <> "<setup></setup>" Then
                    printerObj.CapturePrinter = printerEl.Element("CapturePrinter").Value.ToString
                    If printerObj.CapturePrinter <> "" Then
                        printerObj.ForwardPrinter = printerEl.Element("ForwardPrinter").Value
                        printerObj.OutputFile = printerEl.Element("OutputFile").Value
                        printerObj.CapturePort = printerEl.Element("CapturePort").Value
                        printerObj.EscapeToLaser = printerEl.Element("EscapeToLaser").Value
                        printerObj.ForwardPort = printerEl.Element("ForwardPort").Value


                        copies_description = New List(Of String)
                        ' Takes every description element below this setup, at any depth; the
                        ' empty values and the original-copy labels are left out, so only the
                        ' extra copies are listed.
                        Dim dgv = From cc In printerEl.Descendants().Elements("description") Select (cc.Value)
                        For Each desc As String In dgv
                            If desc <> "" And desc <> "ΠΡΩΤΟΤΥΠΟ" And desc <> "ORIGINAL" Then copies_description.Add(desc)
                        Next
                        printerObj.CopiesDescription = copies_description
                        Plist.Add(printerObj)
                    End If
                End If

            Next

        Catch ex As Exception
            MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every setup element whose child Element equals TestString, then rewrites
    ''' printers.xml under a new configuration root.
    ''' </summary>
    Private Sub RemoveNodeFromPrintersFile(TestString As String, Element As String)
        Dim configuration = XElement.Load(Application.StartupPath & "\printers.xml").Elements("setup")

        Dim dataResults = From cc In configuration Select (cc)
        For Each line In dataResults.ToList()
            If TestString = line.Element(Element).Value Then
                line.Remove()
            End If
        Next
        ' dataResults is a lazy query over the loaded root, so it is evaluated again here and no
        ' longer yields the setup elements removed above.
        Dim newConfig = New XDocument(New XElement("configuration", dataResults))
        newConfig.Save(Application.StartupPath & "\printers.xml")
    End Sub

    ''' <summary>
    ''' Returns without running anything when the port contains &amp;, |, &lt;, &gt;, ^, a double
    ''' quote or %. Errors from the command are ignored, so a port that does not exist causes no
    ''' message.
    ''' </summary>
    Private Sub DeleteLPTPort(Port As String)
        If Port IsNot Nothing AndAlso Port.IndexOfAny("&|<>^""%".ToCharArray()) >= 0 Then Exit Sub
        Dim command As String = String.Format("net use {0} /delete", Port)
        Try
            ExecuteCommand(command, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkRolloOffset_CheckedChanged(sender As Object, e As EventArgs) Handles chkRolloOffset.CheckedChanged

    End Sub

    Private Sub rdA4_CheckedChanged(sender As Object, e As EventArgs) Handles rdA4.CheckedChanged

    End Sub

    Private Sub rdA4Cust1_CheckedChanged(sender As Object, e As EventArgs) Handles rdA4Cust1.CheckedChanged

    End Sub


    ''' <summary>
    ''' The Y signature-position controls are usable only while rdRoloCust1 is not checked.
    ''' </summary>
    Private Sub rdRoloCust1_CheckedChanged(sender As Object, e As EventArgs) Handles rdRoloCust1.CheckedChanged


        lblCustSignaturePositionY.Enabled = Not rdRoloCust1.Checked
        spSignPositionCust1Y.Enabled = Not rdRoloCust1.Checked
    End Sub

    ''' <summary>
    ''' Only a typed space is blocked, by marking the key as handled and showing a warning; every
    ''' other key passes through.
    ''' </summary>
    Private Sub txtFiliki1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFiliki1.KeyPress
        Dim Quotes As Char = """"c
        If e.KeyChar = " "c Then
            e.Handled = True
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show(String.Format("Η φιλική ονομασία του εκτυπωτή, δεν μπορεί να περιέχει κενά.{0}Εναλλακτικά μπορείτε να χρησιμοποιήσετε χαρακτήρες όπως {1}-{1} ή {1}_{1}", vbNewLine, Quotes), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show(String.Format("The Printer (friendly name), should not contain the space character.{0}Alternatively you may use characters like {1}-{1} or {1}_{1}", vbNewLine, Quotes), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click

        original_frmEducate.ShowDialog()

    End Sub

    ''' <summary>
    ''' The issuer and EFT/POS controls are enabled only while rdOutOff is not checked.
    ''' </summary>
    Private Sub rdOutOff_CheckedChanged(sender As Object, e As EventArgs) Handles rdOutOff.CheckedChanged
        lblEkdoti.Enabled = rdOutOff.Checked = False
        lblEftPos.Enabled = rdOutOff.Checked = False
        txtAfmEkdoti.Enabled = rdOutOff.Checked = False
        cmbEftPort.Enabled = rdOutOff.Checked = False
    End Sub

    ''' <summary>
    ''' Unchecking raw printing also unchecks and disables the printer-driver-port option, which
    ''' only applies to raw output.
    ''' </summary>
    Private Sub chkPrintAsRaw_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintAsRaw.CheckedChanged
        chkUsePrinterDriverPort.Enabled = chkPrintAsRaw.Checked
        If chkPrintAsRaw.Checked = False Then chkUsePrinterDriverPort.Checked = False
    End Sub

    Private Sub chkEpipleon_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseExtraDevice.CheckedChanged
        grpEpipleon.Enabled = chkUseExtraDevice.Checked
    End Sub

    ''' <summary>
    ''' The serial number box is cleared only when the connection check returns False.
    ''' </summary>
    Private Sub btnCheckConnection_Click(sender As Object, e As EventArgs) Handles btnCheckConnection.Click
        If Not CheckConnection(True) Then
            txtSerialDevice1.Text = ""
        End If
    End Sub
End Class
