' Builds a fiscal payment voucher for one or more income invoices that share one receptor RFC.
' Each invoice is validated, and its earlier payments, ledger balance, installment number and tip
' amounts are turned into related-document records, which are loaded into the xFEC1120110 dialog.
' If the user confirms, it saves a payment operation and builds the voucher with the converter for
' the configured CFD version. It then saves the payment and links it to the voucher, marks the
' operation generated, optionally posts the cxc accounting policy and emails the receptors. The
' shared gGeneralConfig is loaded on first use, and its CFDVersion decides the exchange-rate
' defaults and which converter runs.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.Comprobantes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.Soporte
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Soporte
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.Databases
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Comprobantes
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Comprobantes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.Databases
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CFDI.v3._3

Partial Public Class CLS_RecepcionPagos



    ''' <summary>
    ''' OperacionList must be non-empty and free of Nothing entries. OperacionPago receives the
    ''' payment operation created after confirmation. SeEnviaAlGenerar turns on the automatic email.
    ''' The result is True only when the dialog is confirmed and every later step completes;
    ''' cancelling or any exception returns False.
    ''' </summary>
    Public Function GenerarPagoHotelGenerico(OperacionList As List(Of CLS_OperacionInfo), ByRef OperacionPago As CLS_OperacionInfo, Optional OmitirSplash As Boolean = False, Optional IDP As Integer = 0, Optional SeEnviaAlGenerar As Boolean = False) As Boolean
        Dim CorrectStatus As Boolean = False
        Try
            SetProgramMessage("Obteniendo configuración general de eFacturas desde la Base de Datos.")
            ' Loaded once and then reused, since CFDVersion, CuentasPropinas and the accounting
            ' mode are all read from it further down.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
            End If

            SetProgramMessage("Iniciando captura de pago.")
            ' An already visible wait form is reused rather than opened a second time.
            If Not SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.ShowWaitForm()
            End If
            SplashScreenManager1.SetWaitFormDescription("Iniciando captura de pago.")

            ' Created outside the inner Try so the Finally can dispose it on every exit path,
            ' including exceptions thrown during validation.
            Dim FormFEC1120110 As New xFEC1120110

            Try
                Dim v_CLS_RecepcionPagosBAL As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL

                'validamos las operaciones que se van a pagar
                If OperacionList.Count > 0 Then
                    ' Rejecting Nothing here keeps the loop below from failing on a property
                    ' access with a less clear error.
                    If OperacionList.Contains(Nothing) Then
                        Throw New Exception("Existe una operación sin información, no podemos continuar el proceso de generación de pagos.")
                    End If

                    'Cargamos las propiedades del documento relacionado
                    Dim cls_DocsRel As New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado)
                    Dim DocsRelTotal As Double = 0

                    ' The first operation fixes the reference RFC and client id; every later
                    ' operation must carry the same RFC or the batch is rejected.
                    Dim rfcValue As String = OperacionList(0).Receptor.Rfc
                    Dim IDCliente As Integer = OperacionList(0).IDCliente

                    'Cargamos las monedas
                    FormFEC1120110.Monedas = (New Business.CLS_CFDIMonedaBAL).GetMonedas

                    Dim correos As New List(Of String)
                    Dim oClientBAL As New Client

                    ' Reassigned on every iteration, but always with the same RFC and IDCliente,
                    ' so after the loop it holds the client used for the dialog's company name and
                    ' the receptor data.
                    Dim DocCliente As New CLS_ClientInfo

                    ''-----------------------------------------------------------
                    For Each operation As CLS_OperacionInfo In OperacionList
                        Dim doctoRel As New EntityObjects.Complementos.CLS_DoctoRelacionado
                        Dim OperacionId As Integer = 0
                        Dim SaldoAnterior As Double = 0
                        Dim PropinaAnterior As Double = 0
                        Dim SaldoPagado As Double = 0
                        Dim TieneSaldo As Boolean = False
                        Dim cfdiBAL = New BusinessLayer.CLS_ComprobanteBAL

                        'validamos los tipos de comprobante, solo las operaciones con tipo de comprobante fiscal de ingreso (Facturas) se incluyen en pagos
                        If operation.TipoComprobante.TipoCfd <> TypeCFD._ingreso Then
                            ' Any non-income voucher aborts the whole batch, not just that
                            ' operation.
                            Throw New Exception("")
                        End If

                        'validamos que la operacion tenga receptor y tenga el mismo RFC que las operaciones anteriores
                        If operation.Receptor Is Nothing OrElse operation.Receptor.Rfc = String.Empty OrElse operation.Receptor.Rfc <> rfcValue Then
                            Throw New Exception("No todas las operaciones tienen el mismo emisor o no tienen información de contribuyente receptor.")
                            'validamos que la operación tenga un folio de póliza válido (de cxc)
                        ElseIf String.IsNullOrEmpty(operation.cxcFolioPoliza) Then
                            Throw New Exception(String.Format("La operación con ID = {0} no tiene una póliza contable asignada, no podemos continuar el proceso de generación de pagos.", operation.Id))
                        End If

                        ' Related-document records already stored for this invoice UUID, one per
                        ' earlier payment that included it.
                        Dim CtrlDoctosRel As List(Of EntityObjects.Complementos.CLS_DoctoRelacionado) = v_CLS_RecepcionPagosBAL.GetDocumentsByUUID(operation.UUID)
                        Dim SaldoFact As Double = 0
                        Dim ParcialidadStock As Integer = 0
                        Dim doctoRelCtrl As EntityObjects.Complementos.CLS_DoctoRelacionado

                        If CtrlDoctosRel.Count > 0 Then
                            'Para facturas que ya han sido pagadas al menos una vez
                            TieneSaldo = True
                            Dim i As Integer = 0

                            ' Only earlier payments whose voucher ids are positive and whose
                            ' voucher is not cancelled are counted. Each one overwrites SaldoFact
                            ' and ParcialidadStock, so the last surviving record in list order
                            ' wins.
                            For Each doctoRelCtrl In CtrlDoctosRel
                                Dim complPago As EntityObjects.Complementos.CLS_Pago = v_CLS_RecepcionPagosBAL.GetComplementoByNumDoc(doctoRelCtrl.OperacionId)
                                If complPago IsNot Nothing AndAlso complPago.ComprobanteId > 0 AndAlso complPago.ComprobanteBookId > 0 Then
                                    If Not cfdiBAL.GetComprobanteByBookIdNum_Doc(complPago.ComprobanteId, complPago.ComprobanteBookId).IsCancelled Then
                                        i += 1
                                        SaldoFact = doctoRelCtrl.ImpSaldoInsoluto
                                        ParcialidadStock = doctoRelCtrl.NumParcialidad
                                    End If
                                End If
                            Next
                            ' Next installment number is the stored NumParcialidad plus one when
                            ' present, otherwise the count plus one. Example: two live earlier
                            ' payments, last with NumParcialidad 2, give 3; with NumParcialidad 0
                            ' the count 2 also gives 3.
                            OperacionId = i + 1
                            OperacionId = If(ParcialidadStock > 0, ParcialidadStock + 1, OperacionId)

                            SaldoAnterior = SaldoFact
                            ' Paid amount is the smaller of the last record's ImpPagado and
                            ' ImpSaldoInsoluto. Example: paid 500, unpaid 300 gives 300.
                            SaldoPagado = IIf(CtrlDoctosRel.Last.ImpPagado > CtrlDoctosRel.Last.ImpSaldoInsoluto, CtrlDoctosRel.Last.ImpSaldoInsoluto, CtrlDoctosRel.Last.ImpPagado)
                            ' A zero unpaid tip on the last record marks the tip as already
                            ' settled, which selects the tip-payment branch further down.
                            PropinaAnterior = CtrlDoctosRel.Last.PropinaInsoluto
                            Dim PropinaPagadaAnterior As Double = IIf(CtrlDoctosRel.Last.PropinaPagada > CtrlDoctosRel.Last.PropinaInsoluto, CtrlDoctosRel.Last.PropinaInsoluto, CtrlDoctosRel.Last.PropinaPagada)
                        End If

                        ' An IDCliente of zero means the client is looked up by RFC alone.
                        If IDCliente = 0 Then
                            DocCliente = oClientBAL.GetClient(rfcValue)
                        Else
                            DocCliente = oClientBAL.GetClient(rfcValue, IDCliente)
                        End If

                        ' Under version 3.3 the receptor's fiscal regime is required, so a missing
                        ' regime stops the batch here.
                        If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_3 Then
                            If DocCliente Is Nothing OrElse String.IsNullOrEmpty(DocCliente.RegimenFiscalReceptor) Then
                                Throw New Exception(String.Format("", rfcValue))
                            End If
                        End If

                        ' The receivable account key is needed to read the invoice balance from
                        ' the ledger, so its absence ends the process.
                        If DocCliente Is Nothing OrElse String.IsNullOrEmpty(DocCliente.CveCtaContable) Then
                            Throw New Exception(String.Format("No se pudo obtener la configuración de cuentas por cobrar para el contribuyente con RFC:{0}.", rfcValue))

                        Else
                            ' The previous balance is taken from the accounting ledger for this
                            ' invoice's series and number in its own book. This replaces any value
                            ' gathered from earlier payments above.
                            SaldoAnterior = Convert.ToDouble(New CLS_PolizaBAL(operation.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(DocCliente.CveCtaContable, operation.FolioSerie, operation.FolioNumber))

                            ' Uses the capped amount from the last earlier payment when there is
                            ' one, otherwise the invoice total.
                            DocsRelTotal = DocsRelTotal + IIf(SaldoPagado > 0, SaldoPagado, operation.TotalImporte)
                            ' Empty or any-case "mxn" becomes "MXN", so the exact "MXN" checks
                            ' used later for the header exchange rate match.
                            If String.Compare(operation.Moneda, "MXN", True) = 0 OrElse String.IsNullOrEmpty(operation.Moneda) Then operation.Moneda = "MXN"
                            Dim Decimales As Integer = 2

                            ' Decimal places come from the dialog's currency table and drive every
                            ' rounding below.
                            Decimales = FormFEC1120110.Decimales(operation.Moneda)

                            doctoRel.Id = 0
                            doctoRel.IdDocumento = operation.UUID
                            doctoRel.Serie = operation.FolioSerie
                            doctoRel.Folio = operation.FolioNumber
                            doctoRel.MonedaDR = operation.Moneda

                            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_3 Then
                                ' The exchange rate is only filled in when the invoice currency
                                ' differs from the first operation's currency. Otherwise version
                                ' 3.3 uses "1" and version 3.2 leaves it empty.
                                doctoRel.TipoCambioDR = If(OperacionList(0).Moneda <> operation.Moneda, operation.Paridad, "1")
                            ElseIf gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_2 Then
                                doctoRel.TipoCambioDR = If(OperacionList(0).Moneda <> operation.Moneda, operation.Paridad, String.Empty)
                            End If

                            doctoRel.TipoCambioFactura = operation.Paridad
                            doctoRel.MetodoDePagoDR = operation.MetodoPago
                            ' Invoices with no earlier payment get "1" unless the method is PPD,
                            ' in which case the field is left empty. Invoices with earlier
                            ' payments get the installment number computed above.
                            doctoRel.NumParcialidad = IIf(OperacionId = 0, IIf(operation.MetodoPago <> "PPD", "1", String.Empty), OperacionId.ToString)

                            'Obtenemos la propina si existe
                            Dim Propina As Double = 0
                            ' The list is split on commas with no trimming, so an entry written as
                            ' "A, B" only matches "A" and " B". Each detail line whose
                            ' Identificacion is in the list adds its Importe to Propina; with a
                            ' list of "A,B" and lines A=50 and C=100, Propina is 50.
                            Dim cuentasPropinas As String() = gGeneralConfig.CuentasPropinas.Split(",")
                            For Each Concepto As CLS_OperacionDetalleInfo In operation.Detalle
                                If cuentasPropinas.Contains(Concepto.Identificacion) Then Propina += Convert.ToDouble(Concepto.Importe)
                            Next

                            ' The tip falls back to the operation's tip plus the detail tips when
                            ' no unpaid tip is recorded. The balance falls back to the invoice
                            ' total when the ledger returns zero.
                            doctoRel.PropinaAnt = IIf(PropinaAnterior = 0, Convert.ToDouble(operation.Propina) + Propina, PropinaAnterior)
                            doctoRel.ImpSaldoAnt = IIf(SaldoAnterior = 0, operation.TotalImporte, SaldoAnterior)

                            ' Foreign-currency amounts with a positive rate are converted by
                            ' dividing by Paridad. Example: 1850 at Paridad 18.5 with 2 decimals
                            ' gives 100.00; MXN amounts are only rounded.
                            If String.Compare(operation.Moneda, "MXN", True) <> 0 AndAlso operation.Paridad > 0 Then
                                doctoRel.ImpSaldoAnt = Math.Round(Convert.ToDecimal(doctoRel.ImpSaldoAnt) / operation.Paridad, Decimales)
                                doctoRel.PropinaAnt = Math.Round(Convert.ToDecimal(doctoRel.PropinaAnt) / operation.Paridad, Decimales)
                            Else
                                doctoRel.ImpSaldoAnt = Math.Round(Convert.ToDecimal(doctoRel.ImpSaldoAnt), Decimales)
                                doctoRel.PropinaAnt = Math.Round(Convert.ToDecimal(doctoRel.PropinaAnt), Decimales)
                            End If

                            'debe redondearse el importe de acuerdo a las especificaciones de cada moneda los decimales del paquete
                            doctoRel.ImpPagado = IIf(operation.MetodoPago <> "PPD", "", doctoRel.ImpSaldoAnt)
                            doctoRel.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(doctoRel.ImpSaldoAnt) - If(String.IsNullOrEmpty(doctoRel.ImpPagado), 0D, Convert.ToDecimal(doctoRel.ImpPagado)), Decimales)

                            ' Taken when the invoice has earlier payments and no unpaid tip
                            ' remains. PropinaPagada copies PropinaAnt before PropinaAnt is
                            ' zeroed, so the order of these assignments matters.
                            If PropinaAnterior = 0 And TieneSaldo Then
                                'Es un pago de propina
                                doctoRel.PropinaPagada = IIf(operation.MetodoPago <> "PPD", "", doctoRel.PropinaAnt)
                                doctoRel.PropinaInsoluto = 0

                                'Si la propina ya fue pagada se tiene que resetear el total
                                doctoRel.GranTotal = 0
                                doctoRel.PropinaAnt = 0
                            Else

                                'Es un pago de nota de consumo
                                doctoRel.PropinaPagada = IIf(operation.MetodoPago <> "PPD", "", doctoRel.PropinaAnt)
                                ' Unpaid tip is the previous tip minus the paid tip. A PPD invoice
                                ' ends at 0, while other methods keep the full tip because the
                                ' empty paid value counts as 0.
                                doctoRel.PropinaInsoluto = Math.Round(Convert.ToDecimal(doctoRel.PropinaAnt) - If(String.IsNullOrEmpty(doctoRel.PropinaPagada), 0D, Convert.ToDecimal(doctoRel.PropinaPagada)), Decimales)
                                doctoRel.GranTotal = 0
                            End If


                        End If
                        ' Reached only after every validation above has passed, so each listed
                        ' operation contributes exactly one record.
                        cls_DocsRel.Add(doctoRel)
                        'agregamos el email del cliente de la operación
                        If String.IsNullOrEmpty(operation.Receptor.Email) = False Then
                            correos.Add(operation.Receptor.Email)
                        End If

                    Next
                    ' The dialog receives the original operations together with the related
                    ' documents built above.
                    FormFEC1120110.OperacionListPropina = OperacionList

                    FormFEC1120110.SetDocuments(cls_DocsRel)
                    FormFEC1120110.Pago.Id = 0
                    ' Payment date is the local current date as yyyy-MM-dd. Payment method and
                    ' currency come from the first operation.
                    FormFEC1120110.Pago.FechaPago = DateTime.Now.ToString("yyyy-MM-dd")
                    FormFEC1120110.Pago.FormaDePagoP = OperacionList(0).FormaPago
                    FormFEC1120110.Pago.MonedaP = OperacionList(0).Moneda
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_3 Then
                        ' Header exchange rate follows the same version rule as the related
                        ' documents: "1" for MXN under 3.3, empty under 3.2, otherwise the first
                        ' operation's Paridad.
                        FormFEC1120110.Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", "1", OperacionList(0).Paridad)
                    ElseIf gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_2 Then
                        FormFEC1120110.Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", String.Empty, OperacionList(0).Paridad)
                    End If
                    ' Bank and payment-chain fields start empty so the dialog opens without
                    ' leftover values.
                    FormFEC1120110.Pago.NumOperacion = String.Empty
                    FormFEC1120110.Pago.RfcEmisorCtaOrd = String.Empty
                    FormFEC1120110.Pago.CtaOrdenante = String.Empty
                    FormFEC1120110.Pago.RfcEmisorCtaBen = String.Empty
                    FormFEC1120110.Pago.TipoCadPago = String.Empty
                    FormFEC1120110.Pago.CertPago = String.Empty
                    FormFEC1120110.Pago.CadPago = String.Empty
                    FormFEC1120110.Pago.SelloPago = String.Empty

                    FormFEC1120110.Pago.RFC = rfcValue

                    ' Company name comes from the client record found in the loop, not from the
                    ' operation's receptor.
                    FormFEC1120110.tedRagSoc.Text = DocCliente.RazonSocial
                    FormFEC1120110.tedCtaDeposito.Text = If(Not IsDBNull(gGeneralConfig), gGeneralConfig.CuentaPagoDefault, String.Empty)

                    ' The wait form is closed before the modal dialog opens and reopened only
                    ' after OK. Cancel goes straight to the empty Else branch, leaving the result
                    ' False without a message.
                    If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                    If FormFEC1120110.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()

                        Dim PagoList As New List(Of EntityObjects.Complementos.CLS_Pago)
                        PagoList.Add(FormFEC1120110.Pago)

                        'Creando el comprobante (tipo CFD_Pago)
                        SplashScreenManager1.SetWaitFormDescription("Creando el comprobante fiscal de pago.")

                        ' Residency and tax registration number from the dialog are used only when
                        ' the first operation does not already have them.
                        If String.IsNullOrEmpty(OperacionList(0).ResidenciaFiscal) Then
                            OperacionList(0).ResidenciaFiscal = CStr(FormFEC1120110.cbeResFis.EditValue)
                        End If
                        If String.IsNullOrEmpty(OperacionList(0).NumRegIdTrib) Then
                            OperacionList(0).NumRegIdTrib = CStr(FormFEC1120110.NumRegIdTrib_txted.EditValue)
                        End If
                        ' Receptor data is refreshed from the client record before
                        ' CreateOperacionPago builds the payment operation from the first
                        ' operation.
                        OperacionList(0).Receptor.RazonSocial = DocCliente.RazonSocial
                        OperacionList(0).Receptor.DomicilioFical.CodigoPostal = DocCliente.CodigoPostal
                        OperacionList(0).Receptor.RegimenFiscalReceptor = DocCliente.RegimenFiscalReceptor
                        OperacionPago = v_CLS_RecepcionPagosBAL.CreateOperacionPago(OperacionList(0), String.Empty, String.Empty)
                        If IDCliente > 0 Then
                            OperacionPago.IDCliente = IDCliente
                        End If
                        ' Tip and grand total captured in the dialog override the operation's
                        ' values only when they are not empty.
                        If Not String.IsNullOrEmpty(PagoList(0).TotalPropina) Then OperacionPago.Propina = PagoList(0).TotalPropina
                        If Not String.IsNullOrEmpty(PagoList(0).GranTotalPago) Then OperacionPago.GranTotal = PagoList(0).GranTotalPago

                        Dim operBAL = New CLS_OperacionBAL
                        '1.- Guardamos la operación
                        Dim operationId = operBAL.Save(OperacionPago)
                        OperacionPago.Id = operationId

                        'Vamos a verificar que tipo de versión se trabajará asignar la addenda si es que es de un cliente en especifico
                        SplashScreenManager1.SetWaitFormDescription("Buscando addenda especial para este cliente.")
                        ' Addenda is looked up by receptor RFC, voucher type id and order number;
                        ' the result may be Nothing.
                        Dim objAdd As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(OperacionPago.Receptor.Rfc, OperacionPago.TipoComprobante.Id, OperacionPago.NumeroOrden)
                        Dim cfdi As CLS_ComprobanteInfo = Nothing

                        ' Version 3.2 builds with ConvertPagotoCFDPago and version 3.3 with
                        ' ConvertPagotoCFDPago40. Any other version leaves cfdi as Nothing, which
                        ' triggers the error below.
                        If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_2 Then
                            cfdi = v_CLS_RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, v_CLS_RecepcionPagosBAL.ConvertPagotoCFDPago(PagoList), objAdd, Nothing)
                        End If

                        If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion._3_3 Then
                            cfdi = v_CLS_RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, v_CLS_RecepcionPagosBAL.ConvertPagotoCFDPago40(PagoList), objAdd, Nothing)
                        End If

                        If cfdi Is Nothing Then
                            Throw New Exception("No se pudo crear el comprobante fiscal de pago.")
                        End If

                        SplashScreenManager1.SetWaitFormDescription("Guardando el comprobante de pago.")
                        FormFEC1120110.Pago.OperacionId = OperacionPago.Id
                        ' The payment is saved only after the voucher exists, and the returned Id
                        ' is kept for linking, posting and email.
                        PagoList(0).Id = v_CLS_RecepcionPagosBAL.Save(PagoList)
                        ' The operation takes the voucher's operation id and book and is saved
                        ' again.
                        OperacionPago.Id = cfdi.OperationId
                        OperacionPago.BookId = cfdi.OperationBookId

                        operBAL.Save(OperacionPago)
                        ' Links the saved payment to the voucher id, the voucher book and the
                        ' operation.
                        If Not cfdi Is Nothing Then
                            'Actualizando el pago con los identificadores del CFD
                            v_CLS_RecepcionPagosBAL.UpdatePagoGen(PagoList(0).Id, cfdi.Id, cfdi.ComprobanteBookId, OperacionPago.Id)
                        End If

                        '2.- Actualizamos el estaus de la operación
                        OperacionPago.IsGenerated = True
                        ' Marks the operation generated only after the voucher and payment have
                        ' been stored and linked.
                        operBAL.UpdateStatusGenerado(OperacionPago)

                        'generamos la póliza contable del pago en cxc.
                        If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                            SplashScreenManager1.SetWaitFormDescription("Contabilizando el pago.")
                            OperacionPago.cxcFolioPoliza = v_CLS_RecepcionPagosBAL.GenerarPolizaPago(FormFEC1120110.Pago, False, IDCliente, Nothing, cfdi.FechaTimbrado)
                        Else
                            Select Case gGeneralConfig.idCxCProcesoDeContabilizacion
                                Case 1

                                Case 2
                                    SplashScreenManager1.SetWaitFormDescription("Contabilizando el pago.")
                                    OperacionPago.cxcFolioPoliza = v_CLS_RecepcionPagosBAL.GenerarPolizaPago_DorlaTix(FormFEC1120110.Pago, False, IDCliente)
                            End Select

                        End If


                        'actualizamos el folio de la póliza de cxc en: sinf.sdemaster
                        If (String.IsNullOrEmpty(OperacionPago.cxcFolioPoliza) = False) Then

                            ' Written only when a policy folio is present.
                            operBAL.UpdateFolioPolizaCXC(OperacionPago, False)
                        End If

                        'Vamos a validar si se tiene que enviar el correo automaticamente
                        If SeEnviaAlGenerar Then
                            Dim listCorreo As String = String.Empty
                            For Each itemCorreo As String In correos
                                If CLS_Email.IsValidEmailAddress(itemCorreo.Trim) Then listCorreo += IIf(String.IsNullOrEmpty(listCorreo), itemCorreo.Trim, String.Format(",{0}", itemCorreo.Trim))
                            Next
                            ' Nothing is sent when no collected address is valid.
                            If Not String.IsNullOrEmpty(listCorreo) Then v_CLS_RecepcionPagosBAL.EnvioCorreoPago(PagoList(0).Id, listCorreo, False, False, False, String.Empty, String.Empty)
                        End If

                        CorrectStatus = True

                    Else
                        'No se despliega alerta porque en el proceso de envio de pagos automaticos marca error cuando no hay más pagos para generar.
                    End If
                Else
                    ' An empty list is reported as an error through the catch below.
                    Throw New Exception("No existe ninguna operación para generar un pago.")
                End If
            Finally
                ' Runs on success, cancel and exception alike.
                FormFEC1120110.Dispose()
            End Try
        Catch ex As Exception
            ' Every failure from validation, data access or voucher creation ends here as an
            ' information message, and the function then returns False.
            MessageBox.Show(String.Format("El proceso de generación de pago falló." & vbNewLine & vbNewLine & "El problema fue generado por:" & vbNewLine & "{0}", ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return CorrectStatus
    End Function

End Class
