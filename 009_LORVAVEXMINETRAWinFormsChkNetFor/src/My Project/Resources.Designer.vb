Namespace My.Resources

    ''' <summary>
    ''' The images of the wizards' buttons: blank placeholders.
    ''' </summary>
    Friend Module Resources

        Private Function Blank() As Drawing.Bitmap
            Return New Drawing.Bitmap(32, 32)
        End Function

        Friend ReadOnly Property Symbol_Check As Drawing.Bitmap
            Get
                Return Blank()
            End Get
        End Property

        Friend ReadOnly Property historyitem_32x32 As Drawing.Bitmap
            Get
                Return Blank()
            End Get
        End Property

        Friend ReadOnly Property information_32x32 As Drawing.Bitmap
            Get
                Return Blank()
            End Get
        End Property

    End Module

End Namespace
