Namespace LORVAVEX.PROCNASA.Classes

    ''' <summary>
    ''' Numbers of the general permissions of a user (CLS_USUARIO.Permisos) that the lookups check: whether the user
    ''' may query the records of others, and the account statements.
    ''' </summary>
    Public Enum E_PERMISOS
        CONSULTA = 6
        ESTADO_CUENTA = 7
    End Enum

End Namespace
