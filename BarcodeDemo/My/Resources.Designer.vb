Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The demo's own images (the text alignment buttons), read from My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property TopLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopCenter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopCenter"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TopRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TopRight"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomLeft() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomLeft"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomCenter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomCenter"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BottomRight() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BottomRight"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
