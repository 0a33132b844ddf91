Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Capture

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Trees and lists"

    ''' <summary>
    ''' Selects the first node, depth first, whose text is Text; Level -1 searches every level,
    ''' another value only that level. NodeFound tells whether one was found; when none is, the
    ''' selection stays where it was.
    ''' </summary>
    Friend Sub SelectByText(ByVal Text As String, ByVal Tv As TreeView, ByVal Level As Integer)
        NodeFound = False
        Dim Found As TreeNode = FindNode(Tv.Nodes, Text, Level)
        If Found IsNot Nothing Then
            NodeFound = True
            Tv.SelectedNode = Found
        End If
    End Sub

    Private Function FindNode(ByVal Nodes As TreeNodeCollection, ByVal Text As String, ByVal Level As Integer) As TreeNode
        For Each Node As TreeNode In Nodes
            If Node.Text = Text And (Level = -1 Or Node.Level = Level) Then Return Node
            Dim Found As TreeNode = FindNode(Node.Nodes, Text, Level)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The texts of every node below ParentNode (GetGrandChildren's walk); ORIGINAL is among them
    ''' only when AddPrototipo is set.
    ''' </summary>
    Friend Function GetChildren(ByVal ParentNode As TreeNode, ByVal AddPrototipo As Boolean) As List(Of String)
        Dim Children As New List(Of String)
        GetGrandChildren(ParentNode, Children, AddPrototipo)
        Return Children
    End Function

    ''' <summary>
    ''' The copy descriptions typed one a line: trimmed, without empty lines, without ORIGINAL
    ''' (every keyword gets it anyway) and each only once.
    ''' </summary>
    Friend Function FormatValidateList(ByVal Lines As String()) As List(Of String)
        Dim Descriptions As New List(Of String)
        For Each Line As String In Lines
            Dim Description As String = Line.Replace(vbCr, "").Trim()
            If Description <> "" And Description <> "ΠΡΩΤΟΤΥΠΟ" And Description <> "ORIGINAL" And Not Descriptions.Contains(Description) Then
                Descriptions.Add(Description)
            End If
        Next
        Return Descriptions
    End Function

    ''' <summary>
    ''' Puts the fixed captions of a printer tree into the language now shown: the button offers
    ''' the other language, so "EN" means Greek.
    ''' </summary>
    Private Sub ChangeTv(ByVal Tv As TreeView)
        Dim Greek As Boolean = (btnChangeLanguage.Text = "EN")
        Dim Captions As String(,) = {{"Εκτυπωτές προώθησης", "Forward printers"}, {"Λέξη κλειδί", "Keyword"}, {"ΠΡΩΤΟΤΥΠΟ", "ORIGINAL"},
                                     {"Εκτυπωτής κατάληψης", "Capture printer"}, {"Φορολογικός μηχανισμός", "Signing device"}}
        For Each Node As TreeNode In AllNodes(Tv.Nodes)
            For i As Integer = 0 To Captions.GetUpperBound(0)
                If Node.Text = Captions(i, 0) Or Node.Text = Captions(i, 1) Then
                    Node.Text = If(Greek, Captions(i, 0), Captions(i, 1))
                End If
            Next
        Next
    End Sub

    Private Function AllNodes(ByVal Nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim List As New List(Of TreeNode)
        For Each Node As TreeNode In Nodes
            List.Add(Node)
            List.AddRange(AllNodes(Node.Nodes))
        Next
        Return List
    End Function

    ''' <summary>
    ''' The copy descriptions of the printer form, one a line.
    ''' </summary>
    Private Class CopyDescriptions
        Public Description As List(Of String)
    End Class

    ''' <summary>
    ''' The lines of a multi-line text box, without empty ones.
    ''' </summary>
    Private Function NewLineRet(ByVal Text As String) As CopyDescriptions
        Return New CopyDescriptions With {.Description = Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).ToList()}
    End Function

    ''' <summary>
    ''' The copy descriptions that printers.xml keeps for a capture printer, one a line, as the
    ''' printer form shows them.
    ''' </summary>
    Private Function GetCopiesDescription(ByVal CapturePrinter As String) As String
        Dim Descriptions = From q In XElement.Load(Application.StartupPath & "\printers.xml").Elements("setup")
                           Where q.Element("CapturePrinter").Value = CapturePrinter
                           From d In q.Descendants("Description") Where d.Value <> "" Select d.Value
        Return String.Join(vbCrLf, Descriptions)
    End Function

    Private Function PrinterExistsInAdvanced(ByVal PrinterName As String, ByVal AdvancedPrinters As List(Of String)) As Boolean
        Return AdvancedPrinters.Contains(PrinterName)
    End Function

    ''' <summary>
    ''' Where the signature goes, from the paper radios: at the keyword, below the last line of a
    ''' roll, or at the set position on an A4 page.
    ''' </summary>
    Friend Function GetSigPositionEnum() As SignaturePosition
        If rdKeyword.Checked Then Return SignaturePosition.SpecialKeyword
        If rdRollo.Checked Then Return SignaturePosition.Rollo
        Return SignaturePosition.A4
    End Function

    Private Sub grpDiSTrain()
        ' Training switched off for good: the document is always signed, and the training radios
        ' stay disabled.
        If chkDisableTraining.Checked Then
            rdTraining.Checked = False
            rdTrainingNOT.Checked = True
            grpTraining.Enabled = False
        End If
    End Sub

#End Region

#Region "Text"

    ''' <summary>
    ''' Printer codes typed as decimal byte values ("27,105" or "27 105") as text of the raw
    ''' encoding, so they reach the printer as those bytes.
    ''' </summary>
    Friend Function DecimalToEscapeCommand(ByVal Codes As String) As String
        Dim Bytes As Byte() = (From Code In Regex.Split(Codes.Trim(), "[^0-9]+") Where Code <> "" Select CByte(Code)).ToArray()
        Return I_FILE.BytesToString(Bytes, If(v_RawEncoding = 0, 1253, v_RawEncoding))
    End Function

    ''' <summary>
    ''' Text in "PDF V9 Encoding" is Greek whose Windows-1253 bytes were read as Latin-1 characters.
    ''' From the UTF-16 bytes of such text, every character below 256 is taken as its 1253 byte;
    ''' other characters stay as they are.
    ''' </summary>
    Friend Function UNITEXT(ByVal Utf16 As Byte()) As String
        Dim Greek As System.Text.Encoding = System.Text.Encoding.GetEncoding(1253)
        Dim Result As New System.Text.StringBuilder
        For i As Integer = 0 To Utf16.Length - 2 Step 2
            If Utf16(i + 1) = 0 Then
                Result.Append(Greek.GetString(Utf16, i, 1))
            Else
                Result.Append(ChrW(Utf16(i) Or (CInt(Utf16(i + 1)) << 8)))
            End If
        Next
        Return Result.ToString()
    End Function

    ''' <summary>
    ''' Blanks a keyword in the text runs of a page: each occurrence in a UnicodeString becomes as
    ''' many spaces, so the run keeps its glyph count and its Indices still fit.
    ''' </summary>
    Private Function RemoveEidiki(ByVal FixedPage As String, ByVal Keyword As String) As String
        If String.IsNullOrEmpty(Keyword) Then Return FixedPage
        Dim Escaped As String = Keyword.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
        Return Regex.Replace(FixedPage, "UnicodeString=""[^""]*""", Function(m) m.Value.Replace(Escaped, New String(" "c, Keyword.Length)))
    End Function

    ''' <summary>
    ''' The check digit of a Greek VAT number (ΑΦΜ), by Capture's parser.
    ''' </summary>
    Private Function CheckAFM(ByVal AFM As String) As Boolean
        Return New Parser().CheckAFM(AFM)
    End Function

#End Region

#Region "Totals and electronic invoicing"

    ''' <summary>
    ''' Reads the totals of a receipt by the trained rule of its document type (table Training):
    ''' the rule whose type name the text holds is applied with the VAT rates of the settings.
    ''' AddToTotals adds the result to the device totals kept in the settings (Zimbabwe, after a
    ''' signature). Nothing when no rule fits.
    ''' </summary>
    Private Function Extra(ByVal Text As String, ByVal AddToTotals As Boolean) As Training
        Using Types As DataTable = I_OLE.DB_GetFromOleStr("SELECT TyposPar FROM Training")
            For Each Row As DataRow In Types.Rows
                Dim TyposPar As String = Row("TyposPar").ToString()
                If TyposPar = "" OrElse Not Text.Contains(TyposPar) Then Continue For
                Dim T As Training = Training.GetTraining(TyposPar)
                If T Is Nothing Then Continue For
                T.VatA = My.Settings.decVATAPercent.ToString(CultureInfo.CurrentCulture)
                T.VatB = My.Settings.decVATBPercent.ToString(CultureInfo.CurrentCulture)
                T.VatC = My.Settings.decVATCPercent.ToString(CultureInfo.CurrentCulture)
                T.VatD = My.Settings.decVATDPercent.ToString(CultureInfo.CurrentCulture)
                T.VatE = My.Settings.decVATEPercent.ToString(CultureInfo.CurrentCulture)
                T = Training.ExportValues(Text, T)
                If AddToTotals Then AddVATS(T.VatAAmount, T.VatBAmount, T.VatCAmount, T.VatDAmount, T.VatEAmount, T.Synolo)
                Return T
            Next
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' A page without a data line (an "image" invoice): with electronic invoicing on, Capture reads
    ''' its fields into OutputParse by the trained templates, so that ElectronicInvoicingPart2 can
    ''' file and send it. Original is set for the first pass (the original copy).
    ''' </summary>
    Private Sub ElectronicInvoicingPart1(ByVal Input As String, ByVal TrainingPath As String, ByVal FileName As String, ByVal Original As Boolean, ByVal CheckCustomerVat As Boolean)
        If Not TIMOLOGISI Then Exit Sub
        Cap = New Capture.Capture(Input, OutputParse, Locale, TrainingPath, False, SL.SuperList, My.Settings.txtSaveToDir, FileName, Original, False, CheckCustomerVat)
        DoNotUpload = Cap.DoNotUpload
    End Sub

    Private Sub StripMenuItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' The tray menu: the title shows the window, then Issue Z and Exit.
        Select Case CType(sender, ToolStripMenuItem).Text
            Case Me.Text
                ShowMe(True)
            Case "Έκδοση Ζ", "Issue Z"
                If txtSerialNumber.Text = "demo" Then RefuseZInDemo() Else IssueZ(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, btnIssueZReport)
            Case "Έξοδος", "Exit"
                ntIcon.Visible = False
                Application.Exit()
        End Select
    End Sub

#End Region

End Class
