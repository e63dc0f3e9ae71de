Namespace My.Resources

    ''' <summary>
    ''' The ribbon's images. Their art is missing, so each is a blank placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Friend ReadOnly Property Help() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Reg() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property NewVersion() As Bitmap
            Get
                Return New Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
