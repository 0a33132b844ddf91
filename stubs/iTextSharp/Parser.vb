' Stands in for iTextSharp 5's text parser (iTextSharp.text.pdf.parser): the text of a page handed
' to an extraction strategy chunk by chunk, each with its characters and their positions. Hands on
' to PdfPig for the letters and their positions.
Imports System.Text
Imports Pig = UglyToad.PdfPig

Namespace iTextSharp.text.pdf.parser

    Public Class Vector
        Public Const I1 As Integer = 0
        Public Const I2 As Integer = 1
        Public Const I3 As Integer = 2
        Private ReadOnly Vals As Single()

        Public Sub New(x As Single, y As Single, z As Single)
            Vals = {x, y, z}
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Single
            Get
                Return Vals(index)
            End Get
        End Property
    End Class

    Public Class LineSegment
        Private ReadOnly StartPoint, EndPoint As Vector

        Public Sub New(startPoint As Vector, endPoint As Vector)
            Me.StartPoint = startPoint
            Me.EndPoint = endPoint
        End Sub

        Public Function GetStartPoint() As Vector
            Return StartPoint
        End Function

        Public Function GetEndPoint() As Vector
            Return EndPoint
        End Function
    End Class

    ''' <summary>A run of text shown on one baseline, or one character of it.</summary>
    Public Class TextRenderInfo
        Private ReadOnly Text As String
        Private ReadOnly Chars As List(Of TextRenderInfo)
        Private ReadOnly X0, X1, Y, Size As Single

        Friend Sub New(text As String, x0 As Single, x1 As Single, y As Single, size As Single, chars As List(Of TextRenderInfo))
            Me.Text = text : Me.X0 = x0 : Me.X1 = x1 : Me.Y = y : Me.Size = size
            Me.Chars = chars
        End Sub

        Public Function GetText() As String
            Return Text
        End Function

        Public Function GetCharacterRenderInfos() As List(Of TextRenderInfo)
            Return If(Chars, New List(Of TextRenderInfo) From {Me})
        End Function

        Public Function GetBaseline() As LineSegment
            Return Line(0)
        End Function

        ''' <summary>The line below the baseline where descenders end (about a quarter of the size).</summary>
        Public Function GetDescentLine() As LineSegment
            Return Line(-0.24F * Size)
        End Function

        ''' <summary>The line above the baseline where ascenders and accents end (0.9 of the size).</summary>
        Public Function GetAscentLine() As LineSegment
            Return Line(0.9F * Size)
        End Function

        Friend ReadOnly Property FontSize As Single
            Get
                Return Size
            End Get
        End Property

        Private Function Line(dy As Single) As LineSegment
            Return New LineSegment(New Vector(X0, Y + dy, 1), New Vector(X1, Y + dy, 1))
        End Function
    End Class

    Public Interface ITextExtractionStrategy
        Sub RenderText(renderInfo As TextRenderInfo)
        Function GetResultantText() As String
    End Interface

    ''' <summary>Collects the chunks and gives the page's text line by line, top to bottom.</summary>
    Public Class LocationTextExtractionStrategy
        Implements ITextExtractionStrategy
        Private ReadOnly Chunks As New List(Of TextRenderInfo)

        Public Overridable Sub RenderText(renderInfo As TextRenderInfo) Implements ITextExtractionStrategy.RenderText
            Chunks.Add(renderInfo)
        End Sub

        Public Overridable Function GetResultantText() As String Implements ITextExtractionStrategy.GetResultantText
            Dim lines = Chunks.GroupBy(Function(c) Math.Round(c.GetBaseline.GetStartPoint()(Vector.I2))).OrderByDescending(Function(g) g.Key)
            Return String.Join(vbLf, lines.Select(Function(g) String.Join(" ", g.OrderBy(Function(c) c.GetBaseline.GetStartPoint()(Vector.I1)).Select(Function(c) c.GetText))))
        End Function
    End Class

    Public NotInheritable Class PdfTextExtractor
        Private Sub New()
        End Sub

        Public Shared Function GetTextFromPage(reader As PdfReader, pageNumber As Integer) As String
            Return GetTextFromPage(reader, pageNumber, New LocationTextExtractionStrategy)
        End Function

        ''' <summary>
        ''' Hands the page's text to the strategy chunk by chunk: letters in the order the page shows
        ''' them, a chunk ending where the baseline or size changes or a gap wider than the size
        ''' opens; a smaller gap (over a sixth of the size) counts as a space.
        ''' </summary>
        Public Shared Function GetTextFromPage(reader As PdfReader, pageNumber As Integer, strategy As ITextExtractionStrategy) As String
            Dim chars As New List(Of TextRenderInfo)
            Dim text As New StringBuilder
            Dim last As Pig.Content.Letter = Nothing
            For Each l In reader.Doc.GetPage(pageNumber).Letters
                Dim size As Single = CSng(l.PointSize)
                If last IsNot Nothing Then
                    Dim gap As Double = l.StartBaseLine.X - last.EndBaseLine.X
                    If Math.Abs(l.StartBaseLine.Y - last.StartBaseLine.Y) > 0.5 OrElse Math.Abs(l.PointSize - last.PointSize) > 0.1 OrElse Math.Abs(gap) > l.PointSize Then
                        Flush(strategy, chars, text)
                    ElseIf gap > l.PointSize / 6 AndAlso l.Value <> " " AndAlso last.Value <> " " Then
                        chars.Add(New TextRenderInfo(" ", CSng(last.EndBaseLine.X), CSng(l.StartBaseLine.X), CSng(l.StartBaseLine.Y), size, Nothing))
                        text.Append(" ")
                    End If
                End If
                chars.Add(New TextRenderInfo(l.Value, CSng(l.StartBaseLine.X), CSng(l.EndBaseLine.X), CSng(l.StartBaseLine.Y), size, Nothing))
                text.Append(l.Value)
                last = l
            Next
            Flush(strategy, chars, text)
            Return strategy.GetResultantText()
        End Function

        Private Shared Sub Flush(strategy As ITextExtractionStrategy, chars As List(Of TextRenderInfo), text As StringBuilder)
            If chars.Count = 0 Then Return
            Dim first = chars.First.GetBaseline, lastOne = chars.Last.GetBaseline
            strategy.RenderText(New TextRenderInfo(text.ToString, first.GetStartPoint()(Vector.I1), lastOne.GetEndPoint()(Vector.I1), first.GetStartPoint()(Vector.I2), chars.First.FontSize, New List(Of TextRenderInfo)(chars)))
            chars.Clear()
            text.Clear()
        End Sub
    End Class

End Namespace
