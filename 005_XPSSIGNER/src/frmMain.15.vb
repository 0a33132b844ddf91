' Manages the custom printers on the main form. It validates a new or edited custom printer
' against printers.xml and the form's settings, sets the grid headers in the current language, and
' removes a printer from Windows and from printers.xml. It also loads a selected grid row into the
' edit controls and issues a Z report for that row. Every user message has a Greek and an English
' version: the Greek text is shown while btnChangeLanguage reads "EN". Selecting a grid row stores
' that row's connection settings in ZRS, and the Z report button later reads them from there.
#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Linq
Imports System.Xml.Linq
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.IO
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Text
Imports System.ServiceProcess
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports XPS_SIGNER.PrintProcessor
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Printing

#End Region

Partial Public Class frmMain

#Region "Custom Printers"

    ''' <summary>
    ''' Returns True when the entry is rejected, after showing a message and sometimes focusing the
    ''' field at fault. Returns False when every check passes. The checks run in a fixed order, so
    ''' only the first failing rule is reported. The duplicate flags compare the candidate against
    ''' each entry in printers.xml. For example, if an entry already has CapturePrinter "A" with
    ''' OutputFile "a.xps", then adding "A" with "b.xps" sets cpdExists.
    ''' </summary>
    Private Function RowExists(Operation As AdvancedOperation, CapturePrinter As String, ForwardPrinter As String, OutputFile As String, ThiraProothisis As String, CapturePort As String) As Boolean
        Dim xmlDoc As XDocument = XDocument.Load(Application.StartupPath & "\printers.xml")
        ' An entry counts as a capture-port clash only if it belongs to a different output file. A
        ' row that shares the candidate's OutputFile is therefore not reported against itself.
        Dim cpuExists As Boolean = (From q In xmlDoc.Descendants("CapturePort") Where q.Value = CapturePort AndAlso q.Parent.Element("OutputFile").Value <> OutputFile Select q).Count > 0
        Dim cpdExists As Boolean = (From q In xmlDoc.Descendants("CapturePrinter") Where q.Value = CapturePrinter AndAlso q.Parent.Element("OutputFile").Value <> OutputFile Select q).Count > 0
        Dim ofExists As Boolean = (From q In xmlDoc.Descendants("OutputFile") Where q.Value = OutputFile AndAlso q.Parent.Element("CapturePrinter").Value <> CapturePrinter Select q).Count > 0
        Dim QT As Char = """"c
        ' When editing, all three duplicate checks are switched off, so an edited entry keeps its
        ' capture printer, capture port and output file without being rejected.
        If Operation = AdvancedOperation.Edit Then
            cpuExists = False
            cpdExists = False
            ofExists = False
        End If

        If txtFiliki1.Text.Length = 0 Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Το πεδίο της φιλικής ονομασίας του εκτυπωτή είναι υποχρεωτικό.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("The Printer (Friendly name) field is mandatory.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            txtFiliki1.Focus()
            Return True
        End If

        ' A forward printer or a forward port is required, unless the printer driver port (RAW)
        ' option is checked, which lifts this requirement.
        If cmbFwdPrinterCust1.Text.Length = 0 And cmbFwdPortCust1.Text.Length = 0 And chkUsePrinterDriverPortRAW_ADV.Checked = False Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Παρακαλώ επιλέξτε είτε εκτυπωτή προώθησης, είτε θύρα προώθησης.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Please choose either Forward printer or forward port.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Return True
        End If

        ' Friendly names beginning with "MAT" in any letter case are rejected, because the
        ' uppercased text is tested.
        If txtFiliki1.Text.ToUpper.StartsWith("MAT") OrElse txtFiliki1.Text.ToUpper.StartsWith("MAT ") Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show(String.Format("Παρακαλώ επιλέξτε έγκυρη φιλική ονομασία για τον εκτυπωτή.{0}Η λέξη {1} ΜΑΤ {1} είναι δεσμευμένη.", Chr(13) & Chr(10), QT), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(String.Format("Please choose a valid friendly name for the printer.{0}The word  {1} ΜΑΤ {1} is reserved.", Chr(13) & Chr(10), QT), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            txtFiliki1.Focus()
            Return True
        End If

        ' Both values are trimmed before this test, so text made only of spaces does not count as
        ' set. The earlier required-field test uses the raw lengths instead.
        If (cmbFwdPrinterCust1.Text.Trim <> "" And cmbFwdPortCust1.Text.Trim <> "") Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show(String.Format("Δεν μπορείτε να ορίσετε ταυτόχρονα {0}εκτυπωτή προώθησης{0} και {0}θύρα προώθησης{0}. Παρακαλώ επιλέξτε το ένα από τα δύο.", QT), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(String.Format("You may not set at the same time {0}forward printer{0} and {0}forward port{0}. Please choose one.", QT), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        If cpdExists = True Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show(String.Format("Ο εκτυπωτής με τη φιλική ονομασία {0}{1}{0}{2}υπάρχει ήδη. Παρακαλώ επιλέξτε διαφορετική ονομασία.", QT, txtFiliki1.Text, Chr(13) & Chr(10)), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(String.Format("The printer with the friendly name {0}{1}{0}{2}already exists. Please choose a different name.", QT, txtFiliki1.Text, Chr(13) & Chr(10)), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        ' Escape to Laser needs a forward printer. A forward port alone does not satisfy this
        ' rule.
        If (cmbFwdPrinterCust1.Text.Length = 0) And chkEscapeToLaserCust1.Checked = True Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Δεν έχετε επιλέξει εκτυπωτή προώθησης.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("You have not selected forward printer.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            cmbFwdPrinterCust1.Focus()
            Return True
        End If


        If cmbSignLinesCust1.Text = "" Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Δεν έχετε ορίσει τον αριθμό των γραμμών υπογραφής.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("You have not set the signature lines.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        If ofExists = True Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("To αρχείο εξόδου υπάρχει ήδη στη λίστα.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("The output file already exists in the list.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        If cpuExists = True Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Παρακαλώ επιλέξτε διαφορετική θύρα κατάληψης." & Chr(13) & Chr(10) & "Η θύρα " & CapturePort & "χρησιμοποιείται ήδη.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Please choose a different capture port." & Chr(13) & Chr(10) & "The port " & CapturePort & "is in use.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        ' The capture port must differ from the LPT capture port chosen on the Settings tab. An
        ' empty Settings value never causes a clash.
        If cmbLPTCapture.Text = cmbCapturePortCust1.Text And cmbLPTCapture.Text <> "" Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Παρακαλώ επιλέξτε διαφορετική θύρα κατάληψης." & Chr(13) & Chr(10) & "Η συγκεκριμένη " & QT & cmbCapturePortCust1.Text & QT & " χρησιμοποιείται ήδη από το μενού των ρυθμίσεων.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Please choose a different capture port." & Chr(13) & Chr(10) & "The " & QT & cmbCapturePortCust1.Text & QT & " is in use. (Please check the option in the Settings Tab).", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If


        ' The same rule applies to the forward port and the Settings tab's LPT forward port.
        If cmbLPTForward.Text = cmbFwdPortCust1.Text And cmbLPTForward.Text <> "" Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Παρακαλώ επιλέξτε διαφορετική θύρα προώθησης." & Chr(13) & Chr(10) & "Η συγκεκριμένη " & QT & cmbFwdPortCust1.Text & QT & " χρησιμοποιείται ήδη από το μενού των ρυθμίσεων.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Please choose a different forward port." & Chr(13) & Chr(10) & "The " & QT & cmbFwdPortCust1.Text & QT & " is in use. (Please check the option in the Settings Tab).", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return True
        End If

        If Operation = AdvancedOperation.Edit Then Return False

        Return False
    End Function

    ''' <summary>
    ''' Sets the headers of the first 28 grid columns by position, so the grid's column order must
    ''' match both arrays. The guard only checks that at least one column exists. A grid with
    ''' between 1 and 27 columns would make Columns.Item throw.
    ''' </summary>
    Private Sub SwitchLangToGrid()

        If gridPrinters1.ColumnCount > 0 Then

            ' The two arrays are parallel: index c in each names the same column. Both hold 28
            ' entries, and the loop length is taken from greekCols.
            Dim greekCols() As String = {"Εκτυπωτής (φιλική ονομασία)", "Εκτυπωτής προώθησης", "Αρχείο εξόδου", "Γραμμές υπογραφής", "Μέγεθος υπογραφής", "Θέση υπογραφής Y", "Θέση υπογραφής X", "Θύρα κατάληψης", "Θύρα προώθησης", "Εκτύπωση σε Laser", "Condensed mode", "Θέση Υπογραφής (Raw)", "Μέγεθος χαρτιού (Α4)", "Χημικό χαρτί", "Private Key", "Offset υπογραφής", "Offset υπογραφής (Ενεργό)", "Χρήση extra συσκευής", "Τρόπος σύνδεσης", "Σειριακή θύρα", "Διεύθυνση Ip", "Σειριακός αριθμός συσκευής", "Σειριακός αριθμός εφαρμογής", "Ειδική λέξη κλειδί", "Οριζόντια εκτύπωση", "Χρήση θύρας εκτυπωτή (RAW)", "Χρήση θύρας εκτυπωτή (Graphic)", "Κωδικ. χαρακτήρων"}
            Dim engCols() As String = {"Printer (Friendly name)", "Forward printer", "Output File", "Lines of signature", "Signature size", "Signature position (Y)", "Signature position (X)", "Capture port", "Forward port", "Escape to Laser", "Condensed mode", "Signature position (Raw)", "Paper Kind (A4)", "Chemical Paper", "Private Key", "Signature Offset", "Signature Offset (Active)", "Use extra device", "Connection type", "Serial port", "Ip Address", "Device Serial number", "Application Serial number", "Special keyword", "Landscape printing", "Use printer driver port (RAW)", "Use printer driver port (Graphic)", "Char encoding"}

            With Me.gridPrinters1
                For c As Integer = 0 To greekCols.Length - 1
                    If btnChangeLanguage.Text = "EN" Then
                        .Columns.Item(c).HeaderText = greekCols(c)
                    Else
                        .Columns.Item(c).HeaderText = engCols(c)
                    End If

                Next

            End With

        End If
    End Sub

    ''' <summary>
    ''' Reads the current row's friendly name from column 0 and its output file from column 2 by
    ''' position, and its forward port by column name. It then asks for confirmation before removing
    ''' anything.
    ''' </summary>
    Private Sub btnRemoveCustomPrinter1_Click(sender As Object, e As EventArgs) Handles btnRemoveCustomPrinter1.Click
        If gridPrinters1.RowCount > 0 Then

            Dim i As Integer = gridPrinters1.CurrentRow.Index
            Dim prn As String = gridPrinters1.Item(0, i).Value.ToString
            Dim prnDeviceOutputFile As String = gridPrinters1.Item(2, i).Value.ToString

            Dim fwdPort As String = gridPrinters1.Item("ForwardPort", i).Value.ToString
            Dim msg As String = ""
            If btnChangeLanguage.Text = "EN" Then
                msg = String.Format("Θέλετε να αφαιρέσετε τον εκτυπωτή {0}{1}{0};", Chr(34), prn)
            Else
                msg = String.Format("Do you wish to remove the printer {0}{1}{0}?", Chr(34), prn)
            End If

            Dim res As DialogResult = MessageBox.Show(msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If res <> DialogResult.Yes Then Exit Sub

            ' The printers.xml entry, and the LPT port where there is a forward port, are removed
            ' only when the removal command returns empty output, which is treated as success.
            If fwdPort = "" Then
                ' Without a forward port, only the printers.xml entry keyed by this output file is
                ' removed. With a forward port, the LPT port is deleted as well.
                If RemovePrinter(prn) = "" Then RemoveNodeFromPrintersFile(prnDeviceOutputFile, "OutputFile")
            Else

                If RemovePrinter(prn) = "" Then
                    DeleteLPTPort(fwdPort)
                    RemoveNodeFromPrintersFile(prnDeviceOutputFile, "OutputFile")
                End If

            End If

            ' The print list is reloaded, and then the grid row at the saved index i is removed.
            ' The grid row is removed whatever RemovePrinter returned.
            LoadPrintersToPrintList()
            gridPrinters1.Rows.RemoveAt(i)

        End If
        ' The combo is repopulated on every click, even when the grid is empty or the user
        ' declines.
        populateCombo()
    End Sub

    ''' <summary>
    ''' Builds a PrintUIEntry /dl command that deletes the printer named \\machine\printer on the
    ''' local machine. Double quotes are stripped from the name so they cannot break the quoted /n
    ''' argument. The command's result is returned as a string, and the caller treats an empty
    ''' result as success.
    ''' </summary>
    Private Function RemovePrinter(prnName As String) As String
        Dim cmd As String
        cmd = String.Format("rundll32 printui.dll PrintUIEntry /dl /n ""\\{0}\{1}""", Environment.MachineName, Replace(prnName, """", ""))
        Return CStr(I_IO.ExecuteCommand(cmd, True))
    End Function

    ''' <summary>
    ''' Takes a fresh snapshot of the selected row's port, IP address and application serial number
    ''' into ZRS. The Z report button later issues its report from that snapshot.
    ''' </summary>
    Private Sub gridPrinters1_SelectionChanged(sender As Object, e As EventArgs) Handles gridPrinters1.SelectionChanged
        If gridPrinters1.CurrentRow Is Nothing Then Exit Sub

        Dim i As Integer = gridPrinters1.CurrentRow.Index

        ZRS = New ZReportSettings() With {.cmbComPortText = gridPrinters1.Item("Port", i).Value.ToString, .txtIpAddressText = gridPrinters1.Item("IpAddress", i).Value.ToString, .txtSerialNumber = gridPrinters1.Item("ApplicationSn", i).Value.ToString}

        Select Case gridPrinters1.Item("ConnectionType", i).Value.ToString
            ' Both the English and the Greek connection type labels are matched, so rows saved in
            ' either language map to Serial.
            Case "Serial", "Σειριακή"
                ZRS.rdSerialChecked = True
                ZRS.rdProxyChecked = False
                btnIssueZReportAdvanced.Enabled = True

            Case "Proxy"
                ZRS.rdSerialChecked = False
                ZRS.rdProxyChecked = True
                btnIssueZReportAdvanced.Enabled = True

            ' Ethernet is represented by leaving both the serial and the proxy flags False.
            Case "Ethernet"
                ZRS.rdSerialChecked = False
                ZRS.rdProxyChecked = False
                btnIssueZReportAdvanced.Enabled = True

            ' For any other connection type the Z report button is disabled. ZRS still holds this
            ' row's values.
            Case Else
                btnIssueZReportAdvanced.Enabled = False
        End Select

    End Sub


    ''' <summary>
    ''' The enabled state of grpCustomGraphic1 serves as the administrator check. Editing is refused
    ''' while that group is disabled.
    ''' </summary>
    Private Sub gridPrinters1_DoubleClick(sender As Object, e As EventArgs) Handles gridPrinters1.DoubleClick

        If grpCustomGraphic1.Enabled = False Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Για να πραγματοποιήσετε αλλαγές, πρέπει να συνδεθείτε ως διαχειριστής της εφαρμογής.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("You should connect as application administrator to make changes.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If

        If gridPrinters1.CurrentRow Is Nothing Then Exit Sub

        Dim msg As String = ""
        Dim i As Integer = gridPrinters1.CurrentRow.Index
        If btnChangeLanguage.Text = "EN" Then
            msg = "{ " & gridPrinters1.Item("CapturePrinter", i).Value & " } Θέλετε να πραγματοποιήσετε αλλαγές στις ρυθμίσεις του επιλεγμένου εκτυπωτή;"
        Else
            msg = "{ " & gridPrinters1.Item("CapturePrinter", i).Value & " } Do you wish to perform changes to the settings of the selected printer?"
        End If

        ' The default button is No, so pressing Enter does not start an edit.
        Dim dres As DialogResult = MessageBox.Show(msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        Select Case dres
            Case Windows.Forms.DialogResult.Yes
                ' Switches the add button into Save mode and locks the friendly name. The name
                ' identifies the entry being edited, so it cannot be changed while editing.
                btnAddCustomPrinter1.Text = IIf(btnChangeLanguage.Text = "EN", "Αποθήκευση", "Save")
                txtFiliki1.Enabled = False
                txtFiliki1.Text = gridPrinters1.Item("CapturePrinter", i).Value.ToString
                cmbFwdPrinterCust1.Text = gridPrinters1.Item("ForwardPrinter", i).Value.ToString
                txtCopiesAdvanced1.Text = GetCopiesDescription(txtFiliki1.Text)
                txtSpecialAdvanced1.Text = gridPrinters1.Item("SpecialKeyword", i).Value.ToString
                cmbSignLinesCust1.Text = gridPrinters1.Item("SignatureLines", i).Value.ToString
                cmbCapturePortCust1.Text = gridPrinters1.Item("CapturePort", i).Value.ToString
                cmbFwdPortCust1.Text = gridPrinters1.Item("ForwardPort", i).Value.ToString
                ' Boolean cells are stored as text. Assigning the "True" or "False" string to
                ' Checked relies on Visual Basic's implicit string-to-Boolean conversion.
                chkEscapeToLaserCust1.Checked = (gridPrinters1.Item("EscapeToLaser", i).Value.ToString)
                cmbCondensedCust1.Text = gridPrinters1.Item("CondensedMode", i).Value.ToString
                spRawSizePositionCust1.Value = gridPrinters1.Item("RawPosition", i).Value.ToString
                spSignSizeCust1.Value = gridPrinters1.Item("SignSize", i).Value.ToString
                spSignPositionCust1Y.Value = gridPrinters1.Item("SignPosition", i).Value.ToString
                spSignPositionCust1X.Value = gridPrinters1.Item("SignPositionX", i).Value.ToString

                spRolloOffsetAdvancedX.Value = gridPrinters1.Item("XPosOffset", i).Value.ToString
                spRolloOffsetAdvancedY.Value = gridPrinters1.Item("YPosOffset", i).Value.ToString

                ' If the QR position column lookup or the value conversion throws, both QR
                ' positions fall back to 0.
                Try
                    spQRPositionAdvancedX.Value = gridPrinters1.Item("spQRPositionAdvancedX", i).Value.ToString
                    spQRPositionAdvancedY.Value = gridPrinters1.Item("spQRPositionAdvancedY", i).Value.ToString
                Catch ex As Exception
                    spQRPositionAdvancedX.Value = 0
                    spQRPositionAdvancedY.Value = 0
                End Try

                chkLandscape1.Checked = (gridPrinters1.Item("chkLandscape", i).Value.ToString)

                chkXimiko1.Checked = (gridPrinters1.Item("PaperChemical", i).Value.ToString)

                ' The PaperKindA4 text selects the paper radio button: True picks A4 and False
                ' picks roll paper. Text that is not a Boolean makes Convert.ToBoolean throw.
                Select Case Convert.ToBoolean(gridPrinters1.Item("PaperKindA4", i).Value.ToString)
                    Case False
                        Me.rdRoloCust1.Checked = True
                    Case True
                        Me.rdA4Cust1.Checked = True
                End Select


                Select Case gridPrinters1.Item("ConnectionType", i).Value.ToString
                    Case "Serial", "Σειριακή"
                        rdSerial1.Checked = True
                    Case "Proxy"
                        Me.rdProxy1.Checked = True
                    Case "Ethernet"
                        Me.rdEthernet1.Checked = True
                    ' For an unknown connection type all three radio buttons are cleared. The COM
                    ' port text is then set from the row in every case by the line after this
                    ' block.
                    Case Else
                        rdSerial1.Checked = False
                        rdProxy1.Checked = False
                        rdEthernet1.Checked = False
                        cmbComPort1.Text = Nothing
                End Select
                chkUseExtraDevice.Checked = CBool(gridPrinters1.Item("UseExtraDevice", i).Value.ToString)
                cmbComPort1.Text = gridPrinters1.Item("Port", i).Value.ToString
                txtIpAddress1.Text = gridPrinters1.Item("IpAddress", i).Value.ToString

                Me.txtSerialDevice1.Text = gridPrinters1.Item("DeviceSn", i).Value.ToString
                Me.txtSerialNumber1.Text = gridPrinters1.Item("ApplicationSn", i).Value.ToString

                cmbRawEncodingADV.Text = gridPrinters1.Item("cmbRawEncodingADV", i).Value.ToString
                chkUsePrinterDriverPortRAW_ADV.Checked = gridPrinters1.Item("chkUsePrinterDriverPortRAW_ADV", i).Value.ToString
                chkUsePrinterDriverPort_ADV.Checked = gridPrinters1.Item("chkUsePrinterDriverPort_ADV", i).Value.ToString

            Case Windows.Forms.DialogResult.No
                txtFiliki1.Enabled = True
        End Select
    End Sub

    Private Sub btnZAdvanced_Click(sender As Object, e As EventArgs) Handles btnIssueZReportAdvanced.Click
        ' An application serial number of "demo" blocks the Z report. Any other value is passed on
        ' to IssueZ with the connection settings stored when the row was selected.
        If ZRS.txtSerialNumber = "demo" Then
            RefuseZInDemo()
            Exit Sub
        End If
        IssueZ(ZRS.cmbComPortText, ZRS.rdProxyChecked, ZRS.txtIpAddressText, ZRS.rdSerialChecked, btnIssueZReportAdvanced)
    End Sub

    ''' <summary>
    ''' Returns True when CustomerData has at least one row whose column equals the value. The
    ''' column name goes inside brackets with any "]" doubled, and the value goes inside single
    ''' quotes with any "'" doubled. For example, O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function RecordExists(ColumnName As String, Value As String) As Boolean
        Using table As DataTable = I_OLE.DB_GetFromOleStr("SELECT * FROM CustomerData WHERE [" & Replace(ColumnName, "]", "]]") & "] = '" & Replace(Value, "'", "''") & "'")
            Return table.Rows.Count > 0
        End Using
    End Function

#End Region
End Class
