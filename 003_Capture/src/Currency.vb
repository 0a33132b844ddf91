' Keeps a list of currency entries, each with a description, a symbol and an optional image, and
' finds an entry by its description text. The constructor puts only the euro entry in the list.
Imports System.Drawing.Imaging
Public Class Currency

    Enum CurrencyEnum
        Euro
        USDollar
        BritishPound
    End Enum
    Structure CurrencyStruct
        Dim Cur As CurrencyEnum
        Public Descr As String
        Public Symbol As String
        Public Img As Image
    End Structure
    Public p As New List(Of CurrencyStruct)

    Public Sub New()
        Dim Cr As New CurrencyStruct
        Cr.Cur = CurrencyEnum.Euro
        Cr.Descr = "Ευρώ"
        Cr.Symbol = "€"
        Cr.Img = Nothing
        p.Add(Cr)
    End Sub
    Public Function GetSelected(ByVal Description As String) As CurrencyStruct

        For Each C As CurrencyStruct In p
            If C.Descr = Description Then
                Return C
            End If
        Next
        ' Reached when no entry's Descr equals the text, so callers get an exception rather than
        ' an empty structure.
        Throw New NotImplementedException("Unhandled Currency Raised")
    End Function
End Class
