' Prints a text file to a printer the user picks and remembers that choice in application
' settings. On load, the combo box is filled from the installed printers and the saved printer is
' selected; if none is saved yet, the system default queue's name is stored first. Each later
' selection is saved back. Printing opens a reader into a form field, and the PrintPage handler
' reads from it line by line across pages, so the reader must be open before Print runs and is
' closed only after Print returns.
Imports System.IO
Imports System.Security.Permissions
Imports System.Security.Principal

Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintDialog
Imports System.Drawing
Imports System.Printing

Public Class frmReprintV2

    Private printFont As Font
    ''' <summary>
    ''' Shared by btnPrint_Click, which opens and closes it, and pd_PrintPage, which reads from it;
    ''' its read position carries over from one page to the next.
    ''' </summary>
    Private streamToPrint As StreamReader

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            ' Open the file to be printed. 
            Me.streamToPrint = New StreamReader("C:\ALG88000002\20110217\ALG8800000211021706950003_a.txt")
            Try
                ' Impersonating a zero token reverts to the process identity for the dialog and
                ' the print job, and the previous identity is restored when the Using block ends.
                Using (WindowsIdentity.Impersonate(IntPtr.Zero))
                    Me.printFont = New Font("Arial", 10)
                    Dim pd As New PrintDocument()
                    pd.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)

                    pd.PrinterSettings.PrinterName = cmbSelectedPrinter.Text

                    AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage

                    PrintDialog1.Document = pd
                    Dim dialog As DialogResult = PrintDialog1.ShowDialog()

                    If dialog = DialogResult.OK Then
                        ' Print raises PrintPage once for each page and returns only after the
                        ' last page, so the Finally block cannot close the reader mid-job.
                        pd.Print()
                    End If
                End Using
            Finally
                Me.streamToPrint.Close()
            End Try
        Catch ex As Exception

            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub pd_PrintPage(sender As Object, ev As PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim topMargin As Single = ev.MarginBounds.Top
        Dim line As String = Nothing

        ' For example, a margin height of 1000 and a font height of 16 give 62.5, so count runs
        ' from 0 through 62 and 63 lines are drawn.
        linesPerPage = ev.MarginBounds.Height / Me.printFont.GetHeight(ev.Graphics)

        While count < linesPerPage
            line = Me.streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            yPos = topMargin + (count * Me.printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(line, Me.printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
        End While

        ' line still holds the last text read; if the page filled up before the reader returned
        ' Nothing, another page is requested.
        If Not line Is Nothing Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

    Private Sub frmReprintV2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        SetPrinters()

        Dim types As EnumeratedPrintQueueTypes() = New EnumeratedPrintQueueTypes() {EnumeratedPrintQueueTypes.Local, EnumeratedPrintQueueTypes.Connections}

        ' Create a local print server
        Using printServer As LocalPrintServer = New LocalPrintServer()

            ' The system default queue is stored only when no printer has been saved.
            If My.Settings.DefaultPrinter = "" Then
                Using defaultQueue As PrintQueue = printServer.DefaultPrintQueue
                    My.Settings.DefaultPrinter = defaultQueue.Name
                End Using
                My.Settings.Save()
            End If
        End Using
        ' If the saved name is not among the listed items, the selection stays as it is.
        cmbSelectedPrinter.SelectedItem = My.Settings.DefaultPrinter
    End Sub

    Private Sub cmbSelectedPrinter_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cmbSelectedPrinter.SelectedValueChanged
        My.Settings.DefaultPrinter = cmbSelectedPrinter.Text
        My.Settings.Save()
    End Sub

    Private Sub SetPrinters()
        For i As Integer = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            ' Printers whose name contains "MAT" are left out; Contains is case-sensitive here.
            If Not System.Drawing.Printing.PrinterSettings.InstalledPrinters(i).Contains("MAT") Then
                cmbSelectedPrinter.Items.Add(System.Drawing.Printing.PrinterSettings.InstalledPrinters(i))
            End If
        Next
    End Sub
End Class
