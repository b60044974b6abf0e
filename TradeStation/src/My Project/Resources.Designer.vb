Namespace My.Resources

    '''<summary>The launcher's resources (My Project/Resources.resx).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("TradeStation.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _evrera_splashscreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_evrera_splashscreen"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
