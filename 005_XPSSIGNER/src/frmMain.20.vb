Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Signing device"

    ''' <summary>
    ''' Selects the signing device the way ESDC.SignDocument does: proxy (type 3, the proxy serial),
    ''' serial port (type 1, the trailing digits of the port name) or TCP (type 2). Idd is 0 for a plain
    ''' select and IDD for the select that follows a licence check. Returns the device result: 0
    ''' selected, 6 the device asks for the licence, anything else an error, shown when
    ''' ShowMessages is set and device messages are on.
    ''' </summary>
    Private Function SelectDevice(ByVal Port As String, ByVal Proxy As Boolean, ByVal IpAddress As String, ByVal Serial As Boolean, ByVal ShowMessages As Boolean, ByVal Idd As Byte) As Short
        Dim PortNumber As Byte = CByte(ESDC.PortNumber(Port))
        Dim Result As Short
        If Proxy Then
            Dim ProxySerial As String = "***********"
            If Not String.IsNullOrEmpty(My.Settings.txtProxySn) Then ProxySerial = My.Settings.txtProxySn
            Result = ESDC.GIPSD(ProxySerial, 3, IpAddress, My.Settings.txtESDFiles, PortNumber, Idd)
        ElseIf Serial And Strings.Trim(Port) <> "" And Strings.Trim(Port) <> "COM0" Then
            Result = ESDC.GIPSD("***********", 1, "", My.Settings.txtESDFiles, PortNumber, Idd)
        Else
            Result = ESDC.GIPSD("***********", 2, IpAddress, My.Settings.txtESDFiles, 0, Idd)
        End If
        If Result <> 0 And Result <> 6 And ShowMessages And My.Settings.chkESDShowMessages Then
            Dim ErrorText As String = ""
            ESDC.VB_FSL_ErrorToString(Result, ErrorText, 100)
            MessageBox.Show(ErrorText, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The licence check the device asks for (select result 6): the application serial stored in
    ''' HKLM\SOFTWARE\MICDRVREG "dec" must decrypt to the serial of the signing device, as
    ''' ESDC.SignDocumentCYP compares them. The device serial is the one ESDC last read from the
    ''' device (txtAm). Sets VALID_LICENCE; a refusal is shown when ShowMessage is set.
    ''' </summary>
    Public Sub ValidLicenceBlock(ByVal ShowMessage As Boolean)
        Dim Licence As String = I_REGISTRY.ReadRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\\MICDRVREG", "dec")
        Dim DeviceSerial As String = My.Settings.txtAm
        Dim LicensedSerial As String = Decrypt.TDecrypt(If(Licence, ""), Decrypt.LicenseType.ElectronicInvoicing)
        If LicensedSerial = "ERROR" Then LicensedSerial = Decrypt.TDecrypt(If(Licence, ""), Decrypt.LicenseType.Simple)

        If String.IsNullOrEmpty(DeviceSerial) Or LicensedSerial = "ERROR" Or LicensedSerial.Length < 4 Then
            VALID_LICENCE = False
        ElseIf Decrypt.IsValidSerial(DeviceSerial) Then
            VALID_LICENCE = IsDemo OrElse LicensedSerial.Substring(3) = DeviceSerial.Substring(3)
        Else
            VALID_LICENCE = (LicensedSerial = DeviceSerial)
        End If

        If Not VALID_LICENCE And ShowMessage Then
            If btnChangeLanguage.Text = "EN" Then
                MessageBox.Show("Ο σειριακός αριθμός της εφαρμογής δεν αντιστοιχεί στον φορολογικό μηχανισμό.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("The application serial number does not match the signing device.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Issues the daily Z report on the device given by the connection values. The button is
    ''' disabled while the device works. In Zimbabwe with receipt totals on, the stored totals are
    ''' sent first (ZBLock).
    ''' </summary>
    Private Sub IssueZ(ByVal Port As String, ByVal Proxy As Boolean, ByVal IpAddress As String, ByVal Serial As Boolean, ByVal Btn As Button)
        Btn.Enabled = False
        Try
            Dim Result As Short = SelectDevice(Port, Proxy, IpAddress, Serial, True, 0)
            If Result = 6 Then
                ESDC.CVB_FSL_ReleaseDevice()
                ValidLicenceBlock(True)
                ESDC.CVB_FSL_ReleaseDevice()
                If Not VALID_LICENCE Then Exit Sub
                Result = SelectDevice(Port, Proxy, IpAddress, Serial, True, IDD)
            End If
            If Result = 0 Then
                If MARKET = _Markt.ZIMBABUE And rdOutOutputZw.Checked Then ZBLock()
                Result = ESDC.CVB_FSL_IssueZreport()
            End If
            ESDC.CVB_FSL_ReleaseDevice()

            If Result = 0 Then
                MessageBox.Show(If(btnChangeLanguage.Text = "EN", "Η αναφορά Ζ εκδόθηκε.", "The Z report was issued."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ErrorText As String = ""
                ESDC.VB_FSL_ErrorToString(Result, ErrorText, 100)
                MessageBox.Show(If(btnChangeLanguage.Text = "EN", "Η αναφορά Ζ δεν εκδόθηκε: ", "The Z report was not issued: ") & ErrorText, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Finally
            Btn.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Signs the text file of the document on its device (the document's extra device when it has
    ''' one) and keeps the signature in Signature and FullSignature. The daemon mode passes
    ''' SignFooter False, so its file is kept for the .sg output. CYPOS devices are selected through
    ''' rapidsign and checked against the licence by ESDC.SignDocumentCYP.
    ''' </summary>
    Private Sub SignDoc(ByVal File As String, ByVal IsAdvanced As Boolean, ByVal Doc As FileProperties, ByRef RTPATH As String, ByVal SignFooter As Boolean, ByVal E_LINE As String, ByVal ALWAYS_SIGN As Boolean)
        ESDC.GetESDSettings(IsAdvanced, Doc)
        Signature = ""
        If CUST = CUSTOMER.CYPOS Then
            ESDC.SignDocumentCYP(File, Signature, 0, IsAdvanced, Doc, RTPATH)
        Else
            ESDC.SignDocument(File, Signature, 0, IsAdvanced, Doc, RTPATH, SignFooter, E_LINE, ALWAYS_SIGN, FullSignature)
        End If
    End Sub

    ''' <summary>
    ''' Tries the extra device of the printer form: selects it, shows its serial number in
    ''' txtSerialDevice1 and releases it. True when the device answered.
    ''' </summary>
    Private Function CheckConnection(ByVal ShowMessages As Boolean) As Boolean
        Dim Result As Short = SelectDevice(cmbComPort1.Text, rdProxy1.Checked, txtIpAddress1.Text, rdSerial1.Checked, ShowMessages, 0)
        If Result = 0 Then
            Dim DeviceSerial As String = ""
            ESDC.CVB_FSL_GetSerialNo(DeviceSerial)
            txtSerialDevice1.Text = DeviceSerial
        End If
        ESDC.CVB_FSL_ReleaseDevice()
        If ShowMessages Then
            If Result = 0 Then
                MessageBox.Show(If(btnChangeLanguage.Text = "EN", "Η σύνδεση με τον φορολογικό μηχανισμό είναι επιτυχής.", "The signing device answered."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(If(btnChangeLanguage.Text = "EN", "Δεν υπάρχει σύνδεση με τον φορολογικό μηχανισμό.", "The signing device did not answer."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        Return Result = 0
    End Function

#End Region

End Class
