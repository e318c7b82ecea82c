Namespace My.Resources

    ''' <summary>
    ''' The images of the program's resources that its screens show: blank placeholders.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property AddIcon24x24 As System.Drawing.Bitmap = New System.Drawing.Bitmap(24, 24)
        Friend ReadOnly Property DelIcon24x24 As System.Drawing.Bitmap = New System.Drawing.Bitmap(24, 24)
        Friend ReadOnly Property Symbol_Check As System.Drawing.Bitmap = New System.Drawing.Bitmap(16, 16)
        Friend ReadOnly Property Symbol_Check_2 As System.Drawing.Bitmap = New System.Drawing.Bitmap(32, 32)
        Friend ReadOnly Property Symbol_Delete_12x12 As System.Drawing.Bitmap = New System.Drawing.Bitmap(12, 12)

    End Module

End Namespace
