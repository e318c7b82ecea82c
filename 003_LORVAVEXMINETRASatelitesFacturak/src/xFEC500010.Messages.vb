Partial Public Class xFEC500010

    ' Messages of the screen.
    Private Const TITULO_AVISO As String = "Aviso"
    Private Const NO_HAY_FACTURAS_SELECCIONADAS As String = "No hay facturas seleccionadas."
    ''' <summary>
    ''' Texts holding {0} take one format argument. COMPLETAR_ACCION has none and ends in a space,
    ''' so a detail can be appended to it.
    ''' </summary>
    Private Const CORRECION_CFD_TIMBRADO As String = "No se pudo corregir el CFD timbrado: {0}"
    Private Const CFD_DIGITAL_NO_GENERADO As String = "No se generó el CFD: {0}"
    Private Const COMPLETAR_ACCION As String = "No se pudo completar la acción: "
    Private Const NO_USER_LOGIN As String = "No se pudieron leer los permisos del usuario: {0}"
    ''' <summary>
    ''' This text takes two arguments: the series, then the folios left. Series A with 5 gives "La
    ''' serie A está por agotar sus folios: quedan 5."
    ''' </summary>
    Private Const TIMBRES_DISPONIBLES_AGOTADOS As String = "La serie {0} está por agotar sus folios: quedan {1}."
    Private Const NOMBRE_MODELO_CFD As String = "No se pudieron mostrar las operaciones pendientes: {0}"

    ''' <summary>Messages of the selection checks of the screen.</summary>
    Private NotInheritable Class Strings
        ''' <summary>
        ''' These nested texts are read as Strings.NAME and cover the operation selection and the
        ''' end of a transaction.
        ''' </summary>
        Public Const TRANSACCION_FINALIZADA As String = "La transacción finalizó."
        Public Const NO_SE_SELECCIONARON_ELEMENTOS As String = "No se seleccionó ninguna operación."
        Public Const SELECCIONADAS_MAYOR_1 As String = "Seleccione sólo una operación."
    End Class

End Class
