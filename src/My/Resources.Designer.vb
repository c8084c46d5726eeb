Option Strict On
Option Explicit On


Namespace My.Resources

    ''' <summary>
    ''' The images of Resources.resx: the tray menu's icons and the splash background.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NetCheckBeta.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property busy() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("busy"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property full_time() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("full_time"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hdd() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("hdd"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ntc_logo4() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ntc_logo4"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property print() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("print"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Refresh"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property target() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("target"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
