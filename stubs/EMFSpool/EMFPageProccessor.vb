' Stands in for the outside library EMFP that 001_EMF (EMF.vb) uses: lays a spool page's text-out
' records out as lines of text for signing, and finds where the page's text ends. Only what EMF.vb
' calls.
Imports System.Reflection
Imports EMFSpoolfileReader

Namespace EMFP

    Public Class EMFPageProccessor
        ''' <summary>The page's text: records on one baseline joined left to right, lines top to bottom.</summary>
        Public FormattedString As String = ""
        ''' <summary>The reference Y of the page's lowest text line, in the page's device units.</summary>
        Public ReturnedXX As Single = 0

        ''' <summary>
        ''' A translator, when given, is called on each record's text (Translate(text) As String).
        ''' </summary>
        Public Sub New(ByVal page As EMFPage, ByVal translator As Object, ByVal translate As MethodInfo)
            Dim lines = page.PageText.Cast(Of EMFRecord).GroupBy(Function(r) r.Y).OrderBy(Function(g) g.Key)
            For Each line In lines
                Dim words = line.OrderBy(Function(r) r.X).Select(Function(r) If(translate Is Nothing, r.Text, CStr(translate.Invoke(translator, New Object() {r.Text}))))
                FormattedString &= String.Join(" ", words) & vbCrLf
                ReturnedXX = line.Key
            Next
        End Sub
    End Class

End Namespace
