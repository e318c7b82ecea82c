Imports CFDLib.Bussines

''' <summary>
''' El estado que el PAC o el SAT da de un comprobante y cómo lo toma el motor de cancelación: sus textos se llevan al
''' estatus de cancelación y a si es cancelable, y sólo los estatus de cancelado cuentan como cancelación.
''' </summary>
Public Class CancelacionCFDITests

    <Fact>
    Public Sub ElEstadoDelSatSeTomaEnElComprobanteYSoloLosCanceladosCuentanComoCancelacion()
        Dim bal As New CLS_ComprobanteBAL
        Dim info As New CLS_ComprobanteInfo
        Dim enProceso As New FacturaHandler.CfdiStatusInfo With {.Estado = "Vigente", .EsCancelable = "Cancelable con aceptación", .EstatusCancelacion = "En proceso"}

        Assert.True(bal.SetComprobanteEstatusCancelacion(info, enProceso, Nothing))
        Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.EnProceso, info.EstatusCancelacion)
        Assert.Equal(CLS_ComprobanteInfo.eEsCancelable.CANCELABLE_CON_ACEPTACION, info.EsCancelable)
        Assert.False(CLS_CancelacionCFDI.IsCancelled(info.EstatusCancelacion))
        Assert.False(info.isCancelledSAT)
        Assert.False(bal.SetComprobanteEstatusCancelacion(New CLS_ComprobanteInfo, New FacturaHandler.CfdiStatusInfo With {.Estado = "Vigente", .EsCancelable = "No cancelable"}, Nothing))

        Dim vencido As New FacturaHandler.CfdiStatusInfo With {.Estado = "Cancelado", .EsCancelable = "Cancelable con aceptación", .EstatusCancelacion = "Plazo vencido",
                                                               .Fecha = New Date(2026, 3, 2), .AcuseXml = "<Acuse/>"}
        Assert.True(bal.SetComprobanteEstatusCancelacion(info, vencido, Nothing))
        Assert.True(CLS_CancelacionCFDI.IsCancelled(info.EstatusCancelacion))
        Assert.True(info.isCancelledSAT)
        Assert.Equal(New Date(2026, 3, 2), info.CancelledOnSAT)
        Assert.Equal("<Acuse/>", info.AcuseCancelado)

        Assert.False(CLS_CancelacionCFDI.IsCancelled(CLS_CancelacionCFDI.GetEnumEstatusCancelacion("Solicitud rechazada")))
        Assert.Equal(CLS_ComprobanteInfo.eEstatusCancelacion.Ninguno, CLS_CancelacionCFDI.GetEnumEstatusCancelacion("Otro"))
        Assert.Equal(CLS_ComprobanteInfo.eEsCancelable.NO_CANCELABLE, CLS_CancelacionCFDI.GetEnumEsCancelable("No cancelable"))
    End Sub

End Class
