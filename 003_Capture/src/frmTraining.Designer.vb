<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTraining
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTraining))
        Me.txtRich = New System.Windows.Forms.RichTextBox()
        Me.txtOut = New System.Windows.Forms.TextBox()
        Me.Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuRemove = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnSkipField = New System.Windows.Forms.Button()
        Me.btnClearAll = New System.Windows.Forms.Button()
        Me.lblPos = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.chkWizzard = New System.Windows.Forms.CheckBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnVatRates = New System.Windows.Forms.Button()
        Me.btnZoomIn = New System.Windows.Forms.Button()
        Me.chkVatIncluded = New System.Windows.Forms.CheckBox()
        Me.btnZoomOut = New System.Windows.Forms.Button()
        Me.spDetailsLength = New System.Windows.Forms.NumericUpDown()
        Me.btnCheck = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblDetailsLength = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.lblLine = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lblTitlosPediou = New System.Windows.Forms.Label()
        Me.lblNextField = New System.Windows.Forms.Label()
        Me.chkFirstLine = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.spDetailsLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtRich
        '
        Me.txtRich.BackColor = System.Drawing.Color.White
        Me.txtRich.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtRich.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.txtRich.Location = New System.Drawing.Point(0, 0)
        Me.txtRich.Name = "txtRich"
        Me.txtRich.Size = New System.Drawing.Size(749, 338)
        Me.txtRich.TabIndex = 10
        Me.txtRich.Text = ""
        Me.txtRich.WordWrap = False
        Me.txtRich.ZoomFactor = 1.2!
        '
        'txtOut
        '
        Me.txtOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOut.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.txtOut.Location = New System.Drawing.Point(0, 0)
        Me.txtOut.Multiline = True
        Me.txtOut.Name = "txtOut"
        Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtOut.Size = New System.Drawing.Size(749, 116)
        Me.txtOut.TabIndex = 12
        '
        'Menu
        '
        Me.Menu.Name = "ContextMenu"
        Me.Menu.Size = New System.Drawing.Size(61, 4)
        '
        'MenuRemove
        '
        Me.MenuRemove.Name = "MenuRemove"
        Me.MenuRemove.Size = New System.Drawing.Size(61, 4)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtRich)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOut)
        Me.SplitContainer1.Size = New System.Drawing.Size(749, 458)
        Me.SplitContainer1.SplitterDistance = 338
        Me.SplitContainer1.TabIndex = 13
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSkipField)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnClearAll)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblPos)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnPrevious)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkWizzard)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnNext)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnVatRates)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnZoomIn)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkVatIncluded)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnZoomOut)
        Me.SplitContainer2.Panel1.Controls.Add(Me.spDetailsLength)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnCheck)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSave)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblDetailsLength)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ShapeContainer1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblTitlosPediou)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblNextField)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chkFirstLine)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Size = New System.Drawing.Size(749, 562)
        Me.SplitContainer2.SplitterDistance = 100
        Me.SplitContainer2.TabIndex = 14
        '
        'btnSkipField
        '
        Me.btnSkipField.Location = New System.Drawing.Point(388, 45)
        Me.btnSkipField.Name = "btnSkipField"
        Me.btnSkipField.Size = New System.Drawing.Size(155, 34)
        Me.btnSkipField.TabIndex = 22
        Me.btnSkipField.Text = "Παράβλεψη Πεδίου"
        Me.btnSkipField.UseVisualStyleBackColor = True
        '
        'btnClearAll
        '
        Me.btnClearAll.Location = New System.Drawing.Point(388, 7)
        Me.btnClearAll.Name = "btnClearAll"
        Me.btnClearAll.Size = New System.Drawing.Size(155, 34)
        Me.btnClearAll.TabIndex = 21
        Me.btnClearAll.Text = "Καθαρισμός πεδίων"
        Me.btnClearAll.UseVisualStyleBackColor = True
        '
        'lblPos
        '
        Me.lblPos.AutoSize = True
        Me.lblPos.Location = New System.Drawing.Point(320, 12)
        Me.lblPos.Name = "lblPos"
        Me.lblPos.Size = New System.Drawing.Size(13, 13)
        Me.lblPos.TabIndex = 20
        Me.lblPos.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(278, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Θέση:"
        '
        'btnPrevious
        '
        Me.btnPrevious.Enabled = False
        Me.btnPrevious.Location = New System.Drawing.Point(266, 59)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(10, 19)
        Me.btnPrevious.TabIndex = 15
        Me.btnPrevious.Text = "Προηγούμενο πεδίο"
        Me.btnPrevious.UseVisualStyleBackColor = True
        Me.btnPrevious.Visible = False
        '
        'chkWizzard
        '
        Me.chkWizzard.AutoSize = True
        Me.chkWizzard.Checked = True
        Me.chkWizzard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWizzard.Location = New System.Drawing.Point(12, 57)
        Me.chkWizzard.Name = "chkWizzard"
        Me.chkWizzard.Size = New System.Drawing.Size(164, 17)
        Me.chkWizzard.TabIndex = 16
        Me.chkWizzard.Text = "Χρήση οδηγού εκπαίδευσης"
        Me.chkWizzard.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnNext.Location = New System.Drawing.Point(250, 59)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(10, 19)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "Επόμενο πεδίο"
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Visible = False
        '
        'btnVatRates
        '
        Me.btnVatRates.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnVatRates.Location = New System.Drawing.Point(234, 59)
        Me.btnVatRates.Name = "btnVatRates"
        Me.btnVatRates.Size = New System.Drawing.Size(10, 19)
        Me.btnVatRates.TabIndex = 12
        Me.btnVatRates.Text = "Συντ. ΦΠΑ"
        Me.btnVatRates.UseVisualStyleBackColor = True
        Me.btnVatRates.Visible = False
        '
        'btnZoomIn
        '
        Me.btnZoomIn.BackColor = System.Drawing.SystemColors.Control
        Me.btnZoomIn.BackgroundImage = My.Resources.Resources.zoom_in
        Me.btnZoomIn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnZoomIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnZoomIn.Location = New System.Drawing.Point(710, 7)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(34, 34)
        Me.btnZoomIn.TabIndex = 8
        Me.btnZoomIn.UseVisualStyleBackColor = False
        '
        'chkVatIncluded
        '
        Me.chkVatIncluded.AutoSize = True
        Me.chkVatIncluded.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.chkVatIncluded.Location = New System.Drawing.Point(12, 34)
        Me.chkVatIncluded.Name = "chkVatIncluded"
        Me.chkVatIncluded.Size = New System.Drawing.Size(111, 17)
        Me.chkVatIncluded.TabIndex = 13
        Me.chkVatIncluded.Text = "Εμπεριέχεται ΦΠΑ"
        Me.chkVatIncluded.UseVisualStyleBackColor = True
        '
        'btnZoomOut
        '
        Me.btnZoomOut.BackgroundImage = My.Resources.Resources.zoom_out
        Me.btnZoomOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnZoomOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnZoomOut.Location = New System.Drawing.Point(710, 44)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(34, 34)
        Me.btnZoomOut.TabIndex = 7
        Me.btnZoomOut.UseVisualStyleBackColor = True
        '
        'spDetailsLength
        '
        Me.spDetailsLength.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.spDetailsLength.Location = New System.Drawing.Point(12, 7)
        Me.spDetailsLength.Name = "spDetailsLength"
        Me.spDetailsLength.Size = New System.Drawing.Size(41, 21)
        Me.spDetailsLength.TabIndex = 10
        '
        'btnCheck
        '
        Me.btnCheck.Enabled = False
        Me.btnCheck.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnCheck.Image = CType(resources.GetObject("btnCheck.Image"), System.Drawing.Image)
        Me.btnCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCheck.Location = New System.Drawing.Point(549, 7)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(155, 34)
        Me.btnCheck.TabIndex = 6
        Me.btnCheck.Text = "Έλεγχος"
        Me.btnCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCheck.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.btnSave.Image = My.Resources.Resources.save
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(549, 44)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(155, 34)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = "Αποθήκευση"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblDetailsLength
        '
        Me.lblDetailsLength.AutoSize = True
        Me.lblDetailsLength.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblDetailsLength.Location = New System.Drawing.Point(59, 12)
        Me.lblDetailsLength.Name = "lblDetailsLength"
        Me.lblDetailsLength.Size = New System.Drawing.Size(213, 13)
        Me.lblDetailsLength.TabIndex = 11
        Me.lblDetailsLength.Text = "Ελάχιστοι χαρακτήρες γραμμών πωλήσεων"
        Me.lblDetailsLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.lblLine})
        Me.ShapeContainer1.Size = New System.Drawing.Size(749, 100)
        Me.ShapeContainer1.TabIndex = 17
        Me.ShapeContainer1.TabStop = False
        '
        'lblLine
        '
        Me.lblLine.Name = "lblLine"
        Me.lblLine.X1 = 12
        Me.lblLine.X2 = 742
        Me.lblLine.Y1 = 81
        Me.lblLine.Y2 = 81
        '
        'lblTitlosPediou
        '
        Me.lblTitlosPediou.AutoSize = True
        Me.lblTitlosPediou.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblTitlosPediou.Location = New System.Drawing.Point(197, 82)
        Me.lblTitlosPediou.Name = "lblTitlosPediou"
        Me.lblTitlosPediou.Size = New System.Drawing.Size(461, 16)
        Me.lblTitlosPediou.TabIndex = 14
        Me.lblTitlosPediou.Text = "Για να ξεκινήσετε τη διαδικασία εκπαίδευσης επιλέξτε ""Επόμενο πεδίο"""
        Me.lblTitlosPediou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNextField
        '
        Me.lblNextField.AutoSize = True
        Me.lblNextField.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblNextField.Location = New System.Drawing.Point(12, 82)
        Me.lblNextField.Name = "lblNextField"
        Me.lblNextField.Size = New System.Drawing.Size(190, 16)
        Me.lblNextField.TabIndex = 18
        Me.lblNextField.Text = "Επόμενο πεδίο εκπαίδευσης:"
        '
        'chkFirstLine
        '
        Me.chkFirstLine.AutoSize = True
        Me.chkFirstLine.Location = New System.Drawing.Point(12, 11)
        Me.chkFirstLine.Name = "chkFirstLine"
        Me.chkFirstLine.Size = New System.Drawing.Size(257, 17)
        Me.chkFirstLine.TabIndex = 19
        Me.chkFirstLine.Text = "Εξαγωγή πληροφοριών από την πρώτη γραμμή"
        Me.chkFirstLine.UseVisualStyleBackColor = True
        Me.chkFirstLine.Visible = False
        '
        'frmTraining
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 562)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Name = "frmTraining"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "V1.1 Εκπαίδευση παραστατικού"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.spDetailsLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuRemove As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtOut As System.Windows.Forms.TextBox
    Friend WithEvents txtRich As System.Windows.Forms.RichTextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblDetailsLength As System.Windows.Forms.Label
    Friend WithEvents spDetailsLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnVatRates As System.Windows.Forms.Button
    Friend WithEvents chkVatIncluded As System.Windows.Forms.CheckBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblTitlosPediou As System.Windows.Forms.Label
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents chkWizzard As Windows.Forms.CheckBox
    Friend WithEvents ShapeContainer1 As PowerPacks.ShapeContainer
    Friend WithEvents lblLine As PowerPacks.LineShape
    Friend WithEvents lblNextField As Label
    Friend WithEvents chkFirstLine As Windows.Forms.CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblPos As Label
    Friend WithEvents btnSkipField As Button
    Friend WithEvents btnClearAll As Button
End Class
