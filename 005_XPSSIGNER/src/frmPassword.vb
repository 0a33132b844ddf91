''' <summary>
''' The administrator unlock: the password typed must be the one kept in the settings (txtPass);
''' then the settings of the main window are unlocked.
''' </summary>
Public Class frmPassword
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 15)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(90, 20)
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(108, 12)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(170, 20)
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(108, 44)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(198, 44)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        '
        'frmPassword
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 80)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Runs each time the dialog appears, so any earlier entry is cleared. The main window's
    ''' language button reads "EN" while Greek captions are shown, so that text chooses the language
    ''' here.
    ''' </summary>
    Private Sub frmPassword_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The captions follow the main window's language: its button offers the other one.
        Dim Greek As Boolean = (frmMain.btnChangeLanguage.Text = "EN")
        Me.Text = If(Greek, "Διαχειριστής", "Administrator")
        lblPassword.Text = If(Greek, "Κωδικός", "Password")
        btnCancel.Text = If(Greek, "Άκυρο", "Cancel")
        txtPassword.Text = ""
        txtPassword.Focus()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' btnOK has no DialogResult of its own, so the dialog closes only after a match. A wrong
        ' entry keeps it open and selects the typed text for retyping.
        If txtPassword.Text = My.Settings.txtPass Then
            frmMain.LockUnlockControls(False)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            ' Uses the same language test as the captions.
            MessageBox.Show(If(frmMain.btnChangeLanguage.Text = "EN", "Ο κωδικός δεν είναι σωστός.", "The password is not correct."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub

End Class
