' Text file helpers built on StreamReader, FileStream and Encoding.GetEncoding, where callers pick
' the code page by number. Reads return the whole file as one string, and writes either append or
' replace. StringToBytes and BytesToString convert between strings and byte arrays in a given code
' page.
Imports System.IO
Imports System.Text

Module I_FILE

    Public Function ReadFile(FullPath As String) As String

        ' With no encoding argument, StreamReader decodes as UTF-8 unless a byte order mark says
        ' otherwise.
        Dim sr As StreamReader = New System.IO.StreamReader(FullPath)
        ReadFile = sr.ReadToEnd
        sr.Close()

    End Function

    Public Function ReadFile(FullPath As String, CodePage As Integer) As String

        Dim sr As StreamReader = New System.IO.StreamReader(FullPath, System.Text.Encoding.GetEncoding(CodePage))
        ReadFile = sr.ReadToEnd
        sr.Close()

    End Function

    ''' <summary>
    ''' With OverWrite False the text is added to the end of an existing file.
    ''' </summary>
    Public Sub WriteFile(Path As String, TextToWrite As String, Codepage As Integer, OverWrite As Boolean)

        ' Deleting the file and then opening it in Append mode gives a fresh file; without
        ' OverWrite, Append creates a missing file or writes after the last byte of an existing
        ' one.
        If OverWrite Then
            If File.Exists(Path) Then File.Delete(Path)

        End If

        Dim fs As New FileStream(Path, FileMode.Append)

        AddText(fs, TextToWrite, Codepage)
        fs.Close()

    End Sub

    Private Sub AddText(ByVal fs As FileStream, ByVal value As String, Codepage As Object)

        ' Encoding.GetBytes writes no byte order mark, so repeated appends join with no markers
        ' between them.
        Dim info As Byte() = System.Text.Encoding.GetEncoding(Codepage).GetBytes(value)


        fs.Write(info, 0, info.Length)

    End Sub


    Public Function StringToBytes(ByVal Str As String, Codepage As Integer) As Byte()

        Using stream As New MemoryStream()

            Using writer As New StreamWriter(stream, System.Text.Encoding.GetEncoding(Codepage))
                writer.Write(Str)
                ' StreamWriter buffers its output, so Flush must run before ToArray or the array
                ' may come back short.
                writer.Flush()
                Return stream.ToArray()
            End Using
        End Using
    End Function

    Public Function BytesToString(bytes As Byte(), CodePage As Integer) As String

        Dim result As String = String.Empty

        Dim stream As New MemoryStream(bytes)

        Dim tett = System.Text.Encoding.GetEncoding(CodePage).GetString(bytes)

        stream.Position = 0

        Using reader As New StreamReader(stream, System.Text.Encoding.GetEncoding(CodePage))
            result = reader.ReadToEnd()
        End Using

        Return result
    End Function

End Module
