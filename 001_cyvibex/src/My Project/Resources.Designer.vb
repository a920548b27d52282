Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The toolbar images of fmdiNenkan (bmp103..bmp109, blank placeholders) and the message
    ''' strings read by number through ResolveResString (str551).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("cyvibex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bmp103() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmp103"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmp105() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmp105"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmp106() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmp106"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmp108() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmp108"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmp109() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmp109"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
