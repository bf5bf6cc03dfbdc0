Namespace My.Resources

    ''' <summary>
    ''' My Project\Resources.resx の画像とアイコン。
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("PuffMailer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property text() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("text"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property html() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("html"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property puff3() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("puff3"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property puff5() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("puff5"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
