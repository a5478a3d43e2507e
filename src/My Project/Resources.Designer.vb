Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's images. Each is a blank placeholder picture.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GerenciadorBrilatra.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoBrilatra() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoBrilatra", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logocallcenter() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logocallcenter", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property marca() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("marca", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property setadireita() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("setadireita", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property seta_esquerda() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("seta_esquerda", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reserved_01() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reserved_01", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_Export() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_Export", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_Services() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_Services", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_Menu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_Menu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lupa() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("lupa", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
