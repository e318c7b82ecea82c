Namespace LORVAVEX.MINETRA

    ''' <summary>The caption of the program's message boxes.</summary>
    Public Class ContentMessage
        Public Const MSG_MINETRA As String = "Mensaje Minetra"
    End Class

End Namespace
