Imports iTextSharp.text.pdf.parser
Imports iTextSharp.text
Imports System.Globalization

Public Class RectAndText
    Public Rect As Rectangle
    Public Text As String
    Public Sub New(rect As Rectangle, text As String)
        Me.Rect = rect
        Me.Text = text
    End Sub
End Class

Public Class MyLocationTextExtractionStrategy
    Inherits LocationTextExtractionStrategy

    '//holds my extracted locations
    Public myPoints As New List(Of RectAndText)

    Public Property TextToSearchFor As String
    Public Property CompareOptions As CompareOptions

    Public Sub New(textToSearchFor As String, Optional compareOptions As CompareOptions = Globalization.CompareOptions.None)
        Me.TextToSearchFor = textToSearchFor
        Me.CompareOptions = compareOptions
    End Sub

    '//automatically called for each chunk of text in the pdf
    Public Overrides Sub RenderText(renderInfo As TextRenderInfo)
        '//always call the base!!
        MyBase.RenderText(renderInfo)

        '//see if the text matches where we're searching for
        Dim mytext As String = renderInfo.GetText()
        Dim startPos As Integer = Globalization.CultureInfo.InvariantCulture.CompareInfo.IndexOf(renderInfo.GetText(), Me.TextToSearchFor, Me.CompareOptions)
        If startPos < 0 Then
            Return
        End If

        '//get the indvidual characters and their respective locations
        Dim chars As List(Of TextRenderInfo) = renderInfo.GetCharacterRenderInfos().Skip(startPos).Take(Me.TextToSearchFor.Length).ToList()

        '//get the bounding box for the chunk of text
        Dim firstChar As TextRenderInfo = chars.First()
        Dim lastChar As TextRenderInfo = chars.Last()
        Dim startLoc As Vector = firstChar.GetDescentLine().GetStartPoint()
        Dim endLoc As Vector = lastChar.GetAscentLine().GetEndPoint()

        '//create a rectangle from it
        Dim rect As New Rectangle(startLoc(Vector.I1), startLoc(Vector.I2), endLoc(Vector.I1), endLoc(Vector.I2))

        '//add this to our main collection
        Me.myPoints.Add(New RectAndText(rect, Me.TextToSearchFor))

    End Sub

End Class
