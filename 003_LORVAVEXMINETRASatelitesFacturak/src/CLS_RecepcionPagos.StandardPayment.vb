' Builds a payment-receipt complement (a CFDI payment document) for one or more invoices that
' share a single receiver. GenerarPago first validates every invoice and works out, for each, the
' instalment number, the previous balance, the amount paid and the remaining balance. It then
' shows the payment form so the user can review and confirm. After confirmation it creates the
' payment operation and the CFD, saves and links them, optionally posts an accounting policy using
' the dt_FactAux table filled during validation, and optionally emails the receivers.
Imports CFDLib.Complementos
Imports CFDLib.Complementos.v40
Imports Core = LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports Entity = LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LocalBusiness = LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LocalData = LORVAVEX.MINETRA.Satelites.Facturak.Data
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

Partial Public Class CLS_RecepcionPagos
    ''' <summary>
    ''' Shared across calls. GenerarPago rebuilds it through createTableAuxPago, then adds one row
    ''' per invoice through AddFactAux. GenerarPolizaPago reads it in accounting processes 0 and 1.
    ''' </summary>
    Dim dt_FactAux As DataTable
#Region "Propiedades"
#End Region
#Region "Metodos Privados"
    '''------------------------------------------------------------------------------
    ''' <summary>
    '''     Genera uno o mas complementos de pago para una o mas facturas de una misma
    ''' </summary>
    ''' <param name="OperacionList">    List(Of Facturak.CLS_OperacionInfo) a generar. </param>
    ''' <param name="OperacionPago">    [in,out] documento de recepcion de pagos generado - operacion pago. </param>
    ''' <param name="OmitirSplash">    (opcional) </param>
    ''' <param name="IDP">    (opcional) </param>
    ''' <param name="SeEnviaAlGenerar">    (opcional) </param>
    ''' <param name="SucursalId">    (opcional) </param>
    '''
    ''' <returns>   True si es exitoso; si no, false. </returns> 
    '''------------------------------------------------------------------------------
    Public Function GenerarPago(ByVal OperacionList As List(Of CLS_OperacionInfo),
                                    ByRef OperacionPago As CLS_OperacionInfo,
                                    Optional ByVal OmitirSplash As Boolean = False, Optional ByVal IDP As Integer = 0,
                                    Optional ByVal SeEnviaAlGenerar As Boolean = False, Optional ByVal SucursalId As String = "") As Boolean
        Dim bError As Boolean = False
        Try
            SetProgramMessage("Inicia Recepción de pagos")
            ' The general configuration is loaded lazily only once and then reused. The code below
            ' reads its CFDVersion, CxCContabilizaAutomatica and idCxCProcesoDeContabilizacion.
            If gGeneralConfig Is Nothing Then gGeneralConfig = New LocalBusiness.CLS_GeneralConfigBAL().LoadGeneralConfiguracion()

            SetProgramMessage("Creando documentos")
            ' The wait form is skipped when OmitirSplash is True. It is shown only if it is not
            ' already visible, so nested callers do not open a second one.
            If Not OmitirSplash Then
                If Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormDescription("Creando documentos")
            End If

            ' The Using block disposes the payment form on every path, including the exceptions
            ' thrown inside it.
            Using Pago As New xFEC1120010
                Pago.gPanelMensajeBordes.Visible = True
                Pago.gLayoutControl_DocumetosRelacionados.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Pago.GroupControl1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always


                Dim PagoBal As New LocalBusiness.Complementos.CLS_RecepcionPagosBAL
                Dim _SucursalBAL As New LocalBusiness.CLS_SucursalBAL
                ' An empty list skips all the work. The function then returns False without
                ' showing any message.
                If OperacionList.Count > 0 Then
                    ' A Nothing entry would fail later on member access, so it is rejected here as
                    ' one clear cancellation.
                    If OperacionList.Contains(Nothing) Then
                        Throw New Exception("Existen operaciones nulas en la lista, Acción Cancelada")
                    End If
                    ' Los datos de la factura actual se sobreescriben pero use uno dr las facturas, porque todas las facturas deben de ser del mismo receptor
                    Dim lDocumentos As List(Of EntityObjects.Complementos.CLS_DoctoRelacionado) = New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado)
                    Dim ImporteTotal As Double = 0.0
                    ' The first invoice's Rfc and client ID act as the reference. Every other
                    ' invoice must carry the same Rfc, and the client lookup uses these values.
                    Dim RfcCliente As String = OperacionList(0).Receptor.Rfc
                    Dim IDCliente As Integer = OperacionList(0).IDCliente


                    Pago.Monedas = New LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_CFDIMonedaBAL().GetMonedas()

                    Dim lImportesAnterioresList As New List(Of String)
                    Dim lEmailList As New List(Of String)


                    'Recuperar el importe desde tabla previa a la actualización del SAtrans
                    'Para las facturas que han sido timbradas dentro de la actualización 
                    'del SAtrans
                    Me.createTableAuxPago()

                    Dim bcteBAL As New Core.BusinessLayer.DefaultBooks.Client

                    Dim oClientinfo As New Core.EntityObjects.DefaultBooks.CLS_ClientInfo

                    Dim opbal As New CLS_OperacionBAL

                    For Each lOperacion In OperacionList
                        Dim lDocRelacionado As New EntityObjects.Complementos.CLS_DoctoRelacionado

                        ' Each invoice is added to dt_FactAux before validation. If an exception
                        ' follows, the table may hold rows for invoices that were checked before
                        ' the failure.
                        AddFactAux(lOperacion)

                        Dim number_pago = 0
                        Dim saldoinsoluto_ant = CDbl(0.0)
                        Dim saldo_pagado = CDbl(0.0)

                        Dim compBAL As New LocalBusiness.CLS_ComprobanteBAL

                        ' Only TypeCFD.Factura documents can receive a payment complement. Any
                        ' other type cancels the whole batch.
                        If lOperacion.TipoComprobante.TipoCfd <> TypeCFD.Factura Then
                            Throw New Exception("Documento no es una factura, Acción Cancelada")
                        Else
                            'Validar que coincida el Rfc de la factura con el Documento (más el validado)
                            If lOperacion.Receptor Is Nothing OrElse lOperacion.Receptor.Rfc = String.Empty OrElse lOperacion.Receptor.Rfc <> RfcCliente Then
                                Throw New Exception("El Rfc de una de las facturas no coincide con el del receptor. Facturas de Receptores distintos NO se pueden Complementar en una misma FACTURA-Pago, Proceso Cancelado.")
                            End If

                            ' The invoice must already have a receivables policy folio before a
                            ' payment can be generated for it.
                            If String.IsNullOrEmpty(lOperacion.cxcFolioPoliza) Then
                                Throw New Exception(String.Format("La factura con ID={0} no se puede elaborar el Pago, Debido a que No tiene procesada la Contabilización, consulte con el Administrador del Sistema.", lOperacion.Id))
                            End If
                            'validar si ya tiene parcialidades la factura
                            'pasar UUID Y NUMERO DE PAGO PARA SABER SI ES EL PRIMER PAGO DE UNA FACTURA O ES UNA PARCIALIDAD 
                            Dim lstchildren As List(Of EntityObjects.Complementos.CLS_DoctoRelacionado) = PagoBal.GetDocumentsByUUID(lOperacion.UUID)
                            Dim pago_complement As EntityObjects.Complementos.CLS_Pago = Nothing
                            Dim pagoinfo As Double = 0.0
                            Dim pagoedn As Integer = 0
                            Dim DP As EntityObjects.Complementos.CLS_DoctoRelacionado
                            If lstchildren.Count > 0 Then

                                Dim pendientes As Integer = 0
                                ' VB is case-insensitive, so Dp here is the DP declared above.
                                ' After the loop, DP therefore holds the last record in
                                ' lstchildren.
                                For Each Dp In lstchildren
                                    pago_complement = PagoBal.GetComplementoByNumDoc(Dp.OperacionId)
                                    ' A record counts only if its payment complement exists, has
                                    ' positive comprobante and book IDs, and its comprobante is
                                    ' not cancelled. Its balance and instalment number overwrite
                                    ' the earlier values, so the last counted record wins.
                                    If pago_complement IsNot Nothing AndAlso pago_complement.ComprobanteId > 0 AndAlso pago_complement.ComprobanteBookId > 0 Then
                                        If compBAL.GetComprobanteByBookIdNum_Doc(pago_complement.ComprobanteId, pago_complement.ComprobanteBookId).IsCancelled = False Then
                                            pendientes += 1
                                            pagoinfo = Dp.ImpSaldoInsoluto
                                            pagoedn = Dp.NumParcialidad
                                        End If
                                    End If

                                Next
                                number_pago = pendientes + 1
                                ' The last counted instalment number takes priority. For example,
                                ' counted records with instalments 1 and 2 give 3. If no
                                ' instalment number was found, the count of counted records plus
                                ' one is used.
                                number_pago = If(pagoedn > 0, pagoedn + 1, number_pago)
                                saldoinsoluto_ant = pagoinfo
                                ' The amount is the smaller of the last record's paid amount and
                                ' its remaining balance. DP is the last list element whether or
                                ' not that element was counted.
                                saldo_pagado = IIf(DP.ImpPagado > DP.ImpSaldoInsoluto, DP.ImpSaldoInsoluto, DP.ImpPagado)
                            End If
                            ' The client is looked up by Rfc alone when the first invoice has no
                            ' client ID, and by Rfc plus ID otherwise.
                            If IDCliente = 0 Then
                                oClientinfo = bcteBAL.GetClient(RfcCliente)
                            Else
                                oClientinfo = bcteBAL.GetClient(RfcCliente, IDCliente)
                            End If

                            ' Under CFDI 4.0 the client must have a fiscal regime. Under 3.3 this
                            ' check does not apply.
                            If gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_40 Then
                                If oClientinfo Is Nothing OrElse String.IsNullOrEmpty(oClientinfo.RegimenFiscalReceptor) Then
                                    Throw New Exception(String.Format("El Rfc del cliente {0} no tiene definido el Régimen Fiscal en el catálogo de Clientes, este dato es obligatorio par la facturación segúm el Anexo 20 de la versión 4.0, asigne el dato en el catálogo de clientes", RfcCliente))
                                End If
                            End If
                            ' The client's accounting account key is required in every version. It
                            ' is also the key for the balance query below.
                            If oClientinfo Is Nothing OrElse String.IsNullOrEmpty(oClientinfo.CveCtaContable) Then
                                Throw New Exception(String.Format("El Rfc del cliente {0} no tiene definida la Clave de Cta. Contable en el catálogo de Clientes, es requerida para la facturación, asigne la clave en el catálogo", RfcCliente))
                            End If

                            Dim bConsultaSaldo As Boolean = False
                            Try
                                ' If a file named SinSaldoContable.txt exists in the working
                                ' directory, the balance query is skipped. If the existence check
                                ' throws, the flag stays False and the query is skipped as well.
                                bConsultaSaldo = Not System.IO.File.Exists(System.IO.Path.Combine(Environment.CurrentDirectory, "SinSaldoContable.txt"))
                            Catch
                            End Try

                            If bConsultaSaldo Then
                                Dim _pagoBAL = New Core.BusinessLayer.DefaultBooks.CLS_PolizaBAL(lOperacion.BookId)
                                _pagoBAL.ConnectionString = gSinfConnectionString
                                ' The balance from the accounting books replaces any previous
                                ' balance taken from earlier payments. A zero result makes
                                ' ImpSaldoAnt fall back to the invoice total further down.
                                saldoinsoluto_ant = Convert.ToDouble(_pagoBAL.GetSaldoFactura(oClientinfo.CveCtaContable, lOperacion.FolioSerie, lOperacion.FolioNumber))
                            End If


                            ' Adds the capped paid amount when earlier payments exist, otherwise
                            ' the invoice total.
                            ImporteTotal += IIf(saldo_pagado > 0, saldo_pagado, lOperacion.TotalImporte)

                            ' An empty currency or "XXX" is rewritten as MXN on the invoice object
                            ' itself. The comparisons and rounding below then treat it as pesos.
                            If String.Compare(lOperacion.Moneda, "XXX", True) = 0 OrElse String.IsNullOrEmpty(lOperacion.Moneda) Then
                                lOperacion.Moneda = "MXN"
                            End If

                            Dim DigitosParaRedondeo As Integer = 2
                            ' The rounding digits come from the form's per-currency table. They
                            ' replace the default of 2.
                            DigitosParaRedondeo = Pago.Decimales(lOperacion.Moneda)

                            lDocRelacionado.Id = lOperacion.Id
                            lDocRelacionado.IdDocumento = lOperacion.UUID
                            lDocRelacionado.Serie = lOperacion.FolioSerie
                            lDocRelacionado.Folio = lOperacion.FolioNumber
                            lDocRelacionado.MonedaDR = lOperacion.Moneda

                            If gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_40 Then
                                ' The exchange rate is filled only when this invoice's currency
                                ' differs from the first invoice's currency, which is the payment
                                ' currency. Otherwise it is zero under 4.0 and empty under 3.3.
                                lDocRelacionado.TipoCambioDR = If(OperacionList(0).Moneda <> lOperacion.Moneda, lOperacion.Paridad, Decimal.Zero)

                            ElseIf gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_33 Then
                                lDocRelacionado.TipoCambioDR = CStr(If(OperacionList(0).Moneda <> lOperacion.Moneda, lOperacion.Paridad, String.Empty))

                            End If


                            lDocRelacionado.TipoCambioFactura = lOperacion.Paridad
                            lDocRelacionado.MetodoDePagoDR = lOperacion.MetodoPago
                            ' With no earlier counted payment, a non-PPD invoice gets "0" (CStr of
                            ' Decimal.Zero) and a PPD invoice gets an empty string. Otherwise the
                            ' computed instalment number is used.
                            lDocRelacionado.NumParcialidad = CStr(IIf(number_pago = 0, IIf(lOperacion.MetodoPago <> "PPD", Decimal.Zero, String.Empty), (CStr(number_pago))))
                            ' The previous balance is the carried remaining balance, or the
                            ' invoice total when that balance is zero.
                            lDocRelacionado.ImpSaldoAnt = CStr(IIf(saldoinsoluto_ant = 0, lOperacion.TotalImporte, saldoinsoluto_ant))
                            If String.Compare(lOperacion.Moneda, "MXN", True) <> 0 AndAlso lOperacion.Paridad > Decimal.Zero Then
                                ' A foreign-currency balance is converted by dividing by the
                                ' invoice's exchange rate. For example, 2000 with Paridad 20 and 2
                                ' digits gives 100.00. MXN, or a non-positive rate, is only
                                ' rounded.
                                lDocRelacionado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(lDocRelacionado.ImpSaldoAnt) / lOperacion.Paridad, DigitosParaRedondeo)
                            Else
                                lDocRelacionado.ImpSaldoAnt = Math.Round(Convert.ToDecimal(lDocRelacionado.ImpSaldoAnt), DigitosParaRedondeo)
                            End If
                            ' A PPD invoice defaults to paying its whole previous balance. Any
                            ' other method pays "0.00". The user can adjust these values in the
                            ' form before confirming.
                            lDocRelacionado.ImpPagado = CStr(IIf(lOperacion.MetodoPago <> "PPD", "0.00", lDocRelacionado.ImpSaldoAnt))
                            ' The remaining balance is the previous balance minus the paid amount.
                            ' For example, PPD 100.00 − 100.00 gives 0.00, and non-PPD 100.00 −
                            ' 0.00 gives 100.00.
                            lDocRelacionado.ImpSaldoInsoluto = CStr(Math.Round(Convert.ToDecimal(lDocRelacionado.ImpSaldoAnt) - Convert.ToDecimal(lDocRelacionado.ImpPagado), DigitosParaRedondeo))
                            lDocumentos.Add(lDocRelacionado)

                            ' The form receives the previous balances through ImpSaldoAntList, in
                            ' the same order as the documents.
                            If Not String.IsNullOrEmpty(lDocRelacionado.ImpSaldoAnt) Then lImportesAnterioresList.Add(lDocRelacionado.ImpSaldoAnt)
                            ' One address is added per invoice, so a receiver shared by several
                            ' invoices appears several times in the list.
                            If Not String.IsNullOrEmpty(lOperacion.Receptor.Email) Then lEmailList.Add(lOperacion.Receptor.Email)
                        End If
                    Next
                    Pago.OperacionListPropina = OperacionList
                    Pago.SetDocuments(lDocumentos)
                    Pago.Pago.Id = 0
                    ' The payment date is the local time when the form opens, in ISO-like format
                    ' without a time zone.
                    Pago.Pago.FechaPago = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss")
                    ' Payment method and payment currency come from the first invoice only.
                    Pago.Pago.FormaDePagoP = OperacionList(0).FormaPago

                    Pago.Pago.MonedaP = OperacionList(0).Moneda
                    If gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_40 Then
                        ' Under 4.0 an MXN payment gets "0" as its exchange rate. Under 3.3 it
                        ' gets an empty string. Any other currency takes the first invoice's rate.
                        Pago.Pago.TipoCambioP = CStr(If(OperacionList(0).Moneda = "MXN", 0, OperacionList(0).Paridad))

                    ElseIf gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_33 Then
                        Pago.Pago.TipoCambioP = CStr(If(OperacionList(0).Moneda = "MXN", String.Empty, OperacionList(0).Paridad))

                    End If

                    Pago.Pago.NumOperacion = String.Empty
                    Pago.Pago.RfcEmisorCtaOrd = String.Empty
                    Pago.Pago.CtaOrdenante = String.Empty
                    Pago.Pago.RfcEmisorCtaBen = String.Empty
                    Pago.Pago.TipoCadPago = String.Empty
                    Pago.Pago.CertPago = String.Empty
                    Pago.Pago.CadPago = String.Empty
                    Pago.Pago.SelloPago = String.Empty

                    Pago.Pago.RFC = RfcCliente
                    ' oClientinfo comes from the last loop pass. It is the same client every time,
                    ' because every invoice passed the Rfc check against RfcCliente.
                    Pago.gLabel_RazonSocial.Text = oClientinfo.RazonSocial

                    Pago.CodigoPostalSucursal = OperacionList(0).ExpedidoEn.CodigoPostal
                    Pago.NombreSucursal = OperacionList(0).ExpedidoEn.Nombre

                    Pago.gTextEdit_Pago_CuentaPago.Text = If(Not IsDBNull(gGeneralConfig), gGeneralConfig.CuentaPagoDefault, "")

                    Pago.ImpSaldoAntList = lImportesAnterioresList
                    ' The wait form is closed before the modal dialog so it does not cover the
                    ' dialog. It is reopened only after the user confirms with OK.
                    If OmitirSplash = False AndAlso SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()
                    If (Pago.ShowDialog() = DialogResult.OK) Then
                        If OmitirSplash = False AndAlso Not SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.ShowWaitForm()

                        Dim pagoList As New List(Of EntityObjects.Complementos.CLS_Pago)
                        pagoList.Add(Pago.Pago)

                        'Cargar Sucursal desde Form Pago
                        Dim SucursalInfo As CLS_SurcursalInfo

                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Generando Peticion del Pago")

                        ' Residence and tax ID are filled from the form only when the first
                        ' invoice lacks them. Existing values are kept.
                        If String.IsNullOrEmpty(OperacionList(0).ResidenciaFiscal) Then
                            OperacionList(0).ResidenciaFiscal = CStr(Pago.gTextEdit_Pago_ResidenciaFiscal.EditValue)
                        End If
                        If String.IsNullOrEmpty(OperacionList(0).NumRegIdTrib) Then
                            OperacionList(0).NumRegIdTrib = CStr(Pago.gTextEdit_Factura_NumRegIdTrib.EditValue)
                        End If

                        ' The first invoice serves as the template for the payment operation. Its
                        ' receiver and branch data are overwritten with the client catalogue data
                        ' and the branch chosen in the form.
                        OperacionList(0).Receptor.RazonSocial = oClientinfo.RazonSocial
                        'solo para Ok del CFD
                        OperacionList(0).Receptor.DomicilioFical.CodigoPostal = oClientinfo.CodigoPostal
                        OperacionList(0).Receptor.RegimenFiscalReceptor = oClientinfo.RegimenFiscalReceptor

                        SucursalInfo = New CLS_SurcursalInfo
                        SucursalInfo = Pago.S_SucursalInfo
                        OperacionList(0).ExpedidoEn.CodigoPostal = SucursalInfo.CodigoPostal

                        OperacionList(0).UUIDCFDIRelacionado = Pago.UUIDRelacionado

                        ' The payment operation is built from the modified first invoice. Every
                        ' data change above must happen before this call.
                        OperacionPago = PagoBal.CreateOperacionPago(OperacionList(0), String.Empty, String.Empty)

                        If IDCliente > 0 Then OperacionPago.IDCliente = IDCliente

                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Generando y almacenando el CFD-Pago")
                        Dim Cfd As CLS_ComprobanteInfo = Nothing

                        ' Only versions 3.3 and 4.0 produce a CFD, each with its own payment
                        ' conversion. Any other version leaves Cfd as Nothing, and the next check
                        ' cancels.
                        If gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_33 Then
                            Cfd = PagoBal.CreateCfdWithLorvavexLibrary2(OperacionPago,
                                                                    PagoBal.ConvertPagotoCFDPago(PagoList),
                                                                    Nothing,
                                                                    Nothing)

                        End If

                        If gGeneralConfig.CFDVersion = Core.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.CFDI_Generacion_40 Then
                            Cfd = PagoBal.CreateCfdWithLorvavexLibrary2(OperacionPago,
                                                                    PagoBal.ConvertPagotoCFDPago40(PagoList),
                                                                    Nothing,
                                                                    Nothing)

                        End If
                        If Cfd Is Nothing Then Throw New Exception("La versión de CFD configurada no genera el complemento de pago, Acción Cancelada")



                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Grabando en Bitácora")

                        ' Order matters here. The payment record is saved with the new operation's
                        ' ID first. The operation then takes the ID and book of the generated CFD
                        ' and is saved again. UpdatePagoGen then links the payment, the
                        ' comprobante and the operation.
                        Pago.Pago.OperacionId = OperacionPago.Id
                        'guarda el pago
                        PagoList(0).Id = PagoBal.Save(PagoList)

                        'actualizar Pago
                        OperacionPago.Id = Cfd.OperationId
                        OperacionPago.BookId = Cfd.OperationBookId

                        opbal.Save(OperacionPago)

                        If Not Cfd Is Nothing Then PagoBal.UpdatePagoGen(PagoList(0).Id, Cfd.Id, Cfd.ComprobanteBookId, OperacionPago.Id)

                        If gGeneralConfig.CxCContabilizaAutomatica Then

                            Dim pjvb As New Core.BusinessLayer.InternalBooks.CLS_ProjectVariableBAL()
                            ' The two project variables are read as numbers and converted to
                            ' Integer below.
                            Dim CXCSecond As Object = pjvb.GetProjectVariable("BDBan.Operacion", "BDBan.Operacion", "CXCSegAfec").NumeroValue
                            Dim CXCHH As Object = pjvb.GetProjectVariable("BDBan.Operacion", "BDBan.Operacion", "CXCHoraAfec").NumeroValue
                            ' The three-integer DateTime constructor takes year, month and day.
                            ' The two variables therefore act as the year and month of a cutoff on
                            ' day 1. A policy is generated only for stamping dates on or after
                            ' that cutoff. Out-of-range values throw, and the outer Catch then
                            ' reports failure after the payment has already been saved.
                            Dim fechahora As New DateTime(CInt(CXCHH), CInt(CXCSecond), 1)
                            If fechahora <= Cfd.FechaTimbrado Then
                                ' When encontrarParametro returns True, process 1 is forced into
                                ' the shared configuration. That value stays set for later calls.
                                If Me.encontrarParametro Then gGeneralConfig.idCxCProcesoDeContabilizacion = 1

                                ' Processes 0 and 1 generate the same policy from dt_FactAux, and
                                ' process 1 also writes a log line. Process 2 uses a different
                                ' generator without the auxiliary table. Any other value produces
                                ' no policy.
                                Select Case gGeneralConfig.idCxCProcesoDeContabilizacion
                                    Case 0
                                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Generando Poliza del complemento")
                                        OperacionPago.cxcFolioPoliza = PagoBal.GenerarPolizaPago(Pago.Pago, False, IDCliente, dt_FactAux, Cfd.FechaTimbrado)

                                    Case 1
                                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Generando Poliza del complemento")
                                        OperacionPago.cxcFolioPoliza = PagoBal.GenerarPolizaPago(Pago.Pago, False, IDCliente, dt_FactAux, Cfd.FechaTimbrado)
                                        PROCNASA.BusinessLayer.CLS_EventLog.AppendToLogFile("Proceso Contabilización -> construlto")

                                    Case 2
                                        If OmitirSplash = False Then SplashScreenManager1.SetWaitFormDescription("Generando Poliza del complemento")
                                        OperacionPago.cxcFolioPoliza = PagoBal.GenerarPolizaPago_DorlaTix(Pago.Pago, False, IDCliente)

                                End Select
                            End If


                            ' Grabar el folio de la poliza
                            If Not String.IsNullOrEmpty(OperacionPago.cxcFolioPoliza) Then
                                ' The folio is stored only when a policy was actually produced.
                                opbal.UpdateFolioPolizaCXC(OperacionPago, False)
                            End If
                        End If
                            'Envio de pago
                            If SeEnviaAlGenerar Then
                                Dim CorreosElectronicos As String = String.Empty
                                For Each emailTo As String In lEmailList
                                    ' Only addresses that pass the validator are kept, trimmed and
                                    ' joined with "|". Repeated addresses are not removed, so two
                                    ' invoices with the same address put it in the list twice.
                                    If PROCNASA.BusinessLayer.CLS_Email.IsValidEmailAddress(emailTo.Trim) Then
                                        CorreosElectronicos += IIf(String.IsNullOrEmpty(CorreosElectronicos), emailTo.Trim, String.Format("|{0}", emailTo.Trim))
                                    End If
                                Next

                                ' With no valid address, no email is sent and the result is still
                                ' True.
                                If Not String.IsNullOrEmpty(CorreosElectronicos) Then
                                    PagoBal.EnvioCorreoPago(PagoList(0).Id, CorreosElectronicos, False, False, False, String.Empty, String.Empty)
                                End If
                            End If

                            ' Despite its name, bError carries the success result. It becomes True
                            ' only here, once the payment is saved; every other path
                            ' returns False.
                            bError = True
                    Else
                        ' Cancelling the form is raised as an exception. The Catch below then
                        ' reports it and the function returns False.
                        Throw New Exception("Proceso Cancelado por el usuario")
                    End If
                End If
            End Using
        Catch Ex As Exception
            ' Every failure, including validation errors and user cancellation, is shown as an
            ' information message and swallowed. Callers learn about it only through the False
            ' return value.
            MessageBox.Show(String.Format("No se generó el documento {0}", Ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return bError
    End Function


#End Region

End Class
