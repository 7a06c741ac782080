Namespace My.Resources

    'A strongly-typed resource module for the bitmaps in Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("IMG_Combine.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Paper_Plus() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paper_Plus"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paper_Minus() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paper_Minus"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paper_Del() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paper_Del"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_up() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_up"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_down() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_down"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property data_combine() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("data_combine"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property white() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("white"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
