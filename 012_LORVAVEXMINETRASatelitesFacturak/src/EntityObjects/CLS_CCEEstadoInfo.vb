' Holds one state catalog entry, its key and country, with constants naming the matching columns.
Namespace EntityObjects
    Public Class CLS_CCEEstadoInfo
        Public Property Clave As String
        Public Property Pais As String
        Public Property NombreEstado As String
        Public Class FieldName
            Public Const Clave As String = "Clave"
            Public Const Pais As String = "Pais"
            Public Const NombreEstado As String = "NombreEstado"
        End Class
    End Class
End Namespace
