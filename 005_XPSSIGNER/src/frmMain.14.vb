' Keeps printers.xml, the per-printer setup list beside the executable, in step with the advanced
' setup controls of the main form. AddNodeToPrintersFile turns the current control values into a
' new setup element under the configuration root, saves the file, then resets the controls through
' ClearAdvancedTextBoxes. populateCombo reads the same file together with the installed printers
' to decide which printers can be picked as forward printers. PopulatePorts fills the port lists
' without the globally used ports, and LoadPrintersToGrid binds the file's setup rows to the grid,
' so each method sees saved changes on its next load.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Security.Principal
Imports System.Windows.Forms
Imports System.Windows.Forms.CheckState
Imports System.Xml
Imports System.Xml.Linq
Imports System.ServiceProcess
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Documents
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports ClassLib.Core
Imports ClassLib
Imports ErrorLogger
Imports System.Printing
Imports L.FileSystem
Imports System.Data.SqlClient

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Function AddNodeToPrintersFile(ByVal Operation As AdvancedOperation, _
                                           ByVal CapturePrinter As String, _
                                           ByVal ForwardPrinteras As String, _
                                           ByVal OutputFile As String, _
                                           ByVal CopiesPrinting As String, _
                                           Optional ByVal CapturePort As String = "", _
                                           Optional ByVal EscapeToLaser As Boolean = False, _
                                           Optional ByVal ThiraProothisis As String = "", _
                                           Optional ByVal SpecialKeyword As String = "") As Boolean

        ' A row that RowExists reports as already present is not written, and the caller gets
        ' False. For Edit, the old node keyed by CapturePrinter is removed before the file is
        ' loaded, so the new node replaces it rather than sitting beside it.
        If RowExists(Operation, CapturePrinter, ForwardPrinteras, OutputFile, ThiraProothisis, CapturePort) = False Then
            Dim Copies As String
            If Operation = AdvancedOperation.Edit Then RemoveNodeFromPrintersFile(CapturePrinter, "CapturePrinter")
            Dim doc As XDocument = XDocument.Load(Application.StartupPath + "\printers.xml")

            Copies = txtCopiesAdvanced1.Text
            ' An empty copies box falls back to the single word for "original". The Greek word is
            ' used while the language button reads "EN", otherwise the English one. Both words are
            ' later stripped from each Description, so this default is stored as an empty
            ' description.
            If Copies = "" Then

                If btnChangeLanguage.Text = "EN" Then
                    Copies = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    Copies = "ORIGINAL"
                End If
            End If

            ' The query runs over the characters of Copies but projects NewLineRet(Copies) for
            ' each one, and FirstOrDefault keeps only the first. Copies is never empty at this
            ' point, so one result is always produced.
            Dim CopiesArr = (From cm In Copies Select Description = NewLineRet(Copies)).FirstOrDefault


            Dim XtraDevice As String = "", Port As String = "", IP As String = "", MySerial As String = "", _
                MyApplicationSerial As String = ""
            ' Only the checked connection type fills its target. Serial stores the COM port with
            ' an empty IP, while proxy and ethernet store the IP with an empty port. With the
            ' extra device unchecked, all five values stay empty strings.
            If chkUseExtraDevice.Checked = True Then

                If rdSerial1.Checked = True Then
                    XtraDevice = rdSerial1.Text
                    Port = cmbComPort1.Text
                    IP = ""
                ElseIf rdProxy1.Checked = True Then
                    XtraDevice = rdProxy1.Text
                    Port = ""
                    IP = txtIpAddress1.Text
                ElseIf rdEthernet1.Checked = True Then
                    XtraDevice = rdEthernet1.Text
                    Port = ""
                    IP = txtIpAddress1.Text

                End If

                MySerial = txtSerialDevice1.Text
                MyApplicationSerial = txtSerialNumber1.Text

            End If

            Dim newNode As XElement = New XElement("setup", _
        New XComment(" Printers "), _
        New XElement("CapturePrinter", CapturePrinter), _
        New XElement("ForwardPrinter", ForwardPrinteras), _
        New XElement("OutputFile", OutputFile), _
        New XComment(" Description of copies "), _
        New XElement("Copies", CopiesArr.Description.Select(Function(c) (New XElement("Description", c.Replace(Environment.NewLine, "").Trim(vbLf).Replace("ΠΡΩΤΟΤΥΠΟ", "").Replace("ORIGINAL", ""))))), _
        New XComment(" Line Settings "), _
        New XElement("SignatureLines", Me.cmbSignLinesCust1.Text), _
        New XComment(" Graphic Settings "), _
        New XElement("SignSize", Me.spSignSizeCust1.Value), _
        New XElement("SignPosition", Me.spSignPositionCust1Y.Value), _
             New XElement("SignPositionX", Me.spSignPositionCust1X.Value), _
        New XComment(" Raw Settings "), _
        New XElement("CapturePort", CapturePort), _
        New XElement("ForwardPort", ThiraProothisis), _
         New XElement("EscapeToLaser", EscapeToLaser), _
        New XElement("CondensedMode", Me.cmbCondensedCust1.Text), _
        New XElement("RawPosition", Me.spRawSizePositionCust1.Value), _
        New XComment(" Paper Kind"), _
        New XElement("PaperKindA4", Me.rdA4Cust1.Checked), _
        New XElement("PaperChemical", Me.chkXimiko1.Checked), _
        New XComment(" Key "), _
        New XElement("PrivateKey", "NULL"), _
        New XComment(" Sign Postition Offset "), _
        New XElement("XPosOffset", Me.spRolloOffsetAdvancedX.Value), _
    New XElement("YPosOffset", Me.spRolloOffsetAdvancedY.Value), _
        New XComment(" Extra device settings "), _
        New XElement("UseExtraDevice", chkUseExtraDevice.Checked), _
        New XElement("ConnectionType", XtraDevice), _
        New XElement("Port", Port), _
        New XElement("IpAddress", IP), _
        New XElement("DeviceSn", MySerial), _
        New XElement("ApplicationSn", MyApplicationSerial), _
        New XComment(" Xtra Keyword settings "), _
        New XElement("SpecialKeyword", SpecialKeyword), _
        New XComment(" Printing"), _
        New XElement("chkLandscape", chkLandscape1.Checked), _
       New XComment(" Printer Driver Port "), _
       New XElement("chkUsePrinterDriverPortRAW_ADV", chkUsePrinterDriverPortRAW_ADV.Checked), _
       New XElement("chkUsePrinterDriverPort_ADV", chkUsePrinterDriverPort_ADV.Checked), _
       New XElement("cmbRawEncodingADV", cmbRawEncodingADV.Text), _
        New XComment(" QR "), _
       New XElement("spQRPositionAdvancedX", spQRPositionAdvancedX.Value), _
       New XElement("spQRPositionAdvancedY", spQRPositionAdvancedY.Value))
            doc.Element("configuration").Add(newNode)

            ' New setups only: the output file is passed with the configured read directory
            ' removed. For example, a read directory of C:\In and an output file of C:\In\a.xps
            ' pass \a.xps.
            If Operation = AdvancedOperation.Add Then CheckCreateMATPrinter(CapturePrinter, OutputFile.Replace(My.Settings.txtReadFromDir, ""))

            ' Sharing runs only when both the capture port combo on the form and the saved global
            ' LPT capture setting are non-empty.
            If cmbCapturePortCust1.Text.Trim <> "" Then
                If My.Settings.cmbLPTCapture <> "" Then
                    ShareUseMATPrinter(CapturePort, CapturePrinter)
                End If


            End If

            ' The file is written only after all steps above succeed, so an exception earlier
            ' leaves printers.xml unchanged on disk.
            doc.Save(Application.StartupPath + "\printers.xml")

            ClearAdvancedTextBoxes()

            Return True


        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Resets the advanced entry controls after a save. Combo boxes go to index -1 (no selection),
    ''' paper kind goes back to A4, and all three connection radios are cleared so none is
    ''' preselected.
    ''' </summary>
    Private Sub ClearAdvancedTextBoxes()

        Me.txtFiliki1.Text = ""
        Me.cmbFwdPrinterCust1.SelectedIndex = -1

        Me.txtCopiesAdvanced1.Text = ""

        Me.rdA4Cust1.Checked = True
        Me.chkXimiko1.Checked = False

        Me.rdSerial1.Checked = False
        Me.rdProxy1.Checked = False
        Me.rdEthernet1.Checked = False
        Me.cmbComPort1.SelectedIndex = -1
        Me.txtIpAddress1.Text = ""
        Me.txtSerialDevice1.Text = ""
        Me.txtSerialNumber1.Text = ""

        Me.txtSpecialAdvanced1.Text = ""


        Me.spSignPositionCust1X.Value = 0
        Me.cmbRawEncodingADV.SelectedIndex = -1

        Me.chkUsePrinterDriverPortRAW_ADV.Checked = False
        Me.chkUsePrinterDriverPort_ADV.Checked = False

        Me.spQRPositionAdvancedX.Value = 0
        Me.spQRPositionAdvancedY.Value = 0

    End Sub
    Private Sub populateCombo()

        ' ComboList is rebuilt from scratch on each call. It ends up holding only installed
        ' printers that already appear in a setup as a capture printer or start with "MAT Tech",
        ' and that matched a forward printer.
        ComboList = New List(Of Priters)

        Me.cmbFwdPrinterCust1.Items.Clear()

        ' The file is loaded once here, and every loop pass filters this same in-memory tree.
        ' Every setup must carry each element read below, because a missing one makes its Value
        ' access fail.
        Dim Sort = From str In XElement.Load(Application.StartupPath + "\printers.xml").Elements("setup") Select str


        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1

            Dim NewItem As New Priters

            NewItem.CapturePrinter = (System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i))


            ' The match is by substring, not equality. An installed printer named "HP" matches a
            ' stored forward printer "HP LaserJet", and only the first match is copied into
            ' NewItem.
            Dim Query = From s In Sort.Where(Function(c) c.Element("ForwardPrinter").Value.IndexOf(NewItem.CapturePrinter) > -1) _
                                     Select ForwardPrinter = s.Element("ForwardPrinter").Value, OutputFile = s.Element("OutputFile").Value, CapturePort = s.Element("CapturePort").Value, EscapeToLaser = s.Element("EscapeToLaser").Value, ForwardPort = s.Element("ForwardPort").Value, UseExtraDevice = s.Element("UseExtraDevice").Value, ConnectionType = s.Element("ConnectionType").Value, Port = s.Element("Port").Value, IpAddress = s.Element("IpAddress").Value, DeviceSn = s.Element("DeviceSn").Value, ApplicationSn = s.Element("ApplicationSn").Value, SpecialKeyword = s.Element("SpecialKeyword").Value, SignPositionX = s.Element("SignPositionX").Value, SignPositionY = s.Element("SignPosition").Value, chkLandscape = s.Element("chkLandscape").Value, cmbRawEncodingADV = s.Element("cmbRawEncodingADV").Value

            If Query.Count > 0 Then
                NewItem.ForwardPrinter = Query.ToList(0).ForwardPrinter
                NewItem.OutputFile = Query.ToList(0).OutputFile
                NewItem.CapturePort = Query.ToList(0).CapturePort
                ' Stored flags are the "true"/"false" text written by AddNodeToPrintersFile, which
                ' CBool accepts. The positions are numeric spinner values, which CInt accepts.
                NewItem.EscapeToLaser = CBool(Query.ToList(0).EscapeToLaser)
                NewItem.ForwardPort = Query.ToList(0).ForwardPort
                NewItem.UseExtraDevice = CBool(Query.ToList(0).UseExtraDevice)
                NewItem.ConnectionType = Query.ToList(0).ConnectionType

                NewItem.Port = Query.ToList(0).Port
                NewItem.IpAddress = Query.ToList(0).IpAddress

                NewItem.DeviceSn = Query.ToList(0).DeviceSn
                NewItem.ApplicationSn = Query.ToList(0).ApplicationSn
                NewItem.SpecialKeyword = Query.ToList(0).SpecialKeyword

                NewItem.SignPositionX = CInt(Query.ToList(0).SignPositionX)
                NewItem.SignPositionY = CInt(Query.ToList(0).SignPositionY)
                NewItem.chkLandscape = CBool(Query.ToList(0).chkLandscape)
                NewItem.cmbRawEncodingADV = Query.ToList(0).cmbRawEncodingADV
            End If

            ' Exclude printers maped as Capture
            Dim Query2 = From s In Sort.Where(Function(c) c.Element("CapturePrinter").Value.IndexOf(NewItem.CapturePrinter) > -1) _
     Select s
            Dim Ctr1 As Integer = Query2.Count
            ' A printer is offered as a forward choice only if no setup uses it as a capture
            ' printer and its name does not start with "MAT Tech". The others are kept in
            ' ComboList, but only when a forward setup was found.
            If Ctr1 = 0 And NewItem.CapturePrinter.StartsWith("MAT Tech") = False Then
                Me.cmbFwdPrinterCust1.Items.Add(NewItem.CapturePrinter)

            Else
                If NewItem.ForwardPrinter IsNot Nothing Then ComboList.Add(NewItem)
            End If



        Next

        ' The blank first entry lets the user leave the forward printer unselected.
        Me.cmbFwdPrinterCust1.Items.Insert(0, "")
    End Sub
    Private Sub PopulatePorts()

        Dim i As Integer = 0


        Dim doc As XDocument = XDocument.Load(Application.StartupPath + "\printers.xml")

        Me.cmbCapturePortCust1.Items.Clear()
        Me.cmbFwdPortCust1.Items.Clear()

        ' Both combos are filled from the same Ports list in the same order. The removal below
        ' depends on this, because it uses one index for both lists.
        For i = 0 To Ports.Count - 1
            Me.cmbCapturePortCust1.Items.Add(Ports(i))
            Me.cmbFwdPortCust1.Items.Add(Ports(i))
        Next

        ' The port used as the global capture port is removed from both lists. The global forward
        ' port is then removed from the forward list only. With ports LPT1, LPT2, LPT3, capture
        ' LPT1 and forward LPT2, the capture list keeps LPT2 and LPT3, and the forward list keeps
        ' LPT3. Exit For stops each loop right after its removal, because removing shifts the
        ' remaining indexes past the precomputed loop bound.
        For i = 0 To Me.cmbCapturePortCust1.Items.Count - 1
            If cmbLPTCapture.Text.Trim = Me.cmbCapturePortCust1.Items.Item(i) Then
                Me.cmbCapturePortCust1.Items.Remove(Me.cmbCapturePortCust1.Items.Item(i))
                Me.cmbFwdPortCust1.Items.Remove(Me.cmbFwdPortCust1.Items.Item(i))
                Exit For
            End If
        Next

        For i = 0 To Me.cmbFwdPortCust1.Items.Count - 1
            If cmbLPTForward.Text.Trim = Me.cmbFwdPortCust1.Items.Item(i) Then

                Me.cmbFwdPortCust1.Items.Remove(Me.cmbFwdPortCust1.Items.Item(i))
                Exit For
            End If
        Next


    End Sub
    Private Sub LoadPrintersToGrid()

        Try

            ' Defaults for new entries are one signature line and the Greek text for condensed
            ' mode "not active".
            Me.cmbSignLinesCust1.Text = CStr(1)
            Me.cmbCondensedCust1.Text = "Μη ενεργό"

            Dim ds As New System.Xml.XmlDataDocument()
            Dim TextOfXml As String

            ' ReadXml infers the table layout from the file, so each setup element becomes a row
            ' of a "setup" table, and its child elements become the columns.
            ds.DataSet.ReadXml(Application.StartupPath + "\printers.xml")

            TextOfXml = ds.InnerXml
            ' An empty document skips binding, so the grid keeps its previous contents and the
            ' print list is not reloaded.
            If TextOfXml <> "" Then

                Me.gridPrinters1.DataSource = ds.DataSet

                Me.gridPrinters1.DataMember = "setup"

                Me.SwitchLangToGrid()

                For i = 0 To CInt(Me.gridPrinters1.ColumnCount - 1)
                    Me.gridPrinters1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Next

                LoadPrintersToPrintList()
            End If

            ' CapturePrinter, then DeviceSn, stay fixed on the left while the grid scrolls
            ' sideways, and OutputFile follows them. When the grid was not bound, these columns do
            ' not exist, and the inner Catch ignores the failure.
            Try
                gridPrinters1.Columns("CapturePrinter").Frozen = True
                gridPrinters1.Columns("DeviceSn").DisplayIndex = 1
                gridPrinters1.Columns("DeviceSn").Frozen = True
                gridPrinters1.Columns("OutputFile").DisplayIndex = 2


            Catch ex As Exception

            End Try

        Catch
            ' Any failure in reading or binding is reported in a message box titled with the
            ' form's caption instead of propagating.
            MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
End Class
