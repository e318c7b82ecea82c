Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' El comprobante del UUID dado en el almacén nombrado: "Guardata", los comprobantes recibidos que se guardan
        ''' (libro eFact_ReceivedCFD); cualquier otro, los emitidos. Nothing si no está.
        ''' </summary>
        Public Function GetComprobante(ByVal UUID As String, ByVal Almacen As String) As CLS_ComprobanteInfo
            If Almacen = "Guardata" Then Return New DataLayer.CLS_ReceivedComprobanteDAO().GetComprobante(UUID)
            Return GetComprobante(UUID)
        End Function

    End Class

End Namespace
