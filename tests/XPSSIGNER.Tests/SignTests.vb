Imports System.Reflection
Imports XPS_SIGNER

''' <summary>
''' The signer's main job, ProcessSign, as its timers drive it: a job dropped where a capture
''' printer writes it is signed with the demo serial, stored, printed on the PDF queue and recorded.
''' Message boxes are closed as they open and their texts kept in Shown.
''' </summary>
Public Class SignTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "xpssigner-sign-" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly Main As frmMain
    Private ReadOnly Shown As New List(Of String)
    ' A valid issuer and customer VAT number, invoice type 173 (receipt), series A, number 15.
    Private Const DemoSignature As String = "ΧΩΡΙΣ ΣΗΜΑΝΣΗ"
    Private Const ELine As String = "094019245;094014201;;173;A;15;10.00;0.00;0.00;0.00;0.00;1.30;0.00;0.00;0.00;0.00;11.30"

    Public Sub New()
        Directory.CreateDirectory(Dir & "signed")
        With XPS_SIGNER.My.MySettings.Default
            .txtReadFromDir = Dir
            .txtSaveToDir = Dir & "signed/"
            .txtDefaultPrinter = PdfQueue
            .txtSaveList = PdfQueue & ";ΠΡΩΤΟΤΥΠΟ;True;False" & vbLf & PdfQueue & ";ΑΝΤΙΓΡΑΦΟ;True;False"
            .rdTraining = False
            .chkEMFActive = False
            .chkPrintThem = True
            .rdSignDocument = True
            .rdLoadSimple = True
            .spSignatureLines = "2"
        End With
        Main = New frmMain()
        Main.Show()
        Main.TimerRename.Stop()
        Main.TimerSign.Stop()
        Main.txtSerialNumber.Text = "demo"
        Main.rdIlektronikiOFF.Checked = True
        Main.THE_SEND_FEATURE = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
    End Sub

    ''' <summary>Runs the timers as the running signer does, closing each message box it opens.</summary>
    Private Sub Tick(ParamArray Names As String())
        Using T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   For Each F In Application.OpenForms.Cast(Of Form).Where(Function(X) X.GetType.Name.Contains("MessageBox")).ToList
                                       Shown.Add(CStr(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                       F.Close()
                                   Next
                               End Sub
            T.Start()
            For Each Name In Names
                GetType(frmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, {Nothing, EventArgs.Empty})
            Next
        End Using
    End Sub

    ''' <summary>A one-page PDF whose lines are drawn in Helvetica.</summary>
    Private Shared Function Pdf(ParamArray Lines As String()) As Byte()
        Dim Content = "BT /F1 11 Tf 14 TL 60 780 Td " & String.Join(" ", Lines.Select(Function(L) "(" & L & ") Tj T*")) & " ET"
        Dim Objs = {"<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                    "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                    "<< /Length " & Content.Length & " >>" & vbLf & "stream" & vbLf & Content & vbLf & "endstream",
                    "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
        Dim S As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim Offsets As New List(Of Integer)
        For n = 0 To Objs.Length - 1
            Offsets.Add(S.Length)
            S.Append(n + 1 & " 0 obj" & vbLf & Objs(n) & vbLf & "endobj" & vbLf)
        Next
        Dim Xref = S.Length
        S.Append("xref" & vbLf & "0 " & Objs.Length + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each O In Offsets
            S.Append(O.ToString("D10") & " 00000 n " & vbLf)
        Next
        S.Append("trailer" & vbLf & "<< /Size " & Objs.Length + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & Xref & vbLf & "%%EOF")
        Return Text.Encoding.ASCII.GetBytes(S.ToString())
    End Function

    Private Function Rows(Sql As String) As DataTable
        Return I_OLE.DB_GetFromOleStr(Sql)
    End Function

    <Fact>
    Public Sub APdfIsSignedStampedPrintedAndRecorded()
        File.WriteAllBytes(Dir & "Default1.pdf", Pdf("INVOICE 15", "TOTAL 11.30", ELine))
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        ' The original, then the copy of the print list, each with the demo signature.
        Dim Printed = WaitForPrintout(Since)
        Assert.Contains("INVOICE 15", Printed)
        Assert.Contains("ΑΝΤΙΓΡΑΦΟ" & vbLf & DemoSignature, Printed)
        Assert.Equal(2, Directory.GetFiles(PdfOut).Count(Function(F) File.GetLastWriteTime(F) >= Since))
        ' Printed and removed from the queue; the captured file archived under the day's folder.
        Assert.Empty(Directory.GetFiles(Dir & "PrintQueue"))
        Assert.True(File.Exists(Dir & Now.ToString("yyyyMMdd") & "/UnSignedDoc_1.pdf"))
    End Sub

    <Fact>
    Public Sub ARawTextJobIsSignedStoredAndPrinted()
        With XPS_SIGNER.My.MySettings.Default
            .cmbRawEncoding = "Windows-1253"
            .chkEscToLaser = True
        End With
        Main.cmbRawEncoding.SelectedIndex = 1
        ' EscToLaser reads its layout from the program's folder (here the test runner's).
        For Each Ini In {"FilePrinter.ini", "DrawLines.ini"}
            File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), Ini), Path.Combine(Application.StartupPath, Ini), True)
        Next
        Dim Esc = Chr(27) & "@" & Chr(27) & "E"
        File.WriteAllBytes(Dir & "Default2.xps", Text.Encoding.GetEncoding(1253).GetBytes(Esc & "ΑΠΟΔΕΙΞΗ 15" & vbCrLf & "ΣΥΝΟΛΟ 11,30" & vbCrLf & ELine & vbCrLf & Chr(12)))
        Dim Since = DateTime.Now
        Tick("TimerRename_Tick", "TimerRename_Tick", "TimerSign_Tick")
        Assert.Equal("", String.Join(" | ", Shown))
        Dim Printed = WaitForPrintout(Since)
        Assert.Contains("ΑΠΟΔΕΙΞΗ 15", Printed)
        Assert.Contains("XXXXXXXXXXXXXXXX", Printed)
    End Sub

End Class
