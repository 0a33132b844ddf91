''' <summary>
''' The training preview of a spool file page. The buttons only raise events: EMF pages through the
''' file and loads another one.
''' </summary>
Public Class Prviewer
    Public Event NextPage()
    Public Event PreviousPage()
    Public Event OpenFile(ByVal FileName As String)

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        RaiseEvent NextPage()
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        RaiseEvent PreviousPage()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then RaiseEvent OpenFile(OpenFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' EMF keeps one instance for its lifetime and shows it again on the next ProcessSPL, so
    ''' closing only hides it.
    ''' </summary>
    Private Sub Prviewer_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
