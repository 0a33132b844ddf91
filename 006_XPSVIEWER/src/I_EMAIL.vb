Imports System.Net.Mail

Module I_EMAIL
    ''' <summary>
    ''' Send email (one recepient only)
    ''' </summary>
    ''' <param name="Sender">Email address of the sender</param>
    ''' <param name="Recepient">Email address of the recepient</param>
    ''' <param name="Subject">Subject</param>
    ''' <param name="Body">Body HTML formated</param>
    ''' <param name="SmtpPort">Port of outgoing mail server</param>
    ''' <param name="SmtpIP">This can be left empty and defaults to the SMTP host in the settings</param>
    ''' <param name="Priority">Priority of the message</param>
    ''' <param name="OutputMessage">This parameter (byref) will contain information for screen reporting</param>
    ''' <param name="Attachments">If this is Nothing or empty then nothing attached, else a list of file paths</param>
    ''' <returns>Returns true upon success or false if failed, details in the OutputMessage param</returns>
    ''' <remarks>usage
    ''' ************************************************************************************
    ''' Dim ErrMessage As String = ""
    ''' SendEmail(Sender, Recepient, "Default Catala Title", "TheBody", "587", "", MailPriority.High, ErrMessage)
    ''' if not ErrMessage ="" then MessageBox.show(ErrMessage)
    ''' ************************************************************************************
    ''' </remarks>
    Public Function SendEmail(ByVal Sender As String, ByVal Recepient As String, ByVal Subject As String, ByVal Body As Object, ByVal SmtpPort As String, ByVal SmtpIP As String, ByVal Priority As MailPriority, ByRef OutputMessage As String, Optional Attachments As List(Of String) = Nothing) As Boolean
        ' Created outside Try so Finally can dispose it. Disposing also releases the attachment
        ' file handles.
        Dim mail As MailMessage = New MailMessage

        Try
            mail.From = New MailAddress(Sender)
            ' Only one recipient. An invalid address throws and is reported through OutputMessage.
            mail.To.Add(New MailAddress(Recepient))
            mail.Subject = Subject
            mail.Body = CStr(Body)
            mail.IsBodyHtml = True
            mail.Priority = Priority

            If Attachments IsNot Nothing Then
                If Attachments.Count > 0 Then
                    For I As Integer = 0 To Attachments.Count - 1
                        ' A missing attachment path throws here, so nothing is sent.
                        mail.Attachments.Add(New System.Net.Mail.Attachment(Attachments(I)))
                    Next
                End If
            End If

            Using smtp As SmtpClient = New SmtpClient

            If SmtpIP = "" Then
                smtp.Host = My.Settings.txtSmtpIP
            Else
                smtp.Host = SmtpIP
            End If

            ' The string is converted to Integer, and a non-numeric port throws.
            smtp.Port = SmtpPort

            ' The domain is the SmtpIP argument, not the resolved host, so it is empty whenever
            ' the settings host is used.
            Dim cred As New Net.NetworkCredential(My.Settings.txtUserName, My.Settings.txtPassword, SmtpIP)

            smtp.UseDefaultCredentials = False
            smtp.Credentials = cred

            smtp.Send(mail)
            End Using

            OutputMessage = ""

            Return True
        Catch ex As Exception
            ' Err.Description holds the message of the caught exception.
            OutputMessage = Err.Description

            Return False
        Finally
            mail.Dispose()
        End Try
    End Function

End Module
