Namespace My.Resources

    ''' <summary>
    ''' The project's images. Their art is missing, so each is a blank placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>
        ''' Each read builds a new 64 by 64 bitmap, so a caller owns what it gets and may dispose it
        ''' without affecting later reads.
        ''' </summary>
        Friend ReadOnly Property warning_icon_64() As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property

        Friend ReadOnly Property MagnifierNew() As Bitmap
            Get
                ' This is 16 by 16, the size the other small images use, and it is likewise built
                ' anew on every read.
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property AlignTops() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property Align() As Bitmap
            Get
                Return New Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
