' Prints a PDF file to a named printer through the DevExpress document processor. It returns True
' when printing succeeds, or shows the error and returns False.
Imports System.Windows.Forms
Imports DevExpress.Pdf

Module PdfModule

    Public Function PrintPDF(ByVal FileName As String, ByVal PrinterName As String)
        Try
            Using pdfProcessor As New PdfDocumentProcessor()
                pdfProcessor.LoadDocument(FileName)

                Dim printerSettings As New PdfPrinterSettings()

                printerSettings.Settings.PrinterName = PrinterName

                pdfProcessor.Print(printerSettings)
            End Using
            Return True

        Catch ex As Exception
            ' Any load or print failure is shown to the user here instead of being rethrown.
            MessageBox.Show(ex.Message, "Error printing PDF file", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

End Module
