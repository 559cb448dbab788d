Namespace My.Resources

    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("EC_NAND_UTILITY.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ec_small_logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ec_small_logo"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
