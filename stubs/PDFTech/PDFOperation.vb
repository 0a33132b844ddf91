' Stands in for PDFTech.PDFOperation of the commercial PDFTech library: opens a PDF, counts its
' pages and writes the text of a page range to a file. Hands on to PdfPig.
Imports System.IO
Imports System.Text
Imports Pig = UglyToad.PdfPig
Imports UglyToad.PdfPig.Content

Namespace PDFTech

    Public Enum LayoutType
        ''' <summary>Keeps the columns of each line; pages are separated by a form feed.</summary>
        Layout
        ''' <summary>The same lines, with the pages of the range run together as one page.</summary>
        OnePage
    End Enum

    Public Enum EncodingType
        ''' <summary>Windows-1253.</summary>
        Greek
        ''' <summary>UTF-16 with its byte-order mark.</summary>
        Unicode
    End Enum

    Public Class PDFOperation
        Private Doc As Pig.PdfDocument

        Public Sub New(FileName As String, Password As String)
            ' Read here, so that a Windows path (C:\...\x.pdf) is found as Mono's IOMAP finds it;
            ' PdfPig's own File.Exists check does not map it.
            Doc = Pig.PdfDocument.Open(File.ReadAllBytes(FileName), New Pig.ParsingOptions With {.Password = Password})
        End Sub

        Public ReadOnly Property PagesCount As Integer
            Get
                Return Doc.NumberOfPages
            End Get
        End Property

        ''' <summary>
        ''' Writes the text of pages FromPage to ToPage (1-based) to OutputFile, one line of text per
        ''' baseline, letters placed at the column their position gives. The three flags of the
        ''' original call are not used.
        ''' </summary>
        Public Sub ExtractText(FromPage As Integer, ToPage As Integer, Layout As LayoutType, Encoding As EncodingType, Flag1 As Boolean, Flag2 As Boolean, Flag3 As Boolean, OutputFile As String)
            Dim sb As New StringBuilder
            For p As Integer = FromPage To ToPage
                If p > FromPage AndAlso Layout = LayoutType.Layout Then sb.Append(vbFormFeed)
                sb.Append(PageText(Doc.GetPage(p)))
            Next
            Dim enc As System.Text.Encoding = If(Encoding = EncodingType.Greek, System.Text.Encoding.GetEncoding(1253), System.Text.Encoding.Unicode)
            File.WriteAllText(OutputFile, sb.ToString, enc)
        End Sub

        Public Sub Close()
            Doc.Dispose()
        End Sub

        Private Shared Function PageText(Page As Page) As String
            Dim letters = Page.Letters.Where(Function(l) Not String.IsNullOrWhiteSpace(l.Value)).ToList
            If letters.Count = 0 Then Return ""
            ' The column width is the median letter advance of the page.
            Dim widths = letters.Select(Function(l) l.EndBaseLine.X - l.StartBaseLine.X).Where(Function(w) w > 0).OrderBy(Function(w) w).ToList
            Dim charW As Double = If(widths.Count > 0, widths(widths.Count \ 2), 6)
            Dim minX As Double = letters.Min(Function(l) l.StartBaseLine.X)
            ' Lines from the top of the page down; a letter joins a line when its baseline is
            ' within 40% of its size from the line's baseline.
            Dim lines As New List(Of List(Of Letter))
            For Each l In letters.OrderByDescending(Function(x) x.StartBaseLine.Y)
                Dim tol As Double = Math.Max(2, 0.4 * l.PointSize)
                Dim line = lines.FirstOrDefault(Function(x) Math.Abs(x(0).StartBaseLine.Y - l.StartBaseLine.Y) <= tol)
                If line Is Nothing Then
                    line = New List(Of Letter)
                    lines.Add(line)
                End If
                line.Add(l)
            Next
            Dim sb As New StringBuilder
            For Each line In lines
                Dim ln As New StringBuilder
                Dim lastEnd As Double = Double.MinValue
                For Each l In line.OrderBy(Function(x) x.StartBaseLine.X)
                    Dim col As Integer = CInt(Math.Round((l.StartBaseLine.X - minX) / charW))
                    If ln.Length < col Then
                        ln.Append(" "c, col - ln.Length)
                    ElseIf lastEnd > Double.MinValue AndAlso l.StartBaseLine.X - lastEnd > 0.3 * charW Then
                        ln.Append(" "c)
                    End If
                    ln.Append(l.Value)
                    lastEnd = l.EndBaseLine.X
                Next
                sb.Append(ln.ToString).Append(vbCrLf)
            Next
            Return sb.ToString
        End Function
    End Class

End Namespace
