Namespace My.Resources

    ''' <summary>
    ''' The images the ZenvaVan classes read through My.Resources (Resx/ZenvaVan.Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ZenvaVan.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icon_cross() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icon_cross"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property plusgreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("plusgreen"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
