' Packs a directory into a zip archive and unpacks an archive into a directory with the DotNetZip
' library, optionally removing the source or target folder.
Imports Ionic.Zip
Imports System.IO

Module I_ZIP

    Sub Zip(ByVal TargetDir As String, ByVal ZipF As String, ByVal DeleteDirectory As Boolean)
        Using zip1 As ZipFile = New ZipFile()
            ' The empty archive path puts the directory's contents at the archive root instead of
            ' under a folder named after TargetDir.
            zip1.AddDirectory(TargetDir, "")
            ' ".zip" is appended here, so ZipF is given without an extension; if Save throws, the
            ' directory is not deleted.
            zip1.Save(ZipF & ".zip")
            zip1.Dispose()
        End Using
        If DeleteDirectory = True Then
            Directory.Delete(TargetDir, True)
        End If
    End Sub

    Function UnZip(ByVal ZipF As String, ByVal TargetDir As String, ByVal DeleteDirectory As Boolean) As Int16
        Try
            ' Clearing TargetDir first makes extraction start from an empty folder instead of
            ' merging with files already there.
            If DeleteDirectory = True Then
                If Directory.Exists(TargetDir) = True Then
                    Directory.Delete(TargetDir, True)
                End If
            End If
            Dim isVAlid As Boolean = ZipFile.IsZipFile(ZipF)
            If isVAlid = True Then
                Using zip As ZipFile = ZipFile.Read(ZipF)
                    Dim e As ZipEntry
                    For Each e In zip
                        e.Extract(TargetDir, ExtractExistingFileAction.OverwriteSilently)
                    Next
                    zip.Dispose()
                End Using
            Else
                ' -1 tells the caller the file is not a zip archive; 0 means every entry was
                ' extracted, with existing files overwritten.
                Return -1
            End If
            Return 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

End Module
