Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Los comprobantes emitidos por desconectar del año y mes dados (tabla ComprobantesEmitidosOperacion): SecuenciaId es
        ''' el XML de sus pagos (Pagos10Pago, DoctoRelacionado), SecuencialDelEmisor la operación e IdDocumento el comprobante.
        ''' </summary>
        Public Function GetComprobantesEmitidosTableOperationType(ByVal Anio As Integer, ByVal Mes As Integer) As DataTable
            Return DataLayer.QueryTable(ConnectionString, "select SecuenciaId, SecuencialDelEmisor, IdDocumento, TipoDeComprobante from ComprobantesEmitidosOperacion " &
                                        "where Anio = @p0 and Mes = @p1 order by IdOperacion", Anio, Mes)
        End Function

        ''' <summary>Borra del año y mes dados los comprobantes emitidos de las secuencias dadas, separadas por "|".</summary>
        Public Sub DeleteComprobantes(ByVal Anio As Integer, ByVal Mes As Integer, ByVal Secuencias As String)
            For Each secuencia As String In If(Secuencias, String.Empty).Split("|"c).Where(Function(s) s <> String.Empty)
                DataLayer.Execute(ConnectionString, "delete from ComprobantesEmitidosOperacion where Anio = @p0 and Mes = @p1 and SecuenciaId = @p2", Anio, Mes, secuencia)
            Next
        End Sub

    End Class

End Namespace
