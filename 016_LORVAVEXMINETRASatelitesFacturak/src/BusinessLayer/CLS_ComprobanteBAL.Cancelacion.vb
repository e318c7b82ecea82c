Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Toma el estado que el PAC o el SAT dio del comprobante: su estatus de cancelación, si es cancelable y si quedó
        ''' cancelado en el SAT (con su acuse). Devuelve True cuando algo cambió y hay que guardarlo.
        ''' </summary>
        Public Function SetComprobanteEstatusCancelacion(ByVal Info As CLS_ComprobanteInfo, ByVal Status As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo, ByVal Pac As Object) As Boolean
            If Status Is Nothing Then Return False
            Dim estatus As CLS_ComprobanteInfo.eEstatusCancelacion = If(String.IsNullOrWhiteSpace(Status.EstatusCancelacion), Info.EstatusCancelacion, CLS_CancelacionCFDI.GetEnumEstatusCancelacion(Status.EstatusCancelacion))
            Dim cancelable As CLS_ComprobanteInfo.eEsCancelable = If(String.IsNullOrWhiteSpace(Status.EsCancelable), Info.EsCancelable, CLS_CancelacionCFDI.GetEnumEsCancelable(Status.EsCancelable))
            Dim cancelado As Boolean = String.Equals(If(Status.Estado, "").Trim(), "Cancelado", StringComparison.OrdinalIgnoreCase)
            Dim changed As Boolean = estatus <> Info.EstatusCancelacion OrElse cancelable <> Info.EsCancelable OrElse (cancelado AndAlso Not Info.isCancelledSAT)
            Info.EstatusCancelacion = estatus
            Info.EsCancelable = cancelable
            If cancelado AndAlso Not Info.isCancelledSAT Then
                Info.isCancelledSAT = True
                Info.CancelledOnSAT = If(Status.Fecha = Date.MinValue, Now, Status.Fecha)
            End If
            If Not String.IsNullOrEmpty(Status.AcuseXml) Then Info.AcuseCancelado = Status.AcuseXml
            Return changed
        End Function

    End Class

End Namespace
