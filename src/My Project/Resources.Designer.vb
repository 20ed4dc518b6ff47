Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Las imágenes del tablero y de las barajas incluidas y la fuente de sustitución de Papyrus.
    ''' GetImageCard lee las cartas por su nombre a través de ResourceManager.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Tarot_2.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property fondo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fondo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DEFAULT_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DEFAULT_"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FrontCard() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FrontCard"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CRUZCELTA() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CRUZCELTA"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LUDUSTRIUMPHORUMMONTON() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LUDUSTRIUMPHORUMMONTON"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Papyrus() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Papyrus"), Byte())
            End Get
        End Property

    End Module

End Namespace
