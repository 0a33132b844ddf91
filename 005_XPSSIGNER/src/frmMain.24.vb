Imports System.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The queue of the print server whose full name is PrinterName, among the local queues and the
    ''' connections; Nothing when there is none. (WPF printing: not on Mono.)
    ''' </summary>
    Private Function GetForwardPrintQueue(ByVal Server As LocalPrintServer, ByVal PrinterName As String) As PrintQueue
        For Each Queue As PrintQueue In Server.GetPrintQueues({EnumeratedPrintQueueTypes.Local, EnumeratedPrintQueueTypes.Connections})
            If Queue.FullName = PrinterName Then Return Queue
        Next
        Return Nothing
    End Function

End Class
