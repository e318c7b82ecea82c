Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos

Namespace BusinessLayer.Complementos

    ''' <summary>Complementos de recepción de pagos de los comprobantes (libros de RecepcionPagos).</summary>
    Partial Public Class CLS_RecepcionPagosBAL

        Private ReadOnly m_RecepcionPagosDAO As New CLS_RecepcionPagosDAO

        ''' <summary>Los pagos que liquidan el comprobante con ese UUID (PUUID e IsCancelled del CFDI de cada pago).</summary>
        Public Function GetComprobantesByUUID(ByVal UUID As String) As DataTable
            Return m_RecepcionPagosDAO.GetComprobantesByUUID(UUID)
        End Function

    End Class

End Namespace
