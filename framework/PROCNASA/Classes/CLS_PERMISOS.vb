Namespace LORVAVEX.PROCNASA.Classes

    ''' <summary>
    ''' The permissions of the user signed in (GLOBAL.gUsuario) over the operations of a screen.
    ''' </summary>
    Public Class CLS_PERMISOS

        ''' <summary>
        ''' Each value is a character position in the user's PermisosOtorgados string.
        ''' </summary>
        Public Enum ePermisos
            CambioMasivoSeriePermiso = 1
            CambioSeriePermiso = 2
            CancelarOperacionPermiso = 3
            CambioFechaExpedicion = 4
            ReccepcionPagos = 5
        End Enum

        Private ReadOnly m_Usuario As CLS_USUARIO

        Public Sub New()
            ' The user signed in at construction is kept, so a later change of GLOBAL.gUsuario
            ' isn't seen by this object.
            m_Usuario = [GLOBAL].gUsuario
        End Sub

        Default Public ReadOnly Property Item(ByVal Permiso As Integer) As Boolean
            Get
                ' With no user signed in, every permission is denied; a number outside the string
                ' is denied too.
                Return m_Usuario IsNot Nothing AndAlso m_Usuario.Permisos(Permiso)
            End Get
        End Property

        Public Function GetEnableOperation(ByVal Operacion As Integer) As Boolean
            Return Item(Operacion)
        End Function

    End Class

End Namespace
