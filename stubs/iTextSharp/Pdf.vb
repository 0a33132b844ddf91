' Stands in for iTextSharp 5's iTextSharp.text.pdf.PdfReader, PdfStamper and PdfContentByte: read
' a PDF, and write a copy with filled rectangles laid over its pages (to cover text). Reading hands
' on to PdfPig, writing to PDFsharp.
Imports System.IO
Imports PdfSharp.Drawing
Imports Pig = UglyToad.PdfPig
Imports PS = PdfSharp.Pdf

Namespace iTextSharp.text.pdf

    Public Class PdfReader
        Friend ReadOnly Bytes As Byte()
        Friend ReadOnly Doc As Pig.PdfDocument

        Public Sub New(filename As String)
            Bytes = File.ReadAllBytes(filename)
            Doc = Pig.PdfDocument.Open(Bytes)
        End Sub

        Public ReadOnly Property NumberOfPages As Integer
            Get
                Return Doc.NumberOfPages
            End Get
        End Property

        Public Sub Close()
            Doc.Dispose()
        End Sub
    End Class

    Public Class PdfStamper
        Private ReadOnly Reader As PdfReader
        Private ReadOnly Output As Stream
        Private ReadOnly Over As New Dictionary(Of Integer, PdfContentByte)

        Public Sub New(reader As PdfReader, os As Stream)
            Me.Reader = reader
            Output = os
        End Sub

        ''' <summary>What is drawn here lies over the page's own content (pages count from 1).</summary>
        Public Function GetOverContent(pageNum As Integer) As PdfContentByte
            If Not Over.ContainsKey(pageNum) Then Over(pageNum) = New PdfContentByte
            Return Over(pageNum)
        End Function

        ''' <summary>Writes the stamped copy to the output stream and closes it.</summary>
        Public Sub Close()
            Using ms As New MemoryStream(Reader.Bytes), doc = PS.IO.PdfReader.Open(ms, PS.IO.PdfDocumentOpenMode.Modify)
                For Each kv In Over
                    Dim page = doc.Pages(kv.Key - 1)
                    Using gfx = XGraphics.FromPdfPage(page, XGraphicsPdfPageOptions.Append)
                        For Each r In kv.Value.Filled
                            Dim brush As New XSolidBrush(XColor.FromArgb(r.Item2.R, r.Item2.G, r.Item2.B))
                            gfx.DrawRectangle(brush, r.Item1.Left, page.Height.Point - r.Item1.Top, r.Item1.Width, r.Item1.Height)
                        Next
                    End Using
                Next
                doc.Save(Output, True)
            End Using
        End Sub
    End Class

    Public Class PdfContentByte
        Friend ReadOnly Filled As New List(Of Tuple(Of Rectangle, BaseColor))
        Private ReadOnly Path As New List(Of Rectangle)
        Private FillColor As BaseColor = BaseColor.BLACK

        Public Sub SetColorFill(color As BaseColor)
            FillColor = color
        End Sub

        ''' <summary>Adds a rectangle to the path: lower left corner (x, y), width w, height h.</summary>
        Public Sub Rectangle(x As Single, y As Single, w As Single, h As Single)
            Path.Add(New Rectangle(x, y, x + w, y + h))
        End Sub

        ''' <summary>Fills the path with the fill colour and starts a new path.</summary>
        Public Sub Fill()
            Filled.AddRange(Path.Select(Function(r) Tuple.Create(r, FillColor)))
            Path.Clear()
        End Sub
    End Class

End Namespace
