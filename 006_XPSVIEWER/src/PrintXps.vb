' Prints one XPS file, given by path, to the queue whose FullName equals the printer name. The
' constructor finds that queue among local and connected queues and sets the page orientation.
' PrintXPS then lays out every page, adds the file as a job, and raises PrintComplete, whose
' handler disposes the queue and the print server, so an instance serves one print.
Imports System.Printing
Imports System.Windows.Documents
Imports DevExpress.XtraEditors
Imports System.Windows.Xps.Packaging

Public Class PrintXps
    Public JobName As String
    Public Document As String 'the xps is loaded as String Path
    Public PrinterIndex As Integer
    Dim enumerationFlags() As EnumeratedPrintQueueTypes = {EnumeratedPrintQueueTypes.Local, EnumeratedPrintQueueTypes.Connections}
    Dim LocalPServer As New LocalPrintServer()

    Dim defaultPrintQueue As PrintQueue
    Dim xpsPrintJob As PrintSystemJobInfo

    Private Event PrintComplete()

    Public Sub New(ByVal JobN As String, ByVal Doc As String, ByVal Printer As String, chkLandscape As Boolean)
        JobName = JobN
        Document = Doc
        ' Printer must equal a queue's FullName exactly. If it does not, Nothing comes back, as
        ' in the signer's PrintXPSClass, and PrintXPS reports the failed print.
        defaultPrintQueue = GetForwardPrintQueue(Printer)
        If defaultPrintQueue Is Nothing Then Exit Sub
        If chkLandscape Then defaultPrintQueue.CurrentJobSettings.CurrentPrintTicket.PageOrientation = PageOrientation.Landscape Else defaultPrintQueue.CurrentJobSettings.CurrentPrintTicket.PageOrientation = PageOrientation.Portrait
    End Sub

    ''' <summary>
    ''' Keeps the first queue whose name matches and disposes every other queue, later duplicates
    ''' included, so only the returned queue stays open.
    ''' </summary>
    Private Function GetForwardPrintQueue(SelectedPrinter As String) As PrintQueue
        Dim queuesOnLocalComputer As New PrintQueueCollection
        queuesOnLocalComputer = LocalPServer.GetPrintQueues(enumerationFlags)

        Dim found As PrintQueue = Nothing
        For i = 0 To queuesOnLocalComputer.Count - 1
            If found Is Nothing AndAlso (SelectedPrinter = queuesOnLocalComputer(i).FullName) Then
                found = queuesOnLocalComputer(i)
            Else
                queuesOnLocalComputer(i).Dispose()
            End If
        Next
        Return found
    End Function

    Public Sub PrintXPS()
        Try
            UpdateLayout(Document)
            ' False asks for a checked, non-fast copy of the file. A Nothing queue from the
            ' constructor throws here, and the general handler reports it.
            xpsPrintJob = defaultPrintQueue.AddJob(JobName, Document, False)
            ' Reached only after AddJob returns, so disposal follows a queued job.
            RaiseEvent PrintComplete()
        Catch ex As System.Printing.PrintJobException
            ' PrintJobException usually carries the useful message in its InnerException, when present.
            MessageBox.Show(JobName & ": Παρουσιάστηκε σφάλμα κατά την εκτύπωση" & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            MessageBox.Show(JobName & ": Παρουσιάστηκε σφάλμα κατά την εκτύπωση" & vbCrLf & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub UpdateLayout(ByVal XpsPath As String)
        ' Opened read-only and closed by Using before AddJob reads the same file.
        Using docXPS As New XpsDocument(XpsPath, IO.FileAccess.Read)
            Dim DOC1 As FixedDocumentSequence = docXPS.GetFixedDocumentSequence
            Dim Paginator1 As DocumentPaginator = DOC1.DocumentPaginator
            ' With zero pages TotX is -1, and the loop does not run.
            Paginator1.ComputePageCount()
            Dim TotX As Integer = Paginator1.PageCount - 1
            For i As Integer = 0 To TotX
                Dim Page1 As FixedPage = CType(Paginator1.GetPage(i).Visual, FixedPage)
                Page1.UpdateLayout()
            Next
            DOC1 = Nothing
        End Using
    End Sub


    Public Sub PrintXPSEventComplete() Handles Me.PrintComplete
        Try
            If Not Document.Contains("preview") Then

            End If
            If defaultPrintQueue IsNot Nothing Then defaultPrintQueue.Dispose()
            LocalPServer.Dispose()
            Me.Finalize()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
