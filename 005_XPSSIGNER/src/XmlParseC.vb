''' <summary>
''' Class holder for a text run's position, text, indices and ratio.
''' </summary>
Public Class XmlParseC

    Public x As Double
    Public y As Double
    Public txt As String
    Public indices As String

    Public Ratio As Double


End Class
