' Holds one transfer-reason catalog entry and its description, with matching column-name
' constants.
Namespace EntityObjects
    Public Class CLS_CCEMotivoTrasladoInfo
        Public Property MotivoTraslado As String
        Public Property Descripcion As String
        Public Class FieldName
            Public Const MotivoTraslado As String = "MotivoTraslado"
            Public Const Descripcion As String = "Descripcion"
        End Class
    End Class
End Namespace
