' Stands in for iTextSharp 5's iTextSharp.text.Rectangle and BaseColor: an area of a page in PDF
' points (origin bottom left) and a fill colour.
Namespace iTextSharp.text

    Public Class Rectangle
        Public ReadOnly Property Left As Single
        Public ReadOnly Property Bottom As Single
        Public ReadOnly Property Right As Single
        Public ReadOnly Property Top As Single

        Public Sub New(llx As Single, lly As Single, urx As Single, ury As Single)
            ' Corners are put in order here whatever order they come in; iTextSharp stores them as
            ' given until Normalize is called.
            Left = Math.Min(llx, urx) : Right = Math.Max(llx, urx)
            Bottom = Math.Min(lly, ury) : Top = Math.Max(lly, ury)
        End Sub

        Public ReadOnly Property Width As Single
            Get
                Return Right - Left
            End Get
        End Property

        Public ReadOnly Property Height As Single
            Get
                Return Top - Bottom
            End Get
        End Property
    End Class

    Public Class BaseColor
        Public Shared ReadOnly WHITE As New BaseColor(255, 255, 255)
        Public Shared ReadOnly BLACK As New BaseColor(0, 0, 0)
        Public ReadOnly R, G, B As Integer

        Public Sub New(red As Integer, green As Integer, blue As Integer)
            R = red : G = green : B = blue
        End Sub
    End Class

End Namespace
