Imports System.IO
Public Class SuperListFiller : Implements IDisposable
    Private Disposed As Boolean = False
    Private Const Schema As String = "Schema.xsd"

#Region "Properties"
    Private _TrainingDirectory As String = "Training"
    ''' <summary>
    ''' List of XmlFileLoad
    ''' </summary>
    Public Property SuperList As List(Of XmlFileLoad) = New List(Of XmlFileLoad)
    Public Property TrainingDirectory As String
        Get
            Return _TrainingDirectory
        End Get
        Set(value As String)
            _TrainingDirectory = value
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()

    End Sub
    Public Sub New(_Path As String)
        ' Appends TrainingDirectory ("Training" by default) exactly as it stands, with no
        ' separator. The caller's path should end with "\": "C:\App\" becomes "C:\App\Training".
        If Not _Path.EndsWith(TrainingDirectory) Then _Path += TrainingDirectory
        If Not Directory.Exists(_Path) Then Directory.CreateDirectory(_Path)
        ' From here on, TrainingDirectory holds the full folder path rather than just the folder
        ' name.
        TrainingDirectory = _Path
        DoLOAD(_Path)
    End Sub
#End Region


    Private Sub DoLOAD(_Path As String)
        ' Clearing first means that loading again does not create duplicate entries.
        SuperList.Clear()
        Dim List As List(Of FileInfo) = GetXmlFiles(_Path)
        For Each FileX As FileInfo In List
            If List.Count > 0 Then
                ' The schema is always read from the application startup folder, not from the
                ' training folder.
                Dim XSD = New XmlValidator(FileX.FullName, Application.StartupPath + "\" + Schema)

                ' A file that fails validation is rewritten and then added to SuperList by
                ' UpdateTheXMLSCHEMA instead of being added here.
                If XSD.HasErrors = True Then
                    UpdateTheXMLSCHEMA(_Path, FileX)
                Else
                    Dim Current As New XmlFileLoad(FileX.FullName)
                    Current.FileInfo = FileX
                    SuperList.Add(Current)
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Updates an old xml file that no longer matches the schema
    ''' </summary>
    Private Sub UpdateTheXMLSCHEMA(_Path As String, F As FileInfo)
        ' If any step fails, the file is left out of SuperList and nothing is reported.
        Try
            Dim Lal As String = ""
            ' The default Capture supplies the current layout, and the length of its ListArray
            ' sets how many entries the rewritten file has.
            Dim cp = New Capture(Lal, Nothing, Capture.Language.Greek, "", False, New List(Of XmlFileLoad), "", "", False, False, False, False)
            Dim Save As XmlFileSave = New XmlFileSave(cp.ListArray, _Path, "UPDATED.xml")
            Dim RAW As XmlFileLoad = New XmlFileLoad(F.FullName)
            ' Entries are copied by index. When the old file has fewer entries, the index runs
            ' past its list and the default entry is kept. Extra old entries beyond the current
            ' length are dropped.
            For i = 0 To cp.ListArray.Length - 1
                Try
                    cp.ListArray(i) = RAW.List(i)
                Catch ex As Exception
                    cp.ListArray(i) = cp.ListArray(i)
                End Try
            Next
            ' Overwrites the outdated file under its own name in _Path.
            Save = New XmlFileSave(cp.ListArray, _Path, F.Name)
            RAW.FileInfo = F
            RAW.List = cp.ListArray
            SuperList.Add(RAW)

            ' UPDATED.xml exists only because of the first save, and it is removed here.
            File.Delete(_Path + "\UPDATED.xml")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CreateSCHEMA(S As String)
        Dim ds As New DataSet()
        'read the generated xml file
        Dim reader As New StringReader(S)

        'create the schema from the xml file
        ds.ReadXml(reader)

        'get the schema
        Dim sb As New System.Text.StringBuilder()
        Dim writer As New StringWriter(sb)

        ds.WriteXmlSchema(writer)

    End Sub
    ''' <summary>
    ''' Loads the specified FILE
    ''' </summary>
    ''' <param name="FullPath">The filename or the complete Path</param>
    ''' <returns>Content</returns>
    Public Function ReadFile(ByVal FullPath As String, ByVal CodePage As Integer) As String
        Dim content As String
        ' GetEncoding throws on an unknown code page before the file is opened.
        Dim file As New StreamReader(FullPath, Text.Encoding.GetEncoding(CodePage))
        content = file.ReadToEnd
        file.Close()

        Return content
    End Function

    ''' <summary>
    ''' Only *.xml files directly in the folder are listed, not files in subfolders.
    ''' </summary>
    Private Function GetXmlFiles(Path As String) As List(Of FileInfo)
        Dim List As New List(Of FileInfo)
        Dim DIR As New DirectoryInfo(Path)

        For Each Ext As String In {"*.xml"}
            If DIR IsNot Nothing Then
                If DIR.GetFiles(Ext).Length <> 0 Then
                    Dim Str As String = ""
                    For Each FILE2 As FileInfo In DIR.GetFiles(Ext)
                        List.Add(FILE2)
                    Next
                End If
            End If
        Next

        Return List
    End Function


#Region "Dispose"
    ' Protected implementation of Dispose pattern. 
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Disposed Then Exit Sub
        If disposing Then
            ' Dispose of managed resources.
        End If

        ' Add code here to release the unmanaged resource.

        ' Note that this is not thread safe.
        Disposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
