Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''   The images of Resources.resx (blank placeholders where the art is missing).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Capture.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property key() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("key", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property euro() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("euro", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_in() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zoom_in", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zoom_out() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zoom_out", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
