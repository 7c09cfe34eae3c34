Namespace My.Resources

    '强类型资源类，用于查找 My Project\Resources.resx 中的资源。
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("电脑资产管理_服务器端.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property 微信图片_201911221223471() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("微信图片_201911221223471"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
