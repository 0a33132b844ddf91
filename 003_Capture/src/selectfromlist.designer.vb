<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectFromList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbList = New System.Windows.Forms.ComboBox()
        Me.lblChoose = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblSrtDescr = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbList
        '
        Me.cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbList.FormattingEnabled = True
        Me.cmbList.Location = New System.Drawing.Point(30, 41)
        Me.cmbList.Name = "cmbList"
        Me.cmbList.Size = New System.Drawing.Size(461, 21)
        Me.cmbList.TabIndex = 0
        '
        'lblChoose
        '
        Me.lblChoose.AutoSize = True
        Me.lblChoose.Location = New System.Drawing.Point(27, 25)
        Me.lblChoose.Name = "lblChoose"
        Me.lblChoose.Size = New System.Drawing.Size(114, 13)
        Me.lblChoose.TabIndex = 1
        Me.lblChoose.Text = "Παρακαλώ επιλέξτε..."
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(416, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Ok"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblSrtDescr
        '
        Me.lblSrtDescr.Location = New System.Drawing.Point(27, 65)
        Me.lblSrtDescr.Name = "lblSrtDescr"
        Me.lblSrtDescr.Size = New System.Drawing.Size(383, 23)
        Me.lblSrtDescr.TabIndex = 3
        '
        'SelectFromList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 117)
        Me.Controls.Add(Me.lblSrtDescr)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblChoose)
        Me.Controls.Add(Me.cmbList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectFromList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SelectFromList"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbList As System.Windows.Forms.ComboBox
    Friend WithEvents lblChoose As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblSrtDescr As System.Windows.Forms.Label
End Class
