''' <summary>
''' Names two integer code page numbers, one for ANSI and one for DOS.
''' </summary>
Friend Enum CodePg As Integer
    Ansi = 1253
    Dos = 737
End Enum
