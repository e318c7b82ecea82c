Imports LORVAVEX.MINETRA.Satelites.Facturak.DataLayer.Complementos

Namespace BusinessLayer.Complementos

    ''' <summary>Complementos de recepción de pagos de los comprobantes (libros de RecepcionPagos).</summary>
    Partial Public Class CLS_RecepcionPagosBAL

        Private ReadOnly m_RecepcionPagosDAO As New CLS_RecepcionPagosDAO

        ''' <summary>
        ''' Los pagos que liquidan el comprobante con ese UUID (PUUID e IsCancelled del CFDI de cada pago), también con los nombres
        ''' que lee la cancelación de xFEC570010: fk_IdPago_Serial (el pago), fdcFolioFiscal (el UUID de su CFDI) y pse_Estatus (su cancelado).
        ''' </summary>
        Public Function GetComprobantesByUUID(ByVal UUID As String) As DataTable
            Dim Table As DataTable = m_RecepcionPagosDAO.GetComprobantesByUUID(UUID)
            For Each Name In {({"fk_IdPago_Serial", "idPago"}), ({"fdcFolioFiscal", "PUUID"}), ({"pse_Estatus", "IsCancelled"})}
                If Table.Columns.Contains(Name(1)) Then Table.Columns.Add(Name(0), GetType(String), Name(1))
            Next
            Return Table
        End Function

    End Class

End Namespace
