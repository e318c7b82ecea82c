Namespace BusinessLayer

    Partial Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' Toma el estado que el PAC o el SAT dio del comprobante: su estatus de cancelación, si es cancelable y si quedó
        ''' cancelado en el SAT (con su acuse). Devuelve False cuando el comprobante no es cancelable, como lo lee el motor de
        ''' cancelación (CLS_CancelacionCFDI.ObtenerEstatusDeCancelacion).
        ''' </summary>
        Public Function SetComprobanteEstatusCancelacion(ByVal Info As CLS_ComprobanteInfo, ByVal Status As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo, ByVal Pac As Object) As Boolean
            If Status Is Nothing Then Return False
            Dim estatus As CLS_ComprobanteInfo.eEstatusCancelacion = If(String.IsNullOrWhiteSpace(Status.EstatusCancelacion), Info.EstatusCancelacion, CLS_CancelacionCFDI.GetEnumEstatusCancelacion(Status.EstatusCancelacion))
            Dim cancelable As CLS_ComprobanteInfo.eEsCancelable = If(String.IsNullOrWhiteSpace(Status.EsCancelable), Info.EsCancelable, CLS_CancelacionCFDI.GetEnumEsCancelable(Status.EsCancelable))
            Dim cancelado As Boolean = String.Equals(If(Status.Estado, "").Trim(), "Cancelado", StringComparison.OrdinalIgnoreCase)
            Info.EstatusCancelacion = estatus
            Info.EsCancelable = cancelable
            If cancelado AndAlso Not Info.isCancelledSAT Then
                Info.isCancelledSAT = True
                Info.CancelledOnSAT = If(Status.Fecha = Date.MinValue, Now, Status.Fecha)
            End If
            If Not String.IsNullOrEmpty(Status.AcuseXml) Then Info.AcuseCancelado = Status.AcuseXml
            Return cancelable <> CLS_ComprobanteInfo.eEsCancelable.NO_CANCELABLE
        End Function

        ''' <summary>
        ''' Toma la respuesta del PAC a la cancelación del comprobante y el estado que éste da después. Cuando la cancelación
        ''' espera la aceptación del receptor (En proceso), la registra como solicitud pendiente en el libro de cancelaciones,
        ''' que sigue el monitor, y devuelve True: el comprobante guarda su estatus sin quedar cancelado. Si no, el comprobante
        ''' lleva el acuse. Cuando el PAC rechaza la cancelación (su acuse da un código de error), el comprobante queda como
        ''' estaba y el rechazo sale como error para la pantalla.
        ''' </summary>
        Private Function EnProceso(ByVal Info As CLS_ComprobanteInfo, ByVal Respuesta As CFDLib.Bussines.FacturaHandler.CfdiStatusInfo, ByVal Credenciales As EntityObjects.CLS_Credentials_Info) As Boolean
            If Respuesta IsNot Nothing AndAlso If(Respuesta.EstatusCancelacion, "").StartsWith("Error") Then Throw New Exception(String.Format("El PAC rechazó la cancelación del comprobante {0}: {1}", Info.UUID, Respuesta.EstatusCancelacion))
            SetComprobanteEstatusCancelacion(Info, New CFDLib.Bussines.FacturaHandler().InvoiceOneConsultaCFDI(gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.CFDIEnProduccion,
                                             Credenciales.Username, Credenciales.Password, Info.UUID, Info.EmisorRFC, Info.ReceptorRfc, Info.Total), Nothing)
            If Info.EstatusCancelacion <> CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso Then
                If Respuesta IsNot Nothing AndAlso Not String.IsNullOrEmpty(Respuesta.AcuseXml) Then Info.AcuseCancelado = Respuesta.AcuseXml
                Return False
            End If
            Call New CLS_FacturasCancelacion_BAL().Save(New CLS_FacturasCancelacion_Info With {.Tipo = CLS_FacturasCancelacion_Info.eTipoCancelacion.Cliente, .UUID = Info.UUID,
                .RFCEmisor = Info.EmisorRFC, .RFCReceptor = Info.ReceptorRfc, .EmailReceptor = Info.Email, .FolioSerie = Info.FolioSeries, .FolioNumber = CInt(Val(Info.FolioNumber)),
                .FechaEmision = Info.InvoiceDate, .Total = Info.Total, .EstatusCancelacion = Info.EstatusCancelacion, .FechaSolicitud = Now,
                .ComprobanteId = Info.Id, .ComprobanteBookId = Info.ComprobanteBookId, .OperacionId = Info.OperationId, .OperacionBookId = Info.OperationBookId})
            Return True
        End Function

        ''' <summary>Marca el comprobante cancelado en su libro (desde ahora, si no tenía fecha) y lo deja dicho en CanceloDocumento. Devuelve los renglones cambiados.</summary>
        Private Function MarcaCancelado(ByVal Info As CLS_ComprobanteInfo) As Integer
            Info.IsCancelled = True
            If Info.CancelledOn = Date.MinValue Then Info.CancelledOn = Now
            SetCanceloDocumento(True)
            Return DAO().UpdateStatusComprobante(Info)
        End Function

    End Class

End Namespace
