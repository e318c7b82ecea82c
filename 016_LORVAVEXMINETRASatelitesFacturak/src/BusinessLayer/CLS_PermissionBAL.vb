Namespace BusinessLayer

    ''' <summary>Los permisos del usuario firmado sobre las operaciones de Facturak.</summary>
    Public Class CLS_PermissionBAL

        ''' <summary>Los permisos del usuario firmado (su cadena de permisos, por número de permiso).</summary>
        Public Function GetUserPermissionsOverFacturak() As LORVAVEX.EVRERA.Classes.CLS_PERMISOS
            Return New LORVAVEX.EVRERA.Classes.CLS_PERMISOS()
        End Function

    End Class

    ''' <summary>
    ''' Los números de permiso de las operaciones de las pantallas de documentos ante el SAT; siguen a los de
    ''' CLS_PERMISOS.ePermisos en la cadena de permisos del usuario.
    ''' </summary>
    Public NotInheritable Class CLS_PERMISOS_SAT
        Public Const CancelarOperaciones As Integer = 6
        Public Const ClonarOperaciones As Integer = 7
        Public Const AutorizarDocumentos As Integer = 8
        Public Const VistaPreviaDocumentos As Integer = 9
        Public Const AsignarFolioAOperaciones As Integer = 10
        Public Const GuardarOperaciones As Integer = 11
        Public Const GenerarFacturaGlobal As Integer = 12
    End Class

End Namespace
