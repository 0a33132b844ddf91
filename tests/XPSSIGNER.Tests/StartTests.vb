Imports System.Reflection
Imports XPS_SIGNER

' Mono's Windows Forms runs on one thread only: the test classes that make windows must not run
' side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The signer's start and its intake, as My.Application and the timers drive them.</summary>
Public Class StartTests

    ''' <summary>
    ''' The folder serves as both the read and the save folder. Settings are written before any
    ''' window is made, so the new window starts from them.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim Dir = Path.Combine(Path.GetTempPath(), "xpssigner-start-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(Dir)
        With XPS_SIGNER.My.MySettings.Default
            .txtReadFromDir = Dir
            .txtSaveToDir = Dir
        End With
        Return Dir
    End Function

    <Fact>
    Public Sub MainWindowOpensWithTheSavedReadFromFolderAndItsWorkingFolders()
        Dim Dir = NewFolder()
        ' Here the window is disposed at the end of the Using block.
        Using Main As New frmMain()
            Main.Show()
            Assert.Equal(Dir, Main.txtReadFromDir.Text)
            ' Show creates PrintQueue under the read folder.
            Assert.True(Directory.Exists(Dir & "PrintQueue"))
            Assert.True(Main.TimerSign.Enabled)
            Assert.True(Main.ntIcon.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ACapturedPdfIsRenamedAndQueuedOnceItStopsGrowing()
        Dim Dir = NewFolder()
        Using Main As New frmMain()
            Main.Show()
            ' The sign timer is stopped so only the rename ticks called below act on the file.
            Main.TimerSign.Stop()
            File.WriteAllBytes(Dir & "Default1.pdf", {37, 80, 68, 70})
            Dim Tick = GetType(frmMain).GetMethod("TimerRename_Tick", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' After the first tick the captured file is still there under its own name.
            Tick.Invoke(Main, {Nothing, EventArgs.Empty})
            Assert.True(File.Exists(Dir & "Default1.pdf"))
            ' The second tick renames it to UnSignedDoc_1.pdf and queues it, keeping its original
            ' path in SourceFileName.
            Tick.Invoke(Main, {Nothing, EventArgs.Empty})
            Dim Queue = CType(GetType(frmMain).GetField("DocumentsInBuffer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), List(Of frmMain.FileProperties))
            Assert.Single(Queue)
            Assert.Equal("UnSignedDoc_1.pdf", Queue(0).Name)
            Assert.EndsWith("Default1.pdf", Queue(0).SourceFileName)
            Assert.True(File.Exists(Dir & "UnSignedDoc_1.pdf"))
            Assert.False(File.Exists(Dir & "Default1.pdf"))
        End Using
    End Sub

End Class
