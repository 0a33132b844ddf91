''' <summary>
''' Writes an array of OC items to an XML file, doing all the work in the constructor; Dispose only
''' sets a flag. The constructor completes the file name and folder and clears image fields on the
''' caller's own objects. It then passes the array to Serialize, which fills an in-memory XDocument
''' that is saved to disk.
''' </summary>
Public Class XmlFileSave


    Implements IDisposable
    Private Disposed As Boolean = False
    Private Const XML_Extension As String = ".xml"
    Sub New(ByVal List() As OC, ByVal Path As String, ByVal FileName As String)
        'Create Xml file
        FileName = FileName.Trim
        ' The check is case-sensitive, so "data.XML" becomes "data.XML.xml".
        If Not FileName.EndsWith(XML_Extension) Then FileName &= XML_Extension
        ' For example, "C:\out" becomes "C:\out\", while a path ending in "/" is kept as it is.
        If Not Path.EndsWith("/") And Not Path.EndsWith("\") Then
            Path &= "\"
        End If

        For Each item As OC In List
            item.Img = Nothing
            item.FieldType.FieldImage = Nothing
            item.ClrName = item.Clr.Name
        Next
        ' The list needs at least three items, or an IndexOutOfRangeException is thrown here.
        List(1).DocProperties._Invoice.Img = Nothing
        List(2).DocProperties._Currency.Img = Nothing

        Dim doc As XDocument = Serialize(Of OC())(List)
        doc.Save(Path & FileName)

    End Sub

    Private Function Serialize(Of T)(ByVal source As T) As XDocument
        Dim d As New XDocument
        Dim s As New System.Xml.Serialization.XmlSerializer(GetType(T))
        Using w As System.Xml.XmlWriter = d.CreateWriter
            s.Serialize(w, source)
        End Using
        Return d
    End Function

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Disposed Then
            If disposing Then
            End If
        End If
        Disposed = True
    End Sub

    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
