Namespace My.Resources
    'Zugriff auf My\Resources\Resources.resx (Bilder)
    Friend Module Resources
        Private rm As Global.System.Resources.ResourceManager
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If rm Is Nothing Then rm = New Global.System.Resources.ResourceManager("DBConnect.Resources", GetType(Resources).Assembly)
                Return rm
            End Get
        End Property
        Friend ReadOnly Property _stop() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_stop"), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TUER() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TUER"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
