Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The black list of customer VAT numbers (ESDC refuses to sign for them), kept one a line in
    ''' this file next to the program.
    ''' </summary>
    Public Const BlackListFile As String = "blacklist.txt"

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Not CheckDirecories() Then Exit Sub
        SaveSettings()
        ' A saved spool folder is watched from now on, as ticking Spool files would do.
        If chkSpoolFiles.Checked Then chkSpoolFiles_CheckedChanged(chkSpoolFiles, EventArgs.Empty)
        SaveList(PrintListTv1)
        SaveLoadXML.SerializeTreeView(TreeView2, Application.StartupPath & "\" & KeywordsFile)
    End Sub

    ''' <summary>
    ''' The folder buttons browse into the text box next to them.
    ''' </summary>
    Private Sub btnReadFrom_Click(sender As Object, e As EventArgs) Handles btnReadFrom.Click, btnSaveTo.Click, btnESDFiles.Click, btnESDFilesBackup.Click, btnSentTo.Click, btnSpool.Click
        Dim Box As TextBox = txtReadFromDir
        Select Case sender.Name
            Case "btnSaveTo"
                Box = txtSaveToDir
            Case "btnESDFiles"
                Box = txtESDFiles
            Case "btnESDFilesBackup"
                Box = txtESDFilesBackup
            Case "btnSentTo"
                Box = txtSentTo
            Case "btnSpool"
                Box = txtSpoolFiles
        End Select
        If fdDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Box.Text = I_STRING.AppendTailSlash(fdDialog.SelectedPath)
        End If
    End Sub

    ''' <summary>The message of both Z buttons when the application serial is "demo".</summary>
    Private Sub RefuseZInDemo()
        If btnChangeLanguage.Text = "EN" Then
            MessageBox.Show("Η εφαρμογή λειτουργεί ως demo." & Chr(13) & Chr(10) & "Η σήμανση Ζ δεν θα πραγματοποιηθεί.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("The application is in demo mode." & Chr(13) & Chr(10) & "The Z report will not be issued.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnIssueZReport_Click(sender As Object, e As EventArgs) Handles btnIssueZReport.Click
        ' As btnZAdvanced_Click for a printer's device: "demo" issues no Z report.
        If txtSerialNumber.Text = "demo" Then
            RefuseZInDemo()
            Exit Sub
        End If
        IssueZ(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, btnIssueZReport)
    End Sub

    ''' <summary>
    ''' The receipt header is changed in the device's own control window.
    ''' </summary>
    Private Sub btnChangeHeader_Click(sender As Object, e As EventArgs) Handles btnChangeHeader.Click
        Dim Result As Short = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, True, 0)
        If Result = 0 Then Result = ESDC.CVB_FSL_PopupControl()
        ESDC.CVB_FSL_ReleaseDevice()
        If Result <> 0 Then
            Dim ErrorText As String = ""
            ESDC.VB_FSL_ErrorToString(Result, ErrorText, 100)
            MessageBox.Show(ErrorText, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' As LoadSettings: escape-to-laser prints, and needs no LPT forward port.
    ''' </summary>
    Private Sub chkEscToLaser_CheckedChanged(sender As Object, e As EventArgs) Handles chkEscToLaser.CheckedChanged
        If chkEscToLaser.Checked Then chkPrintThem.Checked = True
        cmbLPTForward.Enabled = Not chkEscToLaser.Checked
        lblLPTForward.Enabled = Not chkEscToLaser.Checked
    End Sub

    Private Sub grpOperationType_Enter(sender As Object, e As EventArgs) Handles grpOperationType.Enter
    End Sub

    ''' <summary>
    ''' The main device's connection: the serial port, or the IP address (and for a proxy its
    ''' serial number), as rdSerial1_CheckedChanged for a printer's device.
    ''' </summary>
    Private Sub rdSerial_CheckedChanged(sender As Object, e As EventArgs) Handles rdSerial.CheckedChanged, rdEthernet.CheckedChanged, rdProxy.CheckedChanged
        cmbComPort.Enabled = rdSerial.Checked
        txtIpAddress.Enabled = Not rdSerial.Checked
        lblIpAddress.Enabled = Not rdSerial.Checked
        txtProxySn.Enabled = rdProxy.Checked
        lblProxySn.Enabled = rdProxy.Checked
    End Sub

    ''' <summary>
    ''' The mark of txtSerialNumber_Validating follows the typing.
    ''' </summary>
    Private Sub txtSerialNumber_TextChanged(sender As Object, e As EventArgs) Handles txtSerialNumber.TextChanged, txtSerialNumber.KeyUp, txtSerialNumber.KeyPress
        txtSerialNumber_Validating(sender, New System.ComponentModel.CancelEventArgs)
    End Sub

#Region "Black list"

    Private Sub LoadBlackList()
        BLACK_LIST.Clear()
        If File.Exists(Application.StartupPath & "\" & BlackListFile) Then
            BLACK_LIST.AddRange(File.ReadAllLines(Application.StartupPath & "\" & BlackListFile).Where(Function(L) L <> ""))
        End If
        gridCustomers.DataSource = BLACK_LIST.Select(Function(A) New With {.AFM = A}).ToList()
    End Sub

    Private Sub SaveBlackList()
        File.WriteAllLines(Application.StartupPath & "\" & BlackListFile, BLACK_LIST)
        LoadBlackList()
        txtAFM.Text = ""
    End Sub

    Private Sub btnBlackAdd_Click(sender As Object, e As EventArgs) Handles btnBlackAdd.Click
        If txtAFM.Text.Trim = "" Or BLACK_LIST.Contains(txtAFM.Text.Trim) Then Exit Sub
        BLACK_LIST.Add(txtAFM.Text.Trim)
        SaveBlackList()
    End Sub

    Private Sub btnBlackEdit_Click(sender As Object, e As EventArgs) Handles btnBlackEdit.Click
        If gridCustomers.CurrentRow Is Nothing OrElse txtAFM.Text.Trim = "" Then Exit Sub
        BLACK_LIST(gridCustomers.CurrentRow.Index) = txtAFM.Text.Trim
        SaveBlackList()
    End Sub

    Private Sub btnBlackRemove_Click(sender As Object, e As EventArgs) Handles btnBlackRemove.Click
        If gridCustomers.CurrentRow Is Nothing Then Exit Sub
        BLACK_LIST.RemoveAt(gridCustomers.CurrentRow.Index)
        SaveBlackList()
    End Sub

    Private Sub gridCustomers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridCustomers.CellClick
        If e.RowIndex >= 0 Then txtAFM.Text = BLACK_LIST(e.RowIndex)
    End Sub

#End Region

End Class
