Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Public Class XmlFileLoad : Implements IDisposable
    Private Disposed As Boolean = False
    Private Const XML_Extension As String = ".xml"
#Region "Prop"
    Public Property List As OC()
    Public Property FileInfo As FileInfo
#End Region
#Region "Constructor"
    Public Sub New()

    End Sub
    Public Sub New(FullName As String)
        ' A missing file throws FileNotFoundException, so the object never exists with List left
        ' as Nothing.
        If Not File.Exists(FullName) Then Throw New FileNotFoundException("The file was not found", FullName) : Exit Sub
        DoLoad(FullName)
    End Sub
    Public Sub New(Path As String, FileName As String)

        ' Adds "/" when no separator is present: ("C:\T", "a") loads "C:\T/a.xml".
        If Not Path.EndsWith("/") And Not Path.EndsWith("\") Then Path = Path + "/"
        ' The extension check is case-sensitive, so "a.XML" becomes "a.XML.xml".
        If Not FileName.EndsWith(XML_Extension) Then FileName += XML_Extension
        If Not File.Exists(Path & FileName) Then Throw New FileNotFoundException("The file was not found", FileName) : Exit Sub
        DoLoad(Path + FileName)
    End Sub
#End Region

    Private Sub DoLoad(FullFile As String)
        Dim xmlser As XmlSerializer =
      New XmlSerializer(GetType(OC()))
        Using File As FileStream =
                New FileStream(FullFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using r As XmlReader =
                           XmlReader.Create(File)
                ' The root element must match the serializer's default for an OC array, which is
                ' ArrayOfOC.
                List = xmlser.Deserialize(r)
                SetColorAndImages()
            End Using
        End Using
    End Sub

    Private Sub SetColorAndImages()
        For Each OC As OC In List
            ' Color.FromName does not throw for an unrecognised name. It returns a colour that is
            ' not a known colour and has all ARGB components zero.
            OC.Clr = Color.FromName(OC.ClrName)
            ' Img is set only for entries that have selected text. All other entries keep the
            ' value they were deserialised with.
            If OC.Properties.SelectedText <> "" Then
                OC.Img = My.Resources.ok
            End If
        Next
    End Sub
#Region "Dispose"
    ' Protected implementation of Dispose pattern. 
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Disposed Then Exit Sub
        If disposing Then
            ' Dispose of managed resources.
        End If

        ' Add code here to release the unmanaged resource.

        ' Note that this is not thread safe.
        Me.Disposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
