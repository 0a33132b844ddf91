' Stands in for PDFView.ImageUtil of the PDFView library: tells a PDF or TIFF file by the
' signature bytes at its start.
Imports System.IO

Public Class ImageUtil

    Public Shared Function IsPDF(FileName As String) As Boolean
        Return StartsWith(FileName, {&H25, &H50, &H44, &H46}) ' %PDF
    End Function

    Public Shared Function IsTiff(FileName As String) As Boolean
        Return StartsWith(FileName, {&H49, &H49, &H2A, 0}) OrElse StartsWith(FileName, {&H4D, &H4D, 0, &H2A}) ' II*. or MM.*
    End Function

    Private Shared Function StartsWith(FileName As String, Signature As Byte()) As Boolean
        If Not File.Exists(FileName) Then Return False
        Dim head(Signature.Length - 1) As Byte
        Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            If fs.Read(head, 0, head.Length) < head.Length Then Return False
        End Using
        Return head.SequenceEqual(Signature)
    End Function

End Class
