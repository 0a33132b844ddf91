' Sends report or invoice files, with all the work done in the constructor. It chooses between
' email to the configured receiver, email to the customer named in the parsed output, or FTP
' upload, and it takes addresses, port and credentials from My.Settings. If Message is non-empty
' after either email call, it is shown as a warning.
Imports Capture
Imports System.Security.Cryptography
Imports System.Net.Mail
Public Class SendFiles

    ''' <summary>
    ''' The FTP branch casts these values by number to FTP.FileType, so 0 and 1 must keep meaning
    ''' the same kinds in both enums.
    ''' </summary>
    Public Enum FileType
        E_File = 0
        Daily_File = 1
    End Enum
    Public Enum SendMthd

        Email = 0
        Ftp = 1
        EmailCustomer = 2
    End Enum

    Public Sub New(Ft As FileType, ZipName As String, FilesToSend As List(Of String), SendMethod As SendMthd, Optional OutputParse As Capture.FieldName = Nothing)

        Dim Message As String = ""

        Dim CopaADalma As New List(Of String)

        Select Case SendMethod

            Case SendMthd.Email

                ' ZipName goes into its own list, which is passed to the mail helper alongside
                ' FilesToSend.
                CopaADalma.Add(ZipName)
                I_EMAIL.SendEmail(My.Settings.txtEmailAddress,
                                   My.Settings.txtEmailAddressReceiver,
                                  IIf(Ft = FileType.E_File, "Invoice reports", "Daily reports"),
                                  "",
                                  My.Settings.cmbEmailPort,
                                  My.Settings.txtSmtpIP, MailPriority.Normal,
                                  Message, FilesToSend, Ft, CopaADalma)




                If Not Message = "" Then
                    MessageBox.Show(Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Select
                End If


            Case SendMthd.EmailCustomer

                CopaADalma.Add(ZipName)

                ' The recipient is taken from OutputParse, which defaults to Nothing, so callers
                ' that choose EmailCustomer must pass it. The subject and body are in Greek for
                ' E_File and in English otherwise.
                I_EMAIL.SendEmail(My.Settings.txtEmailAddress,
                                  OutputParse.ReceiverEmail,
                                  IIf(Ft = FileType.E_File, "Παραστατικό", "Invoice"),
                                  IIf(Ft = FileType.E_File, "Συνημμένο θα βρείτε το παραστατικό.", "Attached you will find the invoice."),
                                  My.Settings.cmbEmailPort,
                                  My.Settings.txtSmtpIP, MailPriority.Normal,
                                  Message, FilesToSend, Ft, CopaADalma, OutputParse)

                If Not Message = "" Then
                    MessageBox.Show(Message, frmMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Select
                End If

            Case SendMthd.Ftp
                Dim FTS As New FTP

                ' The FTP address is passed as the credential's domain. The transfer is left
                ' entirely to the FTP constructor, since no later call is made on FTS.
                Dim credentials As New System.Net.NetworkCredential(Username:=My.Settings.txtFtpUserName, Password:=My.Settings.txtFtpPassword, domain:=My.Settings.txtFtpAddress)
                FTS = New FTP(CType(Ft, FTP.FileType), credentials, FilesToSend, ZipName)

        End Select


    End Sub
    Public Sub New()

    End Sub


End Class
