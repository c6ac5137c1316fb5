Namespace My.Resources
    ''' <summary>
    ''' The menu's built-in icons, one for each size from 16 to 48 (Resource.resx).
    ''' </summary>
    Friend Module Resource
        Private ReadOnly ResourceManager As New Global.System.Resources.ResourceManager("WMENU.Resource", GetType(Resource).Assembly)

        Friend ReadOnly Property _16() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("16"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _20() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("20"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _24() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("24"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _28() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("28"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _32() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("32"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _36() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("36"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _40() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("40"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _44() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("44"), Bitmap)
            End Get
        End Property
        Friend ReadOnly Property _48() As Bitmap
            Get
                Return CType(ResourceManager.GetObject("48"), Bitmap)
            End Get
        End Property
    End Module
End Namespace
