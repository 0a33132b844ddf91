' Chooses a print queue by its full name, prepares that queue's user print ticket and prints an
' XPS file to it. The constructor picks the name in this order: an explicit ForwardPrinter first;
' otherwise, when the index is -1, a default name from frmMain or My.Settings; otherwise the
' frmMain.PrintList entry at the index. It then sets orientation, media type and scaling and
' commits the ticket. PrintXPS must follow a constructor that found a queue. It lays out every
' page, sends the fixed document sequence with the user ticket and raises PrintComplete, whose
' handler deletes the file unless its path contains "preview".
Imports System.IO
Imports System.Printing
Imports System.Printing.PrintSystemJobInfo
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.Windows.Forms


Public Class PrintXPSClass
    Public _JobName As String
    Public _Document As String
    Public _PrinterIndex As Integer

    ''' <summary>
    ''' Only local queues and connections are enumerated, so a printer is found only if it is
    ''' installed on this machine or connected to it.
    ''' </summary>
    Private enumerationFlags As EnumeratedPrintQueueTypes() = {EnumeratedPrintQueueTypes.Local,
                                                               EnumeratedPrintQueueTypes.Connections}
    Dim printServer As New System.Printing.LocalPrintServer
    Public Property defaultPrintQueue As PrintQueue
    Dim xpsPrintJob As PrintSystemJobInfo
    Dim capabilities As PrintCapabilities
    Dim ticket As PrintTicket
    ''' <summary>
    ''' Percentage written into the user ticket's PageScalingFactor; the constructor's default of
    ''' 100 means no scaling.
    ''' </summary>
    Public _PageScalingFactor As Integer
    Private Event PrintComplete()

    ''' <summary>
    ''' The job name, path, index and scaling are stored before any early Exit Sub, so they are set
    ''' even when no queue is found; every early exit leaves defaultPrintQueue as Nothing and no
    ''' ticket changed.
    ''' </summary>
    Sub New(JobN As String, Doc As String, PrinterInd As Integer, Optional ForwardPrinter As String = "", Optional MATPrinterName As String = "", Optional chkLandscape As Boolean = False, Optional isRollo As Boolean = False, Optional PageScalingFactor As Integer = 100)
        _JobName = JobN
        _Document = Doc
        _PrinterIndex = PrinterInd
        _PageScalingFactor = PageScalingFactor

        If ForwardPrinter = "" Then
            If _PrinterIndex = -1 Then
                If frmMain.KeywordFound = True Then
                    If frmMain.DefaultPrinterNameOfTv2 = "" Then Exit Sub
                    defaultPrintQueue = GetForwardPrintQueue(frmMain.DefaultPrinterNameOfTv2)
                Else
                    If My.Settings.txtDefaultPrinter = "" Then Exit Sub
                    defaultPrintQueue = GetForwardPrintQueue(My.Settings.txtDefaultPrinter)
                End If
            Else
                ' Any index other than -1 is used directly as a position in frmMain.PrintList.
                defaultPrintQueue = GetForwardPrintQueue(frmMain.PrintList(_PrinterIndex).PrinterName)


            End If
        Else
            defaultPrintQueue = GetForwardPrintQueue(ForwardPrinter)
        End If
        If defaultPrintQueue Is Nothing Then Exit Sub

        ' Orientation is set on the queue's current job ticket; only that ticket's page media size
        ' is copied into the new ticket built below.
        If chkLandscape Then
            defaultPrintQueue.CurrentJobSettings.CurrentPrintTicket.PageOrientation = PageOrientation.Landscape
        Else
            defaultPrintQueue.CurrentJobSettings.CurrentPrintTicket.PageOrientation = PageOrientation.Portrait
        End If

        Dim newpt = New PrintTicket()
        Dim copyCount As Integer = 0

        newpt.PageMediaSize = defaultPrintQueue.CurrentJobSettings.CurrentPrintTicket.PageMediaSize
        ' The settings in newpt override those of the user ticket, and the merged result is
        ' validated against the device, which may adjust values it does not support.
        Dim result As System.Printing.ValidationResult = defaultPrintQueue.MergeAndValidatePrintTicket(defaultPrintQueue.UserPrintTicket,
                                                                                       newpt)
        If isRollo Then
            result.ValidatedPrintTicket.PageMediaType = PageMediaType.Continuous
        Else
            result.ValidatedPrintTicket.PageMediaType = PageMediaType.AutoSelect

        End If

        ' Media type and scaling are set after validation, so they are not checked against the
        ' device before Commit sends the ticket to the print server.
        result.ValidatedPrintTicket.PageScalingFactor = _PageScalingFactor
        defaultPrintQueue.UserPrintTicket = result.ValidatedPrintTicket
        defaultPrintQueue.Commit()
    End Sub
    ''' <summary>
    ''' Enumerates the queues anew on each call and returns the first one whose FullName equals the
    ''' given name, or Nothing when none matches.
    ''' </summary>
    Private Function GetForwardPrintQueue(SelectedPrinter As String) As PrintQueue
        Dim pq As New PrintQueueCollection
        pq = printServer.GetPrintQueues(enumerationFlags)
        For Ind As Integer = 0 To pq.Count - 1
            If SelectedPrinter = pq(Ind).FullName Then
                Return pq(Ind)
            End If
        Next
        Return Nothing
    End Function

    Public Sub PrintXPS()
        Try
            ' Pages are laid out through a read-only open, which is closed again before the
            ' read-write open below.
            UpdateLayout(_Document)
            Using LocalPrintServer As New LocalPrintServer()
                ' A fresh queue object is opened by the chosen queue's full name for the writer,
                ' while the ticket is still read from defaultPrintQueue.
                Using LocalPrintQueue As PrintQueue = LocalPrintServer.GetPrintQueue(defaultPrintQueue.FullName)
                    Using XpsDoc As XpsDocument = New XpsDocument(_Document, FileAccess.ReadWrite)

                        ' Get the default ticket
                        Dim ticket As PrintTicket = defaultPrintQueue.UserPrintTicket
                        ' Get the XPS print writer
                        Dim writer As XpsDocumentWriter = PrintQueue.CreateXpsDocumentWriter(LocalPrintQueue)
                        Dim Cap As PrintCapabilities = defaultPrintQueue.GetPrintCapabilities(ticket)
                        Dim fds As FixedDocumentSequence = XpsDoc.GetFixedDocumentSequence()
                        ' Print the document
                        writer.Write(fds, ticket)
                    End Using
                End Using
            End Using
            ' Raised only after every Using block has closed the document, so the handler can
            ' delete the file; a failed write skips this, and the file stays.
            RaiseEvent PrintComplete()
        Catch ex As Printing.PrintJobException
            ' A PrintJobException shows its inner exception's message when there is one; other
            ' exceptions show their own message plus the inner exception's full text.
            MessageBox.Show(String.Format("{0}: Παρουσιάστηκε σφάλμα κατά την εκτύπωση{1}{2}", _JobName, vbNewLine,
                                          If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message)), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}: Παρουσιάστηκε σφάλμα κατά την εκτύπωση{1}{2}", _JobName, vbNewLine,
                                          ex.Message & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, "")), "",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a JPEG resource to the page writer, copies the file at imageSource into it, commits it
    ''' and returns its URI so that page markup can reference the image.
    ''' </summary>
    Private Shared Function AddImage(ByVal pageWriter As IXpsFixedPageWriter, ByVal imageSource As String) As String
        Dim xpsImage As XpsImage = pageWriter.AddImage(XpsImageType.JpegImageType)
        Dim imageUri As String = xpsImage.Uri.ToString()
        Using imageStream As Stream = xpsImage.GetStream()
            Using imageSourceStream As Stream = New FileStream(imageSource, FileMode.Open)
                CopyStream(imageSourceStream, imageStream)
            End Using
        End Using
        xpsImage.Commit()
        Return imageUri
    End Function
    ''' <summary>
    ''' Copies srcStream.Length bytes from the source's current position in chunks of at most 1 MiB;
    ''' a 2.5 MiB source goes as 1 MiB, 1 MiB, then 0.5 MiB. The source must report a Length.
    ''' </summary>
    Public Shared Sub CopyStream(ByVal srcStream As Stream, ByVal dstSteam As Stream)
        Dim buffer_size As Integer = 1024 * 1024
        Dim m_buff() As Byte = New Byte(buffer_size - 1) {}
        Dim fileLength As Long = srcStream.Length
        While fileLength > 0
            Dim bufferSize As Long
            bufferSize = If(fileLength > buffer_size, buffer_size, fileLength)
            srcStream.Read(m_buff, 0, bufferSize)
            dstSteam.Write(m_buff, 0, bufferSize)
            fileLength -= bufferSize
        End While
    End Sub

    ''' <summary>
    ''' Opens the XPS file read-only, forces every page of its fixed document sequence through
    ''' layout, then closes it.
    ''' </summary>
    Public Shared Sub UpdateLayout(ByVal XpsPath As String)
        ' Open the XPS document
        Using document As XpsDocument = New XpsDocument(XpsPath, FileAccess.Read)
            ' Open the XPS Document sequence
            Dim sequence As FixedDocumentSequence = document.GetFixedDocumentSequence()
            ' Open the document structure (pagination information) for the document for query
            Dim paginator As DocumentPaginator = sequence.DocumentPaginator
            ' Tell the paginator to calculate the number of pages (if not already done)
            paginator.ComputePageCount()
            For PageNo As Integer = 0 To paginator.PageCount - 1
                ' Get the 0-indexed page from the DocumentPaginator of the FixedDocumentSequence
                ' Calling GetPage causes the page to be laid out, as if it's going to be drawn.
                DirectCast(paginator.GetPage(PageNo).Visual, FixedPage).UpdateLayout()
            Next
            sequence = Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Runs inside PrintXPS right after a successful write, since PrintComplete is private and
    ''' raised only there. String.Contains is case-sensitive, so a path containing "Preview" is
    ''' still deleted; failures show a warning instead of propagating.
    ''' </summary>
    Public Sub PrintXPSEventComplete() Handles Me.PrintComplete
        Try
            If Not _Document.Contains("preview") Then
                If System.IO.File.Exists(_Document) Then IO.File.Delete(_Document)
            End If
            Me.Finalize()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
