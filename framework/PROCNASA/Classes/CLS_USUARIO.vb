Namespace LORVAVEX.PROCNASA.Classes

    ''' <summary>
    ''' A user of the suite, as Funciones.login_ reads it from the users table of the password database.
    ''' </summary>
    Public Class CLS_USUARIO

        Public Property ID As Integer
        Public Property Login As String
        Public Property Password As String
        Public Property Nombre As String
        Public Property Iniciales As String

        ''' <summary>
        ''' The user's permissions: one character a permission, "1" where it is granted.
        ''' </summary>
        Friend PermisosOtorgados As String = String.Empty

        ''' <summary>
        ''' Whether the permission of that number is granted to the user.
        ''' </summary>
        Public ReadOnly Property Permisos(ByVal Permiso As Integer) As Boolean
            Get
                Return Permiso >= 0 AndAlso Permiso < PermisosOtorgados.Length AndAlso PermisosOtorgados(Permiso) = "1"c
            End Get
        End Property

    End Class

End Namespace
