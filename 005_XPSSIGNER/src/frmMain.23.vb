Imports System.IO
Imports System.Globalization
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "XPS pages"

    ''' <summary>
    ''' The text of the page in XDoc, line by line from the top: text runs whose OriginY lie within
    ''' half a font size of each other form a line, ordered by OriginX. Runs are joined by a space;
    ''' a MAT printer writes one run per character cell, so its runs are joined directly. MaxiY
    ''' becomes the OriginY of the lowest line, below which a roll is signed.
    ''' </summary>
    Private Function ParsePage(ByVal IsMATPrinter As Boolean) As String
        Dim Runs = (From g In XDoc.Descendants()
                    Where g.Attribute(UniStr) IsNot Nothing AndAlso g.Attribute(OriginY) IsNot Nothing AndAlso g.Attribute(OriginX) IsNot Nothing
                    Select Text = g.Attribute(UniStr).Value, X = XpsNumber(g.Attribute(OriginX).Value), Y = XpsNumber(g.Attribute(OriginY).Value),
                           Em = If(g.Attribute(FontEmSize) Is Nothing, 0, XpsNumber(g.Attribute(FontEmSize).Value))
                    Order By Y, X).ToList()

        Dim Page As New StringBuilder
        Dim Line As New List(Of Object)
        Dim LineY As Double = 0
        For Each Run In Runs
            If Line.Count > 0 AndAlso Math.Abs(Run.Y - LineY) > Math.Max(Run.Em / 2, 1) Then
                Page.Append(JoinRuns(Line, IsMATPrinter)).Append(vbCrLf)
                Line.Clear()
            End If
            If Line.Count = 0 Then LineY = Run.Y
            Line.Add(Run)
        Next
        If Line.Count > 0 Then Page.Append(JoinRuns(Line, IsMATPrinter)).Append(vbCrLf)

        If Runs.Count > 0 Then MaxiY = Runs.Max(Function(r) r.Y).ToString(CultureInfo.InvariantCulture)
        Return Page.ToString()
    End Function

    Private Function JoinRuns(ByVal Line As List(Of Object), ByVal IsMATPrinter As Boolean) As String
        Return String.Join(If(IsMATPrinter, "", " "), From r In Line Order By r.X Select CStr(r.Text))
    End Function

    ''' <summary>
    ''' A number of XPS markup, which always has a dot decimal.
    ''' </summary>
    Private Function XpsNumber(ByVal Value As String) As Double
        Return Double.Parse(Value.Replace(",", "."), CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Adds to the page relationships of the unpacked package the resources the signature brings:
    ''' the signature font and the QR image of every copy (QR_IMAGE_0.jpg to QR_IMAGE_Copies.jpg).
    ''' A MAT printer keeps each .rels part as a folder of .piece files; the relationships go into
    ''' the piece that already names a font, before the closing piece.
    ''' </summary>
    Private Sub UpdateRelsFile(ByVal TargetDir As String, ByVal MatPrinter As Boolean, ByVal Copies As Integer)
        Dim Targets As New List(Of String) From {"/Documents/1/Resources/Fonts/" & ZenlavexFont}
        For i As Integer = 0 To Copies
            Targets.Add("/Documents/1/Resources/Images/QR_IMAGE_" & i & ".jpg")
        Next
        Const RequiredResource As String = "http://schemas.microsoft.com/xps/2005/06/required-resource"
        If Not Directory.Exists(TargetDir) Then Exit Sub

        If MatPrinter Then
            For Each RelsPart As DirectoryInfo In New DirectoryInfo(TargetDir).GetDirectories()
                For Each Piece As FileInfo In RelsPart.GetFiles("*.piece")
                    Dim Content As String = I_FILE.ReadFile(Piece.FullName, 1253)
                    If Content.ToLower.Contains("odttf") And Not Content.StartsWith("</Relationships>") Then
                        For n As Integer = 0 To Targets.Count - 1
                            If Not Content.Contains(Targets(n)) Then
                                Content &= String.Format(" <Relationship Target=""{0}"" Id=""RSIG{1}"" Type=""{2}""/>", Targets(n), n, RequiredResource)
                            End If
                        Next
                        I_FILE.WriteFile(Piece.FullName, Content, 1253, True)
                        Exit For
                    End If
                Next
            Next
        Else
            For Each RelsFile As FileInfo In New DirectoryInfo(TargetDir).GetFiles("*.rels")
                Dim Rels As XDocument = XDocument.Load(RelsFile.FullName)
                Dim Ns As XNamespace = Rels.Root.Name.Namespace
                For n As Integer = 0 To Targets.Count - 1
                    If Not Rels.Root.Elements().Any(Function(r) CStr(r.Attribute("Target")) = Targets(n)) Then
                        Rels.Root.Add(New XElement(Ns + "Relationship", New XAttribute("Target", Targets(n)), New XAttribute("Id", "RSIG" & n), New XAttribute("Type", RequiredResource)))
                    End If
                Next
                Rels.Save(RelsFile.FullName)
            Next
        End If
    End Sub

    ''' <summary>
    ''' [Content_Types].xml of a MAT printer's package is a folder of .piece files: the content
    ''' types of the signature font and of the QR images go at the end of the first piece that
    ''' names a font.
    ''' </summary>
    Private Sub UpdateContent_Types(ByVal Copies As Integer)
        Dim TypesPart As New DirectoryInfo(My.Settings.txtReadFromDir & SiDoc & "\[Content_Types].xml")
        If Not TypesPart.Exists Then Exit Sub
        For Each Piece As FileInfo In TypesPart.GetFiles("*.piece")
            Dim Content As String = I_FILE.ReadFile(Piece.FullName, 1253)
            If Content.ToLower.Contains("odttf") Then
                I_FILE.WriteFile(Piece.FullName, Content & SignatureContentTypes(Content), 1253, True)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The same for a package with one [Content_Types].xml file, before its closing tag.
    ''' </summary>
    Private Sub UpdateContent_TypesV1(ByVal Copies As Integer)
        Dim TypesFile As String = My.Settings.txtReadFromDir & SiDoc & "\[Content_Types].xml"
        If Not File.Exists(TypesFile) Then Exit Sub
        Dim Content As String = File.ReadAllText(TypesFile)
        Dim Closing As Integer = Content.LastIndexOf("</Types>")
        If Closing = -1 Then Exit Sub
        File.WriteAllText(TypesFile, Content.Insert(Closing, SignatureContentTypes(Content)))
    End Sub

    ''' <summary>
    ''' The content type entries the signature needs and Content does not have yet.
    ''' </summary>
    Private Function SignatureContentTypes(ByVal Content As String) As String
        Dim Entries As String = ""
        If Not Content.Contains(ZenlavexFont) Then
            Entries &= String.Format("<Override PartName=""/Documents/1/Resources/Fonts/{0}"" ContentType=""application/vnd.ms-package.obfuscated-opentype""/>", ZenlavexFont)
        End If
        If Not Content.ToLower.Contains("extension=""jpg""") Then
            Entries &= "<Default Extension=""jpg"" ContentType=""image/jpeg""/>"
        End If
        Return Entries
    End Function

    ''' <summary>
    ''' The signature as page content: an XPS Glyphs element in the signature font, or, for EMF and
    ''' PDF documents, the text line itself. Ypos is in the units of the place it goes: the roll's
    ''' last Canvas (whose RenderTransform scales it) or the page. Xposition is the set X position.
    ''' </summary>
    Private Function CreateSignGlyph(ByVal UnicodeString As String, ByVal Ypos As Object, ByVal Rollo As Boolean, ByVal Xposition As Double, Optional ByVal IsEMF As Boolean = False, Optional ByVal FILE_EXT_LOCAL As String = "") As String
        If IsEMF Or FILE_EXT_LOCAL = PDF_EXT Then Return UnicodeString & vbCrLf

        Dim Scale As Double = If(Rollo, CanvasScale(), 1)
        Dim Y As Double = If(TypeOf Ypos Is String, XpsNumber(CStr(Ypos)), CDbl(Ypos))
        Dim Style As String = "None"
        If chkBold.Checked And chkItalic.Checked Then
            Style = "BoldItalicSimulation"
        ElseIf chkBold.Checked Then
            Style = "BoldSimulation"
        ElseIf chkItalic.Checked Then
            Style = "ItalicSimulation"
        End If
        Dim Text As String = UnicodeString.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
        If Text.StartsWith("{") Then Text = "{}" & Text

        Return String.Format(CultureInfo.InvariantCulture,
                             "<Glyphs Fill=""#ff000000"" FontUri=""/Documents/1/Resources/Fonts/{0}"" FontRenderingEmSize=""{1:0.###}"" StyleSimulations=""{2}"" OriginX=""{3:0.###}"" OriginY=""{4:0.###}"" UnicodeString=""{5}"" />",
                             ZenlavexFont, Val(DefEmSize) * 0.035 / Scale, Style, (Xposition * 2 + 20) / Scale, Y, Text)
    End Function

    ''' <summary>
    ''' The scale of the last Canvas of the page (the first value of its RenderTransform), 1 when
    ''' the page has none.
    ''' </summary>
    Private Function CanvasScale() As Double
        Dim Canvas = (From c In XDoc.Descendants() Where c.Name.LocalName = "Canvas" AndAlso c.Attribute(RenderTransform) IsNot Nothing).LastOrDefault()
        If Canvas Is Nothing Then Return 1
        Dim Scale As Double = XpsNumber(Canvas.Attribute(RenderTransform).Value.Split(","c)(0))
        Return If(Scale = 0, 1, Scale)
    End Function

    ''' <summary>
    ''' The OriginY of a line counted from the bottom of the page, FontHeigh units a line.
    ''' </summary>
    Private Function Yposition(ByVal GrammesApoTelos As Object) As Object
        If XDoc IsNot Nothing Then ReadPageSize()
        Return (PageHeight - CDbl(GrammesApoTelos) * FontHeigh).ToString(CultureInfo.InvariantCulture)
    End Function

