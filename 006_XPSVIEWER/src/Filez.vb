' Finds the _a/_b text-file pair whose _b file holds a given signature string, and builds a zip
' name for it from the string's space-separated parts. GetAbFiles splits the string with
' SplitSelectedSignature and derives a dated folder with GetDatePart, or a Z-numbered fallback
' folder. It then builds the zip name from GetZFromA and GetDateTimePart. RenameFileInZip and
' FileExistsInList serve callers that archive and collect these pairs.
Imports System.IO
Friend Module Filez

#Region "STRUCTURES"
    ''' <summary>
    ''' One matched document; all fields stay Nothing when GetAbFiles finds no match.
    ''' </summary>
    Structure Selected
        Dim Ypografi As String
        Dim FileName As String
        Dim FileA As String
        Dim FileB As String
        Dim ZipName As String
    End Structure

    Structure FilesToPrint
        Dim Afile As String
        Dim BFile As String
    End Structure
#End Region

    Public SelSig As SignatureD

    ''' <summary>
    ''' Chosen documents, searched by FileName in FileExistsInList.
    ''' </summary>
    Public SelectedDocs As New List(Of Selected)

    ' Path of A file
    ' X Path to D:\"SerialNumber"                (from Settings)
    ' Path of B file
    ' X Path to D:\"SerialNumber"                (from settings)

    Function GetAbFiles(Ypografi As String, FileName As String, Z As String) As Selected
        ' Returns the first *_b.txt whose whole content, read with code page 1253, equals Ypografi
        ' exactly. The dated folder cPath is searched if it exists, otherwise cDiskPath. cDiskPath
        ' is not tried when cPath exists but holds no match, and an unmatched result has FileA and
        ' FileB Nothing.
        Dim TheSelFile As New Selected
        Dim SplitData As New SignatureSplit
        SplitData = SplitSelectedSignature(Ypografi)

        ' For DateIssued "0102031415", GetDatePart gives "20010203".
        Dim cPath As String = ATs(My.Settings.txtYpografes) & ATs(SplitData.SerialNumber) & ATs(GetDatePart(SplitData))

        ' Z is the document's own row's. Stops Integer.Parse throwing on an empty Z. A
        ' non-numeric Z still throws.
        If Z = "" Then Z = "0"

        ' Z "7" gives the folder suffix "Z-0007".
        Dim cDiskPath = ATs(My.Settings.txtYpografes) & ATs(SplitData.SerialNumber) & "Z-" & Integer.Parse(Z).ToString("0000")
        ' Collapses every doubled hyphen in the whole path, so Z "-3", formatted as "-0003",
        ' yields "Z-0003".
        cDiskPath = cDiskPath.Replace("--", "-")

        If Directory.Exists(cPath) = True Then
            For Each s As String In Directory.GetFiles(cPath, "*_b.txt")
                ' ReadFile shows a message and returns "" for an unreadable file, so such a file
                ' never matches a non-empty Ypografi.
                If ReadFile(s, 1253) = Ypografi Then
                    TheSelFile.FileB = s
                    ' Derived, not checked for existence; Replace changes every "_b.txt" in the
                    ' full path.
                    TheSelFile.FileA = s.Replace("_b.txt", "_a.txt")
                    TheSelFile.Ypografi = Ypografi
                    TheSelFile.FileName = FileName

                    Dim sZ As String = GetZFromA(cPath, TheSelFile)
                    ' TheSignature "SIG", DailySignaturesCount "12", code "0042" and DateIssued
                    ' "0102031415" give "SIG_0042_12_03-02-01_14-15".
                    TheSelFile.ZipName = SplitData.TheSignature & "_" & sZ & "_" & SplitData.DailySignaturesCount & "_" & GetDateTimePart(SplitData)
                    Exit For
                End If
            Next

            Return TheSelFile
        ElseIf Directory.Exists(cDiskPath) Then
            For Each s As String In Directory.GetFiles(cDiskPath, "*_b.txt")
                If ReadFile(s, 1253) = Ypografi Then
                    TheSelFile.FileB = s
                    TheSelFile.FileA = s.Replace("_b.txt", "_a.txt")
                    TheSelFile.Ypografi = Ypografi
                    TheSelFile.FileName = FileName

                    Dim sZ As String = GetZFromA(cDiskPath, TheSelFile)
                    TheSelFile.ZipName = SplitData.TheSignature & "_" & sZ & "_" & SplitData.DailySignaturesCount & "_" & GetDateTimePart(SplitData)
                    Exit For
                End If
            Next

            Return TheSelFile
        Else
            ' Reached only when neither folder exists; returns an empty Selected.
            DevExpress.XtraEditors.XtraMessageBox.Show("Η διαδρομή δίσκου " & cDiskPath & " δεν είναι έγκυρη.", frmMain.Text,
                                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New Selected
        End If
    End Function

    ''' <summary>
    ''' Filled by position from five space-separated tokens.
    ''' </summary>
    Structure SignatureSplit
        Dim TheSignature As String
        Dim DailySignaturesCount As String
        Dim TotalSignaturesCount As String
        Dim DateIssued As String
        Dim SerialNumber As String
    End Structure

    ''' <summary>
    ''' Splits on single spaces. Exactly five tokens map onto the fields by position. Otherwise the
    ''' first four map by position and later tokens join into SerialNumber with no separator, each
    ''' empty token from doubled spaces adding one space: "A 1 2 D S  N" gives "S N". With four or
    ''' fewer tokens SerialNumber is "" and absent fields stay Nothing.
    ''' </summary>
    Function SplitSelectedSignature(SelectedSignature As SignatureD) As SignatureSplit
        Dim SplitData As New SignatureSplit
        Dim X As List(Of String) = SelectedSignature.Ypografi.Split(" ").ToList

        If X.Count = 5 Then
            For I As Integer = 0 To X.Count - 1
                Select Case I
                    Case 0
                        SplitData.TheSignature = X(I)
                    Case 1
                        SplitData.DailySignaturesCount = X(I)
                    Case 2
                        SplitData.TotalSignaturesCount = X(I)
                    Case 3
                        SplitData.DateIssued = X(I)
                    Case 4
                        SplitData.SerialNumber = X(I)
                End Select
            Next
        Else
            Dim SerialNum As String = ""
            For I As Integer = 0 To X.Count - 1
                Select Case I
                    Case 0
                        SplitData.TheSignature = X(I)
                    Case 1
                        SplitData.DailySignaturesCount = X(I)
                    Case 2
                        SplitData.TotalSignaturesCount = X(I)
                    Case 3
                        SplitData.DateIssued = X(I)
                    Case Else
                        If X(I) = "" Then
                            SerialNum += " "
                        Else
                            SerialNum += X(I)
                        End If

                End Select
            Next
            SplitData.SerialNumber = SerialNum
        End If

        Return SplitData
    End Function

    ''' <summary>
    ''' Same rules as the overload above, applied to a raw string.
    ''' </summary>
    Function SplitSelectedSignature(Ypografi As String) As SignatureSplit
        Dim SplitData As New SignatureSplit
        Dim X As List(Of String) = Ypografi.Split(" ").ToList

        If X.Count = 5 Then
            For I As Integer = 0 To X.Count - 1
                Select Case I
                    Case 0
                        SplitData.TheSignature = X(I)
                    Case 1
                        SplitData.DailySignaturesCount = X(I)
                    Case 2
                        SplitData.TotalSignaturesCount = X(I)
                    Case 3
                        SplitData.DateIssued = X(I)
                    Case 4
                        SplitData.SerialNumber = X(I)
                End Select
            Next
        Else
            Dim SerialNum As String = ""
            For I As Integer = 0 To X.Count - 1
                Select Case I
                    Case 0
                        SplitData.TheSignature = X(I)
                    Case 1
                        SplitData.DailySignaturesCount = X(I)
                    Case 2
                        SplitData.TotalSignaturesCount = X(I)
                    Case 3
                        SplitData.DateIssued = X(I)
                    Case Else
                        If X(I) = "" Then
                            SerialNum += " "
                        Else
                            SerialNum += X(I)
                        End If
                End Select
            Next

            SplitData.SerialNumber = SerialNum
        End If

        Return SplitData
    End Function

    ''' <summary>
    ''' Keeps the first six characters in order: "0102031415" becomes "20010203". Fewer than six
    ''' characters throws.
    ''' </summary>
    Function GetDatePart(Ss As SignatureSplit) As String
        Dim sTimeStamp As String = "20" & Ss.DateIssued.Substring(0, 6).ToString

        Return sTimeStamp
    End Function

    ''' <summary>
    ''' Reverses the first three character pairs of the fourth token and appends characters 6 to 9:
    ''' "0102031415" gives "0302011415".
    ''' </summary>
    Private Function GetDateTime(str As String) As String
        Dim X() As String = str.Split(" ")
        Dim Thedate As String = X(3)

        Dim MyDateTime As String

        MyDateTime = Thedate.Substring(4, 2) & Thedate.Substring(2, 2) & Thedate.Substring(0, 2) & Thedate.Substring(6, 4)

        Return MyDateTime
    End Function

    ''' <summary>
    ''' Same pair reversal with separators: "0102031415" gives "03-02-01_14-15". Needs at least ten
    ''' characters.
    ''' </summary>
    Private Function GetDateTimePart(Ss As SignatureSplit) As String
        Dim S = Ss.DateIssued
        Dim MyDateTime As String
        MyDateTime = S.Substring(4, 2) & "-" & S.Substring(2, 2) & "-" & S.Substring(0, 2) & "_" & S.Substring(6, 2) & "-" & S.Substring(8, 2)

        Return MyDateTime
    End Function

    ''' <summary>
    ''' Takes 4 characters at offset 17 of the _a file's name without "_a.txt".
    ''' Shorter names throw.
    ''' </summary>
    Private Function GetZFromA(SearchPath As String, Sl As Selected) As String
        ' Strips the folder part so the offset counts from the start of the file name.
        Dim X As String = Sl.FileA.Substring(Sl.FileA.LastIndexOfAny({"\"c, "/"c}) + 1).Replace("_a.txt", "")

        X = X.Substring(17, 4)

        Return X
    End Function

    Structure SignatureD
        Dim Parastatiko As String
        Dim Ypografi As String
        Dim Hmerominia As String
        Dim RawEncoding As String
        Dim RowSizePosition As Integer
        Dim SignSize As Integer
        Dim SignPosition As Integer
        Dim ParanomoFileName As String
        Dim Prototipo As String
        Dim PrinterNameEMF As String
        Dim Ypos As Integer
        Dim IsRollo As Boolean
        Dim FontRenderingEmSize As Integer
        Dim Z As String

        Dim PortraitLandscape As String
    End Structure

    ''' <summary>
    ''' Gives the OldName entry the name NewName. The entries were added at the archive root, so
    ''' the entry is found by the file name of OldName.
    ''' </summary>
    Public Sub RenameFileInZip(File As String, OldName As String, NewName As String)
        ' Save writes the change back into File itself.
        Using zip = Ionic.Zip.ZipFile.Read(File)
            ' A missing name gives Nothing here, so the next line throws.
            Dim e As Ionic.Zip.ZipEntry = zip(OldName.Substring(OldName.LastIndexOfAny({"\"c, "/"c}) + 1))
            e.FileName = NewName
            zip.Save()
        End Using
    End Sub

    ''' <summary>
    ''' True at the first Selected whose FileName equals CheckAgainst; False for an empty list or no
    ''' match.
    ''' </summary>
    Public Function FileExistsInList(Docs As List(Of Filez.Selected), CheckAgainst As String) As Boolean
        For I As Integer = 0 To Docs.Count - 1
            If CheckAgainst = Docs.Item(I).FileName Then
                Return True
            End If
        Next

        Return False
    End Function

End Module
