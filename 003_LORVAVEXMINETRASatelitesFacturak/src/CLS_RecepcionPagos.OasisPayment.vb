' Builds a payment complement CFDI from a set of already issued income invoices. Each invoice is
' checked and turned into a related-document entry carrying its previous balance, paid amount,
' outstanding balance, installment number and tip figures, and the entries are loaded into a modal
' form. If the user accepts the form, the payment operation is saved, the CFDI is created for
' version 3.3 or 4.0, the payment record is saved and linked to the operation and the CFDI, and an
' accounting policy may be generated. The global configuration and the splash manager are shared
' across all steps, and the saves must run in the order shown.
Imports CFDLib
Imports CHK_NETWinForms
Imports MinetraCore
Imports CrystalDecisions.CrystalReports.Engine
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Serializing.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraSplashScreen
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.eBook.Seguridad
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.Shared.ShellIntegration

Partial Public Class CLS_RecepcionPagos


#Region "Funciones Propiedades"

    '===================================================

#End Region

#Region "Pagos OASIS"

    ''' <summary>
    ''' Returns True only when the dialog is accepted and every later step finishes without an
    ''' exception. OperacionPago is ByRef and is assigned only on the accepted path. Any exception
    ''' is caught at the end and shown to the user, and the function then returns False.
    ''' </summary>
    Public Function GenerarPagoOASIS(
      OperacionList As List(Of CLS_OperacionInfo),
      ByRef OperacionPago As CLS_OperacionInfo, Optional OmitirSplash As Boolean = False, Optional IDP As Integer = 0) As Boolean

        Dim Result As Boolean = False

        Try
            SetProgramMessage("Cargando configuración....")
            ' Configuration is loaded into the global only the first time. The CFDVersion and
            ' idCxCProcesoDeContabilizacion checks further down depend on it.
            If gGeneralConfig Is Nothing Then
                Dim GeneralConfigBAL As CLS_GeneralConfigBAL = New CLS_GeneralConfigBAL
                gGeneralConfig = GeneralConfigBAL.LoadGeneralConfiguracion
            End If
            SetProgramMessage("Calculando total de la factura....")
            ' The wait form is shown only when it is not already visible, so a caller that opened
            ' it first does not get a second one.
            If SplashScreenManager1.IsSplashFormVisible = False Then
                SplashScreenManager1.ShowWaitForm()
            End If
            SplashScreenManager1.SetWaitFormDescription("Calculando total de la factura....")

            ' The form is disposed when the Using block ends. Inside the With block, members that
            ' start with a dot (.Pago, .ShowDialog and the combo boxes) belong to this form.
            Using FrmComp As New xFEC1120110
            With FrmComp

                Dim RecepcionPagosBAL As New CLS_RecepcionPagosBAL
                Dim saldoAntProp As Double = 0

                ' These guards must run before OperacionList(0) is read below. An empty list or a
                ' Nothing entry ends the call through the catch block.
                If OperacionList.Count <= 0 Then
                    Throw New Exception("No hay facturas seleccionadas para generar el complemento de pago.")
                End If
                If OperacionList.Contains(Nothing) Then
                    Throw New Exception("La lista de facturas contiene elementos vacíos.")
                End If

                Dim Documents As CLS_DoctoRelacionado
                Dim DoctoRelacionadoList As New List(Of CLS_DoctoRelacionado)
                Dim PagosTotalSaldoAnterior As Double = 0
                ' The first invoice fixes the reference receptor RFC and client account, and every
                ' invoice in the loop must carry the same RFC. An IDCliente of 0 means the client
                ' is looked up by RFC alone.
                Dim RFCReceptor As String = OperacionList(0).Receptor.Rfc
                Dim IDCuentaCliente As Integer = OperacionList(0).IDCliente

                .Monedas = (New CLS_CFDIMonedaBAL).GetMonedas

                Dim Cliente_BAL As New Client
                Dim Cliente As CLS_ClientInfo = New CLS_ClientInfo
                ' Each invoice adds one related-document entry. Cliente is reassigned on every
                ' pass, so after the loop it holds the client found for the last invoice, and that
                ' record is used for the 4.0 receptor data later.
                For Each OperacionPoliza In OperacionList

                    Documents = New CLS_DoctoRelacionado
                    Dim parcialidad As Integer = 0
                    Dim SaldoAnt As Double = 0
                    Dim ImpSaldoAnt As Double = 0
                    saldoAntProp = 0
                    Dim enableNote As Boolean = False
                    Dim comprobanteNotacredito As New CLS_ComprobanteBAL

                    ' Only invoices of type CFDIVenta are accepted. Any other type ends the whole
                    ' operation, not just that invoice.
                    If OperacionPoliza.TipoComprobante.TipoCfd <> CFDLib.TypeCFD.CFDIVenta Then
                        Throw New Exception("Solo se aceptan Facturas de Tipo I para generar complementos.")
                    End If
                    If OperacionPoliza.Receptor Is Nothing OrElse OperacionPoliza.Receptor.Rfc = String.Empty OrElse OperacionPoliza.Receptor.Rfc <> RFCReceptor Then
                        Throw New Exception("La factura y el complemento deben tener el mismo emisor (RFC).")
                    End If

                    If String.IsNullOrEmpty(OperacionPoliza.cxcFolioPoliza) Then
                        Throw New Exception($"Esta factura {OperacionPoliza.Id} no cuenta con una poliza de ingreso.")
                    End If
                    ' Earlier payment documents registered against this invoice's UUID. When there
                    ' are any, the installment number and the tip balance come from them, and the
                    ' last entry in the list is treated as the latest one.
                    Dim DoctosPagados As List(Of CLS_DoctoRelacionado) = RecepcionPagosBAL.GetDocumentsByUUID(OperacionPoliza.UUID)

                    If DoctosPagados.Count > 0 Then
                        enableNote = True
                        Dim complementoNumDocNCred As CLS_Pago

                        Dim cont_parcialidadNoCancell As Integer = 0    'Para contar las parcialidades no canceladas de Notas de Crédito
                        ' Counts earlier payments whose complement has positive comprobante and
                        ' book ids and is not cancelled. For example, three earlier documents with
                        ' one cancelled complement give a count of 2, so this payment becomes
                        ' installment 3.
                        For Each DoctoRelacionado In DoctosPagados
                            complementoNumDocNCred = RecepcionPagosBAL.GetComplementoByNumDoc(DoctoRelacionado.OperacionId)
                            If complementoNumDocNCred IsNot Nothing Then
                                If complementoNumDocNCred.ComprobanteId > 0 AndAlso complementoNumDocNCred.ComprobanteBookId > 0 Then
                                    If comprobanteNotacredito.GetComprobanteByBookIdNum_Doc(complementoNumDocNCred.ComprobanteId, complementoNumDocNCred.ComprobanteBookId).IsCancelled = False Then
                                        cont_parcialidadNoCancell += 1
                                    End If
                                End If
                            End If
                        Next
                        parcialidad = cont_parcialidadNoCancell + 1
                        SaldoAnt = DoctosPagados.Last.ImpSaldoInsoluto
                        ' Takes the smaller of the last paid amount and the last outstanding
                        ' amount. For example, paid 300 and outstanding 700 gives 300. This value
                        ' feeds the running total PagosTotalSaldoAnterior below.
                        ImpSaldoAnt = IIf(DoctosPagados.Last.ImpPagado > DoctosPagados.Last.ImpSaldoInsoluto, DoctosPagados.Last.ImpSaldoInsoluto, DoctosPagados.Last.ImpPagado)

                        ' saldoAntProp is declared before the loop and is reset for each
                        ' invoice. An invoice with no earlier payments starts with no tip balance
                        ' from the invoice before it.
                        saldoAntProp = DoctosPagados.Last.PropinaInsoluto
                        Dim ImpSaldoAntProp As Double = IIf(DoctosPagados.Last.PropinaPagada > DoctosPagados.Last.PropinaInsoluto, DoctosPagados.Last.PropinaInsoluto, DoctosPagados.Last.PropinaPagada)

                    End If

                    If IDCuentaCliente = 0 Then
                        Cliente = Cliente_BAL.GetClient(RFCReceptor)
                    Else
                        Cliente = Cliente_BAL.GetClient(RFCReceptor, IDCuentaCliente)
                    End If

                    ' Under CFDI 4.0 the receptor's fiscal regime is mandatory, so a client
                    ' without one stops the process. The account check below applies to every
                    ' version.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then

                        If Cliente Is Nothing OrElse String.IsNullOrEmpty(Cliente.RegimenFiscalReceptor) Then
                            Throw New Exception($"El cliente con RFC: {RFCReceptor} no tiene configurado su cuenta por pagar en la ficha del cliente (Pestaña Externo), es necesario configurar la cuenta en el Catálogo de Clientes.")
                        End If

                    End If

                    If Cliente Is Nothing OrElse String.IsNullOrEmpty(Cliente.CveCtaContable) Then
                        Throw New Exception($"El cliente con RFC: {RFCReceptor} no tiene configurado su cuenta por pagar en la ficha del cliente (Pestaña Externo), es necesario configurar la cuenta en el Catálogo de Clientes.")
                    End If

                    'Con el nuevo método obtenemos el saldo de la factura.
                    'Evitamos asignar el total de la factura como saldo ant.
                    SaldoAnt = CType(New CLS_PolizaBAL(OperacionPoliza.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(Cliente.CveCtaContable, OperacionPoliza.FolioNumber), Double)

                    'Acumulativas sobre el Importe
                    PagosTotalSaldoAnterior += IIf(ImpSaldoAnt > 0, ImpSaldoAnt, OperacionPoliza.TotalImporte)

                    ' "PESOS" and an empty currency are both treated as MXN, so the decimal lookup
                    ' and the MXN comparison below treat them as pesos.
                    If String.Compare(OperacionPoliza.Moneda, "PESOS", True) = 0 OrElse String.IsNullOrEmpty(OperacionPoliza.Moneda) Then
                        OperacionPoliza.Moneda = "MXN"
                    End If

                    Dim Decimales As Integer = 2
                    Decimales = FrmComp.Decimales(OperacionPoliza.Moneda)
                    'Llenamos la información del DR
                    Documents.Id = 0
                    Documents.IdDocumento = OperacionPoliza.UUID
                    Documents.Serie = OperacionPoliza.FolioSerie
                    Documents.Folio = OperacionPoliza.FolioNumber
                    Documents.MonedaDR = OperacionPoliza.Moneda
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then
                        ' The exchange rate is sent only when this invoice's currency differs from
                        ' the first invoice's currency. Otherwise CFDI 4.0 uses "N/A" and 3.3 uses
                        ' an empty string.
                        Documents.TipoCambioDR = If(OperacionList(0).Moneda <> OperacionPoliza.Moneda, OperacionPoliza.Paridad, "N/A")
                    ElseIf gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv33 Then
                        Documents.TipoCambioDR = IIf(OperacionList(0).Moneda <> OperacionPoliza.Moneda, OperacionPoliza.Paridad, String.Empty)
                    End If
                    Documents.TipoCambioFactura = OperacionPoliza.Paridad
                    Documents.MetodoDePagoDR = OperacionPoliza.MetodoPago
                    ' With no earlier payments parcialidad is 0. The field then becomes "N/A", or
                    ' an empty string when MetodoPago is "98". Otherwise it is the computed
                    ' installment number as text.
                    Documents.NumParcialidad = IIf(parcialidad = 0, IIf(OperacionPoliza.MetodoPago <> "98", "N/A", String.Empty), parcialidad.ToString)
                    ' With no earlier tip balance, the starting tip is ExtraNumerico1 plus
                    ' Propina.
                    Documents.PropinaAnt = IIf(saldoAntProp = 0, OperacionPoliza.ExtraNumerico1 + OperacionPoliza.Propina, saldoAntProp)
                    Documents.ImpSaldoAnt = IIf(SaldoAnt = 0, OperacionPoliza.TotalImporte, SaldoAnt)
                    ' A non-MXN invoice with a positive Paridad has both amounts divided by
                    ' Paridad and rounded. For example, 2000 with Paridad 20 and 2 decimals gives
                    ' 100.00. Otherwise the amounts are only rounded.
                    If String.Compare(OperacionPoliza.Moneda, "MXN", True) <> 0 AndAlso OperacionPoliza.Paridad > 0 Then
                        Documents.ImpSaldoAnt = Math.Round(Convert.ToDecimal(Documents.ImpSaldoAnt) / OperacionPoliza.Paridad, Decimales)
                        Documents.PropinaAnt = Math.Round(Convert.ToDecimal(Documents.PropinaAnt) / OperacionPoliza.Paridad, Decimales)
                    Else
                        Documents.ImpSaldoAnt = Math.Round(Convert.ToDecimal(Documents.ImpSaldoAnt), Decimales)
                        Documents.PropinaAnt = Math.Round(Convert.ToDecimal(Documents.PropinaAnt), Decimales)
                    End If

                    ' The entry starts out paying the whole previous balance, so the outstanding
                    ' amount computed next is 0.
                    Documents.ImpPagado = Documents.ImpSaldoAnt
                    Documents.ImpSaldoInsoluto = Math.Round((Convert.ToDecimal(Documents.ImpSaldoAnt) - Convert.ToDecimal(Documents.ImpPagado)), Decimales)

                    'Cálculos de la Propina Sólo PPD
                    If saldoAntProp = 0 And enableNote Then
                        Documents.PropinaPagada = Documents.PropinaAnt
                        Documents.PropinaInsoluto = 0
                        Documents.GranTotal = 0
                        Documents.PropinaAnt = 0
                    Else
                        Documents.PropinaPagada = Documents.PropinaAnt
                        Documents.PropinaInsoluto = Math.Round((Convert.ToDecimal(Documents.PropinaAnt) - Convert.ToDecimal(Documents.PropinaPagada)), Decimales)
                        Documents.GranTotal = 0
                    End If
                    DoctoRelacionadoList.Add(Documents)

                Next

                ' The form gets the invoices and their entries. The payment header is then filled
                ' from the first invoice's payment method, currency and exchange rate.
                .OperacionListPropina = OperacionList
                .SetDocuments(DoctoRelacionadoList)
                .Pago.Id = 0
                ' The payment date is the current local time in ISO format with no time-zone
                ' suffix.
                .Pago.FechaPago = Date.Now.ToString("yyyy-MM-ddTHH:mm:ss")
                .Pago.FormaDePagoP = OperacionList(0).FormaPago
                .Pago.MonedaP = OperacionList(0).Moneda
                If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then
                    ' For MXN the header exchange rate is "N/A" under 4.0 or empty under 3.3. For
                    ' other currencies it is the first invoice's Paridad.
                    .Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", "N/A", OperacionList(0).Paridad)
                ElseIf gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv33 Then
                    .Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", String.Empty, OperacionList(0).Paridad)
                End If
                .Pago.NumOperacion = String.Empty
                .Pago.RfcEmisorCtaOrd = String.Empty
                .Pago.CtaOrdenante = String.Empty
                .Pago.RfcEmisorCtaBen = String.Empty
                .Pago.TipoCadPago = String.Empty
                .Pago.CertPago = String.Empty
                .Pago.CadPago = String.Empty
                .Pago.SelloPago = String.Empty
                .Pago.RFC = RFCReceptor
                .cmbReceptor.Text = OperacionList(0).Receptor.RazonSocial
                .txtCuentaPago.Text = If(Not IsDBNull(gGeneralConfig), gGeneralConfig.CuentaPagoDefault, String.Empty)

                ' The wait form is closed before the modal dialog, so it does not sit over the
                ' form while the user edits.
                If SplashScreenManager1.IsSplashFormVisible Then SplashScreenManager1.CloseWaitForm()

                ' If the dialog returns anything other than OK, nothing is saved and the function
                ' returns False.
                If .ShowDialog = DialogResult.OK Then
                    If SplashScreenManager1.IsSplashFormVisible = False Then
                        SplashScreenManager1.ShowWaitForm()
                    End If
                    Dim Pagos As New List(Of CLS_Pago)
                    Pagos.Add(.Pago)

                    SplashScreenManager1.SetWaitFormDescription("Generando Operación....")

                    ' The foreign residence and tax-id values are taken from the dialog only when
                    ' the first invoice has none.
                    If String.IsNullOrEmpty(OperacionList(0).ResidenciaFiscal) Then
                        OperacionList(0).ResidenciaFiscal = .cboPaisResidencia.EditValue
                    End If

                    If String.IsNullOrEmpty(OperacionList(0).NumRegIdTrib) Then
                        OperacionList(0).NumRegIdTrib = .cboNumRegIdTrib.EditValue
                    End If

                    ' Under 4.0 the receptor name, postal code and regime are replaced with the
                    ' client catalog values before the payment operation is built.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then
                        OperacionList(0).Receptor.RazonSocial = Cliente.RazonSocial
                        OperacionList(0).Receptor.DomicilioFical.CodigoPostal = Cliente.CodigoPostal
                        OperacionList(0).Receptor.RegimenFiscalReceptor = Cliente.RegimenFiscalReceptor
                    End If

                    ' The payment operation is built from the first invoice's issuing postal code
                    ' and receptor data.
                    OperacionPago = RecepcionPagosBAL.CreateOperacionPago(OperacionList(0).ExpedidoEn.CodigoPostal, OperacionList(0).Receptor.Rfc, OperacionList(0).Receptor.RazonSocial, OperacionList(0).ResidenciaFiscal, OperacionList(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty, OperacionList(0).Receptor.RegimenFiscalReceptor, OperacionList(0).Receptor.DomicilioFical.CodigoPostal)

                    If IDCuentaCliente > 0 Then
                        OperacionPago.IDCliente = IDCuentaCliente
                    End If

                    ' TotalPropina and GranTotalPago are text on the payment. They are converted
                    ' with CDec only when not empty, and text that cannot be converted throws into
                    ' the catch block.
                    If Not String.IsNullOrEmpty(Pagos(0).TotalPropina) Then
                        OperacionPago.Propina = CDec(Pagos(0).TotalPropina)
                    End If

                    If Not String.IsNullOrEmpty(Pagos(0).GranTotalPago) Then
                        OperacionPago.GranTotal = CDec(Pagos(0).GranTotalPago)
                    End If

                    Dim Operacion_BAL As New CLS_OperacionBAL
                    ' The operation is saved first so that it has an Id before the CFDI is
                    ' created.
                    OperacionPago.Id = Operacion_BAL.Save(OperacionPago)

                    SplashScreenManager1.SetWaitFormDescription("Generando CFDI....")
                    Dim Addenda As CLS_AddendaInfo = Nothing

                    Addenda = CLS_Addenda.SelectAddenda(OperacionPago.Receptor.Rfc, OperacionPago.TipoComprobante.Id, OperacionPago.NumeroOrden)


                    Dim CfdPago As CLS_ComprobanteInfo = Nothing
                    ' Only one converter runs, chosen by CFD version. Under any other version
                    ' CfdPago stays Nothing, and the exception below is raised after the operation
                    ' has already been saved.
                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv33 Then
                        CfdPago = RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, RecepcionPagosBAL.ConvertPagotoCFDPago(Pagos), Addenda, Nothing)
                    End If

                    If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDv40 Then
                        CfdPago = RecepcionPagosBAL.CreateCfdWithLorvavexLibrary2(OperacionPago, RecepcionPagosBAL.ConvertPagotoCFDPago40(Pagos), Addenda, Nothing)
                    End If

                    If CfdPago Is Nothing Then
                        Throw New Exception("No se pudo generar el CFDI del complemento de pago.")
                    End If


                    SplashScreenManager1.SetWaitFormDescription("Generando Poliza....")
                    ' The payment is linked to the operation and saved. The operation then takes
                    ' the CFDI's operation id and book id and is saved again. UpdatePagoGen then
                    ' ties the payment to the CFDI and the operation.
                    .Pago.OperacionId = OperacionPago.Id
                    Pagos(0).Id = RecepcionPagosBAL.Save(Pagos)
                    OperacionPago.Id = CfdPago.OperationId
                    OperacionPago.BookId = CfdPago.OperationBookId

                    Operacion_BAL.Save(OperacionPago)
                    If CfdPago IsNot Nothing Then
                        RecepcionPagosBAL.UpdatePagoGen(Pagos(0).Id, CfdPago.Id, CfdPago.ComprobanteBookId, OperacionPago.Id)

                    End If
                    ' Value 0 builds the policy with the CFDI stamping date, and value 2 uses the
                    ' alternate generator. Value 1, and any value not listed, generates no policy
                    ' here.
                    Select Case gGeneralConfig.idCxCProcesoDeContabilizacion
                        Case 0
                            SplashScreenManager1.SetWaitFormDescription("Generando Poliza....")
                            OperacionPago.cxcFolioPoliza = RecepcionPagosBAL.GenerarPolizaPago(.Pago, False, IDCuentaCliente, Nothing, CfdPago.FechaTimbrado)
                        Case 1
                        Case 2
                            SplashScreenManager1.SetWaitFormDescription("Generando Poliza....")
                            OperacionPago.cxcFolioPoliza = RecepcionPagosBAL.GenerarPolizaPago_DorlaTix(.Pago, False, IDCuentaCliente)
                    End Select

                    ' The operation's policy folio is stored only when one of the generators
                    ' returned a folio.
                    If String.IsNullOrEmpty(OperacionPago.cxcFolioPoliza) = False Then
                        Operacion_BAL.UpdateFolioPolizaCXC(OperacionPago, False)
                    End If
                    Result = True

                End If
            End With
            End Using
        Catch ex As Exception
            ' Every failure path, including validation errors, ends here. The message is shown
            ' with an information icon and Result stays False.
            MessageBox.Show($"Ip5. {ex.Message}", String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return Result
    End Function

#End Region

End Class
