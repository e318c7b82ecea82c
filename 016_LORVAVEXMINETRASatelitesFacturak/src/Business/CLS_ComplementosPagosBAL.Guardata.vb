Namespace Business

    Partial Public Class CLS_ComplementosPagosBAL

        ''' <summary>Si el CFDI de pago con ese UUID ya está en la base de Guardata dada (índice maestro gMaestra).</summary>
        Public Function GetCompPagoByOperationID(ByVal UUID As String, ByVal GuardataConnectionString As String) As Boolean
            Return New CLS_gMaestraBAL().GetEntityObjectsByUUID(UUID, GuardataConnectionString) IsNot Nothing
        End Function

    End Class

End Namespace
