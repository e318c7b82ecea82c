' Holds one tariff-fraction catalog entry: its code, description, validity range, criterion, unit
' and the IMP and EXP values, with matching column-name constants.
Namespace EntityObjects
    Public Class CLS_CCEFraccionArancelariaInfo
        Public Property FraccionArancelaria As String
        Public Property Descripcion As String
        ''' <summary>
        ''' The validity start and end are kept as text. Nothing here parses them, so comparing or
        ''' ordering them as dates happens elsewhere.
        ''' </summary>
        Public Property FechaInicioVigencia As String
        Public Property FechaFinVigencia As String
        Public Property Criterio As String
        Public Property UnidadDeMedida As String
        Public Property IMP As String
        Public Property EXP As String
        Public Class FieldName
            Public Const FraccionArancelaria As String = "FraccionArancelaria"
            Public Const Descripcion As String = "Descripcion"
            Public Const FechaInicioVigencia As String = "FechaInicioVigencia"
            Public Const FechaFinVigencia As String = "FechaFinVigencia"
            Public Const Criterio As String = "Criterio"
            Public Const UnidadDeMedida As String = "UnidadDeMedida"
            Public Const IMP As String = "IMP"
            Public Const EXP As String = "EXP"
        End Class
    End Class
End Namespace
