' Converts between text and bytes in a chosen code page and reads or writes whole files with it.
' ReadFile and WriteFile work on paths, while StringToBytes and BytesToString work in memory.
Imports System.IO
Imports System.Text

Friend Module I_FILE
#Region "Funktiones gia to Kodiko"
    ''' <summary>
    ''' On any failure, such as a missing file or unknown code page, shows the message and returns
    ''' "", so an empty file and a failed read look the same.
    ''' </summary>
    Function ReadFile(FullPath As String, CodePage As Integer) As String
        Try
            Dim sr As New StreamReader(FullPath, Encoding.GetEncoding(CodePage))
            Dim sFinal As String = sr.ReadToEnd
            sr.Close()

            Return sFinal
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, frmMain.Text,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' With OverWrite False the text is added to the end of an existing file.
    ''' </summary>
    Sub WriteFile(Path As String, TextToWrite As String, Codepage As Integer, OverWrite As Boolean)
        If OverWrite = True Then
            If File.Exists(Path) Then
                File.Delete(Path)
            End If
        End If
        ' Append creates a missing file, so deleting it first is what makes OverWrite start empty.
        Using fs As New FileStream(Path, FileMode.Append)

            ' Add text to the file
            AddText(fs, TextToWrite, Codepage)

            fs.Close()
        End Using
    End Sub

    Private Sub AddText(fs As FileStream, value As String, Codepage As Object)
        Dim info As Byte() = Encoding.GetEncoding(Codepage).GetBytes(value)
        fs.Write(info, 0, info.Length)
    End Sub

    Function StringToBytes(Str As String, Codepage As Integer) As Byte()
        Dim MyStream As New MemoryStream
        ' Unlike AddText, this writer puts the encoding's preamble, if any, before the text; Flush
        ' pushes buffered text into the stream before ToArray.
        Dim MyWriter As New StreamWriter(MyStream, Encoding.GetEncoding(Codepage))

        MyWriter.Write(Str)
        MyWriter.Flush()

        Return MyStream.ToArray
    End Function

    Function BytesToString(bytes As Byte(), CodePage As Integer) As String

        Dim str As String = String.Empty

        Dim MyMemoryStream As New MemoryStream(bytes)
        Dim MyStr As String = Encoding.GetEncoding(CodePage).GetString(bytes)

        'We must set back the position
        MyMemoryStream.Position = 0

        ' The reader detects a byte order mark, which is skipped and overrides CodePage.
        Using sr As StreamReader = New StreamReader(MyMemoryStream, Encoding.GetEncoding(CodePage))

            str = sr.ReadToEnd()

        End Using

        Return str
    End Function

#End Region


End Module
