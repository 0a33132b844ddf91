' Talks to a serial device over one SerialPort shared by every method; OpenPort must succeed
' first, and the other methods return early or fail while the port is closed. Low-level helpers
' poll for incoming bytes with time limits and write single characters, some waiting for CTS.
' Command_Request runs a full exchange: a CAN/ENQ/ACK handshake, then an STX-framed command with a
' two-digit checksum. It then reads the STX…ETX reply, checks its checksum, answers ACK or NAK and
' decodes three hexadecimal status fields. Rs232Packet turns that exchange into a single string
' result.
Imports System.Text
Imports System.Threading

Imports Ionic.Zip
Imports System.Security.Cryptography
Imports iTextSharp
Imports iTextSharp.text.pdf

Imports iTextSharp.text
Imports System.Windows.Forms


Public Class Rs232MAT
    Public Enum PrinterStation As Integer
        RECEIPT = 1
        JOURNAL = 2
    End Enum
    Public Enum DrawerTypes As Integer
        CashIN = 1
        CashOut = 2
    End Enum
    Public Enum SaleTypes As Integer
        SALE = 1
        VOID = 2
        REFUND = 3
    End Enum
    Public Enum AdjustmentTypes As Integer
        DIDSCOUNT = 1
        MARKUP = 2
        COUPON = 3
        TICKET = 4
    End Enum
    Public Enum PrinterFontType As Integer
        NORMAL = 1
        DOUBLE_WIDTH = 2
        DOUBLE_HEIGHT = 3
        DOUBLE_WIDTH_HEIGHT = 4
    End Enum
    Public Enum LCDLines As Integer
        First = 0
        Second = 1
    End Enum
    Public Enum PAD As Integer
        Left = 0
        Right = 1
    End Enum
    ''' <summary>
    ''' 256 slots, one per possible Byte error code.
    ''' </summary>
    Public ErrorDescription(255) As String
    Private STX As String = Chr(&H2)
    Private ETX As String = Chr(&H3)
    Private ENQ As String = Chr(&H5)
    Private ACK As String = Chr(&H6)
    Private NAK As String = Chr(&H15)
    Private CAN As String = Chr(&H18)
    Private buff As Integer
    ''' <summary>
    ''' Spin counters for the CTS waits in the two SendData overloads; each overload has its own
    ''' counter.
    ''' </summary>
    Private MessFL As Integer = 0
    Private MessFL1 As Integer = 0
    Private PrnMessage As String = "Device not responding." & vbCrLf & "Please check the device and reprint."
    Private m_Port As New IO.Ports.SerialPort
    ''' <summary>
    ''' Status values decoded by Command_Request from the last accepted reply.
    ''' </summary>
    Private ErrorCode As Byte
    Private DevStat As Byte
    Private AppStat As Byte
    Public Function EnumSerialPorts() As String()
        Return IO.Ports.SerialPort.GetPortNames
    End Function
    ''' <summary>
    ''' Returns False without opening when PortName is not among the ports the system reports,
    ''' including when there are none. If the port is already open, its settings stay as they are
    ''' and True is returned, even for a different name. Otherwise it opens with 8 data bits, no
    ''' parity, one stop bit and DTR on; an open failure shows its message and returns False.
    ''' </summary>
    Public Function OpenPort(ByVal PortName As String, ByVal BaudRate As Integer, Optional ByVal state As IO.Ports.Handshake = IO.Ports.Handshake.None) As Boolean
        Dim res As Boolean = False
        Try
            Dim Ports() As String = EnumSerialPorts()
            If Ports.Length <= 0 Then
                MsgBox("No ports found")
            End If
            For Each aky As String In Ports
                If PortName = aky Then
                    res = True
                End If
            Next
            If res = False Then
                Return res
            End If
            If Not (m_Port.IsOpen) Then
                m_Port.PortName = PortName
                m_Port.BaudRate = BaudRate
                m_Port.Parity = IO.Ports.Parity.None
                m_Port.DataBits = 8
                m_Port.StopBits = IO.Ports.StopBits.One
                m_Port.ReadBufferSize = 2048
                m_Port.WriteBufferSize = 512
                m_Port.DtrEnable = True
                m_Port.Handshake = state
                m_Port.Open()
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

    Public Sub ClosePort()
        If m_Port.IsOpen Then
            m_Port.Close()
        End If
    End Sub

    ''' <summary>
    ''' Busy-polls BytesToRead until a byte is waiting or timeout milliseconds have passed;
    ''' waitc(2000) gives up about 2 s after the call. It reads nothing, so callers read afterwards.
    ''' </summary>
    Public Function waitc(ByVal timeout As Integer) As Boolean
        Dim start As Integer
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        If (m_Port.IsOpen) Then
            start = Environment.TickCount
            Do
                buff = m_Port.BytesToRead()

                If (buff > 0) Then
                    Return (True)
                End If
            Loop While (Environment.TickCount <= start + timeout)
        End If
        Return (False)
    End Function

    ''' <summary>
    ''' Waits 50 ms for a byte and reads it; the byte is consumed even when it is not b, and False
    ''' covers both timeout and mismatch.
    ''' </summary>
    Public Function waitfor(ByVal b As Char) As Boolean
        Dim c As Char
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        If Not (waitc(50)) Then
            Return (False)
        End If
        c = Chr(m_Port.ReadByte())
        If (b = c) Then
            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Returns the next byte within 50 ms, or 0 on timeout; a closed port also yields 0, so a
    ''' received zero and no data give the same result.
    ''' </summary>
    Public Function sbuff() As Byte
        Dim ret As Byte
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        If (waitc(50)) Then
            ret = m_Port.ReadByte()
            Return (ret)
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Under RequestToSend each character waits for CTS. After 2000 spins in one wait, c becomes
    ''' False, the wait ends and the remaining characters are not written, so False is returned.
    ''' Any exception sleeps 1 s and returns False, possibly after a partial write.
    ''' </summary>
    Public Function SendData(ByVal s As String) As Boolean
        Dim i As Integer
        Dim c As Boolean = True
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        If (s.Length = 0) Then
            Return (True)
        End If
        Try
            For i = 1 To s.Length
                If (m_Port.Handshake = IO.Ports.Handshake.RequestToSend) Then
                    Do

                        ' The counter is reset after each character, so every character gets its
                        ' own 2000-spin budget; once c is False, later characters still wait but
                        ' are not written.
                        MessFL += 1
                        If (MessFL = 2000) Then
                            c = False
                            Exit Do
                        End If
                    Loop While Not (m_Port.CtsHolding())
                    If (MessFL <> 0) Then
                        MessFL = 0
                    End If
                End If
                If (c) Then
                    m_Port.Write(s.ToCharArray, i - 1, 1)
                End If
            Next
        Catch ex As Exception
            If (InStr(ex.Message, "Safe handle") <> 0) Then
            Else
            End If
            Thread.Sleep(1000)
            c = False
            Return (c)
        End Try
        Return (c)
    End Function

    ''' <summary>
    ''' Byte version of the string SendData with its own counter MessFL1; CTS waits, the 2000-spin
    ''' limit and the 1 s sleep on exceptions work the same way.
    ''' </summary>
    Public Function SendData(ByVal s() As Byte) As Boolean
        Dim i As Integer
        Dim c As Boolean = True
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        If (s.Length = 0) Then
            Return (True)
        End If
        Try
            For i = 1 To s.Length
                If (m_Port.Handshake = IO.Ports.Handshake.RequestToSend) Then
                    Do
                        MessFL1 += 1
                        If (MessFL1 = 2000) Then
                            c = False
                            Exit Do
                        End If
                    Loop While Not (m_Port.CtsHolding())
                    If (MessFL1 <> 0) Then
                        MessFL1 = 0
                    End If
                End If
                If (c) Then
                    m_Port.Write(s, i - 1, 1)
                End If
            Next
        Catch ex As Exception
            If (InStr(ex.Message, "Safe handle") <> 0) Then
            Else
            End If
            Thread.Sleep(1000)
            c = False
            Return (c)
        End Try
        Return (c)
    End Function

    ''' <summary>
    ''' Sends a three-byte status query, waits up to 2 s and consumes one reply byte; index 3 of
    ''' Byte2Bin's result is the character for the bit of value 16.
    ''' </summary>
    Public Sub PrinterStatus()
        Dim PStat As Byte
        Dim Stat() As Byte = {&H10, &H4, &H1}
        SputC(Stat)
        If Not (waitc(2000)) Then
            Return
        End If
        PStat = m_Port.ReadByte()
        If Byte2Bin(PStat)(3) > 0 Then
        Else
        End If
    End Sub

    Public Sub SputC(ByVal s() As Byte)
        Dim i As Integer
        If Not (m_Port.IsOpen) Then
            Return
        End If
        For i = 1 To s.Length
            m_Port.Write(s, i - 1, 1)
        Next
        Return
    End Sub

    ''' <summary>
    ''' Waits for CTS before every character with no time limit, so it blocks for as long as CTS
    ''' stays low.
    ''' </summary>
    Public Sub SputC(ByVal s As String)
        Dim i As Integer
        If Not (m_Port.IsOpen) Then
            Return
        End If
        For i = 1 To s.Length
            'While the cts not ready, we will wait.
            While Not (m_Port.CtsHolding)
            End While
            'writing on the port
            m_Port.Write(s.ToCharArray(), i - 1, 1)
        Next
        Return
    End Sub
    ''' <summary>
    ''' Writes only the first byte of the buffer, which holds s converted to a Byte.
    ''' </summary>
    Public Sub SputC(ByVal s As Integer)
        Dim cStringObject(0 To 1) As Byte
        cStringObject(0) = s
        If Not (m_Port.IsOpen) Then
            Return
        End If
        m_Port.Write(cStringObject, 0, 1)
    End Sub
    ''' <summary>
    ''' Sends one framed LCD line: STX, the line number as a character (0 or 1), the text in code
    ''' page 737, spaces up to 16 bytes, then ETX. "HELLO" gives 5 text bytes and 11 spaces; text of
    ''' 16 bytes or more is sent whole, without padding.
    ''' </summary>
    Public Sub Micrelec_LCD_Print(ByVal line As LCDLines, ByVal s As String)
        Dim L1, L2 As String
        L1 = ""
        L2 = ""
        If Not (m_Port.IsOpen) Then
            Return
        End If
        Dim mBytes() = ConvertToOEM(s)
        m_Port.Write(STX + Chr(line))
        m_Port.Write(mBytes, 0, mBytes.Length)
        If Not mBytes.Length >= 16 Then
            For i = 1 To 16 - mBytes.Length
                m_Port.Write(" ")
            Next
        End If
        m_Port.Write(ETX)
    End Sub
    ''' <summary>
    ''' Encodes the string as UTF-16 and converts those bytes to OEM code page 737; characters
    ''' missing from that code page are replaced by the encoding's fallback.
    ''' </summary>
    Public Function ConvertToOEM(ByRef sData As String) As Byte()
        Dim ansiEncoding As Encoding = Encoding.GetEncoding(737)
        Dim unicodeEncoding As Encoding = Encoding.Unicode
        Return Encoding.Convert(unicodeEncoding, ansiEncoding, unicodeEncoding.GetBytes(sData))
    End Function
    ''' <summary>
    ''' Frames s as STX, payload, two-digit checksum and ETX. The checksum sums the bytes modulo 256
    ''' and takes that modulo 100, so bytes 65 and 66 give 131 and "31" is sent. Each of up to three
    ''' attempts waits 3 s for one byte: ACK returns 1, and three failures return 0.
    ''' </summary>
    Public Function sendrequest(ByVal s() As Byte) As Byte
        Dim countc As Integer
        Dim byteTotal As Object, i As Integer
        Dim c As Char
        Dim total As String
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        byteTotal = 0
        For i = 0 To (s.Length() - 1)
            byteTotal += s(i)
            byteTotal = (byteTotal Mod 256)
        Next
        byteTotal = byteTotal Mod 100
        total = Format(byteTotal, "00")
        countc = 1
        Do
            SendData(STX)
            SendData(s)
            SendData(total + ETX)
            If (waitc(3000)) Then
                c = Chr(m_Port.ReadByte)
                If (c = ACK) Then
                    Return (1)
                End If
            End If
            countc += 1
        Loop While (countc <= 3)
        Return (0)
    End Function
    ''' <summary>
    ''' Same framing and checksum as the byte version, using each character's Asc code, but the
    ''' frame goes out in one Write call with no CTS wait.
    ''' </summary>
    Public Function sendrequest(ByVal s As String) As Byte
        Dim countc, i As Integer, byteTotal As Object
        Dim c As Char
        Dim total As String
        Dim leng As Integer
        leng = Len(s)
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
        byteTotal = 0
        For i = 1 To leng
            byteTotal += Asc(Mid(s, i, 1))
            byteTotal = (byteTotal Mod 256)
        Next
        byteTotal = byteTotal Mod 100
        total = Format(byteTotal, "00")
        countc = 1
        Do
            m_Port.Write(STX + s + total + ETX)
            If (waitc(3000)) Then
                c = Chr(m_Port.ReadByte)
                If (c = ACK) Then
                    Return (1)
                End If
            End If
            countc += 1
        Loop While (countc <= 3)
        Return (0)
    End Function

    Public Function CTS() As Boolean
        Return (m_Port.CtsHolding())
    End Function

    ''' <summary>
    ''' The last two bytes are checksum digits, compared with the sum of bytes 0 to length-3
    ''' computed as in sendrequest. For "AB31" with length 4, the sum 131 gives 31, which equals
    ''' Val("31"), so 1 is returned.
    ''' </summary>
    Public Function VerifyCheckSUM(ByVal packet() As Byte, ByVal length As Integer) As Integer
        Dim checksum As Integer
        Dim checksumstr As String
        Dim i As Integer
        checksum = 0
        checksumstr = ""
        checksumstr += Chr(packet(length - 2))
        checksumstr += Chr(packet(length - 1))
        For i = 0 To (length - 3)
            checksum += packet(i)
            checksum = (checksum Mod 256)
        Next
        checksum = (checksum Mod 100)
        If (checksum = Val(checksumstr)) Then
            Return (1)
        End If
        Return (0)
    End Function
    ''' <summary>
    ''' Returns &amp;HFF when three ENQ tries get no ACK, when sendrequest fails or when no STX
    ''' arrives within 2 s; &amp;H68 after three rejected replies; otherwise the reply's error code.
    ''' </summary>
    Public Function Command_Request(ByVal S As String, ByRef reply As String) As Byte
        Dim i, ix As Short
        Dim n As Short = 0
        Dim CheckSum As String
        Dim checksumval As String
        Dim c, cc As Char
        Dim cs, css As String
        Dim packet As String = ""
        Dim trycn As Short = 0
        If Not (m_Port.IsOpen) Then
            Return (False)
        End If
' Restarting here repeats the whole exchange; n counts the rounds, so error code &HE causes at
' most two repeats.
outh:
        n += 1
        For i = 1 To 3
            ' CAN and both buffer discards clear any earlier exchange before each ENQ; waitfor
            ' allows only 50 ms for the ACK.
            m_Port.Write(CAN)                           'chr(&h18)
            m_Port.DiscardOutBuffer()
            m_Port.DiscardInBuffer()
            m_Port.Write(ENQ)
            If (waitfor(ACK)) Then
                GoTo gotackc
            End If
        Next
        Command_Request = &HFFS
        Return Command_Request

gotackc:
        If (sendrequest(S) = 0) Then              'send the command
            Command_Request = &HFFS
            Return Command_Request
        End If
        For i = 1 To 3
' Bytes before STX are skipped without using up one of the three attempts; only 2 s of silence
' ends the wait.
readc:
            If Not (waitc(2000)) Then
                Command_Request = &HFFS
                Return Command_Request
            End If
            c = Chr(m_Port.ReadByte)
            If (c <> STX) Then
                GoTo readc
            End If
            packet = ""                 'set the variables null
            Do
                ' A gap of more than 500 ms inside a reply sends NAK and moves on to the next
                ' attempt.
                If Not (waitc(500)) Then
                    m_Port.Write(NAK)        'nak
                    Continue For
                Else
                    cc = Chr(m_Port.ReadByte)        'read a char from the port
                    If (cc <> ETX) Then
                        packet &= cc
                    Else
                        Exit Do
                    End If
                End If
            Loop While (cc <> ETX)
            ' Eleven characters is the minimum: once the last three are dropped, eight remain for
            ' the fields at positions 1–2, 4–5 and 7–8.
            If (Len(packet) < 11) Then
                m_Port.Write(NAK)               'nak
            Else
                CheckSum = Right(packet, 2)        'get the checksum
                checksumval = 0
                For ix = 1 To Len(packet) - 2
                    cs = Mid(packet, ix, 1)
                    checksumval += Asc(cs)
                    checksumval = checksumval Mod 256
                Next
                checksumval = checksumval Mod 100
                If (checksumval <> Val(CheckSum)) Then
                    m_Port.Write(NAK)          'nak
                Else
                    ' If the stripped packet's characters 1–2, 4–5 and 7–8 are "0A", "1F" and
                    ' "20", then ErrorCode is 10, DevStat 31 and AppStat 32. reply receives the
                    ' whole stripped packet only when it is longer than eight characters.
                    packet = Mid(packet, 1, Len(packet) - 3)
                    ErrorCode = Convert.ToInt32(Mid(packet, 1, 2), 16)
                    DevStat = Convert.ToInt32(Mid(packet, 4, 2), 16)
                    AppStat = Convert.ToInt32(Mid(packet, 7, 2), 16)
                    If Len(packet) > 8 Then reply = packet Else reply = ""

                    m_Port.Write(ACK)
                    If ErrorCode = &HE And n < 3 Then
                        GoTo outh
                    End If

                    Command_Request = ErrorCode
                    Return Command_Request
                End If
            End If
        Next
        Command_Request = &H68
        Return Command_Request
    End Function

    ''' <summary>
    ''' Returns the reply text when there is one, otherwise the numeric result code as text, such as
    ''' "255" for &amp;HFF.
    ''' </summary>
    Public Function Rs232Packet(ByVal Packet As String) As String
        Dim stringtoret As String = ""
        Dim stringreply As String = ""

        stringtoret = Command_Request(Packet, stringreply)
        If stringreply.Length > 0 Then
            Return stringreply
        Else
            Return stringtoret
        End If
    End Function

    ''' <summary>
    ''' Returns bb's eight bits, most significant first, as the bytes of a "0"/"1" string in
    ''' Encoding.Default, so each element is 48 or 49; 5 gives "00000101". A zero byte returns eight
    ''' elements of 9 instead.
    ''' </summary>
    Private Function Byte2Bin(ByVal bb As Byte) As Byte()
        Dim numbr As Short
        Dim n As String

        Dim retBytes(7) As Byte
        retBytes(0) = 9
        retBytes(1) = 9
        retBytes(2) = 9
        retBytes(3) = 9
        retBytes(4) = 9
        retBytes(5) = 9
        retBytes(6) = 9
        retBytes(7) = 9
        numbr = bb
        If (numbr > 255 Or numbr < 1) Then
            Return (retBytes)
        End If
        If Not (numbr < 128) Then
            numbr -= 128
            n = "1"
        Else
            n = "0"
        End If
        If Not (numbr < 64) Then
            numbr -= 64
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 32) Then
            numbr -= 32
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 16) Then
            numbr -= 16
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 8) Then
            numbr -= 8
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 4) Then
            numbr -= 4
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 2) Then
            numbr -= 2
            n &= "1"
        Else
            n &= "0"
        End If
        If Not (numbr < 1) Then
            numbr -= 1
            n &= "1"
        Else
            n &= "0"
        End If
        Return Encoding.Default.GetBytes(n)
    End Function
End Class
