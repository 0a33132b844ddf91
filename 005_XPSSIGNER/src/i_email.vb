' Sends an HTML email over SMTP without waiting for delivery and, once the send succeeds, flags
' the sent files in the local database. SendEmail packs the message, the file list, the file type
' and a customer flag into a MailMsg. That MailMsg travels as the async user state to
' SmtpClient_OnCompleted. The handler reads those fields back to choose which table and column to
' update, then disposes both the message and the client. If the send is cancelled or fails, the
' handler shows a message box and skips the updates.
Imports System.Net.Mail
Imports Capture
Imports System.ComponentModel
Module I_EMAIL

    Public Function SendEmail( _
                             ByVal Sender As String, _
                             ByVal Recepient As String, _
                             ByVal Subject As String, _
                             ByVal Body As Object, _
                             ByVal SmtpPort As String, _
                             ByVal SmtpIP As String, _
                             ByVal Priority As MailPriority, _
                             ByRef OutputMessage As String, _
                             ByVal FilesToSend As List(Of String), _
                             ByVal Ft As SendFiles.FileType, _
                             Optional ByVal Attachments As List(Of String) = Nothing, _
                             Optional ByVal OutputParse As FieldName = Nothing) As Boolean

        ' Created before the Try so the Catch can dispose it if setup fails.
        Dim UserState As New MailMsg
        Dim client As SmtpClient = Nothing

        Try

            UserState.From = New MailAddress(Sender)

            ' When OutputParse is given, its ReceiverEmail replaces Recepient as the single To
            ' address.
            If OutputParse Is Nothing Then
                UserState.To.Add(New MailAddress((Recepient)))
            Else
                UserState.To.Add(New MailAddress((OutputParse.ReceiverEmail)))
            End If

            UserState.Subject = Subject
            UserState.Body = Body
            UserState.IsBodyHtml = True
            UserState.Priority = Priority
            UserState.FilesToSend = FilesToSend
            UserState.Ft = Ft
            ' Customer is True only when OutputParse was passed, and the completion handler uses
            ' it to pick the CaptureDataV2 column.
            UserState.Customer = OutputParse IsNot Nothing

            If Attachments IsNot Nothing Then
                If Attachments.Count > 0 Then
                    For iAtt As Integer = 0 To Attachments.Count - 1
                        UserState.Attachments.Add(New Net.Mail.Attachment(Attachments(iAtt)))
                    Next
                End If
            End If


            client = New SmtpClient()
            ' An empty SmtpIP falls back to the saved host setting. Otherwise commas become dots,
            ' so 10,0,0,5 becomes 10.0.0.5.
            If SmtpIP = "" Then
                client.Host = My.Settings.txtSmtpIP
            Else
                client.Host = SmtpIP.Replace(",", ".")
            End If

            ' The port text is converted to an Integer here, so non-numeric text throws and ends
            ' in the Catch.
            client.Port = SmtpPort
            Dim credentials As New Net.NetworkCredential(My.Settings.txtEmailAddress, My.Settings.txtEmailPassword, SmtpIP)
            client.UseDefaultCredentials = False
            client.Credentials = credentials

            Dim hTag As Object = UserState

            AddHandler client.SendCompleted, AddressOf SmtpClient_OnCompleted
            ' SendAsync returns at once, so True below only means the send was started. The
            ' outcome arrives later in SmtpClient_OnCompleted.
            client.SendAsync(UserState, hTag)

            OutputMessage = ""
            Return True

        Catch ex As Exception
            OutputMessage = Err.Description
            ' If the send never started, no completion event will run, so the message and client
            ' are disposed here instead.
            UserState.Dispose()
            If client IsNot Nothing Then client.Dispose()
            Return False

        Finally

        End Try

    End Function
    ''' <summary>
    ''' Update local database after email has been cliendSendAsync completes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub SmtpClient_OnCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        'Get the Mail User State into a local object. 
        Dim eFile As String = ""
        ' The user state is the MailMsg built in SendEmail, which carries the files and the flags
        ' needed below.
        Dim mailMsg As MailMsg = CType(e.UserState, MailMsg)
        Try
        Dim subject As String = mailMsg.Subject


        'Determine if the send was successful.


        If (e.Cancelled) Then
            ' Returning inside the Try still runs the Finally, so the message and client are
            ' disposed on cancel and on error too.
            MessageBox.Show(String.Format("Email send canceled for mail with subject [{0}].", subject), "Sending email Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        If (Not (e.Error Is Nothing)) Then
            MessageBox.Show(String.Format("Error {1} occurred when sending mail [{0}] ", subject, e.Error.ToString), "Error Sending email", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If


        Dim FN As String = ""
        For Each f As String In mailMsg.FilesToSend
            Select Case mailMsg.Ft
                Case SendFiles.FileType.E_File
                    ' E-file names drop their last six characters to match RTPATH, so a
                    ' 20-character name keeps its first 14.
                    FN = f.Substring(0, f.Length - 6)
                    ' Doubling single quotes keeps a quote in the name inside the SQL string
                    ' literal.
                    ' The mail to the customer marks FileSent, the e-files sent to the receiver FileSentEfile.
                    DB_ExecuteOLE("UPDATE CaptureDataV2 SET " & If(mailMsg.Customer, "FileSent", "FileSentEfile") & " = 1 WHERE (RTPATH='" & FN.Replace("'", "''") & "')")
                Case SendFiles.FileType.Daily_File
                    FN = f
                    DB_ExecuteOLE("UPDATE DAILY_FILES SET FileSent = 1 WHERE (Filename='" & FN.Replace("'", "''") & "')")
            End Select
        Next

        Finally
            mailMsg.Dispose()
            CType(sender, SmtpClient).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Extends MailMessage with the data the completion handler needs, so one object serves as both
    ''' the mail and the async user state.
    ''' </summary>
    Public Class MailMsg
        Inherits MailMessage
        Public Property FilesToSend As List(Of String)
        Public Property Ft As SendFiles.FileType
        Public Property Customer As Boolean
    End Class
End Module
