Namespace My.Resources

    'Risorse del progetto (My Project\Resources.resx), con una proprietà per ogni immagine.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Tornello.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property usb_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("usb_24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property usb_connected_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("usb_connected_24"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property usb_disconnected_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("usb_disconnected_24"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
