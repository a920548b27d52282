Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's images: New_Mark_0..63, i2000m1..8 and i2000n1..8 are read by name through
    ''' ResourceManager, the two cursor icons through their properties. All are blank placeholders.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("IdeaAI2026.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _2003point2() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("_2003point2"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property _2004point3() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("_2004point3"), System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
