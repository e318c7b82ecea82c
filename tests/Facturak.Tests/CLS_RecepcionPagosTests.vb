Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>The payment receipts (CLS_InvoicesPagos over the payment books of CLS_RecepcionPagosBAL), on the stand-in.</summary>
Public Class CLS_RecepcionPagosTests

    ''' <summary>F64: suppressing a stamped payment receipt by its comprobante takes its payment and paid documents out of the books.</summary>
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
    ''' F64: with automatic sending on, the payment receipt that the sales policy of the payments screen (xFEC540112) stamps for two
    ''' invoices is mailed, with its XML, to both invoices' addresses.
    ''' </summary>
    <Fact>
    Public Sub StampedReceiptIsMailedToTheInvoicesAddresses()
        Dim Rfc As String = "REP" & (Now.Ticks Mod 1000000).ToString("000000") & "AB1"
        Dim Issued = xFEC540011Tests.IssueTwo()
        Issued.ForEach(Sub(c) c.ReceptorRfc = Rfc)
        xFEC510010Tests.FromOperations(Issued)
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {
            .RFC = Rfc, .RazonSocial = "PAGOS", .CveCtaContable = "1105-" & Rfc, .RegimenFiscalReceptor = "601", .UsoCFDI = "CP01", .CodigoPostal = "64000"})
        For Each c In Issued
            Functions.UpdateinBook(c.OperationBookId, New List(Of CLS_FieldValues) From {New CLS_FieldValues("FolioNumber", c.FolioNumber), New CLS_FieldValues("UUID", c.UUID), New CLS_FieldValues("cxcFolioPoliza", "7"),
                                                                                         New CLS_FieldValues("MetododePago", "PPD"), New CLS_FieldValues("FormadePago", "03")}, Nothing, c.OperationId)
            Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL().Save({New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_PolizaInfo With {
                .CveCtaContable = "1105-" & Rfc, .NumReferencia = c.FolioNumber, .Cargo = c.Total, .CveBusqueda1 = "FAC"}})
        Next
        For Each Variable In {("CXCHoraAfec", Today.Year), ("CXCSegAfec", Today.Month)}
            Functions.InsertinBook("iProjectVariables", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ModuleId", "BDBan.Operacion"), New CLS_FieldValues("Name", Variable.Item1),
                                                                                         New CLS_FieldValues("NumeroValue", Variable.Item2)}, Nothing)
        Next
        FC210010Tests.OperationsSerie("PAG", New CLS_TipoComprobanteBAL().GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id)
        ' The payment dialog gets the bank account.
        Dim Fill = Sub(Box As Form)
                       If TypeOf Box IsNot xFEC1120010 Then Return
                       xFoliosTests.Part(Box, "TxtCuentaMasterPago").Text = "1102-001"
                       CType(xFoliosTests.Part(Box, "AceptarSimpleButton"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                   End Sub
        Using Answers As New xFEC840011Tests.ScreenAnswers(Fill), Screen As Form = FacturakStart.OpenScreen("xFEC540112")
            Screen.Show()
            CType(xFoliosTests.Part(Screen, "SimpleButton1"), Button).PerformClick()
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "GridControl1"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Selection = CType(Screen.GetType().GetField("mCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            For Each c In Issued
                Selection.SelectRow(Listed.Rows.IndexOf(Listed.Rows.Cast(Of DataRow)().Single(Function(r) r("UUID").ToString() = c.UUID)), True)
            Next
            gGeneralConfig.CxCContabilizaAutomatica = True
            gGeneralConfig.SeEnviaAlGenerar = True
            Try
                xFEC500010Tests.WithStamping(Sub() CType(xFoliosTests.Part(Screen, "RibbonControl"), DevExpress.XtraBars.Ribbon.RibbonControl).Items.Cast(Of DevExpress.XtraBars.BarItem)().Single(Function(i) i.Caption = "Póliza de venta").PerformClick())
            Finally
                gGeneralConfig.CxCContabilizaAutomatica = False
                gGeneralConfig.SeEnviaAlGenerar = False
            End Try
        End Using
        Dim Receipt = New CLS_ComprobanteBAL().GetComprobantesEmitidosTable(Now.Year, Now.Month).Select(String.Format("FolioSeries = 'PAG' AND ReceptorRFC = '{0}'", Rfc)).Single()
        ' The receipt is suppressed, so that its payment stays out of the prepayments' payments, which share its operation numbers.
        Call New CLS_InvoicesPagos().SuprimirPago(CStr(Receipt("id")), False, Today)
        For Each c In Issued
            Assert.Contains(xFEP150010Tests.MailTo(c.Email), Function(m) m.Contains(String.Format("filename={0}{1}.xml", Receipt("FolioSeries"), Receipt("FolioNumber"))))
        Next
    End Sub

End Class
