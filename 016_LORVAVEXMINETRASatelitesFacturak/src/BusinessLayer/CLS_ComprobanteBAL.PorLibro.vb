Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' El comprobante del UUID dado en el libro nombrado (CLS_ComprobanteDAO.GetComprobante); "Guardata", el libro de los
        ''' comprobantes de proveedores recibidos, es eFact_ReceivedCFD. Nothing si no está.
        ''' </summary>
        Public Function GetComprobante(ByVal UUID As String, ByVal BookName As String) As CLS_ComprobanteInfo
            Return DAO().GetComprobante(UUID, If(BookName = "Guardata", DataLayer.CLS_ReceivedComprobanteDAO.BookName, BookName))
        End Function

    End Class

End Namespace
