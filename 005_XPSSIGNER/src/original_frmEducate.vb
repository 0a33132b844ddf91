''' <summary>
''' The first form of the training window, kept beside frmEducate and opened from the settings: the
''' same receipt view and selection columns, on a receipt text pasted into it.
''' </summary>
Public Class original_frmEducate
    Inherits frmEducate

    Public Sub New()
        MyBase.New()
        Me.Name = "original_frmEducate"
        Me.TextBox1.ReadOnly = False
    End Sub

End Class
