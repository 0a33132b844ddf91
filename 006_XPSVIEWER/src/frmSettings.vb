' A settings form that loads stored paths, sending options and the sender's e-mail account from
' My.Settings into its editors, checks them and writes them back. It shows its captions in Greek
' or English. Load fills the editors from My.Settings before ChangeLanguage sets the captions. The
' two radio groups decide whether sending is on (rdApostoli index above 0) and how it happens
' (rdTropos 0 for e-mail, 1 for a disk folder). Save and validation, the enabled state of the
' e-mail group and the test-mail button all read that pair of indexes. On a successful save the
' form rebuilds frmMain's database connection string, creates a Daemon with the two indexes and
' closes.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Public Class frmSettings
    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both groups are shown, so that the sending and its e-mail account can be set; the e-mail
        ' group is enabled only for sending by e-mail (EnableDisableEmailSettingsGroup).
        layEmailGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        laySentFiles.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        ' The editors are filled from the stored settings first, and only their captions are set
        ' after that.
        LoadSettings()
        ' The EditValue of frmMain.rdLanguage is passed as the Boolean SetGreek, so a True value
        ' gives the Greek captions.
        ChangeLanguage(frmMain.rdLanguage.EditValue)
    End Sub

    ''' <summary>
    ''' Only captions and radio-item descriptions change here, never any values. The item order
    ''' matters: the rest of the form treats rdApostoli item 0 as sending off and items 1 to 3 as
    ''' sending on, and rdTropos item 0 as e-mail and item 1 as disk.
    ''' </summary>
    Public Sub ChangeLanguage(ByVal SetGreek As Boolean)
        If SetGreek Then
            Me.Text = "Ρυθμίσεις"
            layDiadromes.Text = "Διαδρομές"
            laySignatures.Text = "Υπογραφές"
            layReprint.Text = "Επανεκτύπωση παραστατικών"
            layDb.Text = "Βάση δεδομένων"
            laySentFiles.Text = "Αποστολή αρχείων"
            layTropos.Text = "Τρόπος αποστολής"
            laySentTo.Text = "Διεύθυνση email (Παραλήπτη)"
            laySaveToDirectory.Text = "Διαδρομή δίσκου"
            layEmailGroup.Text = "Στοιχεία λογαρισμού email (Αποστολέα)"
            layEmail.Text = "Διεύθυνση email"
            layUsername.Text = "Ψευδώνυμο"
            layCode.Text = "Κωδικός"
            laySmtp.Text = "Διεύθυνση Smtp"
            btnTest.Text = "Αποστολή δοκιμαστικού email"
            btnSave.Text = "Αποθήκευση ρυθμίσεων"

            With rdApostoli.Properties.Items
                .Item(0).Description = "Απενεργοποίηση αποστολής"
                .Item(1).Description = "Αποστολή παραστατικών τη στιγμή της δημιουργίας"
                .Item(2).Description = "Αποστολή παραστατικών στο τέλος της ημέρας"
                .Item(3).Description = "Αποστολή παραστατικών με την εκκίνηση της εφαρμογής"
            End With

            'Radio group 2
            With rdTropos.Properties.Items
                .Item(0).Description = "Αποστολή με Email"
                .Item(1).Description = "Αποθήκευση σε διαδρομή δίσκου"
            End With
        Else
            Me.Text = "Settings" ' "Ρυθμίσεις"
            layDiadromes.Text = "Paths" ' "Διαδρομές"
            laySignatures.Text = "Signatures dir." ' "Υπογραφές"
            layReprint.Text = "Reprint dir." ' "Επανεκτύπωση παραστατικών"
            layDb.Text = "Database dir." ' "Βάση δεδομένων"
            laySentFiles.Text = "Send file settings" ' "Αποστολή αρχείων"
            layTropos.Text = "Way" ' "Τρόπος αποστολής"
            laySentTo.Text = "Recipient email address" ' "Διεύθυνση email"
            laySaveToDirectory.Text = "Path" ' "Διαδρομή δίσκου"
            layEmailGroup.Text = "Email address settings (Sender)" '  "Στοιχεία λογαρισμού email"
            layEmail.Text = "Email address" ' "Διεύθυνση email"
            layUsername.Text = "Username" ' "Ψευδώνυμο"
            layCode.Text = "Password" ' "Κωδικός"
            laySmtp.Text = "Smtp address" ' "Διεύθυνση Smtp"
            btnTest.Text = "Send test email" ' "Αποστολή δοκιμαστικού email"
            btnSave.Text = "Save settings" ' "Αποθήκευση ρυθμίσεων"

            With rdApostoli.Properties.Items
                .Item(0).Description = "Deactivate the send feature" ' "Απενεργοποίηση αποστολής"
                .Item(1).Description = "Send invoices at create time" ' "Αποστολή παραστατικών τη στιγμή της δημιουργίας"
                .Item(2).Description = "Send invoices at day end" ' "Αποστολή παραστατικών στο τέλος της ημέρας"
                .Item(3).Description = "Send invoices on application startup" ' "Αποστολή παραστατικών με την εκκίνηση της εφαρμογής"
            End With

            'Radio group 2
            With rdTropos.Properties.Items
                .Item(0).Description = "Send via email" '"Αποστολή με Email"
                .Item(1).Description = "Store at disk" ' "Αποθήκευση σε διαδρομή δίσκου"
            End With
        End If
    End Sub

    Private Sub frmEmail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus goes to the save button once the form is visible.
        btnSave.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Each path is passed through ATs and written back to its editor, so the checks below and
        ' the stored values both see the processed text.
        txtYpografes.Text = ATs(txtYpografes.Text)
        txtDBPath.Text = ATs(txtDBPath.Text)
        txtSpoolPath.Text = ATs(txtSpoolPath.Text)
        txtSaveToDirectory.Text = ATs(txtSaveToDirectory.Text)

        ' The e-mail account fields are stored before any check, so they stay saved even when a
        ' later check fails and the form stays open.
        SaveEmailSettings()

        ' Each check focuses the failing editor, warns in the current language and stops. The
        ' first failure wins, in this order: signatures, database, reprint, recipient, disk path.
        If txtYpografes.Text.Length = 0 Then
            txtYpografes.Focus()
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διαδρομής των υπογραφών είναι υποχρεωτικό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The signatures store directory is mandatory", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If
        If txtDBPath.Text.Length = 0 Then
            txtDBPath.Focus()
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διαδρομής της βάσης δεδομένων είναι υποχρεωτικό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The database path directory is mandatory", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If
        If txtSpoolPath.Text.Length = 0 Then
            txtSpoolPath.Focus()
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διαδρομής της επανεκτύπωσης των παραστατικών δεν είναι έγκυρο", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The reprint path directory is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If
        ' The recipient is needed only when sending is on and goes by e-mail. With rdApostoli=2,
        ' rdTropos=0 and a one-character address, 1<2 holds and the save stops. With rdApostoli=0
        ' the address may stay empty.
        If txtSentTo.Text.Length < 2 And rdApostoli.SelectedIndex > 0 And rdTropos.SelectedIndex = 0 Then
            txtSentTo.Focus()
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διεύθυνσης email δεν μπορεί να είναι κενό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The email address cannot be empty", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If
        ' This is the disk counterpart. With rdApostoli=3 and rdTropos=1, an empty folder (length
        ' 0) stops the save, while the e-mail address is not checked.
        If txtSaveToDirectory.Text.Length < 2 And rdApostoli.SelectedIndex > 0 And rdTropos.SelectedIndex = 1 Then
            txtSaveToDirectory.Focus()
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διαδρομής δίσκου δεν μπορεί να είναι κενό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The path cannot be empty", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End If

        ' The paths and the sending choice are stored only after every check passes. When a
        ' check fails, their previous values stay.
        My.Settings.txtYpografes = txtYpografes.Text
        My.Settings.txtSpoolPath = txtSpoolPath.Text
        My.Settings.txtSaveToDirectory = txtSaveToDirectory.Text
        My.Settings.rdApostoliSelectedIndex = rdApostoli.SelectedIndex
        My.Settings.rdTroposSelectedIndex = rdTropos.SelectedIndex
        My.Settings.txtSentTo = txtSentTo.Text
        My.Settings.txtDBpath = txtDBPath.EditValue

        ' The connection string points Jet OLE DB at the SignDB.mdb file inside the saved database
        ' folder. With a folder of C:\Data the source becomes C:\Data\SignDB.mdb.
        frmMain.Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtDBpath & "\SignDB.mdb;"
        ' A Daemon is built from the stored sending choice and way, after they have been written
        ' above.
        Dim dmn As New Daemon(My.Settings.rdApostoliSelectedIndex, My.Settings.rdTroposSelectedIndex)

        ' The values are persisted before the form closes. Until this call the assignments above
        ' live only in memory.
        My.Settings.Save()

        Me.Close()
    End Sub

    ''' <summary>
    ''' The sender account group is usable only when sending is on (index above 0) and goes by
    ''' e-mail (index 0). Disk saving or sending off disables it, though its values stay.
    ''' </summary>
    Private Sub EnableDisableEmailSettingsGroup()
        If rdApostoli.SelectedIndex > 0 And rdTropos.SelectedIndex = 0 Then
            layEmailGroup.Enabled = True
        Else
            layEmailGroup.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Every editor is filled from My.Settings, including the e-mail account. Setting the
    ''' SelectedIndex of the two radio groups can raise their SelectedIndexChanged handlers when the
    ''' index changes.
    ''' </summary>
    Private Sub LoadSettings()
        With My.Settings
            txtAddress.Text = .txtAddress
            txtUserName.Text = .txtUserName
            txtPassword.Text = .txtPassword
            txtSmtp.Text = .txtSmtpIP
            txtDBPath.EditValue = .txtDBpath
            txtSmtpPort.EditValue = .txtSmtpPort
            txtSpoolPath.EditValue = .txtSpoolPath
            txtYpografes.EditValue = .txtYpografes
            rdApostoli.SelectedIndex = .rdApostoliSelectedIndex
            rdTropos.SelectedIndex = .rdTroposSelectedIndex
            txtSaveToDirectory.EditValue = .txtSaveToDirectory
            txtSentTo.EditValue = .txtSentTo
        End With
    End Sub

    ''' <summary>
    ''' Only the sender account fields are written here, and they are saved at once, separately from
    ''' the path settings stored by btnSave_Click.
    ''' </summary>
    Private Sub SaveEmailSettings()
        With My.Settings
            .txtAddress = txtAddress.Text
            .txtUserName = txtUserName.Text
            .txtPassword = txtPassword.Text
            .txtSmtpIP = txtSmtp.Text
            .txtSmtpPort = txtSmtpPort.Text
        End With
        ' The immediate Save makes the account data survive even when btnSave_Click then exits on
        ' a failed check.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' This one handler serves all four path editors. It tells them apart by the sender's name, so
    ''' a renamed control would fall outside the Select Case.
    ''' </summary>
    Private Sub txtStoreXPS_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtYpografes.ButtonClick, txtSpoolPath.ButtonClick, txtDBPath.ButtonClick, txtSaveToDirectory.ButtonClick
        ' Only the ellipsis button opens the folder dialog. Other button kinds do nothing.
        If e.Button.Kind = ButtonPredefines.Ellipsis Then
            ' The dialog opens at the editor's current path, so the user starts from the value
            ' already set.
            Select Case sender.name
                Case "txtYpografes"
                    folder.SelectedPath = txtYpografes.EditValue
                Case "txtSpoolPath"
                    folder.SelectedPath = txtSpoolPath.EditValue
                Case "txtDBPath"
                    folder.SelectedPath = txtDBPath.EditValue
                Case "txtSaveToDirectory"
                    folder.SelectedPath = txtSaveToDirectory.EditValue
            End Select
            Dim Zz As DialogResult = folder.ShowDialog()
            ' Cancelling the dialog leaves the editor unchanged.
            If Zz <> DialogResult.OK Then Exit Sub

            If sender.name = "txtYpografes" Then
                txtYpografes.EditValue = folder.SelectedPath
            ElseIf sender.name = "txtSpoolPath" Then
                txtSpoolPath.EditValue = folder.SelectedPath
            ElseIf sender.name = "txtSaveToDirectory" Then
                txtSaveToDirectory.EditValue = folder.SelectedPath
            Else 'txtDBPath
                If Not System.IO.File.Exists(folder.SelectedPath & "\SignDB.mdb") Then
                    If frmMain.IsGreekLanguage = True Then
                        XtraMessageBox.Show("Η διαδρομή για τη βάση δεδομένων δεν είναι έγκυρη", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        XtraMessageBox.Show("The database path is not valid", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' An invalid database folder clears the editor, so a later save stops at the
                    ' mandatory database path check.
                    txtDBPath.EditValue = ""
                Else
                    txtDBPath.EditValue = folder.SelectedPath
                End If
            End If
        End If
    End Sub

    Private Sub txtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.TextChanged, txtUserName.TextChanged, txtPassword.TextChanged, txtSmtp.TextChanged, txtSmtpPort.TextChanged
    End Sub

    Private Sub rdApostoli_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdApostoli.SelectedIndexChanged
        layTropos.Visibility = rdApostoli.SelectedIndex <= 0
        laySentTo.Visibility = Not (rdApostoli.SelectedIndex > 0 And rdTropos.SelectedIndex = 0)
        laySaveToDirectory.Visibility = Not (rdApostoli.SelectedIndex > 0 And rdTropos.SelectedIndex = 1)
        ' The enabled state of the e-mail group is updated after each change of the sending
        ' choice.
        EnableDisableEmailSettingsGroup()
    End Sub

    Private Sub rdTropos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdTropos.SelectedIndexChanged
        laySentTo.Visibility = rdTropos.SelectedIndex > 0
        laySaveToDirectory.Visibility = rdTropos.SelectedIndex = 0
        ' The way and the sending choice together decide the enabled state, so both handlers call
        ' the same method.
        EnableDisableEmailSettingsGroup()
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim ErrorStr As String = ""

        ' Here only a completely empty recipient is refused, while saving refuses anything shorter
        ' than two characters.
        If txtSentTo.Text.Length = 0 Then
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Το πεδίο της διεύθυνσης email του παραλήπτη δεν μπορεί να είναι κενό", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show("The recipient email address cannot be empty", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            txtSentTo.Focus()
            Exit Sub
        End If

        ' The test uses the values now in the editors, not the stored ones, so an account can be
        ' tried before it is saved. The subject and body are built from frmMain's caption.
        If SendEmail(txtAddress.Text, txtSentTo.Text, frmMain.Text & " Test email.", "The email was sent automatically from the " & frmMain.Text & "  application, while testing the email procedure.", txtSmtpPort.Text, txtSmtp.Text, System.Net.Mail.MailPriority.Normal, ErrorStr, Nothing) Then
            If frmMain.IsGreekLanguage Then
                XtraMessageBox.Show("Η αποστολή του δοκιμαστικού email έγινε με επιτυχία" & vbNewLine & "στη διεύθυνση " & txtSentTo.Text, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                XtraMessageBox.Show("Success sending email" & vbNewLine & "at address " & txtSentTo.Text, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            ' When SendEmail returns False, the text in ErrorStr is shown as the warning, without
            ' any language choice.
            XtraMessageBox.Show(ErrorStr, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
