''' <summary>
''' Scans a file from end to start in blocks of up to 41000 bytes. Each block is decoded with code
''' page 1253, and a message is shown for every CRLF-separated line containing sSearchString.
''' </summary>
Module RePrint
    Public Sub ReadFileBack(ByVal sFilePath As String, ByVal sSearchString As String)

        Using oFileStream As System.IO.Stream = System.IO.File.OpenRead(sFilePath)
        oFileStream.Seek(0, System.IO.SeekOrigin.End)

        Dim iBufferSize As Integer = 41000
        Dim iStartFetchLine As Integer = 1
        Dim arrLine() As String
        Dim sTemp As String = String.Empty

        Do Until oFileStream.Position <= 0
            ' The block reaching the file start is shorter, and its first line is whole, so that
            ' line is searched too.
            If Not (oFileStream.Position > iBufferSize) Then
                iBufferSize = CInt(oFileStream.Position)
                iStartFetchLine = 0
            End If

            Dim bteBuffer(iBufferSize - 1) As Byte

            ' Seeks back, reads forward, then seeks back again so Position sits at the block's
            ' start for the next pass.
            oFileStream.Seek(-1 * iBufferSize, System.IO.SeekOrigin.Current)
            oFileStream.Read(bteBuffer, 0, bteBuffer.Length)
            oFileStream.Seek(-1 * iBufferSize, System.IO.SeekOrigin.Current)
            arrLine = Split(System.Text.Encoding.GetEncoding(1253).GetString(bteBuffer), vbCrLf)
            ' Appends the first, possibly partial, line of the later block to this block's last
            ' line, rejoining lines cut at the boundary.
            arrLine(arrLine.Length - 1) &= sTemp

            For iLoop As Integer = arrLine.GetUpperBound(0) To iStartFetchLine Step -1
                If arrLine(iLoop).Contains(sSearchString) Then
                    MsgBox("ok")
                End If
            Next
            sTemp = arrLine(0)
        Loop
        End Using
    End Sub
End Module