#End Region

#Region "EMF"

    ''' <summary>
    ''' Reads an EMF spool file with EMF.EMF: the text of each page it raises for signing goes into
    ''' ListofOutputs (one entry for the whole document when signing the document, else one a page)
    ''' and the page into PrintSignedDataPositionArray. Pages left out by the keyword (9999) are
    ''' skipped. Message gets the whole text.
    ''' </summary>
    Private Function GetEMFData(ByVal FileName As String, ByRef Message As String) As String
        AddHandler emem.DataForSign, AddressOf EMFData
        Try
            emem.ProcessSPL(FileName, cmbEMFCapturePrinter.Text, v_ForwardPrinter, False)
        Finally
            RemoveHandler emem.DataForSign, AddressOf EMFData
        End Try
        Message = EMFDataString
        Return EMFDataString
    End Function

    Private Sub EMFData(ByVal Data As String, ByVal Pos As Integer)
        If Pos = 9999 Then Exit Sub
        EMFDataString &= Data
        If S_Method = SignMethod.SignDocument And ListofOutputs.Count > 0 Then
            ListofOutputs(0) &= Data
        Else
            ListofOutputs.Add(Data)
        End If
        If Not PrintSignedDataPositionArray.Contains(Pos) Then PrintSignedDataPositionArray.Add(Pos)
    End Sub

#End Region

End Class
