' Builds a payment complement for a set of invoices from one receiver: each invoice is checked,
' its previous balance is taken from earlier payment documents and the client's ledger, and a
' related-document entry is built for it. The entries and a payment header are shown in the
' xFEC1120010 dialog for the user to edit. On OK, a payment operation and its CFDI are created,
' the payment is saved and linked to both, and an accounting policy is generated. Any exception is
' shown in a message box, and the method then returns False.
Imports EntityComprobante = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports EntityComplemento = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports EntidadBAL = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_RecepcionPagosBAL
Imports EntityCFDI = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CFDI
Imports EntityCFDIBAL = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CFDI
Imports EntityCFDPagoBAL = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos.CLS_PagosBAL

Partial Public Class CLS_RecepcionPagos

    ''' <summary>
    ''' Returns True only when the dialog is accepted and every creation step succeeds; the caller
    ''' receives the new payment operation through OperacionPago.
    ''' </summary>
    Public Function GenerarPago_Aldevia(OperacionList As List(Of CLS_OperacionInfo),
                              ByRef OperacionPago As CLS_OperacionInfo,
                              Optional OmitirSplash As Boolean = False,
                              Optional IDP As Integer = 0) As Boolean
        ' Never assigned, so every path that does not reach Return True, such as a cancelled
        ' dialog or a caught exception, returns False.
        Dim Respuesta As Boolean
        Try

            SetProgramMessage("Verificando Configuración")
            ' Loaded only once and kept in the global; its CuentaPagoDefault later fills the
            ' ordering-account box.
            If (gGeneralConfig Is Nothing) Then
                gGeneralConfig = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
            End If

            SetProgramMessage("Generando pago(s)")

            ' The wait form covers validation only; it is closed just before the modal dialog and
            ' reopened after OK.
            If (Not SplashScreenManager1.IsSplashFormVisible) Then SplashScreenManager1.ShowWaitForm()
            SplashScreenManager1.SetWaitFormDescription("Generando pago(s)")
            Dim Frm As New xFEC1120010

            ' This Finally disposes the form on every exit, including Return True; exceptions
            ' still reach the outer Catch.
            Try
                Dim EntidadBC As New EntidadBAL
                Dim RFCReceptor As String
                If (OperacionList.Count > 0) Then

                    If (OperacionList.Contains(Nothing)) Then
                        Throw New Exception("No se puede generar un pago en una carta porte.")
                    End If

                    Dim _listDoctoRelacionado As New List(Of EntityComplemento.CLS_DoctoRelacionado)
                    Dim saldoInsoluto As Double = 0.0


                    ' The first invoice's RFC is the reference every invoice must match; the first
                    ' invoice also supplies the payment's form, currency and exchange rate.
                    RFCReceptor = OperacionList(0).Receptor.Rfc

                    Frm.Monedas = (New Business.CLS_CFDIMonedaBAL()).GetMonedas()

                    For Each Operacion As CLS_OperacionInfo In OperacionList
                        Dim _documentos As New List(Of EntityComplemento.CLS_DoctoRelacionado)
                        Dim _documento As New EntityComplemento.CLS_DoctoRelacionado

                        Dim secuencia As Integer = 0
                        Dim dSaldoPrevio As Double = 0.0
                        Dim dPrevioPagado As Double = 0.0

                        If Not (Operacion.TipoComprobante.TipoCfd = TypeCFD.CFDI33) Then
                            Throw New Exception("No se puede generar un pago a partir de un CFD 3.2, favor de hacer los pagos en su sistema de Origen")
                        End If

                        'Verificando que el Receptor de la factura corresponda con el del Cliente
                        If Not (Operacion.Receptor Is Nothing) AndAlso Not (Operacion.Receptor.Rfc = String.Empty) AndAlso (Operacion.Receptor.Rfc = RFCReceptor) Then
                        Else
                            Throw New Exception("El RFC del receptor de una factura no corresponde con el del cliente")
                        End If

                        If (String.IsNullOrEmpty(Operacion.cxcFolioPoliza)) Then
                            Throw New Exception(String.Format("El comprobante:'{0}' no cuenta con un folio de póliza el cual no es valido para generar un pago.", Operacion.Id))
                        End If

                        ' Earlier payment documents for the same UUID set the installment number
                        ' and amount; with two earlier documents the next installment is 3.
                        _documentos = EntidadBC.GetDocumentsByUUID(Operacion.UUID)
                        If (_documentos.Count > 0) Then

                            secuencia = _documentos.Count + 1
                            dSaldoPrevio = _documentos.Last().ImpSaldoInsoluto
                            ' This takes the smaller of the last paid amount and the last unpaid
                            ' balance: paid 500 with 300 unpaid gives 300.
                            dPrevioPagado = IIf(_documentos.Last().ImpPagado > _documentos.Last().ImpSaldoInsoluto, _documentos.Last().ImpSaldoInsoluto, _documentos.Last().ImpPagado)


                        End If

                        Dim oClientBAL As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client

                        Dim _cliente = oClientBAL.GetClient(RFCReceptor)
                        If (_cliente Is Nothing OrElse String.IsNullOrEmpty(_cliente.CveCtaContable)) Then
                            Throw New Exception(String.Format("El cliente:{0} no tiene configurado una cuenta contable", RFCReceptor))
                        End If

                        'Buscar y Actualizar ultimo pago de Poliza
                        dSaldoPrevio = Convert.ToDouble(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL(Operacion.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(_cliente.CveCtaContable, Operacion.FolioNumber))
                        ' The ledger balance read just above has replaced the value taken from the
                        ' last related document, so only the ledger figure reaches ImpSaldoAnt.
                        saldoInsoluto += IIf(dPrevioPagado > 0, dPrevioPagado, Operacion.TotalImporte)

                        ' Normalising here also changes the first invoice's currency, which the
                        ' comparison for TipoCambioDR relies on.
                        If (String.Compare((Operacion.Moneda), "MXP", True) = 0 OrElse String.IsNullOrEmpty(Operacion.Moneda)) Then
                            Operacion.Moneda = "MXN"
                        End If

                        Dim iDecimales As Integer = 2
                        ' The default of 2 is replaced by the decimals the dialog reports for this
                        ' currency, using the catalog loaded before the loop.
                        iDecimales = Frm.Decimales(Operacion.Moneda)

                        _documento.Id = 0
                        _documento.IdDocumento = Operacion.UUID
                        _documento.Serie = Operacion.FolioSerie
                        _documento.Folio = Operacion.FolioNumber
                        _documento.MonedaDR = Operacion.Moneda
                        ' An exchange rate is recorded only when this invoice's currency differs
                        ' from the first invoice's, which is the payment currency.
                        _documento.TipoCambioDR = IIf(OperacionList(0).Moneda <> Operacion.Moneda, Operacion.Paridad, String.Empty)
                        _documento.MetodoDePagoDR = Operacion.MetodoPago
                        ' With no earlier payments it is 1 for PPD invoices and empty for the
                        ' rest; otherwise it holds the sequence number.
                        _documento.NumParcialidad = IIf(secuencia = 0, IIf(Not Operacion.MetodoPago = "PPD", "", "1"), secuencia.ToString())
                        ' A zero ledger balance falls back to the invoice total: total 1160 with
                        ' balance 0 gives 1160, while balance 400 gives 400.
                        _documento.ImpSaldoAnt = Math.Round(IIf(dSaldoPrevio = 0, Operacion.TotalImporte, dSaldoPrevio), iDecimales)
                        ' PPD invoices are paid in full, so their unpaid balance becomes 0; other
                        ' methods pay "0.00" and keep the whole previous balance unpaid.
                        _documento.ImpPagado = IIf(Operacion.MetodoPago <> "PPD", "0.00", _documento.ImpSaldoAnt)

                        ' The subtraction is done in Decimal: a PPD balance of 400 leaves 0, and a
                        ' PUE balance of 1160 leaves 1160.
                        _documento.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(_documento.ImpSaldoAnt) - Convert.ToDecimal(_documento.ImpPagado), iDecimales)

                        _listDoctoRelacionado.Add(_documento)
                    Next

                    ' The header set next prefills the dialog; the user may change any field
                    ' before accepting.
                    Frm.SetDocuments(_listDoctoRelacionado)
                    Frm.Pago.Id = 0
                    ' The payment date is stored as text in day/month/year form.
                    Frm.Pago.FechaPago = Date.Now.ToString("dd/MM/yyyy")
                    Frm.Pago.FormaDePagoP = OperacionList(0).FormaPago
                    Frm.Pago.MonedaP = OperacionList(0).Moneda
                    ' The exchange rate is left empty for MXN and otherwise taken from the first
                    ' invoice.
                    Frm.Pago.TipoCambioP = IIf((OperacionList(0).Moneda = "MXN"), String.Empty, OperacionList(0).Paridad)
                    Frm.Pago.NumOperacion = String.Empty
                    Frm.Pago.RfcEmisorCtaOrd = String.Empty
                    Frm.Pago.CtaOrdenante = String.Empty
                    Frm.Pago.RfcEmisorCtaBen = String.Empty
                    Frm.Pago.TipoCadPago = String.Empty
                    Frm.Pago.CertPago = String.Empty
                    Frm.Pago.CadPago = String.Empty
                    Frm.Pago.SelloPago = String.Empty
                    Frm.Pago.RFC = RFCReceptor
                    Frm.txtRFC.Text = OperacionList(0).Receptor.RazonSocial
                    Frm.txtCuentaOrdenante.Text = If(Not IsDBNull(gGeneralConfig),
                                                                 gGeneralConfig.CuentaPagoDefault, String.Empty)

                    If (SplashScreenManager1.IsSplashFormVisible) Then SplashScreenManager1.CloseWaitForm()
                    ' Cancelling skips every creation step and leaves the method returning False.
                    If (Frm.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                        If (Not SplashScreenManager1.IsSplashFormVisible) Then SplashScreenManager1.ShowWaitForm()

                        Dim PagoList = New List(Of EntityComplemento.CLS_Pago)
                        PagoList.Add(Frm.Pago)

                        SplashScreenManager1.SetWaitFormDescription("Generando pago(s), Creando Operacion Pago. Espere un momento porfavor")
                        ' The payment operation takes the issuer's postal code and the receiver's
                        ' data from the first invoice.
                        OperacionPago = EntidadBC.CreateOperacionPago(
                                                OperacionList(0).ExpedidoEn.CodigoPostal, OperacionList(0).Receptor.Rfc,
                                                OperacionList(0).Receptor.RazonSocial, OperacionList(0).ResidenciaFiscal,
                                                OperacionList(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty,
                                                String.Empty, String.Empty)

                        SplashScreenManager1.SetWaitFormDescription("Generando pago(s), Creando CFDI Pago. Espere un momento porfavor")
                        ' The CFDI is built from the dialog's payment converted to CFD form; a
                        ' Nothing result stops the process before anything is saved.
                        Dim cfdiPagoCreado = EntidadBC.CreateCfdWithLorvavexLibrary2(OperacionPago, EntidadBC.ConvertPagotoCFDPago(PagoList), Nothing, Nothing)
                        If (cfdiPagoCreado Is Nothing) Then
                            Throw New Exception("No se pudo crear el CFDI del pago.")
                        End If

                        SplashScreenManager1.SetWaitFormDescription("Generando pago(s), Guardando pago. Espere un momento porfavor")

                        ' The payment is linked to the new operation before saving, and the saved
                        ' id is written back so UpdatePagoGen can reference it.
                        Frm.Pago.OperacionId = OperacionPago.Id
                        PagoList.Item(0).Id = EntidadBC.Save(PagoList)

                        Dim OperacionBC As New CLS_OperacionBAL
                        ' The operation's id and book are replaced with those of the operation the
                        ' CFDI creation produced, and this id is the one passed to UpdatePagoGen.
                        OperacionPago.Id = cfdiPagoCreado.OperationId
                        OperacionPago.BookId = cfdiPagoCreado.OperationBookId
                        OperacionBC.Save(OperacionPago)

                        ' The check always passes here, because a Nothing result already threw
                        ' above.
                        If (Not cfdiPagoCreado Is Nothing) Then
                            EntidadBC.UpdatePagoGen(PagoList.Item(0).Id, cfdiPagoCreado.Id, cfdiPagoCreado.ComprobanteBookId, OperacionPago.Id)
                        End If


                        SplashScreenManager1.SetWaitFormDescription("Generando pago(s), Generando Poliza. Espere un momento porfavor")

                        ' The policy folio is written back to the operation only when one is
                        ' returned.
                        OperacionPago.cxcFolioPoliza = EntidadBC.GenerarPolizaPago_Aldevia(Frm.Pago, False)

                        If Not String.IsNullOrEmpty(OperacionPago.cxcFolioPoliza) Then
                            OperacionBC.UpdateFolioPolizaCXC(OperacionPago, False)
                        End If

                        Return True
                    End If
                Else
                    Throw New Exception("No hay documentos que pagar")
                End If


            Finally
                If Frm IsNot Nothing Then
                    Frm.Dispose()
                    Frm = Nothing
                End If
            End Try
        Catch ex As Exception
            ' After the message the method falls through and returns False.
            MessageBox.Show(String.Format("No se puedo generar el pago. Error: {0}.", ex.Message))
        End Try
        Return Respuesta
    End Function

End Class
