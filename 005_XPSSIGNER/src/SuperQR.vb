Imports System.Drawing.Drawing2D
Imports QRCoder

''' <summary>
''' The QR code of a signature as a bitmap. CreateBarcode draws PixelsPerModule pixels per module
''' with the standard quiet zone of 4 modules, so Crop(image, 4 * PixelsPerModule) leaves the code
''' itself, which ResizeImage then scales to the size the page needs.
''' </summary>
Public Class SuperQR

    Public Const PixelsPerModule As Integer = 20

    Public Function CreateBarcode(ByVal Text As String) As Bitmap
        Using Generator As New QRCodeGenerator
            Using Data As QRCodeData = Generator.CreateQrCode(Text, QRCodeGenerator.ECCLevel.M)
                Using Code As New QRCode(Data)
                    Return Code.GetGraphic(PixelsPerModule)
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Cuts Margin pixels from every side.
    ''' </summary>
    Public Function Crop(ByVal Image As Bitmap, ByVal Margin As Integer) As Bitmap
        Dim Area As New Rectangle(Margin, Margin, Image.Width - 2 * Margin, Image.Height - 2 * Margin)
        Return Image.Clone(Area, Image.PixelFormat)
    End Function

    ''' <summary>
    ''' Scales to a square of Size pixels. Nearest-neighbour keeps the modules sharp.
    ''' </summary>
    Public Function ResizeImage(ByVal Image As Bitmap, ByVal Size As Integer) As Bitmap
        Dim Resized As New Bitmap(Size, Size)
        Using G As Graphics = Graphics.FromImage(Resized)
            G.InterpolationMode = InterpolationMode.NearestNeighbor
            G.PixelOffsetMode = PixelOffsetMode.Half
            G.DrawImage(Image, 0, 0, Size, Size)
        End Using
        Return Resized
    End Function

End Class
