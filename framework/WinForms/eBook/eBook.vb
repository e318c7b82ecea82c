Namespace LORVAVEX.MINETRA.WinForms.eBook.eBook

    ''' <summary>Los textos comunes de las pantallas de eBook: el título de sus mensajes.</summary>
    Public Module eBookTextos
        Public Const cnGeneralOptions As String = "Opciones generales"
    End Module

End Namespace
