''' <summary>
''' Borderless progress window centred on the screen, showing a fixed label and a progress bar.
''' </summary>
Public Class Processing

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
