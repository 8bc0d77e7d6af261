Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' The images of the forms, read from Resources.resx. The art is missing: each is a blank
    ''' placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DALNOLIX.GaugeDebug.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property rLogo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rLogo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rSearch() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rSearch"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rStop_24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rStop_24"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rOK_24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rOK_24"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rCancel_24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rCancel_24"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rAbout_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rAbout_32"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rConfi_32() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rConfi_32"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rTimerCommand_241() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rTimerCommand_241"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
