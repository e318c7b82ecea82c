Imports System.Reflection
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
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

    ''' <summary>
    ''' The capture of an invoice paid in one exhibition (PUE) opens with the invoice with nothing paid and its whole balance
    ''' left, in the payment to stamp (TimbrarPagoOASIS, its payment dated now in the CFDI's date form) and in the hotel
    ''' flow's payment (GenerarPagoHotelGenerico).
    ''' </summary>
    <Fact>
    Public Sub StampingCaptureOfAnInvoicePaidInOneExhibitionOpensWithItsBalance()
        Dim Invoice As CLS_OperacionInfo = SavedInvoice("PUE")
        Dim Shown As CLS_Pago = Nothing
        Dim Documentos As New List(Of CLS_DoctoRelacionado)
        Dim Answers As xFEC840011Tests.ScreenAnswers = Nothing
        ' The capture is read, then closed without capturing.
        Answers = New xFEC840011Tests.ScreenAnswers(Sub(Dialog)
                                                        If Shown Is Nothing Then Shown = CType(Dialog, xFEC1120010).Pago
                                                        Documentos.AddRange(CType(GetType(xFEC1120010).GetField("Documentos", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), List(Of CLS_DoctoRelacionado)))
                                                        Answers.Known.Add(Dialog)
                                                        Dialog.DialogResult = DialogResult.Cancel
                                                    End Sub)
        Using Answers
            Assert.False(New CLS_RecepcionPagos().TimbrarPagoOASIS(New List(Of CLS_OperacionInfo) From {Invoice}, Nothing, 0))
            Assert.False(Payments().GenerarPagoHotelGenerico(New List(Of CLS_OperacionInfo) From {Invoice}, Nothing))
            Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
        End Using
        Assert.Equal(Today, Date.ParseExact(Shown.FechaPago, "yyyy-MM-dd'T'HH:mm:ss", Globalization.CultureInfo.InvariantCulture).Date)
        Assert.Equal({"0.00|116.00", "0.00|116.00"}, Documentos.Select(Function(d) Val(d.ImpPagado).ToString("0.00") & "|" & CDec(d.ImpSaldoInsoluto).ToString("0.00")))
    End Sub

    ''' <summary>
    ''' Under a configured CFD version for which a payment flow builds no receipt (3.2 in GenerarPago, 4.0 in the hotel
    ''' flow), the captured payment is refused with its reason and not saved.
    ''' </summary>
    <Fact>
    Public Sub PaymentOfAVersionThatBuildsNoReceiptIsRefusedUnsaved()
        Dim Invoice As CLS_OperacionInfo = SavedInvoice("PPD")
        ' The company's data, as the user types them in the company's screen: the hotel flow looks up its addendas by its RFC.
        Dim Companies As New CLS_CompaniaBAL()
        Companies.Save(If(Companies.GetCompaniaInfo(), New CLS_CompaniaInfo With {.Rfc = "EKU9003173C9", .RazonSocial = "ESCUELA KEMPER URGATE"}))
        If New CLS_SerieBAL().GetSeriesBySerie("PAG") Is Nothing Then FC210010Tests.OperationsSerie("PAG", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id)
        Dim Version = gGeneralConfig.CFDVersion
        Using Answers As New xFEC840011Tests.ScreenAnswers(Sub(Dialog) If TypeOf Dialog Is xFEC1120010 Then CType(xFoliosTests.Part(Dialog, "AceptarSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick())
            Try
                gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI32
                Assert.False(Payments().GenerarPago(New List(Of CLS_OperacionInfo) From {Invoice}, Nothing))
                gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI40
                Assert.False(Payments().GenerarPagoHotelGenerico(New List(Of CLS_OperacionInfo) From {Invoice}, Nothing))
            Finally
                gGeneralConfig.CFDVersion = Version
                ' The refused payments leave their wait forms shown: they are closed, so that they cover no later screen.
                Application.OpenForms.OfType(Of WaitForm1)().ToList().ForEach(Sub(f) f.Close())
            End Try
            Assert.True(Answers.Texts.Count = 2 AndAlso Answers.Texts(0).Contains("versión de CFD") AndAlso Answers.Texts(1).Contains("comprobante fiscal de pago"), String.Join("|", Answers.Texts))
        End Using
        Assert.Empty(New Complementos.CLS_RecepcionPagosBAL().GetDocumentsByUUID(Invoice.UUID))
    End Sub

    ''' <summary>The payments of a screen, with its wait form.</summary>
    Private Shared Function Payments() As CLS_RecepcionPagos
        Return New CLS_RecepcionPagos With {.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(CType(Nothing, Form), GetType(WaitForm1), False, False)}
    End Function

    ''' <summary>
    ''' An invoice of 116.00 paid by Metodo, saved in series RPAG to a new client with its accounting account, with its CxC
    ''' policy folio and its charge in the client's account.
    ''' </summary>
    Private Shared Function SavedInvoice(ByVal Metodo As String) As CLS_OperacionInfo
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("RPAG", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Dim Rfc As String = "RPG" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        Call New Client().Save(New CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente de pagos", .CveCtaContable = "1105-" & Rfc, .RegimenFiscalReceptor = "616"})
        Dim Id As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Serie.BookId, New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("RFC", Rfc), New CLS_FieldValues("RazonSocial", "Cliente de pagos"), New CLS_FieldValues("UUID", Guid.NewGuid().ToString().ToUpper()),
            New CLS_FieldValues("MetododePago", Metodo), New CLS_FieldValues("FormadePago", "03"), New CLS_FieldValues("Moneda", "MXN"), New CLS_FieldValues("Paridad", "1"),
            New CLS_FieldValues("TotalaPagar", "116"), New CLS_FieldValues("cxcFolioPoliza", "7")}, Nothing)
        LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(Serie.BookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("FolioNumber", CStr(Id))}, Nothing, Id)
        Call New CLS_PolizaBAL().Save({New CLS_PolizaInfo With {.CveCtaContable = "1105-" & Rfc, .NumReferencia = CStr(Id), .Cargo = 116D, .CveBusqueda1 = "FAC"}})
        GetSinfConnectionString()
        Return New CLS_OperacionBAL().GetOperacion(Serie, Id)
    End Function

End Class
