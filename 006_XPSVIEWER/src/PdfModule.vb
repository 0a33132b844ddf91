' Prints a PDF file to the named printer with the DevExpress PDF document processor, returning
' True, or showing the error and returning False.
Imports System.Drawing.Printing
Imports DevExpress.Pdf

Module PdfModule
    Public Function PrintPDF(FileName As String, PrinterName As String)
        Try
            Using ep As New PdfDocumentProcessor
                ep.LoadDocument(FileName)
                Dim ps As New PrinterSettings
                ps.PrinterName = PrinterName
                ep.Print(ps)
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error printing PDF file", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
