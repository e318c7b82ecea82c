Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Namespace BusinessLayer.Complementos

    Partial Public Class CLS_RecepcionPagosBAL

        ''' <summary>Los documentos relacionados de pagos que liquidan el comprobante con ese UUID.</summary>
        Public Function GetDocuByUUID(ByVal UUID As String) As List(Of CLS_DoctoRelacionado)
            Return m_RecepcionPagosDAO.GetDocByUUID(UUID)
        End Function

        ''' <summary>
        ''' El CFDI de pago del pago OperacionId: su XML (CFDXML), su UUID y, como ComponenteUUID, el UUID del complemento
        ''' (el del CFDI de pago); Nothing si el pago no tiene CFDI.
        ''' </summary>
        Public Function GetXMLByOperacionID(ByVal OperacionId As Integer) As DataRow
            Return ConComponente(CType(m_RecepcionPagosDAO.GetXMLByOperationID(OperacionId), DataRow), Nothing)
        End Function

        ''' <summary>El CFDI de pago (CFDXML) con ese UUID del pago Num_Doc, con el UUID como ComponenteUUID; Nothing si no está.</summary>
        Public Function GetCFDXMLByPagos(ByVal Num_Doc As String, ByVal UUID As String) As DataRow
            Return ConComponente(CType(m_RecepcionPagosDAO.GetCFDXMLFactByPago(Num_Doc, UUID), DataRow), UUID)
        End Function

        Private Shared Function ConComponente(ByVal Row As DataRow, ByVal UUID As String) As DataRow
            If Row Is Nothing OrElse Not Row.Table.Columns.Contains("CFDXML") Then Return Nothing
            If Not Row.Table.Columns.Contains("ComponenteUUID") Then Row.Table.Columns.Add("ComponenteUUID", GetType(String))
            If Not Row.Table.Columns.Contains("UUID") Then Row.Table.Columns.Add("UUID", GetType(String))
            If IsDBNull(Row("UUID")) OrElse String.IsNullOrEmpty(Row("UUID").ToString()) Then Row("UUID") = If(UUID, String.Empty)
            Row("ComponenteUUID") = Row("UUID")
            Return Row
        End Function

    End Class

End Namespace
