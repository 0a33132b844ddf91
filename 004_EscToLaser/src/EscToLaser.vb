''' <summary>
''' PrnPreview under the name and calls that 005 and 006 use: print ESC/P bytes on a laser
''' printer, or lay them out as a preview. The 6th argument of PrintPreview is True where the
''' caller only takes Document into its own preview control.
''' </summary>
Public Class EscToLaser
    Inherits PrnPreview

    ''' <summary>
    ''' The preview with its font list filled; PrintPreview sets the labels' language.
    ''' </summary>
    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub PrintToLaser(ByVal PrinterName As String, ByVal data As Byte(), ByVal path As String, ByVal cpgG As Integer)
        ' The print lays the bytes out in a PrnPreview of its own: a PrintPreview on this one after
        ' it starts from an empty page, not with the printed copy still in it.
        Using Printer As New PrnPreview(False)
            Printer.SetDataToPrint(PrinterName, data, path, cpgG)
        End Using
    End Sub

    Public Sub PrintPreview(ByVal PrinterName As String, ByVal data As Byte(), ByVal path As String, ByVal LoadGreek As Boolean, ByVal cpgG As Integer, ByVal DocumentOnly As Boolean)
        SetLanguage(LoadGreek)
        SetDataToPreview(PrinterName, data, path, cpgG)
        If Not DocumentOnly Then Show()
    End Sub
End Class
