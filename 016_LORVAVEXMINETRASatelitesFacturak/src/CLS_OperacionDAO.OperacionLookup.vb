Partial Public Class CLS_OperacionDAO

    ''' <summary>La operación grabada con el Id de la dada, leída otra vez del libro de la serie.</summary>
    Public Function GetOperacion(ByVal SerieInfo As CLS_SerieInfo, ByVal OperacionInfo As CLS_OperacionInfo) As CLS_OperacionInfo
        Return GetOperacion(SerieInfo, OperacionInfo.Id)
    End Function

End Class
