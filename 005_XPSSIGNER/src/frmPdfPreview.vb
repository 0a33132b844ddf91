''' <summary>
''' Shows a signed PDF of the training mode before it is deleted.
''' </summary>
Public Class frmPdfPreview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Docked to fill, so the page view resizes with the window.
    ''' </summary>
    Friend WithEvents PdfViewer1 As DevExpress.XtraPdfViewer.PdfViewer

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.SuspendLayout()
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewer1.Name = "PdfViewer1"
        '
        'frmPdfPreview
        '
        Me.ClientSize = New System.Drawing.Size(800, 900)
        Me.Controls.Add(Me.PdfViewer1)
        Me.Name = "frmPdfPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF"
        Me.ResumeLayout(False)
    End Sub

End Class
