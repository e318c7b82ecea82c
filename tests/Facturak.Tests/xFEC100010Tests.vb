Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer

''' <summary>The received-invoice window configuration (xFEC100010) and the duplicated payment receipts (xFEC1000110).</summary>
Public Class xFEC100010Tests

    ''' <summary>Saving the chosen report kind stores it as the screen's search method, which the screen shows when opened again.</summary>
    <Fact>
    Public Sub ChosenReportKindIsSavedAndShownAgain()
        ' The start runs only for its login and is disposed at once; the screens below are built
        ' directly with New.
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Using Screen As New xFEC100010, Answers As New xFoliosTests.Answers
            Screen.Show()
            ' The components that the installation lists for the window, each a check box.
            Assert.Equal(5, CType(xFoliosTests.Part(Screen, "GroupControl1"), Control).Controls.OfType(Of DevExpress.XtraEditors.CheckEdit)().Count())
            ' Index 1 selects the report kind that is saved under the description checked below.
            xFoliosTests.Part(Screen, "rgTipo").SelectedIndex = 1
            xFoliosTests.Part(Screen, "btnGuardar").PerformClick()
            Application.DoEvents()
            Assert.Contains("Se actualizó el formulario de Configurar.", Answers.Texts)
        End Using
        ' The saved record is read back by the screen's name. Componente holds the chosen index as
        ' text, so index 1 becomes "1".
        Dim Saved As CLS_Configurar_Formulario_Info = New CLS_Configurar_Formulario_BAL().MetodoBusquedaActualInfo("xFEC100010")
        Assert.Equal("1", Saved.Componente)
        Assert.Equal("Incluir Complementos de Pago", Saved.Descripcion)
        ' A new instance must load the stored method, so its radio group starts at index 1 without
        ' the user choosing it.
        Using Screen As New xFEC100010
            Screen.Show()
            Assert.Equal(1, xFoliosTests.Part(Screen, "rgTipo").SelectedIndex)
        End Using
    End Sub

    ''' <summary>A stamped payment receipt of a payment made today is listed to be issued again, under the grid's columns.</summary>
    <Fact>
    Public Sub PaymentReceiptOfTodayIsListedToBeIssuedAgain()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        ' Default document types are ensured first, so that the lookup of "PAGOS" with Single
        ' finds exactly one type.
        Tipos.VerifyDefaultCFDTypes()
        Dim Tipo As CLS_TipoComprobanteInfo = Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS")
        Call New CLS_SerieBAL().Save(New CLS_SerieInfo With {.Serie = "PDUP", .OperationType = Tipo.Id, .Active = True, .FirstFolio = 1, .LastFolio = 100, .NextFolio = 1}, True)
        ' The receipt needs only a minimal payment XML. Save has to fill Id and ComprobanteBookId,
        ' because the link and the row assertion below read both.
        Dim Receipt As New CLS_ComprobanteInfo With {.FolioSeries = "PDUP", .FolioNumber = "7", .UUID = Guid.NewGuid().ToString().ToUpperInvariant(), .Version = "4.0", .OperationType = Tipo.Id,
                                                     .CFDXML = "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" TipoDeComprobante=""P"" Total=""0""/>", .InvoiceDate = Today,
                                                     .ReceptorRfc = "XAXX010101000", .ReceptorName = "Cliente"}
        Dim Comprobantes As New CLS_ComprobanteBAL
        ' The book for the current year is created before saving, because the receipt is dated
        ' today.
        Comprobantes.CreateComprobanteBook(Today.Year)
        Comprobantes.Save(Receipt)
        Dim Payments As New Complementos.CLS_RecepcionPagosBAL
        Dim Payment As New EntityObjects.Complementos.CLS_Pago With {.FechaPago = Today.ToString("yyyy-MM-dd") & "T10:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .RFC = "XAXX010101000", .Version = "2.0"}
        Payment.Documentos.Add(New EntityObjects.Complementos.CLS_DoctoRelacionado With {.IdDocumento = Guid.NewGuid().ToString(), .Serie = "A", .Folio = "5", .MonedaDR = "MXN",
                                                                                      .NumParcialidad = "1", .ImpSaldoAnt = "116.00", .ImpPagado = "116.00", .ImpSaldoInsoluto = "0.00"})
        ' Save returns the payment's id, and UpdatePagoGen ties it to the receipt's Id and book.
        ' That link lets the duplicates screen list the receipt.
        Payments.UpdatePagoGen(Payments.Save(New List(Of EntityObjects.Complementos.CLS_Pago) From {Payment}), Receipt.Id, Receipt.ComprobanteBookId, 0)

        Using Screen As New xFEC1000110, Answers As New xFoliosTests.Answers
            Screen.Show()
            xFoliosTests.Part(Screen, "efecRefrescaBoton").PerformClick()
            Application.DoEvents()
            ' Joining the message texts makes a failure show any message the refresh raised; the
            ' empty string means none was raised.
            Assert.Equal("", String.Join("|", Answers.Texts))
            Dim Row As DataRow = CType(xFoliosTests.Part(Screen, "grdComprobantes").DataSource, DataTable).Select(String.Format("UUID = '{0}'", Receipt.UUID)).Single()
            ' Every value is compared as trimmed text because the grid's columns may pad or type
            ' them differently. Duplicar False means the receipt has not been issued again yet.
            Assert.Equal({"PDUP", "7", CStr(Receipt.Id), CStr(Receipt.ComprobanteBookId), "False"}, {Row("Serie"), Row("Folio"), Row("Identificador"), Row("BookId"), Row("Duplicar")}.Select(Function(v) CStr(v).Trim()).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' The stamped receipts of two invoices' payments, issued from two places, issued again together from the list: each is a
    ''' new payment CFDI that substitutes it (relation 04), issued from the place of its own invoice.
    ''' </summary>
    <Fact>
    Public Sub ReceiptIssuedAgainSubstitutesTheListedOne()
        FacturakStart.Start({"-l:admin", "-p:admin", "-opcion:0"}).Dispose()
        Dim Tipos As New CLS_TipoComprobanteBAL
        Tipos.VerifyDefaultCFDTypes()
        Dim Facturas As CLS_SerieInfo = FC210010Tests.OperationsSerie("RDUP", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "FACTURAS").Id)
        ' The payments series PAG, as the user keeps it: the month lists' payment lookups name its book.
        Dim Pagos As CLS_SerieInfo = If(New CLS_SerieBAL().GetSeriesBySerie("PAG"), FC210010Tests.OperationsSerie("PAG", Tipos.GetTiposComprobante().Single(Function(t) t.Descripcion = "PAGOS").Id))
        ' The first place equals the receiver's postal code and the second differs from it, so the
        ' assertions can tell that each reissue takes its own invoice's place.
        Dim Lugares As String() = {"42501", "64000"}
        xFEC500010Tests.WithStamping(
            Sub()
                Dim Receipts As New List(Of CLS_ComprobanteInfo), PaymentIds As New List(Of Integer)
                Dim Payments As New Complementos.CLS_RecepcionPagosBAL
                For Each Lugar In Lugares
                    ' Each invoice has one line of 1 × 100 with IVA 16, which gives the 116.00
                    ' that its payment below settles in full. InsertinBook returns the new folio.
                    Dim Folio As Integer = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Facturas.BookId, New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                        New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RFC", "XAXX010101000"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("RazonSocial", "PUBLICO EN GENERAL"),
                        New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("CodigoPostal", "42501"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("ExpCodigoPostal", Lugar), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("IsGenerated", 0),
                        New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("FormadePago", "01"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("MetododePago", "PPD")},
                        New List(Of List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues)) From {New List(Of LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues) From {
                            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Cantidad", 1), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("ValorUnitario", 100),
                            New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("Descripcion", "Servicio"), New LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues("IVA", 16)}})
                    Dim Operaciones As New CLS_OperacionBAL
                    Dim Factura As CLS_ComprobanteInfo = Operaciones.CreateCfdWithLorvavexLibrary2(Operaciones.GetOperacion(Facturas, Folio))
                    ' The invoice's payment, stamped as its payment receipt.
                    Dim Payment As New EntityObjects.Complementos.CLS_Pago With {.FechaPago = Today.ToString("yyyy-MM-dd") & "T10:00:00", .FormaDePagoP = "03", .MonedaP = "MXN", .Monto = "116.00", .RFC = "XAXX010101000", .Version = "2.0"}
                    ' The related document is this invoice's UUID with a previous balance of
                    ' 116.00, all of it paid, leaving 0.00.
                    Payment.Documentos.Add(New EntityObjects.Complementos.CLS_DoctoRelacionado With {.IdDocumento = Factura.UUID, .Serie = "RDUP", .Folio = Factura.FolioNumber, .MonedaDR = "MXN",
                                                                                                  .NumParcialidad = "1", .ImpSaldoAnt = "116.00", .ImpPagado = "116.00", .ImpSaldoInsoluto = "0.00"})
                    ' The payment operation is created with the loop's place as its first
                    ' argument, so the original receipt is issued from that place.
                    Dim Pago As CLS_OperacionInfo = Payments.CreateOperacionPago(Lugar, "XAXX010101000", "PUBLICO EN GENERAL", "", "", "", "", Pagos, "", "616", "42501")
                    Receipts.Add(Payments.CreateCfdWithLorvavexLibrary2(Pago, Payments.ConvertPagotoCFDPago40(New List(Of EntityObjects.Complementos.CLS_Pago) From {Payment}), Nothing))
                    PaymentIds.Add(Payments.Save(New List(Of EntityObjects.Complementos.CLS_Pago) From {Payment}))
                    ' Each payment is saved after its receipt is created, then linked to that
                    ' receipt's Id and book and to the payment operation's Id.
                    Payments.UpdatePagoGen(PaymentIds.Last(), Receipts.Last().Id, Receipts.Last().ComprobanteBookId, Pago.Id)
                Next

                Using Screen As New xFEC1000110, Answers As New xFoliosTests.Answers
                    Screen.Show()
                    xFoliosTests.Part(Screen, "efecRefrescaBoton").PerformClick()
                    Dim Listed = CType(xFoliosTests.Part(Screen, "grdComprobantes").DataSource, DataTable)
                    ' Rows are gathered in the order of Receipts, so index i in the loop below
                    ' pairs each row with Receipts(i) and Lugares(i).
                    Dim Rows As DataRow() = Receipts.Select(Function(r) Listed.Select(String.Format("UUID = '{0}'", r.UUID)).Single()).ToArray()
                    ' The private check-mark selection is read by reflection so that rows can be
                    ' ticked as a user would tick them.
                    Dim Selection = CType(Screen.GetType().GetField("mGridCheckMarks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Screen), LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection)
                    For Each Row In Rows
                        Assert.False(CBool(Row("Duplicar")), String.Join("|", Answers.Texts))
                        Selection.SelectRow(Listed.Rows.IndexOf(Row), True)
                    Next
                    ' Marking updates the same DataRow objects in place. Duplicar turns True and
                    ' the UUID column takes the new receipt's UUID, which is why the old and new
                    ' UUIDs are compared below.
                    xFoliosTests.Part(Screen, "btnMarcarComprobantes").PerformClick()
                    For i As Integer = 0 To Rows.Length - 1
                        Assert.True(CBool(Rows(i)("Duplicar")), String.Join("|", Answers.Texts))
                        Assert.NotEqual(Receipts(i).UUID, CStr(Rows(i)("UUID")))
                        Dim Xml As String = New CLS_ComprobanteBAL().GetComprobante(CStr(Rows(i)("UUID"))).CFDXML
                        Assert.Contains("TipoRelacion=""04""", Xml)
                        ' The new CFDI must name the listed receipt's UUID as its related CFDI, on
                        ' top of the relation type checked above.
                        Assert.Contains(String.Format("<cfdi:CfdiRelacionado UUID=""{0}""", Receipts(i).UUID), Xml)
                        Assert.Contains(String.Format("LugarExpedicion=""{0}""", Lugares(i)), Xml)
                    Next
                End Using
                ' The payments are suppressed afterwards, so that they stay out of the prepayments' payments, which share their operation numbers.
                PaymentIds.ForEach(Sub(Id) Payments.SuprimirPago(Id, False))
            End Sub)
    End Sub

End Class
