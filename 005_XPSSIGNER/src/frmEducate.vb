Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' The training window of the Zimbabwe receipts: it shows the text of a receipt, and the column
''' range of what is selected in it, which a training rule (table Training) gives as "start-end".
''' Its Shared functions read the amounts of a receipt line for Training.ExportValues.
''' </summary>
Public Class frmEducate
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.lblSelection = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.HideSelection = False
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.WordWrap = False
        '
        'lblSelection
        '
        Me.lblSelection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSelection.Height = 24
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "OK"
        '
        'frmEducate
        '
        Me.AcceptButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(640, 560)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblSelection)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmEducate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Training"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The selection as "start-end" in the whole text, and its line and columns.
    ''' </summary>
    Private Sub TextBox1_Selection(sender As Object, e As EventArgs) Handles TextBox1.MouseUp, TextBox1.KeyUp
        Dim Start As Integer = TextBox1.SelectionStart
        Dim LineNo As Integer = TextBox1.GetLineFromCharIndex(Start)
        Dim Column As Integer = Start - TextBox1.GetFirstCharIndexFromLine(LineNo)
        lblSelection.Text = String.Format("{0}-{1}   ({2}: {3}, {4}-{5})", Start, Start + TextBox1.SelectionLength, If(frmMain.btnChangeLanguage.Text = "EN", "γραμμή", "line"), LineNo + 1, Column, Column + TextBox1.SelectionLength)
    End Sub

    ''' <summary>
    ''' The amount in field ValueField of a line whose fields are separated by blanks, as
    ''' {0, amount}; the rate comes from elsewhere (a VAT block).
    ''' </summary>
    Public Shared Function ExtractLineFields(ByVal Line As String, ByVal ValueField As Integer) As Double()
        Dim Fields As String() = LineFields(Line)
        Return {0, ToAmount(Fields(ValueField))}
    End Function

    ''' <summary>
    ''' The rate in field PercentField and the amount in field ValueField of a line, as
    ''' {rate, amount}. "24%" gives 24, "12,50" and "12.50" give 12.5.
    ''' </summary>
    Public Shared Function ExtractLineFields(ByVal Line As String, ByVal PercentField As Integer, ByVal ValueField As Integer) As Double()
        Dim Fields As String() = LineFields(Line)
        Return {ToAmount(Fields(PercentField)), ToAmount(Fields(ValueField))}
    End Function

    Private Shared Function LineFields(ByVal Line As String) As String()
        Return Line.Split(New Char() {" "c, vbTab(0), vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Shared Function ToAmount(ByVal Field As String) As Double
        Dim Number As String = Regex.Replace(Field, "[^0-9,.\-]", "")
        ' A comma is the decimal point when there is no dot; otherwise it groups thousands.
        If Number.Contains(".") Then Number = Number.Replace(",", "") Else Number = Number.Replace(",", ".")
        Return Double.Parse(Number, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The VAT part of a price that includes VAT: 124 at 24 gives 24.
    ''' </summary>
    Public Shared Function CalcVATGross(ByVal Price As Decimal, ByVal Vat As Decimal) As Decimal
        Return Price - Price / ((Vat / 100) + 1)
    End Function

    ''' <summary>
    ''' The VAT on a net price: 100 at 24 gives 24.
    ''' </summary>
    Public Shared Function CalcVATNet(ByVal Price As Decimal, ByVal Vat As Decimal) As Decimal
        Return (Price * Vat) / 100
    End Function

End Class
