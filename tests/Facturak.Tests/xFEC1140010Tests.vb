Imports System.Reflection
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

''' <summary>The prepayments to issue (xFEC1140010) on the database stand-in.</summary>
Public Class xFEC1140010Tests

    ''' <summary>An operation's prepayment is listed to issue with its total, and deleting it takes it and its payments out.</summary>
    <Fact>
    Public Sub DeletedPrepaymentLeavesTheListWithItsPayments()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        ' PREP is saved without an operation type, with folios 1 to 50.
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "PREP", .Active = True, .FirstFolio = 1, .LastFolio = 50, .NextFolio = 1}, True)
        ' The series is read back to obtain its BookId, which the operation insert and later
        ' lookups use.
        Dim Serie As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie("PREP")
        ' The operation starts with IsGenerated "0", the pending state in which it is listed to
        ' issue.
        Dim OperationId As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InsertinBook(Serie.BookId, New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RFC", "XAXX010101000"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RazonSocial", "Público en general"),
            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("IsGenerated", "0")}, Nothing)
        ' The payment books are verified before the DAO writes the prepayment record into them.
        Complementos.CLS_RecepcionPagosBAL.VerificaLibrosDePago()
        ' Insert returns the prepayment's id. The payment saved next points to that id through
        ' OperacionId.
        Dim PrepaymentId As Integer = New DataLayer.Complementos.CLS_RecepcionPagosDAO().Insert(New CLS_RecepcionPagosInfo With {.Version = "2.0", .OperacionId = OperationId, .OperacionBookId = Serie.BookId})
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        ' Monto is given as the text "250.00". The list is expected to show it as the decimal 250
        ' in TotalDelPago.
        Payments.Save(New List(Of CLS_Pago) From {New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "01", .MonedaP = "MXN", .Monto = "250.00",
                                                                     .RFC = "XAXX010101000", .OperacionId = PrepaymentId}})
        Using Answers As New xFoliosTests.Answers, Screen As Form = FacturakStart.OpenScreen("xFEC1140010")
            Screen.Show()
            Application.DoEvents()
            Dim Grid = CType(xFoliosTests.Part(Screen, "grcMain"), DevExpress.XtraGrid.GridControl)
            Dim Listed As DataTable = CType(Grid.DataSource, DataTable)
            ' The filter uses both OperationId and the series, so Single fails if the prepayment
            ' is missing or listed twice.
            Dim Row As DataRow = Listed.Select(String.Format("OperationId = {0} AND ComprobanteSerie = 'PREP'", OperationId)).Single()
            Assert.Equal(250D, CDec(Row("TotalDelPago")))
            ' _GridSelection is a private instance field, so reflection is needed to tick the row.
            Dim Selection = CType(Screen.GetType().GetField("_GridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
            CType(xFoliosTests.Part(Screen, "btnDeletePOSInvoice"), DevExpress.XtraBars.BarItem).PerformClick()
            ' Grid.DataSource is read again rather than reusing Listed. The check therefore sees
            ' whatever table the grid holds after the delete.
            Application.DoEvents()
            Assert.Empty(CType(Grid.DataSource, DataTable).Select(String.Format("OperationId = {0} AND ComprobanteSerie = 'PREP'", OperationId)))
        End Using
        ' This runs after the screen is disposed. No payment may remain for this book and
        ' operation.
        Assert.Empty(Payments.GetComplementoByPrepago(Serie.BookId, OperationId))
    End Sub

    ''' <summary>The ticked prepayment is generated as the payment CFDI of its operation's series, stamped by the PAC; the operation is generated with its UUID, the series' folio consumed, the payment linked to the comprobante and posted, and the receipt mailed to the customer; the duplicate receipts' screen lists it and stamps its charge note.</summary>
    <Fact>
    Public Sub GeneratedPrepaymentIsStampedAsItsPaymentReceipt()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        ' PREG is a PAGOS series, and the prepayment's operation lives in its book.
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PREG", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id)
        Dim Rfc As String = "PRE" & Guid.NewGuid().ToString("N").Substring(0, 9).ToUpper()
        ' The client's account "1105-" plus the RFC is the one whose single poliza credit is
        ' checked after generation.
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.Client().Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_ClientInfo With {.RFC = Rfc, .RazonSocial = "Cliente prepago", .CveCtaContable = "1105-" & Rfc})
        ' Given is declared As Object, so both text and integer values can be passed through the
        ' same shorthand.
        Dim Value = Function(Name As String, Given As Object) New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues(Name, Given)
        ' The header carries the generic RFC, but its Email is built from this run's RFC, which is
        ' where MailTo looks for the mail. The last argument is the list of detail rows: here one
        ' row with Cantidad 1.
        Dim OperationId As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InsertinBook(Serie.BookId, {Value("RFC", "XAXX010101000"), Value("RazonSocial", "PUBLICO EN GENERAL"),
            Value("CodigoPostal", "42501"), Value("Email", Rfc.ToLower() & "@example.com"), Value("IsGenerated", 0)}.ToList(), New List(Of List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues)) From {{Value("Cantidad", 1), Value("Descripcion", "Pago")}.ToList()})
        Complementos.CLS_RecepcionPagosBAL.VerificaLibrosDePago()
        Dim PrepaymentId As Integer = New DataLayer.Complementos.CLS_RecepcionPagosDAO().Insert(New CLS_RecepcionPagosInfo With {.Version = "2.0", .OperacionId = OperationId, .OperacionBookId = Serie.BookId})
        ' The payments series PAG, whose book the payment lookups of the month lists name, as the user keeps it beside this one.
        Dim Pagos As CLS_SerieInfo = If(New CLS_SerieBAL().GetSeriesBySerie("PAG"), FC210010Tests.OperationsSerie("PAG", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id))
        Dim Facturas As CLS_SerieInfo = FC210010Tests.OperationsSerie("PREF", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        Call New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ProductoBAL().SaveToFillCatalog({New With {.Clave = "HOSPEDAJE", .Descripcion = "Hospedaje"}})
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        Dim PaymentId As Integer
        ' gSystemConfig is shared program state. Its setting is kept here and restored in Finally,
        ' so later tests see it unchanged even if an assertion fails.
        Dim Mailing As Boolean = gSystemConfig.AutomaticSendToMailPagos
        gSystemConfig.AutomaticSendToMailPagos = True
        Try
            xFEC500010Tests.WithStamping(Sub()
                ' The payment settles an invoice stamped from the pre-invoices' screen.
                Dim Factura As CLS_ComprobanteInfo = Nothing
                xFEC501010Tests.WithSerieOfUser("PREF", Sub()
                                                            Dim Folio As Integer = xFEC500210Tests.PreInvoice(Facturas, "")
                                                            Assert.Contains("CFDs generados correctamente", xFEC500210Tests.Generate(Function() FacturakStart.OpenScreen("xFEC500210"), "PREF", Folio))
                                                            ' The invoice is found through the UUID held by its
                                                            ' operation, that is, PREF at the folio the
                                                            ' pre-invoice received.
                                                            Factura = New CLS_ComprobanteBAL().GetComprobante(New CLS_OperacionBAL().GetOperacion(Facturas, Folio).UUID)
                                                        End Sub)
                ' A payment of the invoice that the complement stamped first, its operation's number, kept in the same column as the prepayment's, the prepayment's.
                Dim Stamped As New CLS_Pago With {.FechaPago = "2026-03-09T09:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "40.00", .RFC = Rfc, .CuentaPago = "1102-001"}
                Stamped.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = Factura.UUID, .Serie = Factura.FolioSeries, .Folio = Factura.FolioNumber, .MonedaDR = "MXN", .NumParcialidad = "1",
                                                                      .ImpSaldoAnt = "150.80", .ImpPagado = "40.00", .ImpSaldoInsoluto = "110.80"})
                ' The receipt for that payment is made under the PAG series and stamped here,
                ' outside the screen.
                Dim Receipt As CLS_ComprobanteInfo = Payments.CreateCfdWithLorvavexLibrary2(Payments.CreateOperacionPago("42501", Rfc, "Cliente prepago", "", "", "", "", Pagos, "", "616", "42501"),
                                                                                           Payments.ConvertPagotoCFDPago(New List(Of CLS_Pago) From {Stamped}), Nothing)
                Dim StampedId As Integer = Payments.Save(New List(Of CLS_Pago) From {Stamped})
                ' After saving, the stamped payment is tied to its receipt's id and book, and to
                ' the prepayment id.
                Payments.UpdatePagoGen(StampedId, Receipt.Id, Receipt.ComprobanteBookId, PrepaymentId)
                ' The prepayment's own payment covers the full 150.80, so its new balance is
                ' 150.80 - 150.80 = 0.00.
                Dim Pago As New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "150.80", .RFC = Rfc, .CuentaPago = "1102-001", .OperacionId = PrepaymentId}
                Pago.Documentos.Add(New CLS_DoctoRelacionado With {.IdDocumento = Factura.UUID, .Serie = Factura.FolioSeries, .Folio = Factura.FolioNumber, .MonedaDR = "MXN", .NumParcialidad = "1",
                                                                   .ImpSaldoAnt = "150.80", .ImpPagado = "150.80", .ImpSaldoInsoluto = "0.00"})
                PaymentId = Payments.Save(New List(Of CLS_Pago) From {Pago})
                ' Generating the ticked prepayment must produce exactly one message.
                Dim Shown As List(Of String) = GenerateChecked("PREG", OperationId)
                Assert.True(Shown.Count = 1, String.Join("|", Shown))
                Dim Comprobante As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante("PREG", OperationId)
                Assert.Contains(String.Format("UUID=""{0}""", Comprobante.UUID), Comprobante.CFDXML)
                Assert.Contains("<pago10:Pagos ", Comprobante.CFDXML)
                ' Only the 150.80 payment may appear in the receipt, even though the 40.00 payment
                ' is also tied to the prepayment id.
                Assert.DoesNotContain("Monto=""40.00""", Comprobante.CFDXML)
                Dim Operacion As CLS_OperacionInfo = New CLS_OperacionBAL().GetOperacion(Serie, OperationId)
                Assert.True(Operacion.IsGenerated)
                Assert.Equal(Comprobante.UUID, Operacion.UUID)
                ' Serie was read before generation, so its NextFolio is the old value. For
                ' example, a NextFolio of 1 must now read 2.
                Assert.Equal(Serie.NextFolio + 1, New CLS_SerieBAL().GetSerie(Serie.Id).NextFolio)
                ' Each comprobante must map back to its own payment: the generated one to
                ' PaymentId, the earlier receipt to StampedId.
                Assert.Equal(PaymentId, CInt(Payments.GetComplementoByNumDocP(Comprobante.Id, Comprobante.ComprobanteBookId)))
                Assert.Equal(StampedId, CInt(Payments.GetComplementoByNumDocP(Receipt.Id, Receipt.ComprobanteBookId)))
                ' Single also requires exactly one poliza row on the client's account. Its credit
                ' must be the 150.80 of the generated payment.
                Assert.Equal(150.8D, CDec(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_BookDataset("ePoliza", String.Format("CveCtaContable = '1105-{0}'", Rfc)).HeaderTable.Rows.Cast(Of DataRow)().Single()("Credito")))
                Assert.Single(xFEP150010Tests.MailTo(Rfc.ToLower() & "@example.com"))
                ' The duplicate payment receipts (xFEC1000110) list the stamped receipt of the payment's date, still valid at the SAT.
                Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC1000110")
                    Screen.Show()
                    ' In Visual Basic the date literal is month/day/year. Both ends of the range
                    ' fall on the day given in the payments' FechaPago.
                    CType(xFoliosTests.Part(Screen, "dtpFechaInicio"), DevExpress.XtraEditors.DateEdit).EditValue = #3/9/2026#
                    CType(xFoliosTests.Part(Screen, "dtpFechaFin"), DevExpress.XtraEditors.DateEdit).EditValue = #3/9/2026#
                    ' efecRefrescaBoton is a plain WinForms Button, not a DevExpress one, so it is
                    ' cast to Button.
                    CType(xFoliosTests.Part(Screen, "efecRefrescaBoton"), Button).PerformClick()
                    Assert.True(Answers.Texts.Count = 0, String.Join("|", Answers.Texts))
                    Dim Receipts = CType(CType(xFoliosTests.Part(Screen, "grdComprobantes"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    Dim Row As DataRow = Receipts.Select(String.Format("UUID = '{0}'", Comprobante.UUID)).Single()
                    ' The receipt is listed unmarked before anything is duplicated.
                    Assert.False(CBool(Row("Duplicar")))
                    ' Duplicar stamps the charge note of the checked receipt, which takes the receipt's place in the list.
                    CType(Screen.GetType().GetField("mGridCheckMarks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection).SelectRow(Receipts.Rows.IndexOf(Row), True)
                    CType(xFoliosTests.Part(Screen, "btnMarcarComprobantes"), DevExpress.XtraBars.BarItem).PerformClick()
                    ' Row is the DataRow taken before the click, and it is read again here. The
                    ' check passes only if the screen updated that same row in place.
                    Assert.True(CBool(Row("Duplicar")), String.Join("|", Answers.Texts))
                    Assert.Contains(String.Format("UUID=""{0}""", Row("UUID")), New CLS_ComprobanteBAL().GetComprobante(CStr(Row("UUID"))).CFDXML)
                End Using
            End Sub)
        Finally
            ' This restores the mailing setting saved earlier.
            gSystemConfig.AutomaticSendToMailPagos = Mailing
        End Try
    End Sub

    ''' <summary>A ticked prepayment whose payment pays no document is refused before its receipt is made: no CFDI is stamped, its operation stays pending and its payment stays to issue.</summary>
    <Fact>
    Public Sub PrepaymentWithoutDocumentsIsNotGenerated()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Serie As CLS_SerieInfo = FC210010Tests.OperationsSerie("PRES", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id)
        Dim Value = Function(Name As String, Given As Object) New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues(Name, Given)
        ' This operation has no Email. Its prepayment's payment, saved below, has no Documentos.
        Dim OperationId As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InsertinBook(Serie.BookId, {Value("RFC", "XAXX010101000"), Value("RazonSocial", "PUBLICO EN GENERAL"),
            Value("CodigoPostal", "42501"), Value("IsGenerated", 0)}.ToList(), New List(Of List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues)) From {{Value("Cantidad", 1), Value("Descripcion", "Pago")}.ToList()})
        Complementos.CLS_RecepcionPagosBAL.VerificaLibrosDePago()
        Dim PrepaymentId As Integer = New DataLayer.Complementos.CLS_RecepcionPagosDAO().Insert(New CLS_RecepcionPagosInfo With {.Version = "2.0", .OperacionId = OperationId, .OperacionBookId = Serie.BookId})
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        ' The 80.00 payment is tied to the prepayment but pays no document. That is the case
        ' generation must refuse.
        Payments.Save(New List(Of CLS_Pago) From {New CLS_Pago With {.FechaPago = "2026-03-09T10:00:00", .FormaDePagoP = "01", .MonedaP = "MXN", .Monto = "80.00",
                                                                     .RFC = "XAXX010101000", .OperacionId = PrepaymentId}})
        xFEC500010Tests.WithStamping(Sub()
                                         Dim Shown As List(Of String) = GenerateChecked("PRES", OperationId)
                                         ' Last is checked rather than Single, so earlier messages
                                         ' are allowed before the refusal.
                                         Assert.True(Shown.Last().Contains("no tiene pagos o documentos relacionados"), String.Join("|", Shown))
                                     End Sub)
        ' No comprobante may exist for PRES at the operation's folio.
        Assert.Null(New CLS_ComprobanteBAL().GetComprobante("PRES", OperationId))
        Assert.False(New CLS_OperacionBAL().GetOperacion(Serie, OperationId).IsGenerated)
        ' The payment must still be listed for the prepayment: exactly one.
        Assert.Single(Payments.GetComplementoByPrepago(Serie.BookId, OperationId))
    End Sub

    ''' <summary>"Generar" of the screen on the operation OperationId of the series Serie, checked in its list; the messages shown.</summary>
    Private Shared Function GenerateChecked(ByVal Serie As String, ByVal OperationId As Integer) As List(Of String)
        ' Answers is declared first, so it is disposed after the screen.
        Using Answers As New xFEC840011Tests.ScreenAnswers(), Screen As Form = FacturakStart.OpenScreen("xFEC1140010")
            Screen.Show()
            Application.DoEvents()
            Dim Listed = CType(CType(xFoliosTests.Part(Screen, "grcMain"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Dim Selection = CType(Screen.GetType().GetField("_GridSelection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
            ' The series is quoted in the filter because it is text, while OperationId is compared
            ' as a number.
            Selection.SelectRow(Listed.Rows.IndexOf(Listed.Select(String.Format("OperationId = {0} AND ComprobanteSerie = '{1}'", OperationId, Serie)).Single()), True)
            CType(xFoliosTests.Part(Screen, "btnGeneratePOSInvoice"), DevExpress.XtraBars.BarItem).PerformClick()
            ' ToList copies the texts into a new list before Using disposes Answers. The returned
            ' messages therefore outlive the collector.
            Return Answers.Texts.ToList()
        End Using
    End Function

End Class
