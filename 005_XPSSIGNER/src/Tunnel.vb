''' <summary>
''' Sends one POST to a web service on the local machine, all inside the constructor, so creating an
''' instance performs the call, and the Action value picks the service method by name. Alive, Echo
''' and Advanced send an empty text/xml body. AppSettings, CreateSchema and WriteSettings send a
''' form-encoded body built from AppSettingsRD, which is created with MASTER_ID and the printer
''' text. NameValueToString joins each pair as ";key=value" and escapes the result, so the pairs
''' (a,1),(b,2) give "Body=%3Ba%3D1%3Bb%3D2". Accept copies the content type, a non-OK status is
''' shown in a message box, and the response text is read into a local that goes no further.
''' </summary>
Public Class Tunnel

    Public MASTER_ID As String = "1"
    Private Const TimeOut As Integer = 15

    Enum Action

        Alive
        Echo
        AppSettings
        Advanced
        CreateSchema
        WriteSettings

    End Enum
    Property Advanced As frmMain.Priters


    Private Function EnumToS(Act As Action) As String

        Select Case Act

            Case Action.Alive : Return "Alive"
            Case Action.Echo : Return "Echo"
            Case Action.AppSettings : Return "AppSettings"
            Case Action.Advanced : Return "Advanced"
            Case Action.CreateSchema : Return "CreateSchema"
            Case Action.WriteSettings : Return "WriteSettings"
            Case Else
                Return Nothing

        End Select

    End Function

    Private Sub urlencoded(ByRef req As System.Net.HttpWebRequest, ByRef Soap As String, Optional ByVal txtInstalledEMFPrinters As String = "")

        req.ContentType = "application/x-www-form-urlencoded"
        Dim args As New AppSettingsRD(MASTER_ID, txtInstalledEMFPrinters)

        Soap = NameValueToString(args.AppSettings)

    End Sub

    Sub New(Act As Action, Optional ByVal txtInstalledEMFPrinters As String = "")
        Dim req As System.Net.HttpWebRequest
        Dim Soap As String = ""
        req = DirectCast(System.Net.WebRequest.Create("http://localhost:49754/tunnel.asmx/" & EnumToS(Act)), System.Net.HttpWebRequest)

        Select Case Act
            Case Action.Alive, Action.Echo, Action.Advanced
                req.ContentType = "text/xml"
            Case Action.AppSettings, Action.CreateSchema
                urlencoded(req, Soap, txtInstalledEMFPrinters)
            Case Action.WriteSettings
                urlencoded(req, Soap, txtInstalledEMFPrinters)

        End Select
        req.Accept = req.ContentType
        req.Method = "POST"

        Using oStream As System.IO.Stream = req.GetRequestStream()
            Using sWriter As New System.IO.StreamWriter(oStream)
                sWriter.Write(Soap)
            End Using
        End Using

        Using resp As System.Net.HttpWebResponse = req.GetResponse
            Select Case resp.StatusCode
                Case System.Net.HttpStatusCode.OK

                Case Else
                    MessageBox.Show(resp.StatusCode.ToString)
            End Select
            Dim V As String = StreamToString(resp.GetResponseStream)
        End Using

    End Sub

    Private Function NameValueToString(Args As List(Of KeyValuePair(Of String, String))) As String
        Dim str = ""
        For i = 0 To Args.Count - 1
            str &= ";" & Args(i).Key & "=" & Args(i).Value
        Next
        Return "Body=" & Uri.EscapeDataString(str)
    End Function

    Function StreamToString(s As System.IO.Stream) As String
        If s Is Nothing Then Return "" Else If s.CanRead = False Then Return ""
        Dim sReader As New System.IO.StreamReader(s)
        Return sReader.ReadToEnd
    End Function

End Class
