Imports System.IO
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.IO.Packaging
Imports System.Xml
Imports System.Text
Imports Ionic.Zip
Imports System.Threading
Imports System.Collections.Generic
Imports System.Linq
Imports System.Security
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Xml.Linq
Imports EMF_ParserLib
Imports System.ServiceProcess
Imports System.Configuration.Assemblies
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Application Specific Consts

    'File Format Specific Consts
    'Read XPS File - use XPS API to load the xps data package

    Private Function FormatDoubleSidedSignature(Glyphs As Object, Distance As Integer) As String

        'root element
        'UnicodeString   OriginY     OriginX       StyleSimulations   FontRenderingEmSize    FontUri                                                  Fill
        '"ΠΡΩΤΟΤΥΠΟ"    "158,5843"  "482,4157798"  "ItalicSimulation" "11"                  "/Documents/1/Resources/Fonts/54AC85D2-706A-47DA-9068-7D399BCF88B0.odttf" "#FF000000"
        '"ΠΡΩΤΟΤΥΠΟ"	"177.5843"	"482.4157798"	"ItalicSimulation"	"11"	"/Documents/1/Resources/Fonts/AF85E39F-5F38-41B9-9B65-921EF71FE79A.odttf"	"#FF000000"

        Dim FormatedGlyphs As String

        ' XElement.Parse needs a single root, and Glyphs may hold several sibling elements.
        Dim s As String = "<root>" & Glyphs & "</root>" 'Append to glyph an <root> element to avoid error
        Dim xe = XElement.Parse(s)
        ' Every child element must carry all seven attributes, or .Value on the missing one
        ' throws. Attributes other than these seven are not carried over.
        Dim list = From c In xe.Elements() Select UnicodeString = c.Attribute("UnicodeString").Value, OriginY = c.Attribute("OriginY").Value, OriginX = c.Attribute("OriginX").Value, _
                                                  StyleSim = c.Attribute("StyleSimulations").Value, FontRenderingEmSize = c.Attribute("FontRenderingEmSize").Value, FontUri = c.Attribute("FontUri").Value, Fill = c.Attribute("Fill").Value

        Dim Text As String = ""
        Dim FoundOriginal As Boolean = False
        For Each l In list
            ' Once a glyph reads ΠΡΩΤΟΤΥΠΟ or ORIGINAL, that glyph and every glyph after it are
            ' copied, because FoundOriginal is never reset; glyphs before the marker are dropped.
            If l.UnicodeString = "ΠΡΩΤΟΤΥΠΟ" Or l.UnicodeString = "ORIGINAL" Or FoundOriginal = True Then
                FoundOriginal = True

                Dim x As XElement
                Dim xx As New XElement("Glyphs")

                'StyleSimulations   FontRenderingEmSize  FontUri                                                  Fill
                'ItalicSimulation" "11"                  "/Documents/1/Resources/Fonts/54AC85D2-706A-47DA-9068-7D399BCF88B0.odttf" "#FF000000"
                xx.Add(New XAttribute("UnicodeString", l.UnicodeString))
                ' The Double conversion uses the invariant culture, as XPS does. "177.5843" with
                ' Distance 19 gives 158.5843.
                xx.Add(New XAttribute("OriginY", Double.Parse(l.OriginY, System.Globalization.CultureInfo.InvariantCulture) - Distance))
                xx.Add(New XAttribute("OriginX", l.OriginX))
                xx.Add(New XAttribute("StyleSimulations", l.StyleSim))
                xx.Add(New XAttribute("FontRenderingEmSize", l.FontRenderingEmSize))
                xx.Add(New XAttribute("FontUri", l.FontUri))
                xx.Add(New XAttribute("Fill", l.Fill))

                x = xx
                Text = Text & x.ToString
            End If
        Next
        FormatDoubleSidedSignature = Text
    End Function


    Private Sub DoCheckbuffersZip(Extension As String)
        ' LockIT leaves a Deny rule for this user, so the archive must be unlocked before
        ' GetOnFailCounter or ZipFile.Read can open it.
        If File.Exists(FailZipFileName) Then UnLockIT()

        ' The counter is the entry count plus one, read before the moves. An SPL failure adds two
        ' entries, so after the first SPL failure (counter 1) the next counter is 3.
        Dim OnFailCounter As Integer = GetOnFailCounter()
        'Move ONLY the .xps file to \OnFail (in order not to add .spl file inside .xps)
        If Extension = ".xps" Then File.Move(My.Settings.txtReadFromDir & SiDoc & ".xps", My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & ".xps")
        If Extension = SPL_Extension Then 'Then Move spl and shd
            File.Move(My.Settings.txtReadFromDir & "\Emf\" & SiDoc & SPL_Extension, My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SPL_Extension)
            File.Move(My.Settings.txtReadFromDir & "\Emf\" & SiDoc & SHD_Extension, My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SHD_Extension)
        End If

        'Add moved file in Zip
        If OnFailCounter = 1 Then
            Dim newzip As ZipFile = New ZipFile
            newzip.Password = "<ZIP_PASSWORD>"
            newzip.Encryption = EncryptionAlgorithm.WinZipAes256
            ' Entries are stored at the archive root, named only by the counter.
            If Extension = ".xps" Then newzip.AddFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & ".xps", "")
            If Extension = SPL_Extension Then
                newzip.AddFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SPL_Extension, "")
                newzip.AddFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SHD_Extension, "")
            End If

            newzip.Save(FailZipFileName)
        Else
            Using zip As ZipFile = ZipFile.Read(FailZipFileName)
                zip.Password = "<ZIP_PASSWORD>"
                zip.Encryption = EncryptionAlgorithm.WinZipAes256

                ' UpdateFile replaces an entry of the same name instead of failing on a duplicate.
                If Extension = ".xps" Then zip.UpdateFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & ".xps", "")
                If Extension = SPL_Extension Then
                    zip.UpdateFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SPL_Extension, "")
                    zip.UpdateFile(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SHD_Extension, "")
                End If
                zip.Save(FailZipFileName)
            End Using
        End If

        'Delete Moved file
        If Extension = ".xps" Then File.Delete(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & ".xps")
        If Extension = SPL_Extension Then
            File.Delete(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SPL_Extension)
            File.Delete(My.Settings.txtReadFromDir & "\OnFail\" & OnFailCounter & SHD_Extension)
        End If

        ' Reapplies the Deny rule, so the next call has to start with UnLockIT.
        LockIT()
    End Sub
    Private Sub LockIT()
        Dim fs As FileSystemSecurity = File.GetAccessControl(FailZipFileName)
        ' A Deny entry takes precedence over Allow entries, so the user loses access even if it is
        ' also granted elsewhere.
        fs.AddAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Deny))
        File.SetAccessControl(FailZipFileName, fs)
    End Sub
    Private Sub UnLockIT()
        Dim fs As FileSystemSecurity = File.GetAccessControl(FailZipFileName)
        ' RemoveAccessRule only removes a rule that matches the one LockIT added in user, rights
        ' and type.
        fs.RemoveAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Deny))
        File.SetAccessControl(FailZipFileName, fs)
    End Sub
    Private Function GetOnFailCounter() As Integer
        If File.Exists(FailZipFileName) Then
            Dim FilesInZipCounter As Integer = 0
            Using zip As ZipFile = ZipFile.Read(FailZipFileName)
                FilesInZipCounter = zip.Entries.Count() 'How many files inside zip 
            End Using
            Return FilesInZipCounter + 1
        Else
            Return 1
        End If
    End Function

    Private Function GetNextOnFailAvailable() As Integer
        ' Counts every file already in \OnFail, not just archived ones.
        Dim co As Integer = Directory.GetFiles(My.Settings.txtReadFromDir & "\OnFail\").Count() + 1
        Return co
    End Function

    Private Function GetValues(Str As String, ByRef Start As Integer, ByRef Length As Integer) As Boolean
        Dim strArray() As String = Str.Split(New Char() {"-"c})
        ' Str must be "start-end". "10-25" gives Start 10 and Length 15. A missing dash or a
        ' non-number throws, so True is the only value ever returned.
        Start = CInt(strArray(0))
        Length = CInt(strArray(1) - Start)
        Return True
    End Function

    Private Function TrueFalseToAccess(ByVal Input As Boolean) As Object

        Select Case Input
            Case False
                ' Access stores True as -1 and False as 0.
                Return 0
            Case True
                Return -1
        End Select
    End Function

    Private Function QuoteArg(ByVal Value As String) As String
        If Value Is Nothing Then Value = ""
        ' Embedded quotes are removed rather than escaped, so a value cannot close the quoted
        ' argument of the shell command. Nothing becomes "".
        Return """" & Value.Replace("""", "") & """"
    End Function

    Private Sub PrintRaw(SaveAsXps As String)

        If My.Settings.cmbLPTCapture = "" Then
            I_IO.ExecuteCommand("TYPE " & QuoteArg(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") & " > " & QuoteArg(v_ForwardPort), True)
        Else
            If v_CapturePort = v_ForwardPort Then 'Both Ports must be net-used

                Dim TryCounter As Integer = 0

                ' Retries the deletion once a second while the command returns output. After 5
                ' tries the user chooses: Yes starts 5 more tries, No leaves the loop and printing
                ' goes ahead.
                While I_IO.ExecuteCommand("net use " & QuoteArg(v_CapturePort) & " /delete", True) <> "" 'True means in background mode
                    If TryCounter = 5 Then
                        Dim ans As String = ""
                        If btnChangeLanguage.Text = "EN" Then
                            ans = "Παρουσιάστηκε σφάλμα κατά την εκτύπωση." & vbNewLine & "Να γίνει επανάληψη της εκτύπωσης;"
                        Else
                            ans = "An error occured while printing." & vbNewLine & "Do you wish to repeat the printing process?"
                        End If
                        Select Case MessageBox.Show(ans, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                TryCounter = 0
                            Case DialogResult.No
                                Exit While
                        End Select
                    Else
                        Thread.Sleep(1000)
                        TryCounter += 1
                    End If
                End While

                'Name file as its paper counter which "unsigned"
                I_IO.ExecuteCommand("TYPE " & QuoteArg(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".xps", "") & ".txt") & " > " & QuoteArg(v_CapturePort), True) : If My.Settings.cmbLPTCapture <> "" Then ShareUseMATPrinter(v_CapturePort, "MAT")
            Else
                If v_ForwardPort <> "" Then

                    If My.Settings.chkPrintAsRaw = True Then
                        I_IO.ExecuteCommand("TYPE " & QuoteArg(My.Settings.txtReadFromDir & "\Printqueue\Print.txt") & " > " & QuoteArg(v_ForwardPort), True)
                    Else
                        ' SaveAsXps "12.xps" gives txtReadFromDir & "Un12.txt". No separator is
                        ' added, so the setting must end with one.
                        I_IO.ExecuteCommand("TYPE " & QuoteArg(My.Settings.txtReadFromDir & "Un" & SaveAsXps.Replace(".xps", "") & ".txt") & " > " & QuoteArg(v_ForwardPort), True)
                    End If
                End If
            End If
        End If
    End Sub
    Public Function EncodeString(ByRef SourceData As String, ByRef Codepage As String) As Byte()

        ' Encodes with code page 737, then converts those bytes to code page 1253.
        Dim DOSByte As Byte() = System.Text.Encoding.GetEncoding(737).GetBytes(SourceData)
        Dim ANSIByte As Byte() = System.Text.Encoding.Convert(System.Text.Encoding.GetEncoding(737), System.Text.Encoding.GetEncoding(1253), DOSByte)
        Return ANSIByte
    End Function

    'this function loops over the string input and
    'replaces chars that are not valid with a space
    'the "Table" Array simulates a hash table
    'this way, the search is perfomed in O(1) time instead of O(n)
    Private Function CleanChars(ByVal str As String)
        Dim c As String
        Dim i As Integer
        For i = 0 To str.Length - 1
            'get the current char 
            c = str.Substring(i, 1)
            'check to see if its a valid char using
            'the Table Array as quick way to 
            'search against the valid chars
            If Table(Asc(c)) = 1 Then
                'if a not valid char, replace it
                str = str.Replace(c, " ")
            End If
        Next i
        Return str
    End Function

    Private Function IsXPSFileSigned(ByVal PathToFile As String) As Boolean

        CurDir = My.Settings.txtReadFromDir
        FilePath = PathToFile
        Dim SignatureAlreadyExists = CurDir & SiDoc & FontsDirectory
        ' SPL files are never unzipped here and IsRawData keeps its previous value.
        If PathToFile.EndsWith(SPL_Extension) Then

            Return False
        ElseIf FilePath.EndsWith(".pdf") Then
            IsRawData = False
            Return False
        End If


        'Unarchive the xps file to CurDir + SiDoc
        '[content_types.xml] file resides in \<SiDoc> dir.
        'The rest of the structure remains unchanged
        'In case TrainingFileCapture Service is running, don't wait the file to be finished, otherwise wait.
        Dim IsFileCopied As Boolean
        ' In Deamon mode the unzip does not wait for the file to finish being written.
        If TrainingFileCaptured = _TrainingFileCaptured.Deamon Then IsFileCopied = False Else IsFileCopied = True

        ' A zero result means the file opened as an archive. Any other result marks the job as raw
        ' data and the function returns False.
        If I_ZIP.UnZip(FilePath, CurDir & SiDoc, IsFileCopied) = 0 Then
            IsRawData = False
            Try
                ' The font folder is taken as the mark of a signed job. The extracted folder and
                ' the source file are deleted before returning True.
                If Directory.Exists(SignatureAlreadyExists & ZenlavexFont) Then
                    Directory.Delete(FilePath.Replace(".xps", ""), True)

                    File.Delete(FilePath)
                    If btnChangeLanguage.Text = "EN" Then
                        MessageBox.Show("Το συγκεκριμένο αρχείο έχει ήδη υπογραφή!", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        MessageBox.Show("The specific document is already signed!", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return True
                End If

                'now check for [Content_Types].xml file in the above selected directory
                If System.IO.File.Exists(CurDir + SiDoc + "\[Content_Types].xml") = True Then
                    IsMATPrinter = False
                Else
                    IsMATPrinter = True
                End If

                Dim FullPath As String = Application.StartupPath()
                ' Copies the font into the extracted Fonts folder, which is also the folder the
                ' signed check above looks in.
                I_ZIP.UnZip(FullPath + "\" & ZenlavexFont & ".zip", CurDir + SiDoc + FontsDirectory, False)

                Return False
            Catch ex As Exception
                ' After the message the function falls through and returns False.
                MessageBox.Show(Err.Description, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Else
            IsRawData = True
        End If

    End Function

    Public Sub LoadXpsDocument()
        ' Left open: the package and reader kept in the fields read from it in LoadPage.
        Dim XpsDocument As New XpsDocument(FilePath, FileAccess.ReadWrite)

        'Open the XPS document for reading the xml contents through xps API
        'Use PackageStore to get a System.IO.Packaging.Package object for the XpsDocument
        PackageUri = New Uri(FilePath, UriKind.Absolute)
        XpsPackage = System.IO.Packaging.PackageStore.GetPackage(PackageUri)

        Ixps = XpsDocument.FixedDocumentSequenceReader

        'Number of pages in XPSFile
        PagesInXPSFile = Ixps.FixedDocuments(0).FixedPages.Count

        IReader = Ixps.FixedDocuments(0)
    End Sub
    Private Sub LoadPage(PageNumber As Integer)
        'Load XmlReader and XDocument objects
        Dim I As Integer = 0
        'Obtain the Uri for this page
        PageUri = IReader.FixedPages(PageNumber).Uri
        'Use the Uri to obtain the page part from the package
        PagePkg = XpsPackage.GetPart(PageUri)
        'The page part stream contains the Xml data 
        'To access the data use an xml reader
        Using PageStream As Stream = PagePkg.GetStream()
            XRead = XmlReader.Create(PageStream)
            XDoc = XDocument.Load(XRead)
            XRead.Close()
        End Using
    End Sub
    Private Function GetOrigin(ByVal Str As String, Attribute As String) As String

        ' OriginX="481,4815898" OriginY="158,5843"
        Dim theQuote As Char = """"
        ' Adds 2 to skip the =" after the name. Only the first occurrence counts, and the value
        ' must follow with no spaces: for OriginX="481,4815898" this returns 481,4815898.
        Dim startPos As Integer = Str.IndexOf(Attribute) + Attribute.Length + 2
        Dim endPos As Integer = Str.IndexOf(theQuote, startPos)
        Dim strTagName As String = Str.Substring(startPos, endPos - startPos)
        Return strTagName
    End Function
End Class
