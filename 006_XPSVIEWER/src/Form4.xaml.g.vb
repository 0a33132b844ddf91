' What the WPF markup compiler makes of Form4.xaml (the g.g.vb it writes beside the XAML): the named
' element and InitializeComponent, which builds the same tree as the markup.
Partial Public Class g

    Friend WithEvents DocumentViewer1 As System.Windows.Controls.DocumentViewer

    Public Sub InitializeComponent()
        Me.Name = "UserControl1"
        Me.DocumentViewer1 = New System.Windows.Controls.DocumentViewer With {.Name = "DocumentViewer1"}
        Me.Content = Me.DocumentViewer1
    End Sub
End Class
