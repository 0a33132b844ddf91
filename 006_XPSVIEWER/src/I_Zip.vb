Imports Ionic
Imports System.IO

Module I_ZIP
    ''' <summary>
    ''' Να κάνει zip τον φάκελο,αφαιρώντας το FullPath
    ''' </summary>
    Public Sub Zip(TargetDir As String, ZipF As String, DeleteDirectory As Boolean)
        ' The empty directory path puts the files at the archive root, without the TargetDir path.
        Using Archive As Ionic.Zip.ZipFile = New Ionic.Zip.ZipFile
            Archive.AddDirectory(TargetDir, "")

            ' ".zip" is appended, so ZipF must be given without an extension.
            Archive.Save(ZipF & ".zip")
        End Using

        ' Initial Folder must be deleted
        If DeleteDirectory = True Then
            ' Deleted only after Save has finished and the archive is closed.
            Directory.Delete(TargetDir, True)
        End If

    End Sub


    ''' <summary>
    ''' Για να κάνει unzip τον TargetDir φάκελο
    ''' </summary>
    Public Sub UnZip(ZipF As String, TargetDir As String, DeleteDirectory As Boolean)
        Dim e As Ionic.Zip.ZipEntry

        ' Clearing first removes files that are not in the archive. Otherwise they remain, and
        ' matching files are overwritten.
        If DeleteDirectory = True Then
            If Directory.Exists(TargetDir) Then
                Directory.Delete(TargetDir, True)
            End If
        End If

        Using z As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(ZipF)
            ' here, we extract every entry, but we could extract conditionally
            ' based on entry name, size, date, checkbox status, etc.    
            For Each e In z
                e.Extract(TargetDir, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            Next
        End Using

    End Sub

End Module
