<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRePrint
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
        Me.rdNomimi = New DevExpress.XtraEditors.RadioGroup()
        Me.lblLogo = New DevExpress.XtraEditors.LabelControl()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.lblLogoText = New DevExpress.XtraEditors.LabelControl()
        Me.txtlogo = New DevExpress.XtraEditors.TextEdit()
        CType(Me.rdNomimi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtlogo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdNomimi
        '
        Me.rdNomimi.Location = New System.Drawing.Point(12, 12)
        Me.rdNomimi.Name = "rdNomimi"
        Me.rdNomimi.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Επιλογή 1"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Επιλογή 2")})
        Me.rdNomimi.Size = New System.Drawing.Size(258, 25)
        Me.rdNomimi.TabIndex = 0
        '
        'lblLogo
        '
        Me.lblLogo.Enabled = False
        Me.lblLogo.Location = New System.Drawing.Point(12, 43)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.Size = New System.Drawing.Size(105, 13)
        Me.lblLogo.TabIndex = 2
        Me.lblLogo.Text = "Επανεκτύπωση λόγω:"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(195, 88)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "Ok"
        '
        'lblLogoText
        '
        Me.lblLogoText.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLogoText.Enabled = False
        Me.lblLogoText.Location = New System.Drawing.Point(123, 43)
        Me.lblLogoText.Name = "lblLogoText"
        Me.lblLogoText.Size = New System.Drawing.Size(147, 13)
        Me.lblLogoText.TabIndex = 2
        Me.lblLogoText.Text = "(π.χ. ΑΠΩΛΕΙΑΣ)"
        '
        'txtlogo
        '
        Me.txtlogo.Enabled = False
        Me.txtlogo.Location = New System.Drawing.Point(12, 62)
        Me.txtlogo.Name = "txtlogo"
        Me.txtlogo.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtlogo.Properties.MaxLength = 20
        Me.txtlogo.Size = New System.Drawing.Size(258, 20)
        Me.txtlogo.TabIndex = 4
        '
        'frmRePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(282, 120)
        Me.Controls.Add(Me.txtlogo)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblLogoText)
        Me.Controls.Add(Me.lblLogo)
        Me.Controls.Add(Me.rdNomimi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRePrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Επανεκτύπωση παραστατικού"
        CType(Me.rdNomimi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtlogo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rdNomimi As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblLogo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLogoText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtlogo As DevExpress.XtraEditors.TextEdit

End Class
