<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrnPreview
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
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cmbZoom = New System.Windows.Forms.ComboBox()
        Me.lblMagnification = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.X1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkA3 = New System.Windows.Forms.CheckBox()
        Me.LandScapechk = New System.Windows.Forms.CheckBox()
        Me.spPage = New System.Windows.Forms.NumericUpDown()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.grpText = New System.Windows.Forms.GroupBox()
        Me.CmbFontFamily = New System.Windows.Forms.ComboBox()
        Me.spFontSize = New System.Windows.Forms.NumericUpDown()
        Me.spTop = New System.Windows.Forms.NumericUpDown()
        Me.lblMegethosKeimenou = New System.Windows.Forms.Label()
        Me.spLeft = New System.Windows.Forms.NumericUpDown()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.lblUp = New System.Windows.Forms.Label()
        Me.grpImage = New System.Windows.Forms.GroupBox()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.YY2 = New System.Windows.Forms.TextBox()
        Me.XX2 = New System.Windows.Forms.TextBox()
        Me.YY1 = New System.Windows.Forms.TextBox()
        Me.XX1 = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.spPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpText.SuspendLayout()
        CType(Me.spFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImage.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewControl1
        '
        Me.PrintPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintPreviewControl1.Location = New System.Drawing.Point(0, 0)
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        Me.PrintPreviewControl1.Size = New System.Drawing.Size(572, 600)
        Me.PrintPreviewControl1.TabIndex = 2
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(8, 302)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(106, 23)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "Ανανέωση"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(121, 302)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(106, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Αποθήκευση"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cmbZoom
        '
        Me.cmbZoom.FormattingEnabled = True
        Me.cmbZoom.Items.AddRange(New Object() {"10", "20", "30", "40", "50", "60", "70", "80", "90", "100", "110", "120", "130", "140", "150", "160", "170", "180", "190", "200"})
        Me.cmbZoom.Location = New System.Drawing.Point(73, 14)
        Me.cmbZoom.Name = "cmbZoom"
        Me.cmbZoom.Size = New System.Drawing.Size(42, 21)
        Me.cmbZoom.TabIndex = 6
        Me.cmbZoom.Text = "100"
        '
        'lblMagnification
        '
        Me.lblMagnification.AutoSize = True
        Me.lblMagnification.Location = New System.Drawing.Point(3, 17)
        Me.lblMagnification.Name = "lblMagnification"
        Me.lblMagnification.Size = New System.Drawing.Size(64, 13)
        Me.lblMagnification.TabIndex = 7
        Me.lblMagnification.Text = "Μεγέθυνση"
        Me.lblMagnification.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(7, 59)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(155, 20)
        Me.TextBox1.TabIndex = 8
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(168, 59)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(29, 20)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X1, Me.Y1, Me.X2, Me.Y2})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(235, 573)
        Me.DataGridView1.TabIndex = 1
        '
        'X1
        '
        Me.X1.HeaderText = "Left"
        Me.X1.Name = "X1"
        Me.X1.Width = 40
        '
        'Y1
        '
        Me.Y1.HeaderText = "Top"
        Me.Y1.Name = "Y1"
        Me.Y1.Width = 40
        '
        'X2
        '
        Me.X2.HeaderText = "Right"
        Me.X2.Name = "X2"
        Me.X2.Width = 40
        '
        'Y2
        '
        Me.Y2.HeaderText = "Bottom"
        Me.Y2.Name = "Y2"
        Me.Y2.Width = 45
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSize = True
        Me.GroupBox3.Controls.Add(Me.chkA3)
        Me.GroupBox3.Controls.Add(Me.LandScapechk)
        Me.GroupBox3.Controls.Add(Me.spPage)
        Me.GroupBox3.Controls.Add(Me.lblMagnification)
        Me.GroupBox3.Controls.Add(Me.lblPage)
        Me.GroupBox3.Controls.Add(Me.cmbZoom)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(219, 78)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        '
        'chkA3
        '
        Me.chkA3.AutoSize = True
        Me.chkA3.Location = New System.Drawing.Point(93, 42)
        Me.chkA3.Name = "chkA3"
        Me.chkA3.Size = New System.Drawing.Size(39, 17)
        Me.chkA3.TabIndex = 17
        Me.chkA3.Text = "A3"
        Me.chkA3.UseVisualStyleBackColor = True
        '
        'LandScapechk
        '
        Me.LandScapechk.AutoSize = True
        Me.LandScapechk.Location = New System.Drawing.Point(6, 42)
        Me.LandScapechk.Name = "LandScapechk"
        Me.LandScapechk.Size = New System.Drawing.Size(81, 17)
        Me.LandScapechk.TabIndex = 16
        Me.LandScapechk.Text = "LandScape"
        Me.LandScapechk.UseVisualStyleBackColor = True
        '
        'spPage
        '
        Me.spPage.Location = New System.Drawing.Point(164, 14)
        Me.spPage.Name = "spPage"
        Me.spPage.Size = New System.Drawing.Size(42, 20)
        Me.spPage.TabIndex = 14
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Location = New System.Drawing.Point(117, 17)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(41, 13)
        Me.lblPage.TabIndex = 15
        Me.lblPage.Text = "Σελίδα"
        Me.lblPage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpText
        '
        Me.grpText.AutoSize = True
        Me.grpText.Controls.Add(Me.CmbFontFamily)
        Me.grpText.Controls.Add(Me.spFontSize)
        Me.grpText.Controls.Add(Me.spTop)
        Me.grpText.Controls.Add(Me.lblMegethosKeimenou)
        Me.grpText.Controls.Add(Me.spLeft)
        Me.grpText.Controls.Add(Me.lblLeft)
        Me.grpText.Controls.Add(Me.lblUp)
        Me.grpText.Location = New System.Drawing.Point(8, 94)
        Me.grpText.Name = "grpText"
        Me.grpText.Size = New System.Drawing.Size(218, 112)
        Me.grpText.TabIndex = 17
        Me.grpText.TabStop = False
        Me.grpText.Text = "Κείμενο"
        '
        'CmbFontFamily
        '
        Me.CmbFontFamily.FormattingEnabled = True
        Me.CmbFontFamily.Location = New System.Drawing.Point(7, 20)
        Me.CmbFontFamily.Name = "CmbFontFamily"
        Me.CmbFontFamily.Size = New System.Drawing.Size(199, 21)
        Me.CmbFontFamily.TabIndex = 17
        '
        'spFontSize
        '
        Me.spFontSize.Location = New System.Drawing.Point(164, 45)
        Me.spFontSize.Name = "spFontSize"
        Me.spFontSize.Size = New System.Drawing.Size(42, 20)
        Me.spFontSize.TabIndex = 14
        Me.spFontSize.Value = New Decimal(New Integer() {11, 0, 0, 0})
        '
        'spTop
        '
        Me.spTop.Location = New System.Drawing.Point(164, 73)
        Me.spTop.Name = "spTop"
        Me.spTop.Size = New System.Drawing.Size(42, 20)
        Me.spTop.TabIndex = 16
        '
        'lblMegethosKeimenou
        '
        Me.lblMegethosKeimenou.AutoSize = True
        Me.lblMegethosKeimenou.Location = New System.Drawing.Point(60, 47)
        Me.lblMegethosKeimenou.Name = "lblMegethosKeimenou"
        Me.lblMegethosKeimenou.Size = New System.Drawing.Size(98, 13)
        Me.lblMegethosKeimenou.TabIndex = 9
        Me.lblMegethosKeimenou.Text = "Μέγεθος κειμένου"
        Me.lblMegethosKeimenou.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'spLeft
        '
        Me.spLeft.Location = New System.Drawing.Point(73, 73)
        Me.spLeft.Name = "spLeft"
        Me.spLeft.Size = New System.Drawing.Size(42, 20)
        Me.spLeft.TabIndex = 16
        '
        'lblLeft
        '
        Me.lblLeft.AutoSize = True
        Me.lblLeft.Location = New System.Drawing.Point(12, 75)
        Me.lblLeft.Name = "lblLeft"
        Me.lblLeft.Size = New System.Drawing.Size(55, 13)
        Me.lblLeft.TabIndex = 12
        Me.lblLeft.Text = "Αριστερά"
        Me.lblLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUp
        '
        Me.lblUp.AutoSize = True
        Me.lblUp.Location = New System.Drawing.Point(118, 75)
        Me.lblUp.Name = "lblUp"
        Me.lblUp.Size = New System.Drawing.Size(40, 13)
        Me.lblUp.TabIndex = 13
        Me.lblUp.Text = "Επάνω"
        Me.lblUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpImage
        '
        Me.grpImage.Controls.Add(Me.lblHeight)
        Me.grpImage.Controls.Add(Me.lblWidth)
        Me.grpImage.Controls.Add(Me.lblY1)
        Me.grpImage.Controls.Add(Me.lblX1)
        Me.grpImage.Controls.Add(Me.YY2)
        Me.grpImage.Controls.Add(Me.XX2)
        Me.grpImage.Controls.Add(Me.YY1)
        Me.grpImage.Controls.Add(Me.XX1)
        Me.grpImage.Controls.Add(Me.TextBox1)
        Me.grpImage.Controls.Add(Me.Button3)
        Me.grpImage.Location = New System.Drawing.Point(8, 212)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(218, 84)
        Me.grpImage.TabIndex = 3
        Me.grpImage.TabStop = False
        Me.grpImage.Text = "Εικόνα"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(163, 17)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(36, 13)
        Me.lblHeight.TabIndex = 16
        Me.lblHeight.Text = "Ύψος"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(110, 16)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(44, 13)
        Me.lblWidth.TabIndex = 15
        Me.lblWidth.Text = "Πλάτος"
        '
        'lblY1
        '
        Me.lblY1.AutoSize = True
        Me.lblY1.Location = New System.Drawing.Point(57, 17)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(20, 13)
        Me.lblY1.TabIndex = 14
        Me.lblY1.Text = "Y1"
        '
        'lblX1
        '
        Me.lblX1.AutoSize = True
        Me.lblX1.Location = New System.Drawing.Point(4, 17)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(20, 13)
        Me.lblX1.TabIndex = 3
        Me.lblX1.Text = "X1"
        '
        'YY2
        '
        Me.YY2.Location = New System.Drawing.Point(166, 33)
        Me.YY2.Name = "YY2"
        Me.YY2.Size = New System.Drawing.Size(29, 20)
        Me.YY2.TabIndex = 13
        '
        'XX2
        '
        Me.XX2.Location = New System.Drawing.Point(113, 33)
        Me.XX2.Name = "XX2"
        Me.XX2.Size = New System.Drawing.Size(29, 20)
        Me.XX2.TabIndex = 12
        '
        'YY1
        '
        Me.YY1.Location = New System.Drawing.Point(60, 33)
        Me.YY1.Name = "YY1"
        Me.YY1.Size = New System.Drawing.Size(29, 20)
        Me.YY1.TabIndex = 11
        '
        'XX1
        '
        Me.XX1.Location = New System.Drawing.Point(7, 33)
        Me.XX1.Name = "XX1"
        Me.XX1.Size = New System.Drawing.Size(29, 20)
        Me.XX1.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PrintPreviewControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(811, 600)
        Me.SplitContainer1.SplitterDistance = 235
        Me.SplitContainer1.TabIndex = 19
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.grpText)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.grpImage)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 271)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(235, 329)
        Me.Panel1.TabIndex = 19
        '
        'Splitter1
        '
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.VSplit
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(235, 10)
        Me.Splitter1.TabIndex = 19
        Me.Splitter1.TabStop = False
        '
        'PrnPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "PrnPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Προεπισκόπηση"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.spPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpText.ResumeLayout(False)
        Me.grpText.PerformLayout()
        CType(Me.spFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImage.ResumeLayout(False)
        Me.grpImage.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cmbZoom As System.Windows.Forms.ComboBox
    Friend WithEvents lblMagnification As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents X1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grpImage As System.Windows.Forms.GroupBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents YY2 As System.Windows.Forms.TextBox
    Friend WithEvents XX2 As System.Windows.Forms.TextBox
    Friend WithEvents YY1 As System.Windows.Forms.TextBox
    Friend WithEvents XX1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMegethosKeimenou As System.Windows.Forms.Label
    Friend WithEvents lblUp As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents spPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents spLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents spTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents spFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpText As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents LandScapechk As System.Windows.Forms.CheckBox
    Friend WithEvents chkA3 As System.Windows.Forms.CheckBox
    Friend WithEvents CmbFontFamily As System.Windows.Forms.ComboBox
End Class
