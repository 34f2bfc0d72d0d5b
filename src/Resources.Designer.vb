Namespace My.Resources

    ''' <summary>
    ''' The ribbon's images. Their art is missing, so each is a blank placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Friend ReadOnly Property Llaves() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property CheckBox() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property Engranajes() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
