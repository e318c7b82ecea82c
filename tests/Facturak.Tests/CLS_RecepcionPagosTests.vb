Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>The payment receipts (CLS_InvoicesPagos over the payment books of CLS_RecepcionPagosBAL), on the stand-in.</summary>
Public Class CLS_RecepcionPagosTests

    ''' <summary>Suppressing a stamped payment receipt by its comprobante takes its payment and paid documents out of the books.</summary>
    <Fact>
    Public Sub SuppressedReceiptTakesItsPaymentOutOfThePaymentBooks()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Receipt As New CLS_ComprobanteInfo With {.FolioSeries = "P", .FolioNumber = "11", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .Version = "4.0",
                                                     .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" TipoDeComprobante=""P""/>", .InvoiceDate = #3/9/2026#,
                                                     .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente"}
        Call New CLS_ComprobanteBAL().Save(Receipt)
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        Dim Payment As New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .RFC = "XAXX010101000", .Version = "2.0"}
        Payment.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = Guid.NewGuid().ToString(), .Serie = "A", .Folio = "5", .MonedaDR = "MXN",
                                                              .NumParcialidad = "1", .ImpSaldoAnt = "116.00", .ImpPagado = "116.00", .ImpSaldoInsoluto = "0.00"})
        Dim PaymentId As Integer = Payments.Save(New List(Of CLS_Pago) From {Payment})
        Payments.UpdatePagoGen(PaymentId, Receipt.Id, Receipt.ComprobanteBookId, 0)
        Assert.Equal(PaymentId, CInt(Payments.GetComplementoByNumDocP(Receipt.Id, Receipt.ComprobanteBookId)))

        Call New CLS_InvoicesPagos().SuprimirPago(CStr(Receipt.Id), False, Receipt.InvoiceDate)

        Assert.Equal(0, CInt(Payments.GetComplementoByNumDocP(Receipt.Id, Receipt.ComprobanteBookId)))
        Assert.Empty(Payments.GetDocumentsByUUID(Payment.Documentos(0).IdDocumento))
    End Sub

End Class
