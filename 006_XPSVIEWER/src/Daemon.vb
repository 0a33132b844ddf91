' Runs unattended sending of signed documents. The constructor's mode can do nothing, run one pass
' at once, or start a half-second timer that triggers a pass in the first second after midnight.
' Each pass runs OnDayEnd on a new STA thread. OnDayEnd reads unsent rows of the two listed
' invoice types from SignData, zips each document with its two companion files in the spool
' folder, and hands the list to TransferFiles. TransferFiles stores or emails each zip and marks a
' row sent only on success. The timer's Tag carries the transfer mode to the tick handler, and
' Owner lets the worker restart the timer on the creating thread.
Imports System.ComponentModel
Imports System.Threading
Public Class Daemon
    ''' <summary>
    ''' Off and OnFileCreation only stop the timer here, OnApplicationStartup runs one pass
    ''' immediately, and OnDayEnd waits for midnight.
    ''' </summary>
    Public Enum Apostoli
        Off = 0
        OnFileCreation = 1
        OnDayEnd = 2
        OnApplicationStartup = 3
    End Enum

    Public Enum Tropos
        Email = 0
        Store = 1
    End Enum

    ''' <summary>
    ''' Boxed into Timer.Tag so the tick handler knows the transfer mode; ByPass set to True makes
    ''' the next tick run a pass without waiting for midnight.
    ''' </summary>
    Public Structure Tag
        Public Tr As Daemon.Tropos
        Public ByPass As Boolean
    End Structure


    Public WithEvents Timer As New System.Windows.Forms.Timer
    ' The thread that made the daemon (the window's), where its timer ticks.
    Private ReadOnly Owner As SynchronizationContext = SynchronizationContext.Current
    Private Dt As DataTable
    Public Sub New()
    End Sub

    Public Sub New(A As Apostoli, T As Tropos)
        Select Case A
            Case Apostoli.Off, Apostoli.OnFileCreation
                Timer.Stop()

            Case Apostoli.OnApplicationStartup
                Timer.Stop()
                StartProcess(T)

            Case Apostoli.OnDayEnd
                ' Two ticks per second give the one-second midnight window in Timer_Tick two
                ' chances to be caught.
                Timer.Interval = 500
                Dim TimerTag As New Tag With {.Tr = T, .ByPass = False}
                Timer.Tag = TimerTag
                Timer.Start()
        End Select
    End Sub

    Private Sub Timer_Tick(sender As Object, e As System.EventArgs) Handles Timer.Tick

        Dim SourceTime As Date = DateTime.Now
        Dim Time As Date = DateTime.Today
        ' Now minus today's midnight is the time of day: 00:00:00.4 has zero hours, minutes and
        ' seconds and starts a pass, while 00:00:01 does not.
        Dim Interval As TimeSpan = SourceTime - Time

        Dim T As Daemon.Tropos
        Dim ByPass As Boolean

        T = sender.tag.Tr
        ByPass = sender.tag.ByPass

        If ((Interval.Hours = 0) And (Interval.Minutes = 0) And (Interval.Seconds = 0)) Or ByPass Then
            ' Stopped first so later ticks cannot start a second pass while this one runs.
            Timer.Stop()
            StartProcess(T)
        End If
    End Sub

    Private Sub StartProcess(T As Tropos)
        ' T is handed to OnDayEnd as the thread's start argument, and the STA apartment must be
        ' set before Start.
        Dim WorkThread As New Thread(AddressOf OnDayEnd)
        WorkThread.SetApartmentState(ApartmentState.STA)
        WorkThread.Start(T)
    End Sub
    Public Sub OnDayEnd(T As Daemon.Tropos)
        ' The documents of this pass only, not the ones selected in the window.
        Dim SelectedDocs As New List(Of Selected)
        ' Only unsent rows are read, so a document that failed to go out is picked up again by the
        ' next pass.
        Dt = DB_GetFromOleStr("Select * From SignData WHERE Sent = 0 AND (InvoiceType = ""ΠΡΩΤΟΤΥΠΟ"" OR InvoiceType = ""ORIGINAL"")", "SignData")

        If Dt.Rows.Count > 0 Then
            Dim Temp As Selected
            For i As Integer = 0 To Dt.Rows.Count - 1
                Temp = New Selected
                Temp.FileName = Dt.Rows(i)("FileID")
                Temp.Ypografi = Dt.Rows(i)("Sign")
                ' FileName is rebuilt from the FileID into the spool path as the window does, e.g.
                ' FileID 42 gives "Un42.xps" under the spool folder, "42.SPL" "Emf\Un42.SPL".
                Temp.FileName = ATs(My.Settings.txtSpoolPath) & If(Temp.FileName.EndsWith(".SPL"), "Emf\", "") & "Un" & Temp.FileName & If(Temp.FileName.EndsWith(".SPL") Or Temp.FileName.EndsWith(".pdf"), "", ".xps")
                Dim tmp As Selected = GetAbFiles(Temp.Ypografi, Temp.FileName, Dt.Rows(i)("Z").ToString)

                ' If any of the three files is missing, the document is skipped and its row stays
                ' unsent.
                If System.IO.File.Exists(tmp.FileA) And System.IO.File.Exists(tmp.FileB) And System.IO.File.Exists(tmp.FileName) Then
                    SelectedDocs.Add(tmp)
                End If
            Next

            Dim SplitStr As New SignatureSplit
            For i As Integer = 0 To SelectedDocs.Count - 1
                Dim MyZip As New Ionic.Zip.ZipFile
                If Not SelectedDocs(i).FileName Is Nothing Then
                    MyZip.AddFile(SelectedDocs(i).FileName, "")
                    MyZip.AddFile(SelectedDocs(i).FileA, "")
                    MyZip.AddFile(SelectedDocs(i).FileB, "")
                End If
                MyZip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                MyZip.Save(ATs(My.Settings.txtSpoolPath) & SelectedDocs(i).ZipName & ".zip")

                SplitStr = SplitSelectedSignature(SelectedDocs(i).Ypografi)
                ' Inside the zip, the main file is renamed to the signature part of Ypografi plus
                ' its extension, so Un42.xps ends in .xps and Un42.SPL keeps .SPL.
                RenameFileInZip(ATs(My.Settings.txtSpoolPath) & SelectedDocs(i).ZipName & ".zip", SelectedDocs(i).FileName, SplitStr.TheSignature & If(SelectedDocs(i).FileName.EndsWith(".xps"), ".xps", SelectedDocs(i).FileName.Substring(SelectedDocs(i).FileName.LastIndexOf("."))))
            Next

            TransferFiles(SelectedDocs, T)
            ' Started again on the window's thread, and only where it waits for the day end.
            If Timer.Tag IsNot Nothing Then Owner.Post(Sub(s) Timer.Start(), Nothing)

        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. An exception ends the loop, which leaves later documents unsent
    ''' for the next pass.
    ''' </summary>
    Private Sub TransferFiles(Docs As List(Of Selected), T As Tropos)
        Try
            For i As Integer = 0 To Docs.Count - 1
                Select Case T
                    Case Daemon.Tropos.Store
                        System.IO.File.Move(ATs(My.Settings.txtSpoolPath) & Docs(i).ZipName & ".zip", ATs(My.Settings.txtSaveToDirectory) & Docs(i).ZipName & ".zip")
                        ' Quotes in the signature are doubled so the SQL string literal stays
                        ' intact.
                        DB_ExecuteOLE("UPDATE SignData SET SignData.Sent = 1 WHERE (Sign=""" & Replace(Docs(i).Ypografi, """", """""") & """);")
                    Case Daemon.Tropos.Email
                        Dim ErrorMsg As String = ""
                        Dim FilesAttach As New List(Of String)
                        FilesAttach.Add(ATs(My.Settings.txtSpoolPath) & Docs(i).ZipName & ".zip")
                        If SendEmail(My.Settings.txtAddress, My.Settings.txtSentTo, Docs(i).FileName, "", My.Settings.txtSmtpPort, My.Settings.txtSmtpIP, System.Net.Mail.MailPriority.Normal, ErrorMsg, FilesAttach) Then
                            DB_ExecuteOLE("UPDATE SignData SET SignData.Sent = 1 WHERE (Sign=""" & Replace(Docs(i).Ypografi, """", """""") & """);")
                        Else
                            WriteEventLog("Failure sending email: " & ErrorMsg, System.Diagnostics.EventLogEntryType.Error)
                        End If
                End Select
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(Err.Description, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Writes to the Application log under a source named after the main window's title, creating
    ''' that source first if needed; any failure returns False.
    ''' </summary>
    Function WriteEventLog(ByVal Entry As String, Et As EventLogEntryType) As Boolean
        Dim Log As New EventLog
        Try
            If Not EventLog.SourceExists(frmMain.Text) Then
                EventLog.CreateEventSource(frmMain.Text, "Application")
            End If
            Log.Source = frmMain.Text
            Log.WriteEntry(Entry, Et)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
