Namespace LORVAVEX.PROCNASA

    ''' <summary>Textos comunes que las pantallas pasan a los procesos (origen de los registros que crean).</summary>
    Public Module Mensajes

        ''' <summary>Origen de la cancelación que la consola de importación pasa a Guardata tras confirmar la conexión con su proyecto.</summary>
        Public Const CONST_MSG_CONFIRMA_CONEXION As String = "Confirma conexión"

    End Module

End Namespace
