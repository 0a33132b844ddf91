Imports System.IO
Imports System.Drawing.Printing
Imports System.ServiceProcess
Imports System.Globalization
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.parser
Imports Ionic.Zip

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Folder watcher"

    ''' <summary>
    ''' Watches the daemon's folder: every file created there is queued in InvoicesInBuffer for
    ''' signing. The events come on the window's thread.
    ''' </summary>
    Private Sub DO_WATCH(ByVal Folder As String)
        If watcher IsNot Nothing Then
            watcher.EnableRaisingEvents = False
            RemoveHandler watcher.Created, AddressOf Me.OnChanged
        End If
        ' Without the tail "\" of a folder from its folder button, which Mono's watcher takes as
        ' part of the name and then reports nothing.
        watcher = New FileSystemWatcher(Folder.TrimEnd("\"c))
        watcher.NotifyFilter = NotifyFilters.FileName
        watcher.SynchronizingObject = Me
        AddHandler watcher.Created, AddressOf Me.OnChanged
        watcher.EnableRaisingEvents = True
    End Sub

    Private Sub OnChanged(ByVal sender As Object, ByVal e As FileSystemEventArgs)
        ' The .sg files are the signatures written back next to the captured files.
        If e.FullPath.ToLower.EndsWith(".sg") Then Exit Sub
        ' The signer's own rewrite of the file it signs (I_FILE.WriteFile) comes here once the
        ' file has been archived; only a file that is still there is queued.
        If Not File.Exists(e.FullPath) Then Exit Sub
        If Not InvoicesInBuffer.Contains(e.FullPath) Then InvoicesInBuffer.Add(e.FullPath)
    End Sub

#End Region

#Region "Spooler and capture printers"

    ''' <summary>
    ''' Stops and starts the print spooler, so that it reads changed ports and spool folders.
    ''' </summary>
    Private Sub RestartSpoolService(ByVal ShowMessages As Boolean)
        Try
            Using Spooler As New ServiceController("Spooler")
                If Spooler.Status <> ServiceControllerStatus.Stopped Then
                    Spooler.Stop()
                    Spooler.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If
                Spooler.Start()
                Spooler.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End Using
        Catch ex As Exception
            If ShowMessages Then MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' EMF capture on: the spool folder of the chosen capture printer becomes
    ''' &lt;txtReadFromDir&gt;Emf\tmp, where TimerRename picks up its jobs. Off: the printer spools
    ''' to the system folder again.
    ''' </summary>
    Private Sub SetCaptureDirectory()
        Dim SpoolFolder As String = My.Settings.txtReadFromDir & "Emf\tmp"
        If chkEMFActive.Checked Then Directory.CreateDirectory(SpoolFolder)
        If cmbEMFCapturePrinter.Text = "" Then Exit Sub
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Control\Print\Printers\" & cmbEMFCapturePrinter.Text)
            Key.SetValue("SpoolDirectory", If(chkEMFActive.Checked, SpoolFolder, ""))
        End Using
        If chkRestartSpooler.Checked Then RestartSpoolService(True)
    End Sub

    ''' <summary>
    ''' Creates the capture printer of a printers.xml entry when it is not installed: an XPS
    ''' printer whose port is its output file in the read-from folder. True when it exists after.
    ''' </summary>
    Private Function CheckCreateMATPrinter(ByVal PrinterName As String, ByVal OutputFile As String) As Boolean
        If PrinterSettings.InstalledPrinters.Cast(Of String).Contains(PrinterName) Then Return True
        Dim Port As String = My.Settings.txtReadFromDir & OutputFile
        ' A local port is a value named after its file under the spooler's Ports key; the spooler
        ' reads it when it starts.
        Using Ports As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Ports")
            Ports.SetValue(Port, "")
        End Using
        RestartSpoolService(False)
        I_IO.ExecuteCommand("rundll32 printui.dll,PrintUIEntry /if /b " & QuoteArg(PrinterName) & " /r " & QuoteArg(Port) & " /m ""Microsoft XPS Document Writer""", True)
        Return PrinterSettings.InstalledPrinters.Cast(Of String).Contains(PrinterName)
    End Function

    ''' <summary>
    ''' Shares the capture printer and connects the LPT port to the share, so that a DOS program
    ''' printing to the port prints to the capture printer.
    ''' </summary>
    Private Sub ShareUseMATPrinter(ByVal Port As String, ByVal PrinterName As String)
        If String.IsNullOrEmpty(Port) Then Exit Sub
        I_IO.ExecuteCommand("rundll32 printui.dll,PrintUIEntry /Xs /n " & QuoteArg(PrinterName) & " sharename " & QuoteArg(PrinterName) & " attributes +Shared", True)
        I_IO.ExecuteCommand("net use " & QuoteArg(Port) & " " & QuoteArg("\\" & Environment.MachineName & "\" & PrinterName) & " /persistent:yes", True)
    End Sub

    ''' <summary>
    ''' Prints a PDF on the default forward printer without a window: with Acrobat Reader where it
    ''' is installed, otherwise by the printer queue itself (CUPS prints PDF).
    ''' </summary>
    Private Sub PrintPdfSilent(ByVal PdfFile As String)
        Dim Reader As String = CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\AcroRd32.exe", "", Nothing))
        Dim Info As ProcessStartInfo
        If String.IsNullOrEmpty(Reader) Then
            ' lp reads the PDF on its standard input, so that a Windows path (as Mono's IOMAP maps it)
            ' is found.
            Info = New ProcessStartInfo("lp", "-d " & QuoteArg(My.Settings.txtDefaultPrinter)) With {.RedirectStandardInput = True}
        Else
            Info = New ProcessStartInfo(Reader, "/n /s /h /t " & QuoteArg(PdfFile) & " " & QuoteArg(My.Settings.txtDefaultPrinter))
        End If
        Info.UseShellExecute = False
        Info.CreateNoWindow = True
        Using Printing As Process = Process.Start(Info)
            If Info.RedirectStandardInput Then
                Dim Data As Byte() = File.ReadAllBytes(PdfFile)
                Printing.StandardInput.BaseStream.Write(Data, 0, Data.Length)
                Printing.StandardInput.Close()
            End If
            ' Acrobat stays open after printing, so it is closed once the job has been handed over.
            If Not Printing.WaitForExit(30000) Then Printing.Kill()
        End Using
    End Sub

#End Region

#Region "Sending files"

    ''' <summary>
    ''' The e-file of a CaptureDataV2 row (&lt;RTPATH&gt;_e.txt, or the E_FILE_PATH it was written to),
    ''' queued in ListOfFilesToSent when it exists.
    ''' </summary>
    Private Sub GetPath(ByVal Ft As FileType, ByRef RowId As Integer, ByRef FullPath As String, ByVal Row As DataRow)
        If Row.Table.Columns.Contains("ID") Then RowId = CInt(Row("ID"))
        Select Case Ft
            Case FileType.E_File
                FullPath = Row("RTPATH").ToString()
                If FullPath <> "" Then
                    FullPath &= "_e.txt"
                ElseIf Row.Table.Columns.Contains("E_FILE_PATH") Then
                    FullPath = Row("E_FILE_PATH").ToString()
                End If
            Case FileType.Daily_File
                FullPath = Row("Filename").ToString()
        End Select
        If FullPath <> "" AndAlso File.Exists(FullPath) AndAlso Not ListOfFilesToSent.Contains(FullPath) Then
            ListOfFilesToSent.Add(FullPath)
        End If
    End Sub

    ''' <summary>
    ''' Zips the files that exist into a new zip in the save-to folder, named after the kind of
    ''' files and the time, and returns its path.
    ''' </summary>
    Private Function AddToZip(ByVal Ft As FileType, ByVal Files As List(Of String)) As String
        Dim ZipName As String = I_STRING.AppendTailSlash(My.Settings.txtSaveToDir) & Ft.ToString() & "_" & DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) & ".zip"
        Using Zip As New ZipFile
            For Each FileName As String In Files
                If File.Exists(FileName) Then Zip.AddFile(FileName, "")
            Next
            Zip.Save(ZipName)
        End Using
        Return ZipName
    End Function

    Private Function GetSendMethod() As SendFiles.SendMthd
        If rdViaFTP.Checked Then Return SendFiles.SendMthd.Ftp
        Return SendFiles.SendMthd.Email
    End Function

#End Region

#Region "PDF"

    ''' <summary>
    ''' Writes OutputFile as InputFile with every occurrence of Text covered in white, found with
    ''' MyLocationTextExtractionStrategy page by page.
    ''' </summary>
    Private Sub ReplacePDFText(ByVal Text As String, ByVal Comparison As StringComparison, ByVal InputFile As String, ByVal OutputFile As String)
        Dim Options As CompareOptions = CompareOptions.None
        If Comparison = StringComparison.CurrentCultureIgnoreCase Or Comparison = StringComparison.InvariantCultureIgnoreCase Or Comparison = StringComparison.OrdinalIgnoreCase Then
            Options = CompareOptions.IgnoreCase
        End If
        Dim Reader As New PdfReader(InputFile)
        Using Output As New FileStream(OutputFile, FileMode.Create)
            Dim Stamper As New PdfStamper(Reader, Output)
            For Page As Integer = 1 To Reader.NumberOfPages
                Dim Strategy As New MyLocationTextExtractionStrategy(Text, Options)
                PdfTextExtractor.GetTextFromPage(Reader, Page, Strategy)
                Dim Cover As PdfContentByte = Stamper.GetOverContent(Page)
                For Each Found As RectAndText In Strategy.myPoints
                    Cover.SetColorFill(New BaseColor(255, 255, 255))
                    Cover.Rectangle(Found.Rect.Left, Found.Rect.Bottom, Found.Rect.Width, Found.Rect.Height)
                    Cover.Fill()
                Next
            Next
            Stamper.Close()
        End Using
        Reader.Close()
    End Sub

#End Region

End Class
