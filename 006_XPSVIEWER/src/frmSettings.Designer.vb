Imports DevExpress.XtraEditors.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnTest = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSaveToDirectory = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtSentTo = New DevExpress.XtraEditors.TextEdit()
        Me.rdTropos = New DevExpress.XtraEditors.RadioGroup()
        Me.rdApostoli = New DevExpress.XtraEditors.RadioGroup()
        Me.txtYpografes = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtSpoolPath = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtDBPath = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtAddress = New DevExpress.XtraEditors.TextEdit()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.txtUserName = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtSmtpPort = New DevExpress.XtraEditors.TextEdit()
        Me.txtSmtp = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layDiadromes = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layReprint = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layDb = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySignatures = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.laySentFiles = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layApostoli = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layTropos = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySentTo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySaveToDirectory = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layEmailGroup = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layEmail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layUsername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySmtp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layPort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.folder = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtSaveToDirectory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSentTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdTropos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdApostoli.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYpografes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSpoolPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDBPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSmtpPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSmtp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layDiadromes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layReprint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layDb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySignatures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySentFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layApostoli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layTropos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySentTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySaveToDirectory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layEmailGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySmtp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btnTest)
        Me.LayoutControl1.Controls.Add(Me.txtSaveToDirectory)
        Me.LayoutControl1.Controls.Add(Me.txtSentTo)
        Me.LayoutControl1.Controls.Add(Me.rdTropos)
        Me.LayoutControl1.Controls.Add(Me.rdApostoli)
        Me.LayoutControl1.Controls.Add(Me.txtYpografes)
        Me.LayoutControl1.Controls.Add(Me.txtSpoolPath)
        Me.LayoutControl1.Controls.Add(Me.txtDBPath)
        Me.LayoutControl1.Controls.Add(Me.txtAddress)
        Me.LayoutControl1.Controls.Add(Me.btnSave)
        Me.LayoutControl1.Controls.Add(Me.txtUserName)
        Me.LayoutControl1.Controls.Add(Me.txtPassword)
        Me.LayoutControl1.Controls.Add(Me.txtSmtpPort)
        Me.LayoutControl1.Controls.Add(Me.txtSmtp)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(715, 409)
        Me.LayoutControl1.TabIndex = 5
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(371, 183)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(329, 22)
        Me.btnTest.StyleController = Me.LayoutControl1
        Me.btnTest.TabIndex = 10
        Me.btnTest.Text = "Αποστολή δοκιμαστικού email"
        '
        'txtSaveToDirectory
        '
        Me.txtSaveToDirectory.Location = New System.Drawing.Point(161, 329)
        Me.txtSaveToDirectory.Name = "txtSaveToDirectory"
        Me.txtSaveToDirectory.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtSaveToDirectory.Properties.Appearance.Options.UseBackColor = True
        Me.txtSaveToDirectory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSaveToDirectory.Properties.ReadOnly = True
        Me.txtSaveToDirectory.Size = New System.Drawing.Size(184, 20)
        Me.txtSaveToDirectory.StyleController = Me.LayoutControl1
        Me.txtSaveToDirectory.TabIndex = 9
        '
        'txtSentTo
        '
        Me.txtSentTo.Location = New System.Drawing.Point(161, 299)
        Me.txtSentTo.Name = "txtSentTo"
        Me.txtSentTo.Size = New System.Drawing.Size(184, 20)
        Me.txtSentTo.StyleController = Me.LayoutControl1
        Me.txtSentTo.TabIndex = 8
        '
        'rdTropos
        '
        Me.rdTropos.Location = New System.Drawing.Point(161, 246)
        Me.rdTropos.Name = "rdTropos"
        Me.rdTropos.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Αποστολή με Email"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Αποθήκευση σε διαδρομή δίσκου")})
        Me.rdTropos.Size = New System.Drawing.Size(184, 43)
        Me.rdTropos.StyleController = Me.LayoutControl1
        Me.rdTropos.TabIndex = 7
        '
        'rdApostoli
        '
        Me.rdApostoli.EditValue = 0
        Me.rdApostoli.Location = New System.Drawing.Point(15, 157)
        Me.rdApostoli.Name = "rdApostoli"
        Me.rdApostoli.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Απενεργοποίηση αποστολής"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Αποστολή παραστατικών τη στιγμή της δημιουργίας", False), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Αποστολή παραστατικών στο τέλος της ημέρας"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Αποστολή παραστατικών με την εκκίνηση της εφαρμογής", False)})
        Me.rdApostoli.Size = New System.Drawing.Size(330, 79)
        Me.rdApostoli.StyleController = Me.LayoutControl1
        Me.rdApostoli.TabIndex = 6
        '
        'txtYpografes
        '
        Me.txtYpografes.Location = New System.Drawing.Point(161, 33)
        Me.txtYpografes.Name = "txtYpografes"
        Me.txtYpografes.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtYpografes.Properties.Appearance.Options.UseBackColor = True
        Me.txtYpografes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtYpografes.Properties.ReadOnly = True
        Me.txtYpografes.Size = New System.Drawing.Size(184, 20)
        Me.txtYpografes.StyleController = Me.LayoutControl1
        Me.txtYpografes.TabIndex = 5
        '
        'txtSpoolPath
        '
        Me.txtSpoolPath.Location = New System.Drawing.Point(161, 63)
        Me.txtSpoolPath.Name = "txtSpoolPath"
        Me.txtSpoolPath.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtSpoolPath.Properties.Appearance.Options.UseBackColor = True
        Me.txtSpoolPath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtSpoolPath.Properties.ReadOnly = True
        Me.txtSpoolPath.Size = New System.Drawing.Size(184, 20)
        Me.txtSpoolPath.StyleController = Me.LayoutControl1
        Me.txtSpoolPath.TabIndex = 0
        '
        'txtDBPath
        '
        Me.txtDBPath.Location = New System.Drawing.Point(161, 93)
        Me.txtDBPath.Name = "txtDBPath"
        Me.txtDBPath.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtDBPath.Properties.Appearance.Options.UseBackColor = True
        Me.txtDBPath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtDBPath.Properties.ReadOnly = True
        Me.txtDBPath.Size = New System.Drawing.Size(184, 20)
        Me.txtDBPath.StyleController = Me.LayoutControl1
        Me.txtDBPath.TabIndex = 0
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(517, 33)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(183, 20)
        Me.txtAddress.StyleController = Me.LayoutControl1
        Me.txtAddress.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(494, 380)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(214, 22)
        Me.btnSave.StyleController = Me.LayoutControl1
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Αποθήκευση ρυθμίσεων"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(517, 63)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(183, 20)
        Me.txtUserName.StyleController = Me.LayoutControl1
        Me.txtUserName.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(517, 93)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(183, 20)
        Me.txtPassword.StyleController = Me.LayoutControl1
        Me.txtPassword.TabIndex = 1
        '
        'txtSmtpPort
        '
        Me.txtSmtpPort.EditValue = "25"
        Me.txtSmtpPort.Location = New System.Drawing.Point(517, 153)
        Me.txtSmtpPort.Name = "txtSmtpPort"
        Me.txtSmtpPort.Size = New System.Drawing.Size(183, 20)
        Me.txtSmtpPort.StyleController = Me.LayoutControl1
        Me.txtSmtpPort.TabIndex = 0
        '
        'txtSmtp
        '
        Me.txtSmtp.EditValue = ""
        Me.txtSmtp.Location = New System.Drawing.Point(517, 123)
        Me.txtSmtp.Name = "txtSmtp"
        Me.txtSmtp.Size = New System.Drawing.Size(183, 20)
        Me.txtSmtp.StyleController = Me.LayoutControl1
        Me.txtSmtp.TabIndex = 0
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layDiadromes, Me.LayoutControlItem9, Me.EmptySpaceItem2, Me.laySentFiles, Me.layEmailGroup, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(715, 409)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'layDiadromes
        '
        Me.layDiadromes.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.layDiadromes.AppearanceGroup.Options.UseFont = True
        Me.layDiadromes.CustomizationFormText = "Επανεκτύπωση παραστατικών"
        Me.layDiadromes.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layReprint, Me.layDb, Me.laySignatures})
        Me.layDiadromes.Location = New System.Drawing.Point(0, 0)
        Me.layDiadromes.Name = "layDiadromes"
        Me.layDiadromes.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layDiadromes.Size = New System.Drawing.Size(356, 124)
        Me.layDiadromes.Text = "Διαδρομές"
        '
        'layReprint
        '
        Me.layReprint.Control = Me.txtSpoolPath
        Me.layReprint.CustomizationFormText = "Διαδρομή"
        Me.layReprint.Location = New System.Drawing.Point(0, 30)
        Me.layReprint.Name = "layReprint"
        Me.layReprint.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layReprint.Size = New System.Drawing.Size(340, 30)
        Me.layReprint.Text = "Επανεκτύπωση παραστατικών"
        Me.layReprint.TextSize = New System.Drawing.Size(143, 13)
        '
        'layDb
        '
        Me.layDb.Control = Me.txtDBPath
        Me.layDb.CustomizationFormText = "Διαδρομή"
        Me.layDb.Location = New System.Drawing.Point(0, 60)
        Me.layDb.Name = "layDb"
        Me.layDb.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layDb.Size = New System.Drawing.Size(340, 30)
        Me.layDb.Text = "Βάση δεδομένων"
        Me.layDb.TextSize = New System.Drawing.Size(143, 13)
        '
        'laySignatures
        '
        Me.laySignatures.Control = Me.txtYpografes
        Me.laySignatures.CustomizationFormText = "Υπογραφές"
        Me.laySignatures.Location = New System.Drawing.Point(0, 0)
        Me.laySignatures.Name = "laySignatures"
        Me.laySignatures.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySignatures.Size = New System.Drawing.Size(340, 30)
        Me.laySignatures.Text = "Υπογραφές"
        Me.laySignatures.TextSize = New System.Drawing.Size(143, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.btnSave
        Me.LayoutControlItem9.CustomizationFormText = "LayoutControlItem9"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(487, 373)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem9.Size = New System.Drawing.Size(224, 32)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 373)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(487, 32)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'laySentFiles
        '
        Me.laySentFiles.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.laySentFiles.AppearanceGroup.Options.UseFont = True
        Me.laySentFiles.CustomizationFormText = "Αποστολή παραστατικών"
        Me.laySentFiles.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layApostoli, Me.layTropos, Me.laySentTo, Me.laySaveToDirectory})
        Me.laySentFiles.Location = New System.Drawing.Point(0, 124)
        Me.laySentFiles.Name = "laySentFiles"
        Me.laySentFiles.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySentFiles.Size = New System.Drawing.Size(356, 236)
        Me.laySentFiles.Text = "Αποστολή αρχείων"
        '
        'layApostoli
        '
        Me.layApostoli.Control = Me.rdApostoli
        Me.layApostoli.CustomizationFormText = " "
        Me.layApostoli.Location = New System.Drawing.Point(0, 0)
        Me.layApostoli.MaxSize = New System.Drawing.Size(0, 89)
        Me.layApostoli.MinSize = New System.Drawing.Size(60, 89)
        Me.layApostoli.Name = "layApostoli"
        Me.layApostoli.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layApostoli.Size = New System.Drawing.Size(340, 89)
        Me.layApostoli.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.layApostoli.Text = " "
        Me.layApostoli.TextSize = New System.Drawing.Size(0, 0)
        Me.layApostoli.TextVisible = False
        '
        'layTropos
        '
        Me.layTropos.Control = Me.rdTropos
        Me.layTropos.CustomizationFormText = "Τρόπος αποστολής"
        Me.layTropos.Location = New System.Drawing.Point(0, 89)
        Me.layTropos.MaxSize = New System.Drawing.Size(0, 53)
        Me.layTropos.MinSize = New System.Drawing.Size(207, 53)
        Me.layTropos.Name = "layTropos"
        Me.layTropos.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layTropos.Size = New System.Drawing.Size(340, 53)
        Me.layTropos.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.layTropos.Text = "Τρόπος αποστολής"
        Me.layTropos.TextSize = New System.Drawing.Size(143, 13)
        Me.layTropos.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'laySentTo
        '
        Me.laySentTo.Control = Me.txtSentTo
        Me.laySentTo.CustomizationFormText = "Διεύθυνση email"
        Me.laySentTo.Location = New System.Drawing.Point(0, 142)
        Me.laySentTo.Name = "laySentTo"
        Me.laySentTo.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySentTo.Size = New System.Drawing.Size(340, 30)
        Me.laySentTo.Text = "Διεύθυνση email (παραλήπτη)"
        Me.laySentTo.TextSize = New System.Drawing.Size(143, 13)
        Me.laySentTo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'laySaveToDirectory
        '
        Me.laySaveToDirectory.Control = Me.txtSaveToDirectory
        Me.laySaveToDirectory.CustomizationFormText = "Διαδρομή δίσκου"
        Me.laySaveToDirectory.Location = New System.Drawing.Point(0, 172)
        Me.laySaveToDirectory.Name = "laySaveToDirectory"
        Me.laySaveToDirectory.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySaveToDirectory.Size = New System.Drawing.Size(340, 30)
        Me.laySaveToDirectory.Text = "Διαδρομή δίσκου"
        Me.laySaveToDirectory.TextSize = New System.Drawing.Size(143, 13)
        Me.laySaveToDirectory.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'layEmailGroup
        '
        Me.layEmailGroup.AppearanceGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.layEmailGroup.AppearanceGroup.Options.UseFont = True
        Me.layEmailGroup.CustomizationFormText = "Στοιχεία λογαριασμού EMAIL"
        Me.layEmailGroup.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layEmail, Me.layUsername, Me.layCode, Me.laySmtp, Me.layPort, Me.EmptySpaceItem3, Me.LayoutControlItem8})
        Me.layEmailGroup.Location = New System.Drawing.Point(356, 0)
        Me.layEmailGroup.Name = "layEmailGroup"
        Me.layEmailGroup.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layEmailGroup.Size = New System.Drawing.Size(355, 360)
        Me.layEmailGroup.Text = "Στοιχεία λογαριασμού EMAIL (Αποστολέα)"
        Me.layEmailGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'layEmail
        '
        Me.layEmail.Control = Me.txtAddress
        Me.layEmail.CustomizationFormText = "Διεύθυνση Email"
        Me.layEmail.Location = New System.Drawing.Point(0, 0)
        Me.layEmail.Name = "layEmail"
        Me.layEmail.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layEmail.Size = New System.Drawing.Size(339, 30)
        Me.layEmail.Text = "Διεύθυνση Email"
        Me.layEmail.TextSize = New System.Drawing.Size(143, 13)
        '
        'layUsername
        '
        Me.layUsername.Control = Me.txtUserName
        Me.layUsername.CustomizationFormText = "Ψευδώνυμο"
        Me.layUsername.Location = New System.Drawing.Point(0, 30)
        Me.layUsername.Name = "layUsername"
        Me.layUsername.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layUsername.Size = New System.Drawing.Size(339, 30)
        Me.layUsername.Text = "Ψευδώνυμο"
        Me.layUsername.TextSize = New System.Drawing.Size(143, 13)
        '
        'layCode
        '
        Me.layCode.Control = Me.txtPassword
        Me.layCode.CustomizationFormText = "Κωδικός"
        Me.layCode.Location = New System.Drawing.Point(0, 60)
        Me.layCode.Name = "layCode"
        Me.layCode.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layCode.Size = New System.Drawing.Size(339, 30)
        Me.layCode.Text = "Κωδικός"
        Me.layCode.TextSize = New System.Drawing.Size(143, 13)
        '
        'laySmtp
        '
        Me.laySmtp.Control = Me.txtSmtp
        Me.laySmtp.CustomizationFormText = "Διεύθυνση SMTP"
        Me.laySmtp.Location = New System.Drawing.Point(0, 90)
        Me.laySmtp.Name = "laySmtp"
        Me.laySmtp.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySmtp.Size = New System.Drawing.Size(339, 30)
        Me.laySmtp.Text = "Διεύθυνση SMTP"
        Me.laySmtp.TextSize = New System.Drawing.Size(143, 13)
        '
        'layPort
        '
        Me.layPort.Control = Me.txtSmtpPort
        Me.layPort.CustomizationFormText = "Port"
        Me.layPort.Location = New System.Drawing.Point(0, 120)
        Me.layPort.Name = "layPort"
        Me.layPort.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layPort.Size = New System.Drawing.Size(339, 30)
        Me.layPort.Text = "Port"
        Me.layPort.TextSize = New System.Drawing.Size(143, 13)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 182)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(339, 144)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.btnTest
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 150)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem8.Size = New System.Drawing.Size(339, 32)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 360)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(711, 13)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 409)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ρυθμίσεις"
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtSaveToDirectory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSentTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdTropos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdApostoli.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYpografes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSpoolPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDBPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSmtpPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSmtp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layDiadromes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layReprint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layDb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySignatures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySentFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layApostoli, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layTropos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySentTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySaveToDirectory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layEmailGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySmtp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txtAddress As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSmtp As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents folder As FolderBrowserDialog
    Friend WithEvents txtDBPath As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtSmtpPort As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSpoolPath As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents layDiadromes As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents layReprint As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layEmailGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents layEmail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layUsername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents laySmtp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layPort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layDb As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtYpografes As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents laySignatures As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents rdApostoli As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents layApostoli As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents laySentFiles As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents rdTropos As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents layTropos As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSentTo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents laySentTo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSaveToDirectory As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents laySaveToDirectory As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents btnTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
End Class
