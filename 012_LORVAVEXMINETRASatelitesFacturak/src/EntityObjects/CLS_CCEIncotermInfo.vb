' Holds one Incoterm catalog entry and its description, with matching column-name constants.
Namespace EntityObjects
    Public Class CLS_CCEIncotermInfo
        Public Property Incoterm As String
        Public Property Descripcion As String
        Public Class FieldName
            Public Const Incoterm As String = "Incoterm"
            Public Const Descripcion As String = "Descripcion"
        End Class
    End Class
End Namespace
