Namespace LORVAVEX.MINETRA.WinForms.Common

    ''' <summary>Standard texts of the status bar while a screen works (SetProgramMessage).</summary>
    Public NotInheritable Class eStandarMensajes
        Public Const MSG_ESPERE_CONSULTA As String = "Consultando, espere un momento..."
        Public Const MSG_ESPERE_GRABAR As String = "Guardando, espere un momento..."
    End Class

    ''' <summary>Standard captions of the screens' message boxes.</summary>
    Public NotInheritable Class eWinFormsStandarMessages
        Public Const eCaptionException As String = "Error"
    End Class

End Namespace
