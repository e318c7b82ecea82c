Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>El pago de ese número de documento en el libro de pagos.</summary>
        Public Function GetComplementoByNumDoc(ByVal NumDoc As Integer) As CLS_Pago
            Return m_RecepcionPagosDAO.GetComplementoByNumDoc(NumDoc)
        End Function

        ''' <summary>Los pagos de ese número de documento.</summary>
        Public Function GetComplementoByNumDocMulti(ByVal NumDoc As Integer) As List(Of CLS_Pago)
            Return m_RecepcionPagosDAO.GetComplementoByNumDocmMulti(NumDoc)
        End Function

        ''' <summary>Los documentos pagados del comprobante con ese UUID.</summary>
        Public Function GetDocumentsByUUID(ByVal UUID As String) As List(Of CLS_DoctoRelacionado)
            Return m_RecepcionPagosDAO.GetDocumentsByUUID(UUID)
        End Function

        ''' <summary>Los comprobantes (emitidos o recibidos) de los UUID dados.</summary>
        Public Function GetComprobantesByUUIDs(ByVal UUIDs As String, ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection) As DataTable
            Return m_RecepcionPagosDAO.GetComprobantesByUUIDs(UUIDs, CFDDirection)
        End Function

        ''' <summary>Anota en el pago el comprobante y la operación que lo generaron.</summary>
        Public Function UpdatePagoGen(ByVal PagoId As Integer, ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal OperacionId As Integer) As Integer
            Return m_RecepcionPagosDAO.UpdatePagoGen(PagoId, ComprobanteId, ComprobanteBookId, OperacionId)
        End Function

        Public Function UpdatePagoGen(ByVal Pago As CLS_Pago, ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal OperacionId As Integer) As Integer
            Return m_RecepcionPagosDAO.UpdatePagoGen(Pago, ComprobanteId, ComprobanteBookId, OperacionId)
        End Function

        ''' <summary>La cuenta del pago de ese Id.</summary>
        Public Function CuentaPago(ByVal ID As Integer) As String
            Return m_RecepcionPagosDAO.CuentaPago(ID)
        End Function

        ''' <summary>El renglón del pago de ese Id.</summary>
        Public Function PagoActual(ByVal ID As Integer) As DataRow
            Return m_RecepcionPagosDAO.PagoActual(ID)
        End Function

        ''' <summary>Suprime el pago de ese Id con sus documentos, su comprobante y su póliza (la pantalla ya preguntó, si Pregunta); 1 si lo suprimió.</summary>
        Public Function SuprimirPago(ByVal ID As Integer, ByVal Pregunta As Boolean) As Integer
            Return m_RecepcionPagosDAO.SuprimirPago(ID)
        End Function

    End Class

End Namespace
