' Builds and issues a payment complement for a set of invoice operations that share one receiver.
' TimbrarPago checks each operation and computes a related-document line for it, holding the prior
' balance, the amount paid and the remaining balance. It loads those lines and a payment header
' into a dialog. When the user confirms, it reuses the folio and operation already tied to the
' complement record identified by IDP, then creates and saves a new voucher and links it back to
' that record. Any exception is shown in a message box and makes the function return False.
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.Library
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSplashScreen


Partial Public Class CLS_RecepcionPagos

   ''' <summary>
   ''' Used only to read the payments already recorded against each invoice UUID.
   ''' </summary>
   Private mRecepcionPagosBAL As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL

   Private dtMonedas As DataTable

   Private mProgramMessageBarStaticItem As BarStaticItem
   Public Property ProgramMessageBarStaticItem() As BarStaticItem
      Get
         Return mProgramMessageBarStaticItem
      End Get
      Set(ByVal value As BarStaticItem)
         mProgramMessageBarStaticItem = value
      End Set
   End Property

   Private mSplashScreenManager1 As SplashScreenManager
   Public Property SplashScreenManager1() As SplashScreenManager
      Get
         Return mSplashScreenManager1
      End Get
      Set(ByVal value As SplashScreenManager)
         mSplashScreenManager1 = value
      End Set
   End Property


   ''' <summary>
   ''' Returns True only after the dialog is confirmed and the new voucher is saved. OperacionPago
   ''' is overwritten with the payment operation built after confirmation. IDP selects the payment
   ''' record whose account and complement are reused.
   ''' </summary>
   Public Function TimbrarPago(ByVal OperacionList As List(Of CLS_OperacionInfo), ByRef OperacionPago As CLS_OperacionInfo, ByVal IDP As Integer) As Boolean
      Dim bRet As Boolean
      Try

         ' The shared general configuration is loaded once, on demand. If it cannot be loaded, the
         ' function returns False without showing any message.
         If gGeneralConfig Is Nothing Then
            Dim gci As CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo
            gci = (New BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion
            If gci Is Nothing Then
               Return False
            End If
            gGeneralConfig = gci
         End If
         Dim uuid As String = String.Empty
         ' The Using block disposes the dialog on every path, including the exceptions thrown
         ' inside it.
         Using frmcfdpagos As New LORVAVEX.MINETRA.Satelites.Facturak.eFacturasWinForms.xFEC1120010

            With frmcfdpagos
               .lcFecha_Pago.Visible = True
               .LciCtaOrdenante.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
               .LciRfcEmisorCtaBen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

               ' These are declared once for the whole list and reset for each invoice, so a
               ' value found for one invoice does not carry over to later invoices.
               Dim iNumParcialidad As Integer = 0
               Dim dImpPag As Double = 0

               Dim bsRecP As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL
               Dim sRfcClienteGlobal As String

               ' An empty list goes to the Else branch and raises an error. A list containing
               ' Nothing is rejected before any item is read.
               If OperacionList.Count > 0 Then
                  If OperacionList.Contains(Nothing) Then
                     Throw New Exception("Error al crear el objeto pago. Operacion no definida.")
                  End If

                  Dim docRel As New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado)

                  ' The first operation's RFC and client id are the reference values that every
                  ' other operation and the client lookup are checked against.
                  sRfcClienteGlobal = OperacionList.Item(0).Receptor.Rfc
                  Dim IdClienteGlobal As Integer = OperacionList.Item(0).IDCliente
                  .Monedas = (New CLS_CFDIMonedaBAL).GetMonedas

                  For Each Operacion As CLS_OperacionInfo In OperacionList
                     Dim docRelacionado As New EntityObjects.Complementos.CLS_DoctoRelacionado
                     Dim operaciones As New List(Of EntityObjects.Complementos.CLS_DoctoRelacionado)
                     Dim SaldoFact As Double = 0
                     iNumParcialidad = 0
                     dImpPag = 0
                     ' obtener el total pagos
                     operaciones = mRecepcionPagosBAL.GetDocumentsByUUID(Operacion.UUID)
                     ' When several recorded payments match the UUID, the partial number and paid
                     ' amount of the last match are kept.
                     If operaciones IsNot Nothing Then
                        For Each doc As EntityObjects.Complementos.CLS_DoctoRelacionado In operaciones
                           If doc.IdDocumento = Operacion.UUID Then
                              ' A blank NumParcialidad counts as 0, which becomes partial number 1
                              ' when the line is built.
                              iNumParcialidad = If(String.IsNullOrWhiteSpace(doc.NumParcialidad), 0, doc.NumParcialidad)
                              dImpPag = doc.ImpPagado
                           End If
                        Next
                     End If

                     ' These checks run per operation, so the first invalid operation aborts the
                     ' whole list before the dialog opens.
                     If Operacion.TipoComprobante.TipoCfd <> BusinessLayer.TypeCFD.CFDI Then
                        Throw New Exception("Error al crear el objeto pago. Solo aplica para facturas de ingresos válidas.")
                     End If

                     If Operacion.Receptor Is Nothing OrElse Operacion.Receptor.Rfc = String.Empty OrElse Operacion.Receptor.Rfc <> sRfcClienteGlobal Then
                        Throw New Exception("Error al crear el objeto pago. Las operaciones son de distintos Rfc o no tiene receptor.")
                     End If

                     If String.IsNullOrEmpty(Operacion.cxcFolioPoliza) Then
                        Throw New Exception(String.Format("Error al crear el objeto pago. No hay factura relacionada a esta operación (ID: {0}). Puede considerar generar la factura primero.", Operacion.Id))
                     End If

                     'Buscar el cliente por Rfc y Background para saber que cuenta contable utiliza 
                     Dim clientBAL As New CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client
                     Dim cli As New CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo

                     ' With no client id the client is looked up by RFC alone; otherwise RFC and
                     ' id together pick the client. The client must have an accounting account,
                     ' because it is used to read the invoice balance.
                     If IdClienteGlobal = 0 Then
                        cli = clientBAL.GetClient(sRfcClienteGlobal)
                     Else

                        cli = clientBAL.GetClient(sRfcClienteGlobal, IdClienteGlobal)
                     End If

                     If cli Is Nothing OrElse String.IsNullOrEmpty(cli.CveCtaContable) Then
                        Throw New Exception(String.Format("Error al obtener la Cuenta de Anticipos a Clientes.", sRfcClienteGlobal))
                     End If

                     ' Reads the invoice's outstanding balance from the operation's book, by
                     ' client account and folio. A result of 0 makes the invoice total the prior
                     ' balance.
                     SaldoFact = Convert.ToDouble(New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL(Operacion.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(cli.CveCtaContable, Operacion.FolioNumber))

                     ' The currency "XXX" is rewritten as MXN before decimals and conversion are
                     ' computed.
                     If String.Compare(Operacion.Moneda, "XXX", True) = 0 Then Operacion.Moneda = "MXN"
                     Dim decimales As Integer = 2
                     ' The starting value of 2 is replaced by the number of decimals the dialog
                     ' reports for the currency.
                     decimales = .Decimales(Operacion.Moneda)
                     docRelacionado.Id = 0
                     docRelacionado.IdDocumento = Operacion.UUID
                     docRelacionado.Serie = Operacion.FolioSerie
                     docRelacionado.Folio = Operacion.FolioNumber
                     docRelacionado.MonedaDR = Operacion.Moneda
                     ' The exchange rate is filled in only when this invoice's currency differs
                     ' from the first operation's currency, which is the payment currency;
                     ' otherwise it is an empty string.
                     docRelacionado.TipoCambioDR = IIf(OperacionList.Item(0).Moneda <> Operacion.Moneda, Operacion.Paridad, String.Empty)
                     docRelacionado.MetodoDePagoDR = Operacion.MetodoPago
                     docRelacionado.NumParcialidad = If(iNumParcialidad > 0, iNumParcialidad, 1)
                     docRelacionado.ImpSaldoAnt = IIf(SaldoFact = 0, Operacion.TotalImporte, SaldoFact)

                     ' Non-MXN amounts are divided by Paridad, and only when Paridad is positive,
                     ' so a zero rate is never divided by. Example: balance 1160, USD, Paridad 20,
                     ' 2 decimals gives 58.00.
                     docRelacionado.ImpSaldoAnt = Math.Round(IIf(String.Compare(Operacion.Moneda, "MXN", True) <> 0 AndAlso Operacion.Paridad > 0, Convert.ToDecimal(docRelacionado.ImpSaldoAnt) / Operacion.Paridad, Convert.ToDecimal(docRelacionado.ImpSaldoAnt)), decimales)

                     ' For PPD the full prior balance is paid. For any other method, a previously
                     ' recorded payment amount is used when positive. Example: prior balance 58
                     ' and recorded 20 gives paid 20 and remaining 38; under PPD it gives paid 58
                     ' and remaining 0.
                     docRelacionado.ImpPagado = IIf(Operacion.MetodoPago <> "PPD", If(dImpPag > 0, dImpPag, Convert.ToDouble(docRelacionado.ImpSaldoAnt)), docRelacionado.ImpSaldoAnt)

                     docRelacionado.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(docRelacionado.ImpSaldoAnt) - Convert.ToDecimal(docRelacionado.ImpPagado), decimales)

                     docRel.Add(docRelacionado)
                  Next
                  .SetDocuments(docRel)
                  .Pago.Id = 0
                  ' The payment date is today in yyyy-MM-dd format. The payment form, currency and
                  ' rate come from the first operation, and the rate is left empty for MXN.
                  .Pago.FechaPago = Date.Now.ToString("yyyy-MM-dd")
                  .Pago.FormaDePagoP = OperacionList.Item(0).FormaPago
                  .Pago.MonedaP = OperacionList.Item(0).Moneda
                  .Pago.TipoCambioP = IIf(OperacionList.Item(0).Moneda = "MXN", String.Empty, OperacionList.Item(0).Paridad)
                  .Pago.NumOperacion = String.Empty
                  .Pago.RfcEmisorCtaOrd = String.Empty
                  .Pago.CtaOrdenante = String.Empty
                  .Pago.RfcEmisorCtaBen = String.Empty
                  .Pago.TipoCadPago = String.Empty
                  .Pago.CertPago = String.Empty
                  .Pago.CadPago = String.Empty
                  .Pago.SelloPago = String.Empty
                  .Pago.RFC = sRfcClienteGlobal

                  ' The receiving account comes from the IDP record and is shown read-only.
                  ' Amounts in the Importe column are locked as well, so the dialog cannot change
                  ' the computed values.
                  Dim sCuentaPago As String = bsRecP.CuentaPago(IDP)
                  .txtCuentaPago.Text = sCuentaPago.ToString
                  .txtCuentaPago.Enabled = False
                  .ViewOperaciones.Columns("Importe").OptionsColumn.AllowEdit = False
                  .txt_nombrerec.Text = OperacionList.Item(0).Receptor.RazonSocial

                  If .ShowDialog() = DialogResult.OK Then

                     Dim pagos As New List(Of EntityObjects.Complementos.CLS_Pago)
                     pagos.Add(.Pago)
                     uuid = .UUIDRelacionado
                     ' The receiver and issuing-place data come from the first operation. The
                     ' related UUID is whatever the dialog returns.
                     OperacionPago = bsRecP.CreateOperacionPago(OperacionList.Item(0).ExpedidoEn.CodigoPostal, OperacionList.Item(0).Receptor.Rfc, OperacionList.Item(0).Receptor.RazonSocial, OperacionList.Item(0).ResidenciaFiscal, OperacionList.Item(0).NumRegIdTrib, uuid, String.Empty, Nothing, String.Empty, String.Empty, String.Empty)

                     If IdClienteGlobal > 0 Then OperacionPago.IDCliente = IdClienteGlobal

                     ' The complement stored under IDP leads to its original voucher. The new
                     ' payment reuses that voucher's folio number, and the operation found by that
                     ' series and folio supplies its Id.
                     Dim complemBak As EntityObjects.Complementos.CLS_Pago = (New BusinessLayer.Complementos.CLS_RecepcionPagosBAL).GetComplementoByNumDoc(IDP)
                     Dim instComp As New BusinessLayer.CLS_ComprobanteBAL
                     Dim Complem_ori As New CLS_ComprobanteInfo
                     Dim ComprobanteNew As New CLS_ComprobanteInfo
                     Complem_ori.Id = complemBak.ComprobanteId
                     Complem_ori.ComprobanteBookId = complemBak.ComprobanteBookId
                     Complem_ori = instComp.GetComprobante(Complem_ori)
                     OperacionPago.FolioNumber = Complem_ori.FolioNumber
                     Dim objDAO As New CLS_OperacionDAO
                     Dim cConserv As CLS_SerieInfo = (New BusinessLayer.CLS_SerieBAL).GetSeriesBySerie(Complem_ori.FolioSeries)
                     Dim Operacion_f As CLS_OperacionInfo = objDAO.GetOperacionBySerieFolioOper(cConserv, OperacionPago)

                     OperacionPago.Id = Operacion_f.Id

                     ComprobanteNew = bsRecP.CreateCfdWithLorvavexLibrary2(OperacionPago, bsRecP.ConvertPagotoCFDPago(pagos), Nothing, Nothing)
                     ' The operation type is copied from the original voucher's series.
                     ComprobanteNew.OperationType = CInt(cConserv.OperationType)

                     ' After saving, the IDP record is updated with the new voucher id, its book
                     ' id and the reused operation id.
                     instComp.Save(ComprobanteNew, Nothing)
                     If ComprobanteNew IsNot Nothing Then
                        bsRecP.UpdatePagoGen(IDP, ComprobanteNew.Id, ComprobanteNew.ComprobanteBookId, OperacionPago.Id)
                     End If
                     bRet = True
                  End If
               Else
                  Throw New Exception("Es necesario seleccionar al menos una operación para realizar el pago.")
               End If
            End With
         End Using
      Catch ex As Exception
         ' Validation errors thrown above land here too. They are shown to the user, and the
         ' function returns False.
         MessageBox.Show(String.Format("Error al capturar el Complemento de pagos: {0}", ex.Message))
      End Try
      Return bRet
   End Function

End Class
