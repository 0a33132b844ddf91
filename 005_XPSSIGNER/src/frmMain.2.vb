' Turns captured print spool files into queued unsigned documents and manages the per-printer copy
' lists behind the print tree view. ProcessRenameEMF waits for each SPL file to stop growing,
' copies it with its SHD partner into the Emf folder under the next free UnSignedDoc number, and
' queues the shared MyFileProperties in DocumentsInBuffer. GetAdvancedSettings and
' GetPrinterByPort look up printer settings by output file, from printers.xml and from ComboList.
' SaveList writes the copy list into My.Settings.txtSaveList in the line format that LoadList
' parses back into PrintListTv1 and TreeView1. RemovePrinterByKeyword and RemoveFromPrintList then
' narrow such a list in place.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The extensions are upper case, and EndsWith and Replace compare case-sensitively, so a file
    ''' ending ".spl" is neither counted nor paired.
    ''' </summary>
    Private Const SPL_Extension As String = ".SPL"
    Private Const SHD_Extension As String = ".SHD"

    ''' <summary>
    ''' Filled by LoadList from the saved settings text. Because it is Shared, every frmMain
    ''' instance sees the same list.
    ''' </summary>
    Public Shared PrintListTv1 As List(Of CopiesPrinting)
    ''' <summary>
    ''' Set by RemovePrinterByKeyword to the printer whose original-copy entry carries the requested
    ''' keyword.
    ''' </summary>
    Public Shared DefaultPrinterNameOfTv2 As String


    Private Sub ProcessRenameEMF(what As IEnumerable(Of FileInfo))

        Dim FilesList = what.Count
        If FilesList > 0 Then
            ' Picks a starting number once per batch, then raises it per file below so later
            ' copies never reuse a number.
            LatestSpool = GetNextSpoolName("_")
            For n = 0 To FilesList - 1
                ' Paths already in ProccessedList are skipped. A file whose SHD partner was
                ' missing is not added, so a later call tries it again.
                If Not ProccessedList.Contains(what(n).FullName) Then
                    Dim FileNm = what(n).FullName
                    Dim HasCorresponding As String() = Directory.GetFiles(My.Settings.txtReadFromDir & "Emf\")

                    ' If the Emf folder holds 5 UnSignedDoc SPL files and LatestSpool is 3,
                    ' numbering jumps to 6.
                    Dim mList As Integer = HasCorresponding.Where(Function(file) file.Contains("UnSignedDoc") And file.EndsWith(SPL_Extension)).Count
                    If mList >= LatestSpool Then

                        LatestSpool = mList + 1
                    End If

                    Dim fsize = -1
                    ' Polls every 100 ms until two reads return the same length, so at least two
                    ' reads (about 200 ms) happen. This keeps a file that is still being spooled
                    ' from being copied half written.
                    While True
                        Threading.Thread.Sleep(100)
                        Dim xxx = New FileInfo(FileNm)
                        If fsize = xxx.Length Then Exit While
                        fsize = xxx.Length
                    End While


                    MyFileProperties.SPLFileName = FileNm

                    ' Replace swaps every ".SPL" in the path, so C:\spool\00012.SPL pairs with
                    ' C:\spool\00012.SHD.
                    If File.Exists(FileNm) And File.Exists(FileNm.Replace(SPL_Extension, SHD_Extension)) Then
                        ' Skips every number already used by an xps, pdf, SPL or SHD output. File.Copy
                        ' without overwrite throws if the target name exists.
                        While File.Exists(My.Settings.txtReadFromDir & "UnSignedDoc_" & LatestSpool & ".xps") _
                              OrElse File.Exists(My.Settings.txtReadFromDir & "UnSignedDoc_" & LatestSpool & ".pdf") _
                              OrElse File.Exists(My.Settings.txtReadFromDir & "Emf\" & "UnSignedDoc_" & LatestSpool & SPL_Extension) _
                              OrElse File.Exists(My.Settings.txtReadFromDir & "Emf\" & "UnSignedDoc_" & LatestSpool & SHD_Extension)
                            ' Skipping these numbers matters because File.Copy without overwrite
                            ' throws when the target name exists.
                            LatestSpool += 1
                        End While


                        If File.Exists(FileNm) Then

                            File.Copy(FileNm, My.Settings.txtReadFromDir &
                                      "Emf\" & "UnSignedDoc_" & LatestSpool & SPL_Extension)
                        End If

                        If File.Exists(FileNm.Replace(SPL_Extension, SHD_Extension)) Then
                            File.Copy(FileNm.Replace(SPL_Extension, SHD_Extension), My.Settings.txtReadFromDir _
                              & "Emf\" & "UnSignedDoc_" & LatestSpool & SHD_Extension)
                        End If

                        ' Each queued document takes its Name and FullPath from the Emf copy.
                        ' SPLFileName keeps the source spool path, which is also the key added to
                        ' ProccessedList.
                        MyFileProperties.TypeBOriginalFilename = what(n).Name
                        MyFileProperties.TypeBOriginalFilenameExtention = what(n).Extension
                        MyFileProperties.Name = "UnSignedDoc_" & LatestSpool & SPL_Extension
                        MyFileProperties.FullPath = My.Settings.txtReadFromDir & "Emf\" & "UnSignedDoc_" & LatestSpool & SPL_Extension
                        ' The full source spool path is matched against the OutputFile entries in
                        ' ComboList. If nothing matches, ForwardPrinter is an empty string.
                        MyFileProperties.ForwardPrinter = GetPrinterByPort(what(n).FullName)
                        DocumentsInBuffer.Add(MyFileProperties)
                        ' Advanced straight after use, so the next file in the same batch starts
                        ' its search one number higher.
                        LatestSpool += 1

                        ProccessedList.Add(MyFileProperties.SPLFileName)

                    End If
                End If


            Next

        End If



    End Sub
    ''' <summary>
    ''' Reads the number before the first dot of the last path segment, for example C:\x\00015.SPL
    ''' gives 15. CInt throws when that text is not numeric.
    ''' </summary>
    Private Function GetLatestSPL(SourceFile As String) As Integer
        Dim Parts() As String = SourceFile.Split("\")
        Dim LatestSPL = CInt((Parts(Parts.Length - 1).Split(".").First))
        Return LatestSPL

    End Function
    Private Function GetAdvancedSettings(OutputFile As String) As Priters

        ' Takes every setup element whose OutputFile child equals the argument. Each setup element
        ' needs an OutputFile child, and each matched one needs every child read below, or .Value
        ' raises a NullReferenceException.
        Dim Load As IEnumerable(Of XElement) = XElement.Load(Application.StartupPath & "\printers.xml").Elements("setup").Where(Function(x) x.Element("OutputFile").Value = OutputFile)

        ' Description is read with Descendants, so Description elements at any depth under the
        ' setup element are collected, not only direct children.
        Dim xv = From q In Load Select New With {.CapturePrinter = q.Element("CapturePrinter").Value,
                               .ForwardPrinter = q.Element("ForwardPrinter").Value,
                               .OutputFile = q.Element("OutputFile").Value,
                               .SignatureLines = q.Element("SignatureLines").Value,
                               .SignSize = q.Element("SignSize").Value,
                               .SignPosition = q.Element("SignPosition").Value,
                               .CapturePort = q.Element("CapturePort").Value,
                               .ForwardPort = q.Element("ForwardPort").Value,
                               .EscapeToLaser = q.Element("EscapeToLaser").Value,
                               .CondensedMode = q.Element("CondensedMode").Value,
                               .RawPosition = q.Element("RawPosition").Value,
                               .PaperKindA4 = q.Element("PaperKindA4").Value,
                               .PaperChemical = q.Element("PaperChemical").Value,
                               .PrivateKey = q.Element("PrivateKey").Value,
                               .XPosOffset = q.Element("XPosOffset").Value,
                               .YPosOffset = q.Element("YPosOffset").Value,
                               .CopiesDescription = q.Descendants("Description"),
                               .UseExtraDevice = q.Element("UseExtraDevice").Value,
                               .ConnectionType = q.Element("ConnectionType").Value,
                               .Port = q.Element("Port").Value,
                               .IpAddress = q.Element("IpAddress").Value,
                               .DeviceSn = q.Element("DeviceSn").Value,
                               .ApplicationSn = q.Element("ApplicationSn").Value,
                               .MasterKeyword = q.Element("SpecialKeyword").Value,
                               .SignPositionX = q.Element("SignPositionX").Value,
                               .chkLandscape = q.Element("chkLandscape").Value,
                               .chkUsePrinterDriverPortRAW_ADV = q.Element("chkUsePrinterDriverPortRAW_ADV").Value,
                               .chkUsePrinterDriverPort_ADV = q.Element("chkUsePrinterDriverPort_ADV").Value,
                               .cmbRawEncodingADV = q.Element("cmbRawEncodingADV").Value,
                               .spQRPositionAdvancedX = q.Element("spQRPositionAdvancedX").Value,
                               .spQRPositionAdvancedY = q.Element("spQRPositionAdvancedY").Value}


        Dim Ret As New Priters

        ' Only the first matching setup is used. With no match, a new Priters is returned with its
        ' fields left at their defaults.
        If xv.Count > 0 Then
            Ret.CapturePrinter = xv.ToList(0).CapturePrinter
            Ret.ForwardPrinter = xv.ToList(0).ForwardPrinter
            Ret.OutputFile = xv.ToList(0).OutputFile
            Ret.SignatureLines = xv.ToList(0).SignatureLines
            Ret.SignSize = xv.ToList(0).SignSize
            ' Several names differ between the XML and Priters: SignPosition fills SignPositionY,
            ' XPosOffset and YPosOffset fill RolloOffsetX and RolloOffsetY, and SpecialKeyword
            ' fills SpecialKeyword by way of MasterKeyword.
            Ret.SignPositionY = xv.ToList(0).SignPosition
            Ret.CapturePort = xv.ToList(0).CapturePort
            Ret.ForwardPort = xv.ToList(0).ForwardPort
            Ret.EscapeToLaser = xv.ToList(0).EscapeToLaser
            Ret.CondensedMode = xv.ToList(0).CondensedMode
            Ret.RawPosition = xv.ToList(0).RawPosition
            Ret.PaperKindA4 = xv.ToList(0).PaperKindA4
            Ret.PaperChemical = xv.ToList(0).PaperChemical
            Ret.PrivateKey = xv.ToList(0).PrivateKey
            Ret.RolloOffsetX = xv.ToList(0).XPosOffset
            Ret.RolloOffsetY = xv.ToList(0).YPosOffset
            Ret.CopiesDescription = CopyDescriptionsToList(xv.ToList(0).CopiesDescription)
            Ret.UseExtraDevice = xv.ToList(0).UseExtraDevice
            Ret.ConnectionType = xv.ToList(0).ConnectionType
            Ret.Port = xv.ToList(0).Port
            Ret.IpAddress = xv.ToList(0).IpAddress
            Ret.DeviceSn = xv.ToList(0).DeviceSn
            Ret.ApplicationSn = xv.ToList(0).ApplicationSn
            Ret.SpecialKeyword = xv.ToList(0).MasterKeyword
            Ret.SignPositionX = xv.ToList(0).SignPositionX
            Ret.chkLandscape = xv.ToList(0).chkLandscape
            Ret.UsePrinterDriverPort = xv.ToList(0).chkUsePrinterDriverPort_ADV
            Ret.UsePrinterDriverPortRAW = xv.ToList(0).chkUsePrinterDriverPortRAW_ADV
            Ret.cmbRawEncodingADV = xv.ToList(0).cmbRawEncodingADV
            Ret.spQRPositionAdvancedX = xv.ToList(0).spQRPositionAdvancedX
            Ret.spQRPositionAdvancedY = xv.ToList(0).spQRPositionAdvancedY

        End If
        Return Ret

    End Function
    ''' <summary>
    ''' Takes an untyped sequence and treats each item as an XElement. Elements with empty text are
    ''' dropped, so the list can be shorter than the sequence.
    ''' </summary>
    Private Function CopyDescriptionsToList(Description As Object) As List(Of String)
        Dim lst As New List(Of String)
        For Each k As XElement In Description
            If Not k.Value = "" Then
                lst.Add(k.Value)
            End If

        Next
        Return lst
    End Function
    Private Function GetPrinterByPort(Prt As String) As String
        ' Scans from the end of ComboList, so when several entries share an OutputFile, the last
        ' one wins.
        For g = ComboList.Count - 1 To 0 Step -1
            If Prt = ComboList(g).OutputFile Then

                Return ComboList(g).ForwardPrinter
            End If
        Next
        Return ""
    End Function
    Private Function HasValidParameters(Params As FileProperties) As Boolean
        ' The value comes from MyFileProperties.ParanomiYpografi. Nothing becomes an empty string,
        ' and single quotes are doubled so the value stays inside the SQL literal.
        Dim sql As String = String.Format("SELECT FileID FROM SignData WHERE Sign = '{0}'", If(MyFileProperties.ParanomiYpografi, "").Replace("'", "''"))
        Dim FileID As String = I_OLE.DB_ExecuteScalar(sql)
        ' The result is valid whenever I_OLE.DB_ExecuteScalar returns anything other than Nothing.
        If FileID Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function
    Private Function GetSettingsFromFileName(FileNm As String)
        ' Strips the read-folder prefix before splitting, so underscores in the folder path do not
        ' change the count of parts.
        Dim ls As String = FileNm.Replace(My.Settings.txtReadFromDir, "")
        Dim Ar() As String = ls.Split(New Char() {"_"c})
        ' Only names with exactly nine underscore-separated parts are parsed. Parts 7 and 8 are
        ' not read.
        If Ar.Length = 9 Then
            With MyFileProperties
                .ParanomiYpografi = Ar(0)
                ' Part 1 must be at least ten characters or Substring throws. For example
                ' 0102030405 becomes 01/02/03 04:05.
                .ParanomiHmerominia = Ar(1).Substring(0, 2) & "/" & Ar(1).Substring(2, 2) & "/" & Ar(1).Substring(4, 2) & " " & Ar(1).Substring(6, 2) & ":" & Ar(1).Substring(8, 2)
                .rawEncoding = Ar(2)
                .RawSignPosition = Ar(3)
                .SignSize = Ar(4)
                .SignPositionY = Ar(5)
                .ParanomoFileName = Ar(6)
            End With
        Else
            With MyFileProperties
                .ParanomiYpografi = ""
                .ParanomiHmerominia = ""
                .rawEncoding = ""
                ' Any other part count resets the fields to empty or -1 instead of keeping the
                ' previous file's values.
                .RawSignPosition = -1
                .SignSize = -1
                .SignPositionY = -1
                .ParanomoFileName = -1
            End With
        End If

        MyFileProperties.SourceFileName = FileNm

        ' The caller gets the part count, so a result other than 9 shows that the defaults were
        ' applied.
        Return Ar.Length

    End Function
    Private Sub LoadList()
        PrintListTv1.Clear()
        Dim ls As String = My.Settings.txtSaveList
        ' Lines are split on LF only. With CRLF-separated text a trailing CR stays in the last
        ' field, which is why RemovePrinterByKeyword strips vbCr before comparing descriptions.
        Dim arr = ls.Split(New Char() {CChar(vbLf)})
        For n = 0 To arr.Length - 1
            Dim tmp = arr(n).Split(";")
            Dim p As New CopiesPrinting
            Dim IndexOf As Integer = 0
            If I_STRING.GetLeftOrRight(arr(n), ";", True) <> "" Then
                IndexOf = arr(n).ToString.IndexOf(";")
                ' Looks up the printer node by the text before the first semicolon. The code below
                ' relies on this call setting NodeFound and TreeView1.SelectedNode.
                SelectByText(arr(n).ToString.Substring(0, IndexOf), TreeView1, -1)

                Try

                    ' Errors here are swallowed, such as a line with fewer than four fields or no
                    ' node selected.
                    TreeView1.SelectedNode.Checked = tmp(3)
                Catch ex As Exception

                End Try


                If NodeFound = True Then

                    IndexOf = 0
                    p.PrinterName = tmp(IndexOf)
                    p.Description = tmp(IndexOf + 1)
                    ' CBool accepts the True and False text that SaveList writes. A missing or
                    ' non-Boolean third field throws here, because this conversion is not inside a
                    ' Try.
                    p.SignIt = CBool(tmp(IndexOf + 2))

                    Try
                        ' The fourth field can be missing, in which case DoublePrinting keeps its
                        ' default.
                        p.DoublePrinting = CBool(tmp(IndexOf + 3))
                    Catch ex As Exception

                    End Try
                    PrintListTv1.Add(p)
                    SelectByText(p.PrinterName, TreeView1, -1)
                    Dim s As New TreeNode
                    s.Text = p.Description
                    s.Checked = p.SignIt
                    ' Hangs the copy under the printer node, with a check mark showing whether it
                    ' is signed.
                    TreeView1.SelectedNode.Nodes.Add(s)
                End If
            End If

        Next
        If My.Settings.txtDefaultPrinter <> "" Then
            Dim p As New CopiesPrinting
            SelectByText(My.Settings.txtDefaultPrinter, TreeView1, 1)
            If NodeFound = True Then
                Dim s As New TreeNode
                ' The Greek label is used when the language button reads EN, and the English label
                ' otherwise. RemovePrinterByKeyword recognises both.
                If btnChangeLanguage.Text = "EN" Then
                    s.Text = "ΠΡΩΤΟΤΥΠΟ"
                Else
                    s.Text = "ORIGINAL"
                End If

                s.Checked = True
                TreeView1.SelectedNode.Nodes.Add(s)
            End If
        End If
    End Sub

    Private Sub SaveList(MyList As List(Of CopiesPrinting))
        My.Settings.txtSaveList = ""
        Dim ls As String = ""
        For n = 0 To MyList.Count - 1
            ' Writes one line per copy as PrinterName;Description;SignIt;DoublePrinting, joined by
            ' LF with no trailing LF. Any field containing a semicolon would shift the fields when
            ' LoadList reads them back.
            ls &= MyList(n).PrinterName & ";" & MyList(n).Description & ";" & CStr(MyList(n).SignIt) & ";" &
                  MyList(n).DoublePrinting

            If n <> MyList.Count - 1 Then
                ls &= vbLf
            End If
        Next

        My.Settings.txtSaveList = ls
        My.Settings.Save()

    End Sub
    Private Sub SetButtons(Add As Boolean, Remove As Boolean, SetDefault As Boolean)
        btnAddNode.Enabled = Add
        btnDeleteNode.Enabled = Remove
        btnSetDefault.Enabled = SetDefault
    End Sub

    Private Function RemovePrinterByKeyword(keyword As String, PrLst As List(Of CopiesPrinting)) As List(Of CopiesPrinting)
        ' V refers to the same list object as PrLst, so the caller's list is changed in place and
        ' also returned.
        Dim V As List(Of CopiesPrinting) = PrLst
        ' The loop runs backwards so that RemoveAt does not shift entries that have not been
        ' visited yet.
        For n = V.Count - 1 To 0 Step -1
            ' And binds tighter than Or, so this records the printer of any original-copy entry,
            ' Greek or English label, whose keyword matches. Going backwards, the match nearest
            ' the start is written last and wins.
            If V(n).Keyword = keyword And (V(n).Description.Replace(vbCr, "") = "ΠΡΩΤΟΤΥΠΟ") _
               Or V(n).Keyword = keyword And (V(n).Description.Replace(vbCr, "") = "ORIGINAL") Then DefaultPrinterNameOfTv2 = V(n).PrinterName

            ' Removes entries whose keyword differs, and every original-copy entry. Only
            ' non-original copies with the matching keyword remain.
            If V(n).Keyword <> keyword Or (V(n).Description.Replace(vbCr, "") = "ΠΡΩΤΟΤΥΠΟ") _
               Or V(n).Keyword <> keyword Or (V(n).Description.Replace(vbCr, "") = "ORIGINAL") Then
                V.RemoveAt(n)

            End If
        Next

        Return V
    End Function
    ''' <summary>
    ''' Changes the list in place, keeping only entries whose SignIt is True.
    ''' </summary>
    Private Sub RemoveFromPrintList(PrList As List(Of CopiesPrinting))
        For n = PrList.Count - 1 To 0 Step -1
            If Not PrList(n).SignIt Then

                PrList.RemoveAt(n)

            End If
        Next
    End Sub

End Class
