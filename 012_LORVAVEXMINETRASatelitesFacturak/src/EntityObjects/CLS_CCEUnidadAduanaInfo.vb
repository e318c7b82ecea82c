' Holds one customs unit catalog entry and its description, with matching column-name constants.
Namespace EntityObjects
    Public Class CLS_CCEUnidadAduanaInfo
        Public Property UnidadAduana As String
        Public Property Descripcion As String
        Public Class FieldName
            Public Const UnidadAduana As String = "UnidadAduana"
            Public Const Descripcion As String = "Descripcion"
        End Class
    End Class
End Namespace
