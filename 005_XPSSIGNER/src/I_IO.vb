' Disk, process and file-settling utilities: a free-space check per drive root, a hidden cmd
' runner that returns the command's error output, and a poll that waits for a file's size to stop
' changing. If the polled file is missing, the poll moves it back into the spool folder and starts
' again.
Imports System.IO

Module I_IO
    Public Function CheckFreeSize(Directory As String, MinSizeInMB As Integer) As Boolean

        Dim allDrives() As DriveInfo = DriveInfo.GetDrives()

        For Each d As DriveInfo In allDrives


            If d.Name.StartsWith(Directory) Then
                If d.IsReady = True Then
                    ' Dividing by 1,000,000 turns 5,000,000,000 free bytes into 5000, which passes
                    ' a MinSizeInMB of 4999 but not one of 5000. The first ready drive whose name
                    ' starts with Directory decides the result; if no drive matches, the function
                    ' ends and returns False.
                    If d.TotalFreeSpace / 1000000 > MinSizeInMB Then Return True
                    Return False

                End If
            End If
        Next d
    End Function
    Public Function ExecuteCommand(Command As String, Optional WaitForExit As Boolean = True)


        Dim ProcessOutput As String = ""

        Dim objProcessStartInfo As New ProcessStartInfo()

        objProcessStartInfo.Arguments = "/C " + Command
        objProcessStartInfo.FileName = "cmd"
        objProcessStartInfo.CreateNoWindow = True
        objProcessStartInfo.UseShellExecute = False
        objProcessStartInfo.WindowStyle = ProcessWindowStyle.Hidden
        objProcessStartInfo.RedirectStandardError = True

        Try
            Dim process1 As Process = Process.Start(objProcessStartInfo)


            ' Only standard error is redirected, and it is read to its end before the wait. The
            ' returned text is therefore the command's error output, which is empty when the
            ' command wrote none.
            ProcessOutput = process1.StandardError.ReadToEnd
            If WaitForExit = True Then process1.WaitForExit()
            Return ProcessOutput

        Catch ex As Exception

            MessageBox.Show(Err.Description, "I_IO", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return ProcessOutput


        End Try

    End Function

    Public Function FileInUse(sFile As String, yearmonth As String, spoolPath As String) As Boolean
        Dim rv As Boolean = True

TryAgain:
        Dim fi As New FileInfo(sFile)
        Dim ln As Long = 0

        For i As Integer = 0 To 50

            Try

                ' FileInfo caches Length, so Refresh is needed to see the file grow. The loop
                ' makes up to 51 checks 200 ms apart, and rv stays True unless a check finds the
                ' length unchanged.
                fi.Refresh()
                If ln <> (fi.Length And fi.Length > 0) Then

                    ln = fi.Length
                    Threading.Thread.Sleep(200)
                Else

                    rv = False
                    Exit For

                End If

            Catch ex As System.IO.FileNotFoundException
                ' When the file is missing, the copy of that name in the yearmonth folder is moved
                ' back to spoolPath. Polling then restarts with a new FileInfo and the recorded
                ' length reset to 0.
                System.IO.File.Move(Path.Combine(yearmonth, fi.Name),
                                    Path.Combine(spoolPath, fi.Name))
                GoTo TryAgain

            End Try

        Next

        Return rv
    End Function
End Module
