' Wraps a native document-signing device library and drives one signing or Z-report operation per
' call. GetESDSettings fills the private connection fields (port, IP, proxy flag) from either a
' document's advanced settings or the application settings, and sets debug, language, progress and
' error-UI options in the library. SignDocument and SignDocumentCYP read only those fields to
' choose proxy, serial or TCP mode, so GetESDSettings must run before them. Each signing call
' selects the device, reads its serial number into My.Settings.txtAm, signs the file or issues a Z
' report, and releases the device before returning. SignaturesCounter is shared between both
' signing functions.
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Module ESDC
    ''' <summary>
    ''' Serial port name such as "COM3". It is empty when serial is not in use, and the signing
    ''' functions treat an empty or "COM0" value as meaning TCP. PortNumber turns it into the number
    ''' passed to device selection.
    ''' </summary>
    Private ESDPORT As String
    Private ESDSPEED As Integer
    Private ESDIP As String
    ''' <summary>
    ''' When True, the signing functions select the device in mode 3 through PROXYIP, and this takes
    ''' precedence over any port setting.
    ''' </summary>
    Private PROXY As Boolean
    Private PROXYIP As String
    ''' <summary>
    ''' Winsock conversion of a dotted IPv4 string into a 32-bit address value.
    ''' </summary>
    Public Declare Function inet_addr Lib "ws2_32.dll" (ByVal cp As String) As Integer

    Public Declare Sub VB_FSL_DisableCheckZFiles Lib "DocMsign.DLL" (ByVal View As Short)
    Public Declare Function VB_FSL_GetLastZno Lib "DocMsign.DLL" (ByRef SG As SIGNDEVICE, ByRef Zno As Short) As Short
    Public Declare Function FSL_Command Lib "DocMsign.DLL" (ByVal strBase As String, ByVal strCmd As String, ByVal strDevFile As String, ByVal strP1 As String, ByVal strP2 As String) As Short
    ''' <summary>
    ''' Sign and FilePath are ANSI BSTRs passed by reference so the native side can return strings
    ''' in them. SignDocument reads Sign as the signature and treats the returned value
    ''' "NEW_VERSION" as a marker.
    ''' </summary>
    Public Declare Function RET_FSL_SignDocument Lib "DocMsign.DLL" (ByVal VBstrInfile As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Sign As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef FilePath As String) As Short
    Public Declare Function CVB_FSL_SignDocument Lib "DocMsign.DLL" (ByVal VBstrInfile As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Sign As String) As Short
    ''' <summary>
    ''' TType is passed as 1 for serial, 2 for TCP and 3 for proxy by the callers below. Because
    ''' port is a Byte, a port number above 255 cannot convert and raises an OverflowException at
    ''' the call.
    ''' </summary>
    Public Declare Function GIP_FSL_SelectDevice Lib "DocMsign.DLL" (ByVal SerialNo As String, ByVal TType As Byte, ByVal IPP As String, ByVal VBstrBaseDir As String, ByVal port As Byte) As Short
    Public Declare Function GIPSD Lib "DocMsign.DLL" (ByVal SerialNo As String, ByVal TType As Byte, ByVal IPP As String, ByVal VBstrBaseDir As String, ByVal port As Byte, ByVal idd As Byte) As Short
    Public Declare Function CVB_FSL_IssueZreport Lib "DocMsign.DLL" () As Short
    Public Declare Function CVB_FSL_ReleaseDevice Lib "DocMsign.DLL" () As Short
    Public Declare Function CVB_FSL_PopupControl Lib "DocMsign.DLL" () As Short

    ''' <summary>
    ''' Layout passed to the VB_FSL_* entry points. The two char arrays are marshalled inline with
    ''' fixed sizes of 12 and 2048, so an array assigned to them must have exactly that length.
    ''' </summary>
    Public Structure SIGNDEVICE
        Public Conn As SDCONN
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> _
        Public strSerialNo() As Char  ' Σειριακός αριθμός*/
        <VBFixedString(2048), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2048)> _
        Public strWorkDir() As Char  ' Working Directory*/
        Public dwSelectMark As Integer ' Για εσωτερική χρησιμοποίηση*/
        Public Status As SDSTAT ' Κατάσταση τελευταίας εντολής*/
        Public Summ As SDSUMMARY ' Πληροφορίες Z ημέρας*/
    End Structure

    Public Structure SDCONN
        Public iType As Integer ' Σειριακή ή Tcp*/
        Public wPort As Integer
        Public dwIp As Integer ' τιμή της IP*/
        Public s As Integer ' socket (M$ specific)*/
        Public bConnData() As Byte 'unused*/
        Public wConnDataLen As Integer 'unused*/
        Public bWorkspace As Integer 'Χρησιμοποιε΄ίται από την συνάρτηση διαχείριση του socket*/
    End Structure

    Public Structure SDSUMMARY
        Public wLastClosure As Integer  'Αύξοντας αριθμός τελευταίου Z report*/
        Public dwProgressiveCount As Integer ' Συνολικός αξιριθμητής β τυπου*/
        Public wDailyCount As Integer ' Αξιριθμητής β τύπου για την τρεχουσα ημερα*/
        Public dwBlockDataCount As Integer 'Δειγματοληπτικός αριθμός των block data της τελευταίας υπογραφής*/
        Public wDailyFree As Integer ' σε χρήση των αθόρυβων*/
    End Structure

    Public Structure SDSTAT
        Public bErrorCode As Byte
        Public bDevStatus As Byte
        Public bAppStatus As Byte
    End Structure

    ''' <summary>
    ''' Inline 80-character identifier buffer used by VB_FSL_SignDocument.
    ''' </summary>
    Public Structure SIGN_ID
        <VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=80)> _
        Public ID() As Char
    End Structure

    ''' <summary>
    ''' Both signing functions reset this to 0 after a successful device selection and then add 1,
    ''' so it is 1 after any successful select. A failed select leaves the old value in place and
    ''' still adds 1.
    ''' </summary>
    Public SignaturesCounter As Short = 0


    ''' <summary>
    ''' The VB_FSL_* functions take SIGNDEVICE by value, while VB_FSL_GetLastZno takes it ByRef and
    ''' can write into it.
    ''' </summary>
    Public Declare Function VB_FSL_SelectDevice Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE, ByVal VBstrBaseDir As String) As Short

    Public Declare Function VB_FSL_SignDocument Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE, ByVal ffile As String, ByVal ID As SIGN_ID) As Short

    Public Declare Function VB_FSL_PopupControl Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE) As Short

    Public Declare Function VB_FSL_IssueZreport Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE) As Short

    Public Declare Function VB_FSL_GetStat Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef VBpbResult As String) As Short

    Public Declare Function CVB_FSL_GetStat Lib "DocMsign.DLL" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef VBpbResult As String) As Short

    Public Declare Function VB_FSL_GetTime Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef VBpbResult As String) As Short

    Public Declare Function CVB_FSL_GetTime Lib "DocMsign.DLL" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef VBpbResult As String) As Short

    Public Declare Function VB_FSL_ReleaseDevice Lib "DocMsign.DLL" (ByVal SG As SIGNDEVICE) As Short

    Public Declare Sub VB_FSL_SetProgress Lib "DocMsign.DLL" (ByVal fEnable As Integer)

    Public Declare Sub FSL_SetDebug Lib "DocMsign.DLL" (ByVal fnDebug As Long, ByVal strLogFilename As Byte, ByVal fDebugEnable As Boolean)

    ''' <summary>
    ''' GetESDSettings passes 1 when chkESDDebugMode is set and 0 otherwise.
    ''' </summary>
    Public Declare Sub VB_FSL_SetDebug Lib "DocMsign.DLL" (ByVal fnDebug As Integer)

    ''' <summary>
    ''' Writes the text for error code iRet into strDescription. Every caller in this module passes
    ''' 100 as ln.
    ''' </summary>
    Public Declare Sub VB_FSL_ErrorToString Lib "DocMsign.DLL" (ByVal iRet As Integer, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef strDescription As String, ByVal ln As Integer)

    Public Declare Sub VB_FSL_ErrorsUI Lib "DocMsign.DLL" (ByVal st As Integer)

    ''' <summary>
    ''' GetESDSettings passes 1 when the language button reads "gr" and 0 otherwise.
    ''' </summary>
    Public Declare Function FSL_SetLanguage Lib "DocMsign.DLL" (ByVal st As Integer) As Short

    ''' <summary>
    ''' Both signing functions call this with txtESDFilesBackup whenever that setting is non-empty.
    ''' </summary>
    Public Declare Sub FSL_SetBackup Lib "DocMsign.DLL" (ByVal bk As String)

    Public Declare Function CVB_FSL_SetDeviceTotals Lib "DocMsign.DLL" (ByVal VAT1 As String, ByVal VAT2 As String, ByVal VAT3 As String, ByVal VAT4 As String, ByVal VAT5 As String, ByVal TOT As String) As Short

    Public Declare Function CVB_FSL_SetReceiptTotals Lib "DocMsign.DLL" (ByVal SYNOLO As String, ByVal VAT_TOTAL As String) As Short

    Public Declare Function CVB_FSL_GetSerialNo Lib "DocMsign.DLL" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef VBpbResult As String) As Short

    ''' <summary>
    ''' There are two overloads. SignDocument calls the one below, with 18 arguments, which also
    ''' returns a signature string in Sign.
    ''' </summary>
    Public Declare Function CVB_FSL_InvData Lib "DocMsign.DLL" (ByVal AFM_publisher As String, ByVal AFMRecipient As String, ByVal CustomerID As String, ByVal InvoiceType As String, ByVal Seira As String, ByVal InvoiceNo As String, ByVal NET_A As String, ByVal NET_B As String, ByVal NET_C As String, ByVal NET_D As String, ByVal NET_E As String, ByVal VAT_A As String, ByVal VAT_B As String, ByVal VAT_C As String, ByVal VAT_D As String, ByVal Total As String, ByVal Currency As String) As Short

    Public Declare Function CVB_FSL_InvData Lib "DocMsign.DLL" (ByVal AFM_publisher As String, ByVal AFMRecipient As String, ByVal CustomerID As String, ByVal InvoiceType As String, ByVal Seira As String, ByVal InvoiceNo As String, ByVal NET_A As String, ByVal NET_B As String, ByVal NET_C As String, ByVal NET_D As String, ByVal NET_E As String, ByVal VAT_A As String, ByVal VAT_B As String, ByVal VAT_C As String, ByVal VAT_D As String, ByVal Total As String, ByVal Currency As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Sign As String) As Short

    Public Declare Function Upload_STXT_FILE Lib "DocMsign.DLL" (ByRef ercode As Integer, ByVal Server As String, ByVal Port As Integer, ByVal pathfilename As String, ByVal UfileName As String, ByVal password As String) As Short

    Public Declare Sub SHA1_GetSignature Lib "DocMsign.DLL" (ByVal data As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Signature20 As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Signature40 As String)

    Public Declare Function RegisterDevice Lib "DocMsign.DLL" (ByVal key As String) As Short
    Public Declare Function GIP_RegisterNewPOLDevice Lib "DocMsign.DLL" (ByVal key As String, ByVal serialNo As String) As Short

    Public Declare Function N_FSL_SignDocument Lib "DocMsign.DLL" (ByVal VBstrInfile As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Sign As String, <MarshalAs(UnmanagedType.AnsiBStr)> ByRef Sign2 As String) As Short

    ''' <summary>
    ''' This entry point is bound to a different native library from the others. SignDocumentCYP
    ''' selects the device through it, while SignDocument uses GIP_FSL_SelectDevice.
    ''' </summary>
    Public Declare Function CVB_FSL_SelectDevice Lib "rapidsign.dll" (ByVal SerialNo As String, ByVal TType As Byte, ByVal IPP As String, ByVal VBstrBaseDir As String, ByVal port As Byte) As Short

    Public Declare Function SVC_PendingRecCFG Lib "DocMsign.DLL" (ByVal bk As String) As Short
    Public Declare Sub SVC_ShowPendingRecCFG Lib "DocMsign.DLL" ()
    Public Declare Function SVC_Process Lib "DocMsign.DLL" (ByVal workpath As String, ByVal args As String) As Short

    ''' <summary>
    ''' This and the next two wrappers forward directly to the native SVC_* calls, widening the
    ''' Short result to Integer.
    ''' </summary>
    Public Function PendingRecCFG(ByVal bk As String) As Integer
        Return SVC_PendingRecCFG(bk)
    End Function

    Public Sub ShowPendingRecCFG()
        SVC_ShowPendingRecCFG()
    End Sub

    Public Function ProcessRecCFG(ByVal workpath As String, ByVal args As String) As Integer
        Return SVC_Process(workpath, args)
    End Function


    ''' <summary>
    ''' Pins o with a GCHandle only long enough to read its address as a 32-bit integer. The handle
    ''' is freed before returning, so the object is no longer pinned once the caller holds the
    ''' address.
    ''' </summary>
    Public Function VarPtr(o As Object) As Integer
        Dim handle As System.Runtime.InteropServices.GCHandle = _
                System.Runtime.InteropServices.GCHandle.Alloc( _
                  o, System.Runtime.InteropServices.GCHandleType.Pinned)

        ' get the address, which could be used by the unsafe code
        Dim result As Integer = handle.AddrOfPinnedObject.ToInt32()

        ' release it to avoid memory leak
        handle.Free()

        Return result
    End Function

    ''' <summary>
    ''' Loopback address, parsed once when the module is initialised.
    ''' </summary>
    Private MyIPAddress As Net.IPAddress = Net.IPAddress.Parse("127.0.0.1")

    ''' <summary>
    ''' Returns the first local host address that is not IPv6, or "" when none is found. The
    ''' AddressFamily and ProtocolFamily enums share the member name InterNetworkV6, so comparing
    ''' their names as strings detects IPv6.
    ''' </summary>
    Public Function getIP() As String
        Dim host As New Net.IPHostEntry
        Dim ip As String = ""
        host = Net.Dns.GetHostEntry(Net.Dns.GetHostName)
        For Each curIP As Net.IPAddress In host.AddressList
            If Not curIP.AddressFamily.ToString = Net.Sockets.ProtocolFamily.InterNetworkV6.ToString Then
                ip = curIP.ToString
                Exit For
            End If
        Next
        Return ip
    End Function

    ''' <summary>
    ''' Fills ESDPORT, PROXY, ESDIP and PROXYIP, then sets the library's debug, language, progress
    ''' and error-UI options. The signing functions read these fields on every call.
    ''' </summary>
    Public Sub GetESDSettings(ByVal IsAdvanced As Boolean, ByVal DocsInBuffer As frmMain.FileProperties)

        ' And does not short-circuit, so DocsInBuffer.Advanced.UseExtraDevice is evaluated even
        ' when IsAdvanced is False.
        If (IsAdvanced = True) And DocsInBuffer.Advanced.UseExtraDevice = True Then


            Select Case DocsInBuffer.Advanced.ConnectionType
                ' Matches both the Greek and the English label for a serial connection. Only the
                ' port is kept and both IPs are cleared.
                Case "Σειριακή", "Serial"
                    ESDPORT = DocsInBuffer.Advanced.Port
                    PROXY = False
                    ESDIP = ""
                    PROXYIP = ""
                ' Proxy and Ethernet store the same address in ESDIP and PROXYIP and differ only
                ' in the PROXY flag.
                Case "Proxy"
                    ESDPORT = ""
                    PROXY = True
                    ESDIP = DocsInBuffer.Advanced.IpAddress
                    PROXYIP = ESDIP
                Case "Ethernet"
                    ESDPORT = ""
                    PROXY = False
                    ESDIP = DocsInBuffer.Advanced.IpAddress
                    PROXYIP = ESDIP
                Case Else
                    ' No field is assigned before this throw, so the values from the previous call
                    ' stay in place.
                    Throw New ArgumentOutOfRangeException("GetESDSettings: Invalid DocsInBuffer.Advanced.ConnectionType")
            End Select
        Else
            ' On this path the IP is copied even in serial mode. The signing functions check PROXY
            ' first and then the port, so the IP is used for TCP only when the port is empty or
            ' "COM0".
            If My.Settings.rdSerial = True Then
                ESDPORT = My.Settings.txtComPort
            Else
                ESDPORT = ""
            End If
            If My.Settings.rdProxy = True Then
                PROXY = True
            Else
                PROXY = False
            End If
            ESDIP = My.Settings.txtIpAddress
            PROXYIP = ESDIP
        End If
        If My.Settings.chkESDDebugMode = True Then
            VB_FSL_SetDebug(1)
        Else
            VB_FSL_SetDebug(0)
        End If
        If frmMain.btnChangeLanguage.Text.ToLower = "gr" Then
            FSL_SetLanguage(1)
        Else
            FSL_SetLanguage(0)

        End If
        VB_FSL_SetProgress(0)
        VB_FSL_ErrorsUI(1)

    End Sub

    ''' <summary>
    ''' The trailing digits of the port become the port number, e.g. "COM3" gives 3 and "COM12"
    ''' gives 12. An empty port or a non-digit ending gives 0.
    ''' </summary>
    Public Function PortNumber(ByVal Port As String) As Integer
        ' The port is trimmed first so that trailing spaces do not defeat the $ anchor. For
        ' example, "COM3 " still gives 3.
        Return Val(System.Text.RegularExpressions.Regex.Match(Strings.Trim(Port), "\d+$").Value)
    End Function

    ''' <summary>
    ''' On success it returns the signature, or "" when signing was skipped. On failure it returns
    ''' the error text, which stays empty unless a message lookup filled it. SignAture receives the
    ''' signature, FullSignature the full string from CVB_FSL_InvData, and RTPATH the path returned
    ''' by the library. When DeleteFile is set, the input file is deleted after a successful non-Z
    ''' run.
    ''' </summary>
    Public Function SignDocument(ByVal file As String, ByRef SignAture As String, ByVal Z As Byte, ByVal IsAdvanced As Boolean, ByVal DocsInBuffer As frmMain.FileProperties, ByRef RTPATH As String, ByVal DeleteFile As Boolean, ByVal E_LINE As String, ByVal ALWAYS_SIGN As Boolean, ByRef FullSignature As String) As String
        Dim s As String = ""
        Dim bakp As String = ""
        Dim tmp As String = ""

        Dim bFullSignature As String = ""
        Dim ark As String = ""
        Dim j As Short

        Dim [TYPE] As Integer
        Dim VBOUT As String
        Dim tip As String
        Dim TMPPORT As String = ""
        Dim RET_FSL_SignDocument_PATH As String = ""
        Dim FSUB As String = Environment.CurrentDirectory
        Dim PREV As Integer
        Dim VBinFile As String
        Dim TMPARR() As String
        Dim EL As String
        ' For example, "COM3" gives 3. This value is used for serial and proxy selection, while
        ' TCP selection passes 0.
        PREV = PortNumber(ESDPORT)
        ' Releases any device still held before selecting a new one. Its result in j is
        ' overwritten by the select call below.
        j = CVB_FSL_ReleaseDevice()

        VBinFile = file

        ' The selection order is proxy first, then serial, then TCP. In proxy mode txtProxySn
        ' replaces the built-in serial argument when that setting is non-empty.
        If (PROXY = True) Then
            Dim srcm As String = "***********"
            If Not String.IsNullOrEmpty(My.Settings.txtProxySn) Then
                srcm = My.Settings.txtProxySn
            End If
            j = GIP_FSL_SelectDevice(srcm, 3, PROXYIP, My.Settings.txtESDFiles, PREV)
            [TYPE] = 3
            TMPPORT = PROXYIP
        Else

            ' A blank port or "COM0" falls through to TCP using ESDIP.
            If (Strings.Trim(ESDPORT) <> "" And Strings.Trim(ESDPORT) <> "COM0") Then 'serial
                j = GIP_FSL_SelectDevice("***********", 1, "", My.Settings.txtESDFiles, PREV)
                [TYPE] = 1

            Else 'TCP
                j = GIP_FSL_SelectDevice("***********", 2, ESDIP, My.Settings.txtESDFiles, 0)
                [TYPE] = 2
                TMPPORT = ESDIP
            End If

        End If
        ' After a successful select the device serial number is stored in txtAm. If reading it
        ' fails, the device is released and the function returns through lexit, with the error
        ' text only when messages are enabled.
        If j = 0 Then
            Dim amn As String = ""
            Dim mret As Short = CVB_FSL_GetSerialNo(amn)
            If mret <> 0 Then
                If My.Settings.chkESDShowMessages = True Then
                    VB_FSL_ErrorToString(mret, tmp, 100)
                End If
                s = tmp
                j = CVB_FSL_ReleaseDevice()
                Environment.CurrentDirectory = FSUB
                GoTo lexit
            End If
            My.Settings.txtAm = amn
            VBOUT = ""
            SignaturesCounter = 0
        End If
        ' This is incremented on every call, whether or not the select succeeded.
        SignaturesCounter = SignaturesCounter + 1

        If My.Settings.txtESDFilesBackup.Length > 0 Then
            FSL_SetBackup(My.Settings.txtESDFilesBackup)
        End If


        ' A select result of 6 is allowed through to the licence branch further down. Any other
        ' non-zero result releases the device and returns early.
        If j <> 0 Then
            If j <> 6 Then
                If My.Settings.chkESDShowMessages = True Then
                    VB_FSL_ErrorToString(j, tmp, 100)
                    MsgBox(tmp)
                End If
                tip = Strings.Trim(Str(j))
                j = CVB_FSL_ReleaseDevice()
                Environment.CurrentDirectory = FSUB
                s = tmp
                GoTo lexit
            End If
        End If
        ' When Z is non-zero, a Z report is issued instead of signing. bakp stays "", so the
        ' result of the Z report alone decides the outcome at lendd.
        If Z <> 0 Then
            j = CVB_FSL_IssueZreport()
        Else
            ' In the Zimbabwe market with rdOutOutputZw checked, the receipt totals are sent
            ' before signing, followed by a one-second pause.
            If frmMain.MARKET = frmMain._Markt.ZIMBABUE Then
                If frmMain.rdOutOutputZw.Checked = True Then
                    CVB_FSL_SetReceiptTotals(frmMain.SYNOLOAPODEIKSIS, frmMain.VAT_TOTAL)
                    Threading.Thread.Sleep(1000)
                End If
            End If

            bakp = ""
            If j = 0 Then
                ' Field 1 of E_LINE is compared against each entry of BLACK_LIST, and a match
                ' skips signing with an empty signature. An E_LINE without ";" has no field 1, so
                ' indexing it raises IndexOutOfRangeException.
                If Not ALWAYS_SIGN Then
                    Dim EMAIL_CUSTOMER As String = E_LINE.Split(";")(1)
                    For Each AfmEl As String In frmMain.BLACK_LIST
                        If EMAIL_CUSTOMER = AfmEl Then
                            MessageBox.Show("Η σήμανση δεν θα πραγματοποιηθεί." & vbCrLf & "Το Α.Φ.Μ. ''" & EMAIL_CUSTOMER & "'' το έχετε προσθέσει στη λίστα" & vbCrLf & "των μη έγκυρων Α.Φ.Μ.", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            bakp = ""
                            GoTo lendd
                        End If
                    Next
                End If

                ' The path argument is the literal "", so RTPATH stays empty on this branch.
                j = RET_FSL_SignDocument(VBinFile, bakp, "")
                If j <> 0 Then bakp = ""

                If j <> 0 Then
                    VB_FSL_ErrorToString(j, tmp, 100)
                    MessageBox.Show(tmp, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bakp = ""
                    ' For a return of 4, a second dialog lists the maximum field lengths and the
                    ' format rules of the stream line.
                    If j = 4 Then
                        Dim Msg As String
                        Msg = "Παρακαλώ ελέξτε την εγκυρότητα της γραμμής stream." & vbCrLf
                        Msg = Msg & "Το μέγιστο μήκος των χαρακτήρων για τα πεδία είναι:" & vbCrLf & vbCrLf
                        Msg = Msg & "ΑΦΜ εκδότη, ΑΦΜ πελάτη: 12 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Αριθμός κάρτας συλλογής αποδείξεων: 19 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Κωδικός παραστατικού: 20 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Σειρά παραστατικού, ΑΑ σειράς παραστατικού: 10 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Καθαρό Α, Β, Γ, Δ, Ε: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "ΦΠΑ Α, Β, Γ, Δ: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Γενικό σύνολο παραστατικού: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Κωδικός νομίσματος: 5 χαρακτήρες" & vbCrLf & vbCrLf
                        Msg = Msg & "Διαμόρφωση γραμμής stream." & vbCrLf & vbCrLf
                        Msg = Msg & "Τα πεδία διαχωρίζονται με τον χαρακτήρα του Ελληνικού ερωτηματικού (;)" & vbCrLf
                        Msg = Msg & "Δεν υπάρχει σύμβολο διαχωρισμού χιλιάδων." & vbCrLf
                        Msg = Msg & "Τα ποσά είναι με δύο δεκαδικά ψηφία και το σύμβολο της υποδιαστολής είναι η τελεία." & vbCrLf
                        Msg = Msg & "Τα αρνητικά ποσά παριστάνονται για παράδειγμα -100.00" & vbCrLf
                        Msg = Msg & "Το μηδενικό ποσό παριστάνεται ως 0.00" & vbCrLf & vbCrLf
                        Msg = Msg & "Επιπλέον στο πεδίο του κωδικού παραστατικού (4ο πεδίο) μπορούν να προστεθούν τα πεδία του Αριθμού Απαλλαγής " & vbCrLf
                        Msg = Msg & "και του Ποσού Παρακράτησης διαχωρισμένα με τους χαρακτήρες # και $ αντίστοιχα"

                        MessageBox.Show(Msg, "Μη έγκυρη γραμμή stream", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    GoTo lendd
                End If
                ark = ""
                ' With ALWAYS_SIGN set, an empty line is replaced by 17 fields: six blanks, ten
                ' "0.00" values and a final "0". That gives exactly the indexes 0 to 16 that
                ' CVB_FSL_InvData reads.
                If ALWAYS_SIGN Then
                    If E_LINE = "" Then
                        E_LINE = " ; ; ; ; ; ;0.00;0.00;0.00;0.00;0.00;0.00;0.00;0.00;0.00;0.00;0"
                    End If
                Else
                    TMPARR = E_LINE.Split(";")
                    'INVOICE_DATE;ΑΦΜ ΕΚΔΟΤΗ;ΑΦΜ ΠΕΛΑΤΗ;ΚΩΔΙΚΟΣ ΠΕΛΑΤΗ;ΚΩΔΙΚΟΣ ΠΑΡΑΣΤΑΤΙΚΟΥ; ΣΕΙΡΑ;ΑΑ ΣΕΙΡΑΣ
                    'ΚΑΘΑΡΟ Α;ΚΑΘΑΡΟ Β;ΚΑΘΑΡΟ Γ;ΚΑΘΑΡΟ Δ;ΚΑΘΑΡΟ Ε;ΦΠΑ Α;ΦΠΑ Β;ΦΠΑ Γ;ΦΠΑ Δ;
                    'ΣΥΝΟΛΟ ΠΑΡΑΣΤΑΤΙΚΟΥ;ΚΩΔΙΚΟΣ ΝΟΜΙΣΜΑΤΟΣ
                    If frmMain.CUST = frmMain.CUSTOMER.KAR Then
                        If TMPARR.Length = 18 Then
                            Dim pEmail As String = ""
                            For l = 0 To TMPARR.Length - 1

                                If l = 3 Then

                                Else
                                    pEmail = pEmail + TMPARR(l) + ";"
                                End If
                            Next
                            E_LINE = pEmail.Remove(pEmail.Length - 1, 1)
                            TMPARR = E_LINE.Split(";")
                        End If
                    End If
                End If

                ' A line with fewer than 17 fields raises IndexOutOfRangeException here, and any
                ' fields beyond index 16 are ignored.
                TMPARR = E_LINE.Split(";")
                j = CVB_FSL_InvData(TMPARR(0), TMPARR(1), TMPARR(2), TMPARR(3), TMPARR(4), TMPARR(5), TMPARR(6), TMPARR(7), TMPARR(8), TMPARR(9), TMPARR(10), TMPARR(11), TMPARR(12), TMPARR(13), TMPARR(14), TMPARR(15), TMPARR(16), ark)
                ' FullSignature is set whether or not the call succeeded.
                FullSignature = ark
                ' When the sign call returned "NEW_VERSION", the signature becomes the trimmed
                ' text of ark before its first "-". For example, "ABC123 - XYZ" becomes "ABC123".
                If bakp = "NEW_VERSION" Then
                    bakp = ark.Split("-")(0).Trim
                End If
                ' A failure clears the signature, so j decides the outcome at lendd.
                If j <> 0 Then
                    VB_FSL_ErrorToString(j, tmp, 100)
                    MessageBox.Show(tmp, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bakp = ""
                    If j = 4 Then ''Error
                        Dim Msg As String
                        Msg = "Παρακαλώ ελέξτε την εγκυρότητα της γραμμής stream." & vbCrLf
                        Msg = Msg & "Το μέγιστο μήκος των χαρακτήρων για τα πεδία είναι:" & vbCrLf & vbCrLf
                        Msg = Msg & "ΑΦΜ εκδότη, ΑΦΜ πελάτη: 12 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Αριθμός κάρτας συλλογής αποδείξεων: 19 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Κωδικός παραστατικού: 20 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Σειρά παραστατικού, ΑΑ σειράς παραστατικού: 10 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Καθαρό Α, Β, Γ, Δ, Ε: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "ΦΠΑ Α, Β, Γ, Δ: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Γενικό σύνολο παραστατικού: 22 χαρακτήρες" & vbCrLf
                        Msg = Msg & "Κωδικός νομίσματος: 5 χαρακτήρες" & vbCrLf & vbCrLf
                        Msg = Msg & "Διαμόρφωση γραμμής stream." & vbCrLf & vbCrLf
                        Msg = Msg & "Τα πεδία διαχωρίζονται με τον χαρακτήρα του Ελληνικού ερωτηματικού (;)" & vbCrLf
                        Msg = Msg & "Δεν υπάρχει σύμβολο διαχωρισμού χιλιάδων." & vbCrLf
                        Msg = Msg & "Τα ποσά είναι με δύο δεκαδικά ψηφία και το σύμβολο της υποδιαστολής είναι η τελεία." & vbCrLf
                        Msg = Msg & "Τα αρνητικά ποσά παριστάνονται για παράδειγμα -100.00" & vbCrLf
                        Msg = Msg & "Το μηδενικό ποσό παριστάνεται ως 0.00" & vbCrLf & vbCrLf
                        Msg = Msg & "Επιπλέον στο πεδίο του κωδικού παραστατικού (4ο πεδίο) μπορούν να προστεθούν τα πεδία του Αριθμού Απαλλαγής " & vbCrLf
                        Msg = Msg & "και του Ποσού Παρακράτησης διαχωρισμένα με τους χαρακτήρες # και $ αντίστοιχα"
                        MessageBox.Show(Msg, "Μη έγκυρη γραμμή stream", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                ' Reached only when the select returned 6. The code calls
                ' frmMain.ValidLicenceBlock(False) and signs only if VALID_LICENCE is then True.
                ' Here a path variable is passed, so RTPATH can receive a path.
                If j = 6 Then
                    frmMain.ValidLicenceBlock(False)
                    If frmMain.VALID_LICENCE = True Then j = RET_FSL_SignDocument(VBinFile, bakp, RET_FSL_SignDocument_PATH)
                End If
            End If
            ' RTPATH is set on every non-Z run and stays empty unless the branch for a select
            ' result of 6 signed the file.
            RTPATH = RET_FSL_SignDocument_PATH
        End If
' This is the common exit for signing, blacklist and error paths. Any non-empty signature forces j
' to 0. The blacklist exit arrives here with j still 0, so it also takes the success branch.
lendd:
        SignAture = bakp
        ' Restores the working directory saved in FSUB at entry.
        Environment.CurrentDirectory = FSUB
        If bakp <> "" Then j = 0
        ' Only 0 and 73400320 count as success. Any other code releases the device and returns the
        ' message text, which is looked up only when messages are enabled or was filled earlier.
        If j <> 0 And j <> 73400320 Then
            If My.Settings.chkESDShowMessages = True Then
                VB_FSL_ErrorToString(j, tmp, 100)
            End If
            tip = Strings.Trim(Str(j))
            j = CVB_FSL_ReleaseDevice()
            Return tmp
        Else
            j = CVB_FSL_ReleaseDevice()
            If Z <> 0 Then
            Else
                If DeleteFile Then
                    System.IO.File.Delete(VBinFile)
                End If
            End If
            ' Waits one second after releasing the device before returning the signature.
            Threading.Thread.Sleep(1000)
            Return bakp
        End If
' Reached only by the GoTo jumps from the early failures after selection. It returns s, which
' holds the error text if one was looked up.
lexit:
        Return s
    End Function

    ''' <summary>
    ''' Variant of SignDocument without invoice data. It selects through CVB_FSL_SelectDevice, does
    ''' not release the device first, and checks the device serial against a decrypted licence
    ''' serial. A mismatch releases the device and returns "". On success it always deletes the
    ''' input file unless Z is set.
    ''' </summary>
    Public Function SignDocumentCYP(ByVal file As String, ByRef SignAture As String, ByVal Z As Byte, ByVal IsAdvanced As Boolean, ByVal DocsInBuffer As frmMain.FileProperties, ByRef RTPATH As String) As String
        Dim s As String = ""
        Dim bakp As String = ""
        Dim tmp As String = ""

        Dim bFullSignature As String = ""
        Dim ark As String = ""
        Dim j As Integer

        Dim [TYPE] As Integer
        Dim VBOUT As String
        Dim tip As String
        Dim TMPPORT As String = ""
        Dim RET_FSL_SignDocument_PATH As String = ""
        Dim FSUB As String = Environment.CurrentDirectory
        Dim PREV As Integer
        Dim VBinFile As String

        PREV = PortNumber(ESDPORT)
        VBinFile = file


        If (PROXY = True) Then
            j = CVB_FSL_SelectDevice("***********", 3, PROXYIP, My.Settings.txtESDFiles, PREV)
            [TYPE] = 3
            TMPPORT = PROXYIP
        Else


            If (Strings.Trim(ESDPORT) <> "" And Strings.Trim(ESDPORT) <> "COM0") Then 'serial

                j = CVB_FSL_SelectDevice("***********", 1, "", My.Settings.txtESDFiles, PREV)
                [TYPE] = 1

            Else 'TCP

                j = CVB_FSL_SelectDevice("***********", 2, ESDIP, My.Settings.txtESDFiles, 0)
                [TYPE] = 2
                TMPPORT = ESDIP
            End If

        End If
        ' The serial number is stored in txtAm as in SignDocument, but a failure to read it does
        ' not stop the call.
        If j = 0 Then
            Dim amn As String = ""

            Dim serialRet As Integer = CVB_FSL_GetSerialNo(amn)
            My.Settings.txtAm = amn

            Dim SRC As String = ""

            ' The licence serial comes from the document's ApplicationSn in advanced mode, and
            ' otherwise from the "dec" value read through I_REGISTRY under LocalMachine.
            If IsAdvanced = True And DocsInBuffer.Advanced.UseExtraDevice = True Then
                SRC = DocsInBuffer.Advanced.ApplicationSn
            Else
                SRC = I_REGISTRY.ReadRegKey(Microsoft.Win32.Registry.LocalMachine, "SOFTWARE\\MICDRVREG", "dec")
            End If
            ' Decryption is tried first as ElectronicInvoicing, and a result of "ERROR" is retried
            ' as Simple.
            Dim srn As String = Decrypt.TDecrypt(SRC, Decrypt.LicenseType.ElectronicInvoicing)
            If srn = "ERROR" Then
                srn = Decrypt.TDecrypt(SRC, Decrypt.LicenseType.Simple)
            End If

            ' For a serial that passes IsValidSerial, only the characters from the fourth onward
            ' are compared, and demo mode skips the check entirely. For example, "ABC12345"
            ' matches "XYZ12345". A string shorter than 3 characters makes Substring throw. Other
            ' serials must match exactly.
            If Decrypt.IsValidSerial(amn) = True Then
                If frmMain.IsDemo = True Or srn.Substring(3, srn.Length - 3) = amn.Substring(3, amn.Length - 3) Then

                Else
                    j = CVB_FSL_ReleaseDevice()

                    Return ""
                End If
            Else
                If srn <> amn Then

                    j = CVB_FSL_ReleaseDevice()

                    Return ""
                End If
            End If

            SignaturesCounter = 0
        End If
        SignaturesCounter = SignaturesCounter + 1


        If My.Settings.txtESDFilesBackup.Length > 0 Then
            FSL_SetBackup(My.Settings.txtESDFilesBackup)
        End If

        ' Unlike SignDocument, every non-zero select result, including 6, ends the call here with
        ' the error text.
        If j <> 0 Then
            If My.Settings.chkESDShowMessages = True Then
                VB_FSL_ErrorToString(j, tmp, 100)
                MsgBox(tmp)
            End If
            tip = Strings.Trim(Str(j))
            j = CVB_FSL_ReleaseDevice()
            Environment.CurrentDirectory = FSUB
            Return tmp
        Else
            If Z <> 0 Then
                j = CVB_FSL_IssueZreport()

            Else
                If frmMain.MARKET = frmMain._Markt.ZIMBABUE Then
                    If frmMain.rdOutOutputZw.Checked = True Then
                        CVB_FSL_SetReceiptTotals(frmMain.SYNOLOAPODEIKSIS, frmMain.VAT_TOTAL)
                        Threading.Thread.Sleep(1000)
                    End If

                End If
                bakp = ""
                ' The path variable is passed, so RTPATH receives whatever path the library
                ' returns.
                j = RET_FSL_SignDocument(VBinFile, bakp, RET_FSL_SignDocument_PATH)

                RTPATH = RET_FSL_SignDocument_PATH
            End If
            SignAture = bakp
            Environment.CurrentDirectory = FSUB
            If bakp <> "" Then j = 0
            ' The success rule is the same as in SignDocument: a non-empty signature, 0 or
            ' 73400320.
            If j <> 0 And j <> 73400320 Then
                If My.Settings.chkESDShowMessages = True Then
                    VB_FSL_ErrorToString(j, tmp, 100)
                End If

                tip = Strings.Trim(Str(j))
                j = CVB_FSL_ReleaseDevice()
                Return tmp
            Else
                j = CVB_FSL_ReleaseDevice()
                If Z <> 0 Then
                Else
                    ' The input file is deleted on every successful non-Z run, because this
                    ' variant has no DeleteFile flag.
                    System.IO.File.Delete(VBinFile)
                End If

                Return bakp
            End If
        End If
    End Function

End Module
