' Uploads one local zip file over FTP inside the constructor. When the server reports the transfer
' closed, it raises EventFileUploaded, which this class handles itself to flag the listed files as
' sent in the database table chosen by the file type.
Imports System.IO
Imports System.Net
Imports System.Data.OleDb

Public Class FTP

    Public Enum FileType
        E_File = 0
        Daily_File = 1
        S_File = 2
    End Enum

    Sub New(Ft As FileType, Credentials As NetworkCredential, FilesToUpload As List(Of String), ZipName As String)

        Dim Fullname As String = ""
        Dim i As Integer = ZipName.LastIndexOf("\")

        ' Keeps the text after the last backslash, so "C:\out\a.zip" gives i = 6 and "a.zip"; with
        ' no backslash, i is -1 and the whole name is kept.
        Fullname = ZipName.Substring(i + 1, ZipName.Length - 1 - i)

        ' The host comes from the credential's Domain, and the remote name is prefixed with the
        ' txtAm setting and an underscore.
        Dim request As FtpWebRequest = DirectCast(WebRequest.Create(New Uri("ftp://" + Credentials.Domain + "/" + My.Settings.txtAm + "_" + Fullname)), FtpWebRequest)

        request.Method = WebRequestMethods.Ftp.UploadFile

        request.Credentials = New NetworkCredential(Credentials.[UserName], Credentials.[Password])
        request.KeepAlive = True
        request.UseBinary = True

        Dim fileContents As Byte()
        ' Any later error jumps to the final label, ending the constructor with no exception and
        ' no event.
        On Error GoTo x
        Using sourceStream As FileStream = File.OpenRead(ZipName)
            fileContents = New Byte(CInt(sourceStream.Length - 1)) {}

            sourceStream.Read(fileContents, 0, fileContents.Length)
        End Using

        Using requestStream As Stream = request.GetRequestStream()
            requestStream.Write(fileContents, 0, fileContents.Length)

        End Using

        Using response As FtpWebResponse = DirectCast(request.GetResponse(), FtpWebResponse)
            Dim fTPEventArgs As New FTPEventArgs(FilesToUpload, Ft)
            ' Only a ClosingData status raises the event.
            If response.StatusCode = FtpStatusCode.ClosingData Then
                RaiseEvent EventFileUploaded(Nothing, fTPEventArgs)
            End If
        End Using
x:

    End Sub

    Sub New()

    End Sub


    Public Event EventFileUploaded As EventFileUploadedEventHandler

    Public Delegate Sub EventFileUploadedEventHandler(Ob As Object, fTPEventArgs As FTPEventArgs)

    ''' <summary>
    ''' Single quotes in each name are doubled before it goes into the SQL text.
    ''' </summary>
    Private Sub FTP_EventFileUploaded(Ob As Object, fTPEventArgs As FTPEventArgs) Handles Me.EventFileUploaded

        For Each itm As String In (fTPEventArgs.FileName)
            Select Case fTPEventArgs.Filetype
                Case FileType.E_File
                    ' E-file names lose their last six characters before matching RTPATH.
                    itm = itm.Substring(0, itm.Length - 6)
                    DB_ExecuteOLE("UPDATE CaptureDataV2 SET FileSentEfile = 1 WHERE (RTPATH='" & itm.Replace("'", "''") & "')")
                Case FileType.Daily_File
                    DB_ExecuteOLE("UPDATE DAILY_FILES SET FileSent = 1 WHERE (Filename='" & itm.Replace("'", "''") & "')")
                Case FileType.S_File

            End Select
        Next

    End Sub

End Class
