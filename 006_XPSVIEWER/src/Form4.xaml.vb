' Declares a WPF user control whose visual content is built from its companion XAML markup.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows
Imports System.Xaml


Partial Public Class g
    Inherits UserControl

    ''' <summary>
    ''' Loads the XAML-defined content, so named child elements exist before any other code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

    End Sub
    Private Sub UserControl1_MouseWheel(sender As Object, e As MouseWheelEventArgs)

    End Sub
End Class
