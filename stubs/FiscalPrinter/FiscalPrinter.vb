' Stand-in for the fiscal printer that 005's Rs232MAT talks to on a serial line. It runs at the far
' end of a pseudo-terminal pair from socat, its standard input and output being the line:
'   socat pty,raw,echo=0,link=/dev/ttyUSB9 EXEC:"mono FiscalPrinter.exe journal.txt"
' It answers the line protocol as the printer does: ENQ is answered ACK; a command frame
' STX text cc ETX (cc the byte sum of the text, kept modulo 256, then modulo 100, in two digits) is
' answered ACK, printed on the journal and answered by the frame STX "EE/DD/AA/N/" cc ETX: error
' code 00, device and application status 00, N the command's number on the journal. A NAK to that
' reply has it sent again; a frame whose sum is wrong is answered NAK. A customer-display frame
' (STX, line 0 or 1, the text in code page 737, ETX) shows its line on the journal. CAN drops a
' frame half read.
Imports System.IO
Imports System.Text

Module FiscalPrinter
    Private Const STX As Byte = 2, ETX As Byte = 3, ENQ As Byte = 5, ACK As Byte = 6, NAK As Byte = &H15, CAN As Byte = &H18
    Private ReadOnly Oem As Encoding = Encoding.GetEncoding(737)
    Private Output As Stream

    Sub Main(ByVal Args As String())
        Dim Line As Stream = Console.OpenStandardInput()
        Output = Console.OpenStandardOutput()
        Dim Journal As String = If(Args.Length > 0, Args(0), "journal.txt")
        ' The journal is there once the printer is on.
        File.AppendAllText(Journal, "")
        Dim Frame As New List(Of Byte)
        Dim InFrame As Boolean = False
        Dim Reply As Byte() = Nothing
        Dim Count As Integer = 0
        Do
            Dim B As Integer = Line.ReadByte()
            If B = -1 Then Exit Do
            If B = CAN Then
                InFrame = False
            ElseIf B = STX Then
                InFrame = True
                Frame.Clear()
            ElseIf InFrame And B <> ETX Then
                Frame.Add(CByte(B))
            ElseIf InFrame Then
                InFrame = False
                If Frame.Count > 0 AndAlso Frame(0) <= 1 Then
                    File.AppendAllText(Journal, "LCD" & (Frame(0) + 1) & ": " & Oem.GetString(Frame.ToArray, 1, Frame.Count - 1) & vbLf)
                ElseIf Frame.Count > 2 AndAlso Sum(Frame.Take(Frame.Count - 2)) = Encoding.ASCII.GetString(Frame.ToArray, Frame.Count - 2, 2) Then
                    Send({ACK})
                    Count += 1
                    File.AppendAllText(Journal, Oem.GetString(Frame.ToArray, 0, Frame.Count - 2) & vbLf)
                    Dim Text As Byte() = Encoding.ASCII.GetBytes("00/00/00/" & Count & "/")
                    Reply = {STX}.Concat(Text).Concat(Encoding.ASCII.GetBytes(Sum(Text))).Concat({ETX}).ToArray
                    Send(Reply)
                Else
                    Send({NAK})
                End If
            ElseIf B = ENQ Then
                Send({ACK})
            ElseIf B = NAK And Reply IsNot Nothing Then
                Send(Reply)
            ElseIf B = ACK Then
                Reply = Nothing
            End If
        Loop
    End Sub

    ''' <summary>
    ''' The check digits of a frame: the byte sum kept modulo 256, then taken modulo 100.
    ''' </summary>
    Private Function Sum(ByVal Bytes As IEnumerable(Of Byte)) As String
        Dim Total As Integer = 0
        For Each B As Byte In Bytes
            Total = (Total + B) Mod 256
        Next
        Return (Total Mod 100).ToString("00")
    End Function

    Private Sub Send(ByVal Bytes As Byte())
        Output.Write(Bytes, 0, Bytes.Length)
        Output.Flush()
    End Sub
End Module
