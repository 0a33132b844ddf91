' Loads and saves the form's settings, checks the working folders, builds the tray context menu
' and does small helper jobs for the signing workflow. LoadSettings copies My.Settings and one
' registry value into the controls, then rebuilds the tray menu through LoadCheckedListBox;
' SaveSettings writes the controls back, saves, and syncs the serial number into the registry. The
' language button's text decides the UI language: when it reads "EN", messages and menu labels are
' shown in Greek. GetNextSpoolName and SplitSignature derive file numbers and signature print
' lines; ReadPageSize reads page size from the form's loaded XML document.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Timers
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Gma.DataStructures
Imports System.Data.OleDb
Imports System.Data.SqlDbType
Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Windows.Documents
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.Linq

#End Region

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form

#Region "Functions And Subs"

  ''' <summary>
  ''' Derives the next numeric file name from the FileID of the SignData row with the highest ID.
  ''' The text is cut at SplitChar, and cut again at "." when it still ends with the spool extension
  ''' or ".pdf". The remaining digits are parsed and incremented, so a remaining "41" yields 42.
  ''' </summary>
  Private Function GetNextSpoolName(ByVal SplitChar As String) As Long
    Try
      Dim strTemp As String = I_OLE.DB_ExecuteScalar("SELECT FileID FROM SignData ORDER BY ID DESC ")
      strTemp = I_STRING.GetLeftOrRight(strTemp, SplitChar, False)
      If strTemp.EndsWith(SPL_Extension) Or strTemp.EndsWith(".pdf") Then
        strTemp = I_STRING.GetLeftOrRight(strTemp, ".", True)
      End If


      ' An empty result, meaning no usable previous FileID, is treated as 0, so numbering starts
      ' at 1.
      If strTemp = "" OrElse strTemp Is Nothing Then
        strTemp = 0
      End If

      Return CDbl(strTemp) + 1
    Catch ex As Exception
      Return 1
    End Try
  End Function

  Private Sub ReadPageSize()
    ' Takes the attribute named by PageW from the first element that Descendants yields, and later
    ' does the same for PageH.
    Dim xEle = (From c In Me.XDoc.Descendants Select c.Attribute(PageW)).Take(1)
    ' Under Greek culture the decimal point is turned into a comma, so a value such as "793.7"
    ' becomes "793,7" and reads correctly where comma is the decimal separator.
    If IsGreekCulture Then
      Me.PageWidth = xEle(0).Value.Replace(".", ",")
      xEle = (From c In Me.XDoc.Descendants Select c.Attribute(PageH)).Take(1)
      Me.PageHeight = xEle(0).Value.Replace(".", ",")
    Else
      Me.PageWidth = xEle(0).Value
      xEle = (From c In Me.XDoc.Descendants Select c.Attribute(PageH)).Take(1)
      Me.PageHeight = xEle(0).Value
    End If
  End Sub

  ''' <summary>
  ''' Builds a string of exactly SpacesToAppend spaces, so 3 gives three spaces; zero or a negative
  ''' count gives an empty string because the loop does not run.
  ''' </summary>
  Private Function FillWithSpaces(ByVal SpacesToAppend As Integer) As String
    Dim Fill As String = ""
    For i As Integer = 0 To SpacesToAppend - 1
      Fill = Fill + " "
    Next
    Return Fill
  End Function

  ''' <summary>
  ''' Toggles between the visible window and tray-only mode. When hidden, the form stays loaded but
  ''' transparent and out of the taskbar, and the tray icon becomes the way back in.
  ''' </summary>
  Private Sub ShowMe(ByVal Show As Boolean)
    If Show Then
      Opacity = 100
      ShowInTaskbar = True
      ntIcon.Visible = False
      WindowState = FormWindowState.Normal
      ' Restoring the window also calls LockUnlockControls with True.
      LockUnlockControls(True)
    Else
      Opacity = 0
      ShowInTaskbar = False
      ntIcon.Visible = True
    End If
  End Sub

  ''' <summary>
  ''' The cast assumes this handler is attached to an event that passes MouseEventArgs. Right click
  ''' toggles the menu for everyone, left click only for LANRERO, and any other click hides it.
  ''' </summary>
  Private Sub NotifyIcon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ntIcon.MouseClick
    Dim Args As System.Windows.Forms.MouseEventArgs = e
    If (Args.Button = System.Windows.Forms.MouseButtons.Right) Or _
       (Args.Button = System.Windows.Forms.MouseButtons.Left And CUST = CUSTOMER.LANRERO) Then
      If Not Me.Menu.Visible Then
        ' The menu opens at the current mouse position, which is where the tray icon was just
        ' clicked.
        Me.Menu.Show(System.Windows.Forms.Cursor.Position)
      Else
        Me.Menu.Hide()
      End If
    Else
      Me.Menu.Hide()
    End If
  End Sub

  ''' <summary>
  ''' Validates the four configured folders in a fixed order and stops at the first missing one, so
  ''' only one error shows at a time. Returns True only when all four exist.
  ''' </summary>
  Private Function CheckDirecories() As Boolean
    If Not Directory.Exists(Me.txtESDFiles.Text) Then
      If Me.btnChangeLanguage.Text = "EN" Then
        MessageBox.Show("H διαδρομή αποθήκευσης των αρχείων των υπογραφών, δεν είναι έγκυρη", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("The signatures store directory, is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Return False
    End If
    If Not Directory.Exists(Me.txtESDFilesBackup.Text) Then
      If Me.btnChangeLanguage.Text = "EN" Then
        MessageBox.Show("H διαδρομή αποθήκευσης των αρχείων ασφαλείας των υπογραφών, δεν είναι έγκυρη", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("The signatures (backup) directory, is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Return False
    End If
    If Not Directory.Exists(Me.txtReadFromDir.Text) Then
      If Me.btnChangeLanguage.Text = "EN" Then
        MessageBox.Show("H διαδρομή ανάγνωσης των αρχείων XPS, δεν είναι έγκυρη", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("The XPS files, capture directory is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Return False
    End If
    If Not Directory.Exists(Me.txtSaveToDir.Text) Then
      If Me.btnChangeLanguage.Text = "EN" Then
        MessageBox.Show("H διαδρομή αποθήκευσης των αρχείων XPS, δεν είναι έγκυρη", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        MessageBox.Show("The XPS files, forward directory is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
      Return False
    End If
    Return True
  End Function

  Private Sub LoadSettings()
    ' The serial number comes from the registry rather than from My.Settings; SaveSettings writes
    ' it back there.
    Me.txtSerialNumber.Text = I_REGISTRY.ReadRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\\MICDRVREG", "dec")
    With My.Settings
      Me.txtMasterKeyword.Text = .txtMasterKeyword
      Me.cmbComPort.Text = .txtComPort
      Me.chkPrintThem.Checked = .chkPrintThem
      Me.txtIpAddress.Text = .txtIpAddress
      Me.txtReadFromDir.Text = .txtReadFromDir
      Me.txtSaveToDir.Text = .txtSaveToDir
      ' The database connection string is built from the forward folder, so the folder must be
      ' loaded before this line.
      Me.myConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.txtSaveToDir.Text & "\SignDB.mdb;Persist Security Info=True"
      Me.rdSerial.Checked = .rdSerial
      Me.rdProxy.Checked = .rdProxy
      Me.rdEthernet.Checked = .rdEthernet
      Me.chkESDDebugMode.Checked = .chkESDDebugMode
      Me.chkESDShowMessages.Checked = .chkESDShowMessages
      Me.txtESDFiles.Text = .txtESDFiles
      Me.txtESDFilesBackup.Text = .txtESDFilesBackup
      Me.spSignSize.Value = .spSignSize
      Me.spSignPositionY.Value = .spSignPositionY
      Me.spQRPositionY.Value = .spQRPositionY
      Me.spQRPositionX.Value = .spQRPositionX
      Me.spSignPositionX.Value = .spSignPositionX
      Me.cmbRawEncoding.Text = .cmbRawEncoding
      ' The advanced raw encoding is always set to Windows-1253 and is not read from settings.
      Me.cmbRawEncodingADV.Text = "Windows-1253"
      Me.cmbCondensedMode.Text = .cmbCondensedMode
      Me.spRawSizePosition.Value = .spRawSizePosition
      Me.cmbLPTCapture.Text = .cmbLPTCapture
      Me.cmbLPTForward.Text = .cmbLPTForward
      Me.rdRollo.Checked = .rdRollo
      Me.rdA4.Checked = .rdA4
      Me.rdKeyword.Checked = .rdKeyword
      Me.chkCarbonPaper.Checked = .chkCarbonPaper
      Me.chkEscToLaser.Checked = .chkEscToLaser
      Me.chkLandscape.Checked = .chkLandscape
      ' Escape-to-laser mode forces printing on and saves that, and the LPT forward port is
      ' disabled because it is not used in that mode.
      If Me.chkEscToLaser.Checked Then
        Me.chkPrintThem.Checked = True
        My.Settings.chkPrintThem = True
        Me.cmbLPTForward.Enabled = False
        Me.lblLPTForward.Enabled = False
      Else
        Me.cmbLPTForward.Enabled = True
        Me.lblLPTForward.Enabled = True
      End If
      Me.cmbSignatureLines.Text = .spSignatureLines
      Me.txtEkdotis.Text = .txtEkdotis
      Me.chkEkdotisEnergo.Checked = .chkEkdotisEnergo
      Me.chkSentTo.Checked = .chkSentTo
      Me.txtSentTo.Text = .txtSentTo
      Me.spRolloYOffset.Value = .spRolloYOffset
      Me.spRolloXOffset.Value = .spRolloXOffset
      Me.chkShutDown.Checked = .chkShutDown
      Me.chkBold.Checked = .chkBold
      Me.chkItalic.Checked = .chkItalic
      Me.chkPrintAsRaw.Checked = .chkPrintAsRaw
      Me.txtAfmEkdoti.Text = .txtAfmEkdoti
      Me.cmbEftPort.Text = .cmbEftPort
      Me.chkUsePrinterDriverPort.Checked = .chkUsePrinterDriverPort
      Me.spPrototypeDistance.Value = .spPrototypeDistance
      Me.WorkAsTypeB = .rdWorkAsB
      Me.lblWorkAsB.Visible = Me.WorkAsTypeB
      Me.chkEMFActive.Checked = .chkEMFActive
      Me.chkRestartSpooler.Checked = .chkRestartSpooler
      Me.cmbEMFCapturePrinter.Text = .cmbEMFCapturePrinter
      Me.txtCutPaper.Text = .txtCutPaper
      Me.txtDrawerOpen.Text = .txtDrawerOpen
      Me.spLineFeed.Value = .spLineFeed
      ' Restores which of the three Zw output radio buttons is checked from the saved control
      ' name.
      Me.SetRDOutSelectionZw()
      Me.chkSigLandOrientation.Checked = .chkSigLandOrientation
      Me.chkSavePDF.Checked = .chkSavePDF
      Me.spMinimumByteSize.Value = .spMinimumByteSize
      Me.rdSignDocument.Checked = .rdSignDocument
      Me.rdSignEveryPage.Checked = .rdSignEveryPage
      Me.rdSignByKeyword.Checked = .rdSignByKeyword
      Me.rdSignByBatch.Checked = .rdSignByBatch
      Me.txtAFMEkdotiIlektroniki.Text = .txtAFMEkdotiIlektroniki
      Me.txtEmailAddressIlektroniki.Text = .txtEmailAddressIlektroniki
      Me.txtPasswordIlektroniki.Text = .txtPasswordIlektroniki
      Me.rdIlektronikiON.Checked = .rdIlektronikiON
      Me.spA.Value = .decVATAPercent
      Me.spB.Value = .decVATBPercent
      Me.spC.Value = .decVATCPercent
      Me.spD.Value = .decVATDPercent
      Me.spE.Value = .decVATEPercent
      Me.spAsm.Value = .decVATAPercentSm
      Me.spBsm.Value = .decVATBPercentSm
      Me.spCsm.Value = .decVATCPercentSm
      Me.spDsm.Value = .decVATDPercentSm
      Me.spEsm.Value = .decVATEPercentSm
      Me.rdTraining.Checked = .rdTraining
      ' This overwrites the keyword loaded earlier, so the value shown is txtSignByKeyword;
      ' SaveSettings writes both settings from the same text box.
      Me.txtMasterKeyword.Text = .txtSignByKeyword
      Me.rdGraphic.Checked = .rdGraphic
      ' Text mode is always the opposite of graphic mode, so exactly one of the two ends up
      ' checked.
      Me.rdText.Checked = Not Me.rdGraphic.Checked
      ' The issuer group is editable only when carbon paper printing is on.
      Me.grpEkdotis.Enabled = Me.chkCarbonPaper.Checked
      Me.chkUsePrinterDriverPortRAW.Checked = .chkUsePrinterDriverPortRAW
      Me.chkPreserveKeyword.Checked = .chkPreserveKeyword
      ' A non-empty master keyword forces keyword mode on and saves it, whatever the stored
      ' rdKeyword was.
      If Me.txtMasterKeyword.TextLength > 0 Then
        Me.rdKeyword.Checked = True
        My.Settings.rdKeyword = True
      End If
      Me.chkSpoolFiles.Checked = .chkSpoolFiles
      ' For RALLETRA, spool-file capture is always off and the setting is saved that way.
      If CUST = CUSTOMER.RALLETRA Then
        Me.chkSpoolFiles.Checked = False
        My.Settings.chkSpoolFiles = False
      End If
      Me.txtSpoolFiles.Text = .txtSpoolFiles
      Me.cmbPriority.Text = .cmbPriority
      ' When no priority has ever been saved, "Normal" is used as the default.
      If .cmbPriority Is Nothing Then
        Me.cmbPriority.Text = "Normal"
      End If
      Me.txtEmailAddress.Text = .txtEmailAddress
      Me.txtEmailPassword.Text = .txtEmailPassword
      Me.cmbEmailPort.Value = .cmbEmailPort
      Me.txtEmailAddressReceiver.Text = .txtEmailAddressReceiver
      Me.txtFtpAddress.Text = .txtFtpAddress
      Me.txtFtpUserName.Text = .txtFtpUserName
      Me.txtFtpPassword.Text = .txtFtpPassword
      Me.cmbFtpPort.Value = .cmbFtpPort
      Me.rdViaEmail.Checked = .rdViaEmail
      Me.rdViaFTP.Checked = .rdViaFTP
      Me.chkSendElectronic.Checked = .chkSendElectronic
      Me.chkSentAtTimeElectronic.Checked = .chkSentAtTimeElectronic
      Me.txtTime.Text = .txtTime
      Me.txtSmtpIP.Text = .txtSmtpIP
      Me.txtEksagogi.Text = .txtEksagogi
      ' Extracting from the first line always starts off, whatever was saved.
      Me.chkExtractFromFirstLine.Checked = False
      Me.chkExtractFromFile.Checked = .chkExtractFromFile
      Me.txtAFMEKDOTINEW.Text = .txtAFMEKDOTINEW
      Me.chkWin8Compatibility.Checked = .chkWin8Compatibility
      Me.txtPass.Text = .txtPass
      Me.txtGGPSAddress.Text = .txtGGPSAddress
      Me.cmbGGPSPort.Value = .cmbGGPSPort
      Me.chkUpLoadFiles.Checked = .chkUpLoadFiles
      Me.rdLoadSimple.Checked = .rdLoadSimple
      Me.rdLoadFromTemplate.Checked = .rdLoadFromTemplate
      Me.chkCheckCustomerVat.Checked = .chkCheckCustomerVat
      ' The customer VAT check is loaded from settings and then immediately forced off, so it
      ' always starts unchecked.
      Me.chkCheckCustomerVat.Checked = False
      Me.chkDisableTraining.Checked = .chkDisableTraining
      Me.spPageScalingFactor.Value = .spPageScalingFactor
      Me.chkPrintUsingAcrobat.Checked = .chkPrintUsingAcrobat
      Me.chkPDFAmmesiEktypwsi.Checked = .chkPDFAmmesiEktypwsi
      Me.grpDiSTrain()
      Me.chkSap.Checked = .chkSAP
      Me.cmbDiaspora.Value = .cmbDiaspora
      Me.chkAnadimiourgiaArxeiwn.Checked = .chkAnadimiourgiaArxeiwn
      Me.txtProxySn.Text = .txtProxySn

    End With
    ' Rebuilds the tray menu after all controls are set, because the menu labels depend on the
    ' language button text loaded above.
    LoadCheckedListBox(My.Settings.txtlistOfCopies)
  End Sub

  ''' <summary>
  ''' Copies every control back into My.Settings and saves them. It then writes the serial number to
  ''' the registry when it changed and resets the signature counter.
  ''' </summary>
  Private Sub SaveSettings()
    With My.Settings
      .txtMasterKeyword = Me.txtMasterKeyword.Text
      .txtComPort = Me.cmbComPort.Text
      .txtIpAddress = Me.txtIpAddress.Text
      ' Folder paths are stored with a trailing separator via AppendTailSlash.
      .txtESDFiles = I_STRING.AppendTailSlash(Me.txtESDFiles.Text)
      .txtESDFilesBackup = I_STRING.AppendTailSlash(Me.txtESDFilesBackup.Text)
      .txtReadFromDir = I_STRING.AppendTailSlash(Me.txtReadFromDir.Text)
      .txtSaveToDir = I_STRING.AppendTailSlash(Me.txtSaveToDir.Text)
      .rdSerial = Me.rdSerial.Checked
      .rdProxy = Me.rdProxy.Checked
      .rdEthernet = Me.rdEthernet.Checked
      .chkESDDebugMode = Me.chkESDDebugMode.Checked
      .chkESDShowMessages = Me.chkESDShowMessages.Checked
      .spSignSize = Me.spSignSize.Value
      .spSignPositionY = Me.spSignPositionY.Value
      .spQRPositionY = Me.spQRPositionY.Value
      .spQRPositionX = Me.spQRPositionX.Value
      .spSignPositionX = Me.spSignPositionX.Value
      .cmbRawEncoding = Me.cmbRawEncoding.Text
      .chkEscToLaser = Me.chkEscToLaser.Checked
      .cmbCondensedMode = Me.cmbCondensedMode.Text
      .spSignatureLines = Me.cmbSignatureLines.Text
      .spRawSizePosition = Me.spRawSizePosition.Value
      .rdRollo = Me.rdRollo.Checked
      .rdA4 = Me.rdA4.Checked
      .rdKeyword = Me.rdKeyword.Checked
      .chkCarbonPaper = Me.chkCarbonPaper.Checked
      ' This mirrors LoadSettings: in escape-to-laser mode printing is saved as on, regardless of
      ' the checkbox.
      If Me.chkEscToLaser.Checked Then
        .chkPrintThem = True
      Else
        .chkPrintThem = Me.chkPrintThem.Checked
      End If
      .cmbLPTCapture = Me.cmbLPTCapture.Text
      .cmbLPTForward = Me.cmbLPTForward.Text
      .rdTraining = Me.rdTraining.Checked
      .chkLandscape = Me.chkLandscape.Checked
      .txtEkdotis = Me.txtEkdotis.Text
      .chkEkdotisEnergo = Me.chkEkdotisEnergo.Checked
      .chkSentTo = Me.chkSentTo.Checked
      .txtSentTo = Me.txtSentTo.Text
      .spRolloYOffset = Me.spRolloYOffset.Value
      .spRolloXOffset = Me.spRolloXOffset.Value
      .chkShutDown = Me.chkShutDown.Checked
      .chkBold = Me.chkBold.Checked
      .chkItalic = Me.chkItalic.Checked
      .chkPrintAsRaw = Me.chkPrintAsRaw.Checked
      .txtAfmEkdoti = Me.txtAfmEkdoti.Text
      .cmbEftPort = Me.cmbEftPort.Text
      .chkUsePrinterDriverPort = Me.chkUsePrinterDriverPort.Checked
      .spPrototypeDistance = Me.spPrototypeDistance.Value
      .rdWorkAsB = Me.WorkAsTypeB
      .chkEMFActive = Me.chkEMFActive.Checked
      .cmbEMFCapturePrinter = Me.cmbEMFCapturePrinter.SelectedItem
      .txtCutPaper = Me.txtCutPaper.Text
      .txtDrawerOpen = Me.txtDrawerOpen.Text
      .spLineFeed = Me.spLineFeed.Value
      ' The selected Zw output is stored as the control's name, which SetRDOutSelectionZw matches
      ' on load. If none of the three is checked, the previous stored value is kept.
      If Me.rdOutOffZw.Checked Then
        .txtSentDataSelectedZw = "rdOutOffZw"
      ElseIf Me.rdOutTrainingZw.Checked Then
        .txtSentDataSelectedZw = "rdOutTrainingZw"
      ElseIf Me.rdOutOutputZw.Checked Then
        .txtSentDataSelectedZw = "rdOutOutputZw"
      End If
      .chkSigLandOrientation = Me.chkSigLandOrientation.Checked
      .chkSavePDF = Me.chkSavePDF.Checked
      .spMinimumByteSize = Me.spMinimumByteSize.Value
      .txtAFMEkdotiIlektroniki = Me.txtAFMEkdotiIlektroniki.Text
      .txtEmailAddressIlektroniki = Me.txtEmailAddressIlektroniki.Text
      .txtPasswordIlektroniki = Me.txtPasswordIlektroniki.Text
      .rdIlektronikiON = Me.rdIlektronikiON.Checked
      .decVATAPercent = Me.spA.Value
      .decVATBPercent = Me.spB.Value
      .decVATCPercent = Me.spC.Value
      .decVATDPercent = Me.spD.Value
      .decVATEPercent = Me.spE.Value
      .decVATAPercentSm = Me.spAsm.Value
      .decVATBPercentSm = Me.spBsm.Value
      .decVATCPercentSm = Me.spCsm.Value
      .decVATDPercentSm = Me.spDsm.Value
      .decVATEPercentSm = Me.spEsm.Value
      .rdSignDocument = Me.rdSignDocument.Checked
      .rdSignEveryPage = Me.rdSignEveryPage.Checked
      .rdSignByKeyword = Me.rdSignByKeyword.Checked
      .rdSignByBatch = Me.rdSignByBatch.Checked
      .txtSignByKeyword = Me.txtMasterKeyword.Text
      .rdGraphic = Me.rdGraphic.Checked
      .chkUsePrinterDriverPortRAW = Me.chkUsePrinterDriverPortRAW.Checked
      .chkPreserveKeyword = Me.chkPreserveKeyword.Checked
      ' The button shows the other language, so the language in use is stored as the opposite of
      ' its text: "GR" on the button saves "EN".
      If Me.btnChangeLanguage.Text = "GR" Then
        My.Settings.txtLanguage = "EN"
      Else
        My.Settings.txtLanguage = "GR"
      End If
      .txtSerialNumber = Me.txtSerialNumber.Text
      .chkSpoolFiles = Me.chkSpoolFiles.Checked
      .txtSpoolFiles = Me.txtSpoolFiles.Text
      .cmbPriority = Me.cmbPriority.SelectedItem
      .txtEmailAddress = Me.txtEmailAddress.Text
      .txtEmailPassword = Me.txtEmailPassword.Text
      .cmbEmailPort = Me.cmbEmailPort.Value
      .txtEmailAddressReceiver = Me.txtEmailAddressReceiver.Text
      .txtFtpAddress = Me.txtFtpAddress.Text
      .txtFtpUserName = Me.txtFtpUserName.Text
      .txtFtpPassword = Me.txtFtpPassword.Text
      .cmbFtpPort = Me.cmbFtpPort.Value
      .chkSendElectronic = Me.chkSendElectronic.Checked
      .chkSentAtTimeElectronic = Me.chkSentAtTimeElectronic.Checked
      .txtTime = Me.txtTime.Text
      .rdViaEmail = Me.rdViaEmail.Checked
      .rdViaFTP = Me.rdViaFTP.Checked
      .txtSmtpIP = Me.txtSmtpIP.Text
      .chkWin8Compatibility = Me.chkWin8Compatibility.Checked
      .txtPass = Me.txtPass.Text
      .txtGGPSAddress = Me.txtGGPSAddress.Text
      .cmbGGPSPort = Me.cmbGGPSPort.Value
      .chkUpLoadFiles = Me.chkUpLoadFiles.Checked
      .txtEksagogi = Me.txtEksagogi.Text
      .chkExtractFromFirstLine = Me.chkExtractFromFirstLine.Checked
      .chkExtractFromFile = Me.chkExtractFromFile.Checked
      .txtAFMEKDOTINEW = Me.txtAFMEKDOTINEW.Text
      .rdLoadSimple = Me.rdLoadSimple.Checked
      .rdLoadFromTemplate = Me.rdLoadFromTemplate.Checked
      .chkCheckCustomerVat = Me.chkCheckCustomerVat.Checked
      .chkDisableTraining = Me.chkDisableTraining.Checked
      .spPageScalingFactor = Me.spPageScalingFactor.Value
      .chkRestartSpooler = Me.chkRestartSpooler.Checked
      .chkPrintUsingAcrobat = Me.chkPrintUsingAcrobat.Checked
      .chkPDFAmmesiEktypwsi = Me.chkPDFAmmesiEktypwsi.Checked
      .chkSAP = Me.chkSap.Checked
      .cmbDiaspora = Me.cmbDiaspora.Value
      .chkAnadimiourgiaArxeiwn = Me.chkAnadimiourgiaArxeiwn.Checked
      .txtProxySn = Me.txtProxySn.Text
    End With
    ' Settings are saved before the registry step, so a registry write failure cannot lose them.
    My.Settings.Save()
    Dim str As String = I_REGISTRY.ReadRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\\MICDRVREG", "dec")
    ' A missing registry value or a changed serial number is written back. The ESD signature
    ' counter is reset to 0, because counting restarts for a new serial.
    If str Is Nothing OrElse str <> Me.txtSerialNumber.Text Then
      I_REGISTRY.WriteRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE", "MICDRVREG", "dec", Me.txtSerialNumber.Text)
      ESDC.SignaturesCounter = 0
    End If
  End Sub

  ''' <summary>
  ''' Returns the stored registry value when one exists, so an existing value wins over Key. Only
  ''' when nothing is stored and Key is non-empty is Key written and returned. With neither, it
  ''' returns an empty string.
  ''' </summary>
  Private Function ReadWriteKey(ByVal Key As String)
    Dim str As String = I_REGISTRY.ReadRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\\Real", "dec")
    If str Is Nothing AndAlso Key.Length > 0 Then
      I_REGISTRY.WriteRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE", "Real", "dec", Key)
      str = Key
    End If
    If str Is Nothing Then Return ""
    Return str
  End Function

  ''' <summary>
  ''' Checks the radio button whose name matches the saved text. An empty or unknown value leaves
  ''' all three as they are.
  ''' </summary>
  Private Sub SetRDOutSelectionZw()
    With Me
      Dim str As String = My.Settings.txtSentDataSelectedZw
      If (str = "rdOutOffZw") Then
        Me.rdOutOffZw.Checked = True
        Return
      End If
      If (str = "rdOutTrainingZw") Then
        Me.rdOutTrainingZw.Checked = True
        Return
      End If
      If (str = "rdOutOutputZw") Then
        Me.rdOutOutputZw.Checked = True
        Return
      End If
    End With
  End Sub

  ''' <summary>
  ''' Splits a signature line, treated as a 77-character layout, into print lines from last part to
  ''' first. With 2 lines the result is characters 40–76 (37 chars) then 0–39. With 4 lines it is
  ''' 60–76 (17 chars), 40–59, 20–39, then 0–19. Any other line count returns an empty list.
  ''' </summary>
  Private Function SplitSignature(ByVal Signature As String, ByVal SplitInLines As Integer) As List(Of String)
    Try
      Dim res As New List(Of String)
      Dim Index As Integer = -1

      ' Signatures starting with "ΧΩΡΙΣ" or "WITHOUT" may be shorter than 77 characters, so they
      ' are padded with spaces. This keeps the fixed Substring ranges inside the string.
      If Signature.StartsWith("ΧΩΡΙΣ") Or Signature.StartsWith("WITHOUT") Then
        Signature = Signature.PadRight(77)
      End If

      Select Case SplitInLines
        Case 1
          res.Add(Signature)
        Case 2
          Index = 40
          res.Add(Signature.Substring(Index, 77 - Index))
          res.Add(Signature.Substring(0, Index))
        Case 4
          Index = 20
          res.Add(Signature.Substring(Index * 3, 17))
          res.Add(Signature.Substring(Index * 2, Index))
          res.Add(Signature.Substring(Index, Index))
          res.Add(Signature.Substring(0, Index))

      End Select

      Return res
    Catch ex As System.Exception
      MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Rebuilds the tray menu from scratch in a fixed order: title (the form's text), the Z issue
  ''' entry, a separator, one entry per saved printer, then Exit. Every item uses the same
  ''' StripMenuItemClick handler.
  ''' </summary>
  Private Sub LoadCheckedListBox(ByVal LoadStr As String)
    Dim MenuItem As New ToolStripMenuItem(Me.Text)

    ' Clearing first keeps repeated calls from duplicating entries.
    Menu.Items.Clear()

    MenuItem.Font = New Drawing.Font("Tahoma", 8.5, FontStyle.Regular)
    Me.Menu.Items.Add(MenuItem)
    AddHandler MenuItem.Click, AddressOf StripMenuItemClick

    If Me.btnChangeLanguage.Text = "EN" Then
      MenuItem = New System.Windows.Forms.ToolStripMenuItem("Έκδοση Ζ")
    Else
      MenuItem = New System.Windows.Forms.ToolStripMenuItem("Issue Z")
    End If

    Me.Menu.Items.Add(MenuItem)
    AddHandler MenuItem.Click, AddressOf StripMenuItemClick

    Dim Sep As New ToolStripSeparator
    Menu.Items.Add(Sep)

    '--------------------------ADD CUSTOM PRINTERS---------------------------- 

    Dim txtLoadStr As String = LoadStr, txtItemStr As String = "", chkItemBool As Boolean = False, arrStr As Array = Nothing

    ' LoadStr holds one printer per line, separated by line feeds, with two parts separated by
    ' ";". One part becomes the item text and the other its checked state.
    arrStr = txtLoadStr.Split(vbLf)
    For i As Integer = 0 To arrStr.Length - 1
      txtItemStr = I_STRING.GetLeftOrRight(arrStr(i), ";", True)
      ' Lines for which GetLeftOrRight returns Nothing for the text part are skipped and add no
      ' item.
      If txtItemStr Is Nothing = False Then
        ' CBool needs boolean text such as "True" or "False"; any other flag text throws here and
        ' stops the menu build.
        chkItemBool = CBool(I_STRING.GetLeftOrRight(arrStr(i), ";", False))
        MenuItem = New System.Windows.Forms.ToolStripMenuItem(txtItemStr)
        MenuItem.Checked = chkItemBool
        Me.Menu.Items.Add(MenuItem)
        AddHandler MenuItem.Click, AddressOf StripMenuItemClick
      End If
    Next

    If Me.btnChangeLanguage.Text = "EN" Then
      MenuItem = New System.Windows.Forms.ToolStripMenuItem("Έξοδος")
    Else
      MenuItem = New System.Windows.Forms.ToolStripMenuItem("Exit")
    End If

    ' Exit is always added last, so it stays at the bottom however many printers are listed.
    MenuItem.Image = My.Resources.cancel
    Me.Menu.Items.Add(MenuItem)
    AddHandler MenuItem.Click, AddressOf StripMenuItemClick
  End Sub

#End Region

End Class
