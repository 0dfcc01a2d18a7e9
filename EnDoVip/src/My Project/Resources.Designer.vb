Namespace My.Resources
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("EnDoVip.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property playback_pause_icon_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("playback_pause_icon_32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property playback_play_icon_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("playback_play_icon_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property playback_play_icon_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("playback_play_icon_32"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
