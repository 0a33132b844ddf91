' Reprints the document open in the main window by copying its file into the spool folder under a
' name that encodes the request. Option 0 makes a plain copy, and option 1 requires a reason,
' which also goes into the name. The helpers pull fields from the space-separated signature text
' and check or trim the reason before it becomes part of a filename.
Imports System.Windows.Xps.Packaging
Imports DevExpress.XtraEditors

Public Class frmRePrint
    Dim Ht As New System.Collections.Hashtable()

    Private Sub rdNomimi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdNomimi.SelectedIndexChanged
        If rdNomimi.SelectedIndex = 1 Then
            lblLogo.Enabled = True
            txtlogo.Enabled = True
        Else
            lblLogo.Enabled = False
            txtlogo.Enabled = False
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' The blank check applies only to option 1, but the filename check below runs for both
        ' options, and an empty reason passes it.
        If rdNomimi.SelectedIndex = 1 And (txtlogo.Text.Length < 1 Or StripCharacters(txtlogo.Text) = "") Then
            XtraMessageBox.Show("Δεν έχετε πληκτρολογήσει τον λόγο της επανεκτύπωσης", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtlogo.Focus()
        ElseIf Not IsValidFileName(txtlogo.Text) Then
            XtraMessageBox.Show("Ο λόγος επανεκτύπωσης περιέχει μη αποδεκτούς χαρακτήρες", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtlogo.Focus()
        Else
            Try
                If rdNomimi.SelectedIndex = 0 Then
                    Dim ACount As String = GetDailyCount(SelSig.Ypografi)
                    Dim ADateTime As String = GetDateTime(SelSig.Ypografi)
                    ' For example, count 7, Prototipo X and date text 5634127890 give
                    ' Cp1Default.7.X.5634127890.xps.
                    FileCopy(frmMain.FileToPrint, My.Settings.txtSpoolPath & "Cp1Default." & ACount & "." & SelSig.Prototipo & "." & ADateTime & ".xps")
                Else
                    ' The reason is added with its leading spaces removed, as the last field
                    ' before _Default.xps.
                    FileCopy(frmMain.FileToPrint, My.Settings.txtSpoolPath & SelSig.Ypografi & "_" & GetDateTime(SelSig.Ypografi) & "_" & SelSig.RawEncoding & "_" & SelSig.RowSizePosition & "_" & SelSig.SignSize & "_" & SelSig.SignPosition & "_" & SelSig.ParanomoFileName & "_" & StripCharacters(txtlogo.Text) & "_Default.xps")
                End If
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' Closes even when the copy failed, after the warning.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fewer than two space-separated tokens throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function GetDailyCount(ByVal str As String) As String
        Dim splt() As String = str.Split(" ")
        Return splt(1)
    End Function

    Private Function GetDateTime(ByVal str As String) As String
        Dim splitty() As String = str.Split(" ")
        Dim ADateTime As String = splitty(3)
        ' Swaps the first three two-character groups of the fourth token and keeps its next four
        ' characters, so 1234567890 gives 5634127890; the token needs at least ten characters.
        Dim MeregmaTemp As String = ADateTime.Substring(4, 2) & ADateTime.Substring(2, 2) & ADateTime.Substring(0, 2) & ADateTime.Substring(6, 4)
        Return MeregmaTemp
    End Function

    Private Sub txtlogo_TextChanged(sender As Object, e As EventArgs) Handles txtlogo.TextChanged
        lblLogoText.Text = txtlogo.Text
    End Sub

    Private Function IsValidFileName(ByVal Stext As String) As Boolean
        Dim BadCharacters() As String = {"\", "/", ":", "*", "?", Chr(34), "<", ">", "|"}

        For i As Integer = 0 To BadCharacters.Length - 1
            If Stext.Contains(BadCharacters(i)) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Function StripCharacters(ByVal str As String) As String
        Dim a As Integer = 0
        For i As Integer = 0 To str.Length - 1
            ' Returns everything from the first non-space character onward, so "  ab " gives "ab
            ' ".
            If str.Substring(i, 1) <> " " Then
                a = i
                str = str.Substring(a, str.Length - a)
                Return str
            End If
        Next
        ' Reached only when no character is a non-space, so empty or all-space input gives an
        ' empty string.
        If a = 0 Then Return ""
        Return str
    End Function

    Private Sub frmRePrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtlogo.Text = ""
        Ht.Clear()
        Ht.Add(14, 90)
    End Sub
End Class
