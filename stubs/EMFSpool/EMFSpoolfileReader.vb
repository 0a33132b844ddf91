' Stands in for the outside library EMFSpoolfileReader that 001_EMF (EMF.vb) uses: reads a Windows
' EMF spool file (.SPL, [MS-EMFSPOOL]): its header record, then per page the EMF data of the page
' content records and the text of the page's EMR_EXTTEXTOUTW/A records. Only what EMF.vb calls.
Imports System.IO
Imports System.Drawing.Imaging

Namespace EMFSpoolfileReader

    Public Class EMFSpoolfileReader
        Private Const EMRI_METAFILE As Integer = &H1
        Private Const EMRI_FORM_METAFILE As Integer = &H9
        Private Const EMRI_BW_METAFILE As Integer = &HA
        Private Const EMRI_BW_FORM_METAFILE As Integer = &HB
        Private Const EMRI_METAFILE_DATA As Integer = &HC

        Public Pages As New ArrayList

        ''' <summary>
        ''' Reads the spool file and keeps one EMFPage per page content record. Returns the page count.
        ''' </summary>
        Public Function GetTruePageCount(ByVal FilePath As String) As Integer
            Dim data As Byte() = File.ReadAllBytes(FilePath)
            Pages.Clear()
            ' The header record: dwVersion 0x00010000, then cjSize, the size of the whole header.
            If data.Length < 8 OrElse BitConverter.ToInt32(data, 0) <> &H10000 Then Throw New InvalidDataException("Not an EMF spool file: " & FilePath)
            Dim pos As Integer = BitConverter.ToInt32(data, 4)
            ' Each data record: ulID, cjSize (the bytes that follow), then the data.
            Do While pos + 8 <= data.Length
                Dim ulID As Integer = BitConverter.ToInt32(data, pos)
                Dim cjSize As Integer = BitConverter.ToInt32(data, pos + 4)
                If cjSize < 0 OrElse pos + 8 + cjSize > data.Length Then Exit Do
                Select Case ulID
                    Case EMRI_METAFILE, EMRI_FORM_METAFILE, EMRI_BW_METAFILE, EMRI_BW_FORM_METAFILE, EMRI_METAFILE_DATA
                        Dim emf(cjSize - 1) As Byte
                        Array.Copy(data, pos + 8, emf, 0, cjSize)
                        Pages.Add(New EMFPage(emf))
                End Select
                pos += 8 + ((cjSize + 3) And Not 3)
            Loop
            Return Pages.Count
        End Function
    End Class

    ''' <summary>
    ''' One page: the header of its EMF, the EMF itself and its text-out records in record order.
    ''' </summary>
    Public Class EMFPage
        Private Const EMR_HEADER As Integer = 1
        Private Const EMR_EOF As Integer = 14
        Private Const EMR_EXTTEXTOUTA As Integer = &H53
        Private Const EMR_EXTTEXTOUTW As Integer = &H54

        Public Header As EMFMETAHEADER
        Public PageText As New ArrayList
        Public MetafilePage As Metafile

        Public Sub New(ByVal emf As Byte())
            Dim pos As Integer = 0
            Do While pos + 8 <= emf.Length
                Dim iType As Integer = BitConverter.ToInt32(emf, pos)
                Dim nSize As Integer = BitConverter.ToInt32(emf, pos + 4)
                If nSize < 8 OrElse pos + nSize > emf.Length Then Exit Do
                Select Case iType
                    Case EMR_HEADER
                        Header = New EMFMETAHEADER(emf, pos)
                    Case EMR_EXTTEXTOUTA, EMR_EXTTEXTOUTW
                        PageText.Add(New EMFRecord(emf, pos, iType = EMR_EXTTEXTOUTW))
                    Case EMR_EOF
                        Exit Do
                End Select
                pos += nSize
            Loop
            MetafilePage = New Metafile(New MemoryStream(emf))
        End Sub
    End Class

    ''' <summary>
    ''' The EMR_HEADER record: bounds in device units, frame in .01 mm, and the reference device.
    ''' </summary>
    Public Class EMFMETAHEADER
        Public Bounds As Rectangle
        Public Frame As Rectangle
        Public Device As Size
        Public Millimeters As Size

        Public Sub New(ByVal emf As Byte(), ByVal pos As Integer)
            Bounds = Rectangle.FromLTRB(BitConverter.ToInt32(emf, pos + 8), BitConverter.ToInt32(emf, pos + 12), BitConverter.ToInt32(emf, pos + 16), BitConverter.ToInt32(emf, pos + 20))
            Frame = Rectangle.FromLTRB(BitConverter.ToInt32(emf, pos + 24), BitConverter.ToInt32(emf, pos + 28), BitConverter.ToInt32(emf, pos + 32), BitConverter.ToInt32(emf, pos + 36))
            Device = New Size(BitConverter.ToInt32(emf, pos + 72), BitConverter.ToInt32(emf, pos + 76))
            Millimeters = New Size(BitConverter.ToInt32(emf, pos + 80), BitConverter.ToInt32(emf, pos + 84))
        End Sub
    End Class

    ''' <summary>
    ''' One EMR_EXTTEXTOUTW or EMR_EXTTEXTOUTA record: its text and its reference point.
    ''' </summary>
    Public Class EMFRecord
        Public Text As String
        Public X As Integer
        Public Y As Integer

        Public Sub New(ByVal emf As Byte(), ByVal pos As Integer, ByVal unicode As Boolean)
            ' EmrText starts after Bounds, iGraphicsMode, exScale and eyScale.
            X = BitConverter.ToInt32(emf, pos + 36)
            Y = BitConverter.ToInt32(emf, pos + 40)
            Dim nChars As Integer = BitConverter.ToInt32(emf, pos + 44)
            Dim offString As Integer = BitConverter.ToInt32(emf, pos + 48)
            If unicode Then
                Text = System.Text.Encoding.Unicode.GetString(emf, pos + offString, nChars * 2)
            Else
                Text = System.Text.Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetString(emf, pos + offString, nChars)
            End If
        End Sub
    End Class

End Namespace
