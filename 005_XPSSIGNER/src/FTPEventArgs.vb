''' <summary>
''' Event data carrying a list of file names and their `FTP.FileType`.
''' </summary>
Public Class FTPEventArgs
    Inherits EventArgs
    Public FileName As List(Of String)
    Public Filetype As FTP.FileType

    Public Sub New(ByVal FileName As List(Of String), ByVal Filetype As FTP.FileType)
        Me.FileName = FileName
        Me.Filetype = Filetype
    End Sub
End Class
