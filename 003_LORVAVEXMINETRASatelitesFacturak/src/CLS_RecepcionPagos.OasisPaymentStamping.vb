' Builds a payment receipt complement for a group of invoices that are paid together, and saves
' it. TimbrarPagoOASIS first checks every invoice against the first one's receiver. It then works
' out each invoice's related-document amounts from the ledger balance. Next it preloads the
' xFEC1120110 dialog with those documents and the payment header. Only if the user confirms does
' it create the payment operation, reuse the folio and operation found through the existing
' complement for IDP, build and save the CFDI, and update the stored payment records. Any
' exception is shown in a message box and yields False.
Imports DevExpress.XtraEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DevExpress.XtraPrinting

Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraReports.Parameters
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity.Catalogos
Imports System.Runtime.CompilerServices
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business

Partial Public Class CLS_RecepcionPagos

    ''' <summary>
    ''' Timbra el pago por lorvavex
    ''' </summary>
    Public Function TimbrarPagoOASIS(OperacionList As List(Of CLS_OperacionInfo), ByRef OperacionPago As CLS_OperacionInfo, IDP As Integer) As Boolean
        ' Stays False when the dialog is cancelled or any exception is raised, since only the
        ' confirmed path sets it.
        Dim TimbradoResult As Boolean = False

        Try
            ' The configuration is loaded lazily because TipoPagoClientes is read later, both
            ' inside the loop and when setting up the grid.
            If gGeneralConfig Is Nothing Then
                gGeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion
            End If

            ' The Using block disposes the dialog on every exit path, including the exceptions
            ' thrown inside it.
            Using frx As New xFEC1120110
                Dim rpBal As New CLS_RecepcionPagosBAL
                If OperacionList.Count > 0 Then

                    ' Rejecting Nothing entries here keeps the following OperacionList(0) accesses
                    ' from failing with a null reference.
                    If OperacionList.Contains(Nothing) Then Throw New Exception("No se especificó la operaciòn. Verifique por favor.")
                    Dim documentos As New List(Of CLS_DoctoRelacionado)
                    ' The first invoice's receiver RFC and client ID act as the reference that
                    ' every later invoice and the client lookup rely on.
                    Dim RfcReceptor As String = OperacionList(0).Receptor.Rfc
                    Dim IDCLienteP As Integer = OperacionList(0).IDCliente
                    Dim op As CLS_OperacionInfo
                    Dim doc As CLS_DoctoRelacionado
                    Dim ImpSaldoAntOP As Double

                    frx.Monedas = (New CLS_CFDIMonedaBAL).GetMonedas

                    For Each fac As CLS_OperacionInfo In OperacionList

                        doc = New CLS_DoctoRelacionado

                        ImpSaldoAntOP = 0

                        op = fac

                        Dim Decimales As Integer = 2

                        If op.TipoComprobante.TipoCfd = TypeCFD.CFDI Then


                            ' An empty RFC is rejected even when it equals the reference, so every
                            ' invoice must name the same non-empty receiver.
                            If op.Receptor Is Nothing OrElse op.Receptor.Rfc = String.Empty OrElse op.Receptor.Rfc <> RfcReceptor Then Throw New Exception("El receptor del pago es distinto a las facturas")
                            If String.IsNullOrEmpty(op.cxcFolioPoliza) Then Throw New Exception(String.Format("El folio del cargo por cobrar en la factura ({0}) NO ha sido generado. Verifique por favor", op.Id))

                            Dim cliBook As New Client
                            Dim cliInfo As New CLS_ClientInfo
                            ' A client ID of 0 means the client is searched by RFC alone; any
                            ' other value narrows the search to that RFC and ID.
                            If IDCLienteP = 0 Then
                                cliInfo = cliBook.GetClient(RfcReceptor)
                            Else
                                cliInfo = cliBook.GetClient(RfcReceptor, IDCLienteP)
                            End If
                            If cliInfo Is Nothing OrElse String.IsNullOrEmpty(cliInfo.CveCtaContable) Then Throw New Exception(String.Format("No se ha configurado la cuenta contable para el cliente: ({0})", RfcReceptor))
                            ' The previous balance is read from the client's ledger account for
                            ' this invoice folio, so the client must have CveCtaContable set.
                            ImpSaldoAntOP = Convert.ToDouble(New CLS_PolizaBAL(op.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(cliInfo.CveCtaContable, op.FolioNumber))

                            ' "XXX" is treated as pesos here, before the decimals lookup and the
                            ' document currency are derived from op.Moneda.
                            If String.Compare(op.Moneda, "XXX", True) = 0 Then
                                op.Moneda = "MXN"
                            End If

                            Decimales = frx.Decimales(op.Moneda)

                            doc.Id = 0
                            doc.IdDocumento = op.UUID
                            doc.Serie = op.FolioSerie
                            doc.Folio = op.FolioNumber
                            doc.MonedaDR = op.Moneda
                            ' The exchange rate is filled only when this invoice's currency
                            ' differs from the first invoice's; otherwise it is an empty string.
                            doc.TipoCambioDR = IIf(OperacionList(0).Moneda <> op.Moneda, op.Paridad, String.Empty)
                            doc.MetodoDePagoDR = op.MetodoPago
                            doc.NumParcialidad = 1
                            ' A ledger balance of zero falls back to the invoice total; for
                            ' example, balance 0 and total 1160 give 1160.
                            doc.ImpSaldoAnt = IIf(ImpSaldoAntOP = 0, op.TotalImporte, ImpSaldoAntOP)
                            ' For a non-MXN invoice with Paridad above zero the amount is divided
                            ' by it; for example, 1000 with Paridad 20 and 2 decimals becomes
                            ' 50.00.
                            doc.ImpSaldoAnt = Math.Round(If(String.Compare(op.Moneda, "MXN", True) <> 0 AndAlso op.Paridad > 0, Convert.ToDecimal(doc.ImpSaldoAnt) / op.Paridad, Convert.ToDecimal(doc.ImpSaldoAnt)), Decimales)
                            ' Only PPD invoices are paid in full. With PPD 50, ImpPagado is 50 and
                            ' the remaining balance is 0; with any other method, ImpPagado is 0
                            ' and the remaining balance stays 50.
                            doc.ImpPagado = IIf(op.MetodoPago <> "PPD", 0, doc.ImpSaldoAnt)
                            doc.ImpSaldoInsoluto = Math.Round(Decimal.Subtract(Convert.ToDecimal(doc.ImpSaldoAnt), Convert.ToDecimal(doc.ImpPagado)), Decimales)

                            ''gGeneralConfig.TipoPagoClientes devuele 0 si es clientes normales
                            If gGeneralConfig.TipoPagoClientes <> CLS_GeneralConfigInfo.eTipoClientePago.ClienteNormal Then
                                ' When clients are not the normal type, the tip in ExtraNumerico1
                                ' is paid in full, so its remaining balance is zero and GranTotal
                                ' is tip plus amount paid.
                                doc.PropinaAnt = op.ExtraNumerico1
                                doc.PropinaPagada = op.ExtraNumerico1
                                doc.PropinaInsoluto = 0
                                doc.GranTotal = Convert.ToDouble(op.ExtraNumerico1) + doc.ImpPagado
                            End If

                            documentos.Add(doc)
                        Else
                            ' A single non-CFDI invoice aborts the whole batch before anything is
                            ' shown or saved.
                            Throw New Exception("Sólo se permiten facturas para elaborar este tipo de Comprobante Fiscal Especial")
                        End If

                    Next

                    frx.SetDocuments(documentos)
                    frx.Pago.Id = 0 ''Nuevo Comprobante
                    ' The payment date is the current local time, formatted without a time zone
                    ' offset.
                    frx.Pago.FechaPago = Date.Now.ToString("yyyy-MM-dd'T'HH:mm:ss")
                    frx.Pago.FormaDePagoP = OperacionList(0).FormaPago

                    frx.Pago.MonedaP = OperacionList(0).Moneda
                    ' The exchange rate is empty for MXN; for any other currency it is the first
                    ' invoice's Paridad.
                    frx.Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", String.Empty, OperacionList(0).Paridad)
                    frx.Pago.NumOperacion = String.Empty
                    frx.Pago.RfcEmisorCtaOrd = String.Empty
                    frx.Pago.CtaOrdenante = String.Empty
                    frx.Pago.RfcEmisorCtaBen = String.Empty
                    frx.Pago.TipoCadPago = String.Empty
                    frx.Pago.CertPago = String.Empty
                    frx.Pago.CadPago = String.Empty
                    frx.Pago.SelloPago = String.Empty
                    frx.Pago.RFC = RfcReceptor

                    ' The payment account number derived from IDP is displayed but locked against
                    ' editing.
                    Dim nPagoGen As String = rpBal.CuentaPago(IDP)
                    frx.txtCuentaCliente.Text = nPagoGen.ToString
                    frx.txtCuentaCliente.Enabled = False

                    ' Paid amounts are locked in the grid so they stay equal to the values
                    ' computed in the loop.
                    frx.GridView1.Columns("ImpPagado").OptionsColumn.AllowEdit = False
                    frx.txtRtn.Text = OperacionList(0).Receptor.RazonSocial

                    If gGeneralConfig.TipoPagoClientes <> CLS_GeneralConfigInfo.eTipoClientePago.ClienteNormal Then

                        frx.GridView1.Columns("PropinaPagada").OptionsColumn.AllowEdit = False

                    End If


                    ' Everything that creates or saves data runs only after the user confirms;
                    ' cancelling returns False.
                    If frx.ShowDialog() = DialogResult.OK Then
                        Dim lsPagos As New List(Of CLS_Pago)
                        lsPagos.Add(frx.Pago)

                        ' The payment operation takes its postal code, receiver and tax residence
                        ' data from the first invoice.
                        OperacionPago = rpBal.CreateOperacionPago(OperacionList(0).ExpedidoEn.CodigoPostal, OperacionList(0).Receptor.Rfc, OperacionList(0).Receptor.RazonSocial, OperacionList(0).ResidenciaFiscal, OperacionList(0).NumRegIdTrib, String.Empty, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)

                        ''guarda el IDCliente en la OperacionPago para recuperarlo en el proceso de timbrado
                        If IDCLienteP > 0 Then

                            OperacionPago.IDCliente = IDCLienteP

                        End If

                        Dim ComplementoOP As CLS_Pago
                        Dim Pago As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                        ' The existing complement for IDP supplies the comprobante ID and book,
                        ' which are used to fetch the folio number and series reused by this
                        ' payment.
                        ComplementoOP = Pago.GetComplementoByNumDoc(IDP)

                        Dim CompBAL As New BusinessLayer.CLS_ComprobanteBAL
                        Dim pComp As New CLS_ComprobanteInfo

                        pComp.Id = ComplementoOP.ComprobanteId
                        pComp.ComprobanteBookId = ComplementoOP.ComprobanteBookId

                        pComp = CompBAL.GetComprobante(pComp)
                        OperacionPago.FolioNumber = pComp.FolioNumber

                        Dim ObjOperacionDAO As New CLS_OperacionDAO
                        Dim SerieCP As CLS_SerieInfo = (New BusinessLayer.CLS_SerieBAL).GetSeriesBySerie(pComp.FolioSeries)

                        Dim opp As CLS_OperacionInfo
                        ' The operation ID is resolved from the series and the folio just copied
                        ' onto OperacionPago, so the folio must be set first.
                        opp = ObjOperacionDAO.GetOperacionBySerieFolioOper(SerieCP, OperacionPago)
                        OperacionPago.Id = opp.Id

                        Dim cfd As CLS_ComprobanteInfo
                        ' The CFDI is built from a list that holds only the single payment edited
                        ' in the dialog.
                        cfd = rpBal.CreateCfdWithLorvavexLibrary2(OperacionPago, rpBal.ConvertPagotoCFDPago(lsPagos), Nothing, Nothing)
                        cfd.OperationType = CInt(SerieCP.OperationType)

                        CompBAL.Save(cfd, Date.MinValue)

                        If Not cfd Is Nothing Then
                            ' Links the payment record IDP to the new comprobante and operation,
                            ' then stores the confirmed payment details.
                            rpBal.UpdatePagoGen(IDP, cfd.Id, cfd.ComprobanteBookId, OperacionPago.Id)
                            rpBal.ActualizarPagos(IDP, lsPagos)
                        End If
                        TimbradoResult = True
                    End If
                Else
                    Throw New Exception("No se especificaron las operaciones (facturas) a cobrar.")
                End If
            End Using


        Catch ex As Exception
            ' The exception is swallowed after it is shown, so callers only see the False result.
            MessageBox.Show(String.Format("Ocurrió un error al Timbrar la Operacion Nómina." & vbCrLf & vbCrLf & "Descripcion: {0}", ex.Message))

        End Try

        Return TimbradoResult
    End Function
End Class
