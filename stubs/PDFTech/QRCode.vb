' Stands in for the QR code of the commercial PDFTech library (PDFTech.Barcodes.Barcode2D.QRCode):
' the symbol that Canvas.Add2DBarcode draws. Hands on to QRCoder.
Namespace PDFTech.Barcodes

    Public Enum UnitOfMeasure
        Centimeters
        Decimeters
    End Enum

    Namespace Barcode2D

        ''' <summary>Side of the drawn symbol in pixels at 96 dpi.</summary>
        Public Enum QRCodeSymbolSize
            Px102 = 102
        End Enum

        Public Class QRCode
            Public ReadOnly Property Text As String
            Public ReadOnly Property Unit As UnitOfMeasure
            Public Property SymbolSize As QRCodeSymbolSize = QRCodeSymbolSize.Px102

            Public Sub New(Text As String, Unit As UnitOfMeasure)
                Me.Text = Text
                Me.Unit = Unit
            End Sub

            ''' <summary>True when the text is not empty and fits in a QR code.</summary>
            Public Function IsCodeValid() As Boolean
                If String.IsNullOrEmpty(Text) Then Return False
                Try
                    GetModules()
                    Return True
                Catch ex As QRCoder.Exceptions.DataTooLongException
                    Return False
                End Try
            End Function

            ''' <summary>The symbol's modules, row by row (True = dark), quiet zone included.</summary>
            Friend Function GetModules() As List(Of BitArray)
                Using gen As New QRCoder.QRCodeGenerator, data = gen.CreateQrCode(Text, QRCoder.QRCodeGenerator.ECCLevel.M)
                    Return data.ModuleMatrix
                End Using
            End Function
        End Class

    End Namespace
End Namespace
