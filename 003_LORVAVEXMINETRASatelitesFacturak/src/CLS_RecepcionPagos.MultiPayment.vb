' Builds a payment complement covering several selected credit notes by turning each operation
' into a related-document row and then letting the user edit and confirm the payment in a modal
' form. GenerarPagoMulti validates each operation, works out its installment number and balances
' from earlier payment complements and the accounting ledger, and converts amounts into the
' document's currency. It then merges in documents from an already selected payment, or updates
' installments from a list of prior payments, before filling the form. createTableAuxPago and
' AddFactAux share the dtFacturasAux table: the table must be created first, then filled row by
' row.
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraSplashScreen
Imports CFDLib
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos

Partial Public Class CLS_RecepcionPagos
  ''' <summary>
  ''' Auxiliary table of invoice identifiers, created by createTableAuxPago and filled by
  ''' AddFactAux.
  ''' </summary>
  Private dtFacturasAux As DataTable

  ''' <summary>
  ''' Returns the confirmed payment from the form, or Nothing on cancel, on error or when no
  ''' operations are given. Extras and PM_SucursalInfo are written only when the user accepts the
  ''' dialog. Compensacion, when not empty, replaces the first operation's payment method unless
  ''' PagoSeleccionado supplies one.
  ''' </summary>
  Public Function GenerarPagoMulti(OperacionList As List(Of CLS_OperacionInfo), PagoSeleccionado As CLS_Pago, PagosList As List(Of CLS_Pago), ByRef Extras As String, Optional Compensacion As String = "", Optional ExpedPorSucursal As Boolean = False, Optional ByRef PM_SucursalInfo As CLS_SurcursalInfo = Nothing) As CLS_Pago
    Try
      SetProgramMessage("Recuperando Configuracion Interna...")
      If gGeneralConfig Is Nothing Then
        gGeneralConfig = New CLS_GeneralConfigBAL().LoadGeneralConfiguracion()
      End If

      Dim DoctoRelList As New List(Of CLS_DoctoRelacionado)
      Dim ImpSaldoAntList As New List(Of String)
      Dim RFC As String
      Dim ClientBal As CLS_ClientInfo
      Dim idCliente As Integer
      Dim Impimporte As Double
      Dim n_Decimales As Integer
      Dim SucursalSolicitanteInfo As CLS_SurcursalInfo
      SetProgramMessage("Iniciando pago multiple")
      If Not SplashScreenManager1.IsSplashFormVisible Then
        SplashScreenManager1.ShowWaitForm()
      End If
      SplashScreenManager1.SetWaitFormDescription("Iniciando pago multiple")

      Using FrmPagoMulti = New xFEC1120010()
        FrmPagoMulti.TipoEntidad.Visibility = LayoutVisibility.Always
        FrmPagoMulti.TipoEntidad0.Visibility = LayoutVisibility.Always
        Dim BAL As New CLS_RecepcionPagosBAL
        Dim ClienteBal As New CLS_SucursalBAL

        If OperacionList IsNot Nothing AndAlso OperacionList.Count > 0 Then

          If OperacionList.Count > 0 Then

            ' Two decimals is only the starting value; each operation replaces it with its own
            ' currency's precision.
            n_Decimales = 2
            If OperacionList.Contains(Nothing) Then
              Throw New Exception("Uno de los elementos seleccionados es nulo")
            End If

            Impimporte = 0
            ' The first operation's RFC and client id act as the reference that every other
            ' operation must match.
            RFC = OperacionList(0).Receptor.Rfc
            idCliente = OperacionList(0).IDCliente
            FrmPagoMulti.Monedas = New CLS_CFDIMonedaBAL().GetMonedas()

            For Each oper As CLS_OperacionInfo In OperacionList
              Dim DoctoRel As CLS_DoctoRelacionado = New CLS_DoctoRelacionado()
              Dim numParcialidad As Integer = 0
              Dim ImpSaldoAnt As Double = 0
              Dim ImpPagado As Double = 0

              Dim ComprobanteBAL As New CLS_ComprobanteBAL

              'Validar
              If oper.TipoComprobante.TipoCfd <> BusinessLayer.TypeCFD.Egreso Then
                Throw New Exception("El documento debe ser una nota de crédito.")
              End If
              ' Every operation must have a receptor with a non-empty RFC equal to the first
              ' operation's RFC, so a mixed selection stops the whole run.
              If oper.Receptor Is Nothing OrElse oper.Receptor.Rfc = String.Empty OrElse oper.Receptor.Rfc <> RFC Then
                Throw New Exception("El receptor del documento debe ser el mismo que el del pago asociado, por lo tanto los datos del receptor deben ser iguales.")
              End If
              ' An operation without a receivables folio is rejected, and its Id is quoted in the
              ' message.
              If String.IsNullOrEmpty(oper.cxcFolioPoliza) Then
                Throw New Exception(String.Format("El documento identificado como 'Id Comprobante: {0}', no se encuentra relacionado al documento a covertir o a pagar. Abra el módulo Clientes en Cuentas por Cobrar y concilie el documento antes de continuar.", oper.Id))
              End If

              'Obtenemos los documentos relacionados del importe total del comprobante para obtener el importe dado de abono o factura respectivamente.
              Dim DoctoRelCViewList As List(Of CLS_DoctoRelacionado) = BAL.GetDocumentsByUUID(oper.UUID)
              ' The installment number is one more than the count of earlier payment complements
              ' that exist and are not cancelled. For example, three related rows where one
              ' complement is cancelled give a count of 2 and installment 3.
              If DoctoRelCViewList.Count > 0 Then
                Dim cont_pagos As Integer = 0

                For Each DoctoPago As CLS_DoctoRelacionado In DoctoRelCViewList
                  Dim auxPago As CLS_Pago = BAL.GetComplementoByNumDoc(DoctoPago.OperacionId)
                  ' A complement counts only when it exists, has positive comprobante and book
                  ' ids, and its comprobante is not cancelled.
                  If Not auxPago Is Nothing AndAlso auxPago.ComprobanteId > 0 AndAlso auxPago.ComprobanteBookId > 0 AndAlso Not ComprobanteBAL.GetComprobanteByBookIdNum_Doc(auxPago.ComprobanteId, auxPago.ComprobanteBookId).IsCancelled Then
                    cont_pagos = cont_pagos + 1
                  Else
                    Continue For
                  End If

                Next
                numParcialidad = cont_pagos + 1

                ImpSaldoAnt = DoctoRelCViewList.Last.ImpSaldoInsoluto

                ' The paid amount from the last related row is capped at that row's unpaid
                ' balance. Paid 500 with a balance of 300 yields 300.
                ImpPagado = IIf(DoctoRelCViewList.Last.ImpPagado > DoctoRelCViewList.Last.ImpSaldoInsoluto, DoctoRelCViewList.Last.ImpSaldoInsoluto, DoctoRelCViewList.Last.ImpPagado)
              End If

              Dim ClientBulBl As New DefaultBooks.Client
              ' A client id of zero means the lookup uses the RFC only; otherwise both values
              ' narrow the search.
              If idCliente = 0 Then
                ClientBal = ClientBulBl.GetClient(RFC)
              Else
                ClientBal = ClientBulBl.GetClient(RFC, idCliente)
              End If

              If ClientBal Is Nothing OrElse String.IsNullOrEmpty(ClientBal.CveCtaContable) Then
                Throw New Exception(String.Format("El receptor con RFC {0}, no tiene definida una cuenta contable predeterminada que sirva de base para obtener el cargo correspondiente al documento seleccionado, por favor asigne o cree una cuenta contable al receptor.", RFC))
              End If
              ' The ledger balance of the invoice on the client's default account replaces the
              ' previous balance taken from the last related document, so the ledger figure wins.
              ImpSaldoAnt = Convert.ToDouble(New DefaultBooks.CLS_PolizaBAL(oper.BookId) With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(ClientBal.CveCtaContable, oper.FolioNumber))

              Impimporte += IIf(ImpPagado > 0, ImpPagado, oper.TotalImporte)

              ' A currency of "pesos" (in any case) or an empty currency is normalized to "MXN"
              ' before the decimals and conversions below use it.
              If String.Compare(oper.Moneda, "pesos", True) = 0 OrElse String.IsNullOrEmpty(oper.Moneda) Then
                oper.Moneda = "MXN"
              End If

              n_Decimales = FrmPagoMulti.Decimales(oper.Moneda)

              If PagoSeleccionado IsNot Nothing Then
                ' After this loop the flag is True only when no document of the selected payment
                ' has this operation's UUID. If the selected payment has no documents, the flag
                ' stays False and the operation is not added here.
                Dim flag_Doctos As Boolean = False
                For Each Item In PagoSeleccionado.Documentos
                  If Item.IdDocumento <> oper.UUID Then
                    flag_Doctos = True
                    Continue For
                  Else
                    flag_Doctos = False
                    Exit For
                  End If
                Next

                If flag_Doctos Then
                  DoctoRel.Id = oper.Id
                  DoctoRel.IdDocumento = oper.UUID
                  DoctoRel.Serie = oper.FolioSerie
                  DoctoRel.Folio = oper.FolioNumber
                  DoctoRel.MonedaDR = oper.Moneda
                  ' An exchange rate is written only when this document's currency differs from
                  ' the first operation's currency; otherwise the field is blank.
                  DoctoRel.TipoCambioDR = IIf(OperacionList(0).Moneda <> oper.Moneda, oper.Paridad, String.Empty)
                  DoctoRel.TipoCambioFactura = oper.Paridad
                  DoctoRel.MetodoDePagoDR = oper.MetodoPago
                  ' With a zero count it is 1 for PPD documents and blank for the rest.
                  DoctoRel.NumParcialidad = IIf(numParcialidad = 0, IIf(oper.MetodoPago <> "PPD", "", "1"), numParcialidad.ToString)
                  ' A zero balance falls back to the document total. For a non-MXN document with a
                  ' positive rate, the balance is divided by the rate: 11600 at rate 20 gives
                  ' 580.00 with two decimals.
                  DoctoRel.ImpSaldoAnt = IIf(ImpSaldoAnt = 0, oper.TotalImporte, ImpSaldoAnt)
                  If String.Compare(oper.Moneda, "MXN", True) <> 0 AndAlso oper.Paridad > 0 Then
                    DoctoRel.ImpSaldoAnt = Math.Round((Convert.ToDecimal(DoctoRel.ImpSaldoAnt) / oper.Paridad), n_Decimales)
                  Else
                    DoctoRel.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoRel.ImpSaldoAnt), n_Decimales)
                  End If
                  ' PPD documents are paid in full, so the paid amount equals the previous
                  ' balance. Other methods leave it blank.
                  DoctoRel.ImpPagado = IIf(oper.MetodoPago <> "PPD", "", DoctoRel.ImpSaldoAnt)
                  ' The unpaid balance is the previous balance minus the paid amount, with a blank
                  ' paid amount treated as zero. A PPD row therefore ends at 0, and any other row
                  ' keeps its whole balance.
                  DoctoRel.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(DoctoRel.ImpSaldoAnt) - If(String.IsNullOrEmpty(DoctoRel.ImpPagado), 0D, Convert.ToDecimal(DoctoRel.ImpPagado)), n_Decimales)

                  DoctoRelList.Add(DoctoRel)
                  ' Non-empty previous balances are also collected in a separate list, which is
                  ' handed to the form.
                  If Not String.IsNullOrEmpty(DoctoRel.ImpSaldoAnt) Then
                    ImpSaldoAntList.Add(DoctoRel.ImpSaldoAnt)
                  End If
                End If
              Else
                ' With no selected payment, every operation is added using the same mapping as
                ' above, without checking for duplicates.
                DoctoRel.Id = oper.Id
                DoctoRel.IdDocumento = oper.UUID
                DoctoRel.Serie = oper.FolioSerie
                DoctoRel.Folio = oper.FolioNumber
                DoctoRel.MonedaDR = oper.Moneda
                DoctoRel.TipoCambioDR = IIf(OperacionList(0).Moneda <> oper.Moneda, oper.Paridad, "")
                DoctoRel.TipoCambioFactura = oper.Paridad
                DoctoRel.MetodoDePagoDR = oper.MetodoPago
                DoctoRel.NumParcialidad = IIf(numParcialidad = 0, IIf(oper.MetodoPago <> "PPD", "", "1"), numParcialidad.ToString)
                DoctoRel.ImpSaldoAnt = IIf(ImpSaldoAnt = 0, oper.TotalImporte, ImpSaldoAnt)
                If String.Compare(oper.Moneda, "MXN", True) <> 0 AndAlso oper.Paridad > 0 Then
                  DoctoRel.ImpSaldoAnt = Math.Round((Convert.ToDecimal(DoctoRel.ImpSaldoAnt) / oper.Paridad), n_Decimales)
                Else
                  DoctoRel.ImpSaldoAnt = Math.Round(Convert.ToDecimal(DoctoRel.ImpSaldoAnt), n_Decimales)
                End If
                DoctoRel.ImpPagado = IIf(oper.MetodoPago <> "PPD", "", DoctoRel.ImpSaldoAnt)
                DoctoRel.ImpSaldoInsoluto = Math.Round(Convert.ToDecimal(DoctoRel.ImpSaldoAnt) - If(String.IsNullOrEmpty(DoctoRel.ImpPagado), 0D, Convert.ToDecimal(DoctoRel.ImpPagado)), n_Decimales)
                DoctoRelList.Add(DoctoRel)
                If Not String.IsNullOrEmpty(DoctoRel.ImpSaldoAnt) Then
                  ImpSaldoAntList.Add(DoctoRel.ImpSaldoAnt)
                End If
              End If

            Next

            If PagoSeleccionado IsNot Nothing Then

              ' The selected payment's existing documents are copied after the newly built rows,
              ' keeping their own Id, installment and amounts. Decimals are taken from each
              ' document's currency.
              If PagoSeleccionado.Documentos.Count > 0 Then
                For Each item In PagoSeleccionado.Documentos
                  Dim DoctoRel As CLS_DoctoRelacionado = New CLS_DoctoRelacionado
                  n_Decimales = FrmPagoMulti.Decimales(item.MonedaDR)
                  DoctoRel.Id = item.Id
                  DoctoRel.IdDocumento = item.IdDocumento
                  DoctoRel.Serie = item.Serie
                  DoctoRel.Folio = item.Folio
                  DoctoRel.MonedaDR = item.MonedaDR
                  DoctoRel.TipoCambioDR = item.TipoCambioDR
                  DoctoRel.TipoCambioFactura = item.TipoCambioFactura
                  DoctoRel.MetodoDePagoDR = item.MetodoDePagoDR
                  DoctoRel.NumParcialidad = item.NumParcialidad
                  DoctoRel.ImpSaldoAnt = item.ImpSaldoAnt
                  DoctoRel.ImpPagado = item.ImpPagado
                  DoctoRel.ImpSaldoInsoluto = item.ImpSaldoInsoluto
                  DoctoRelList.Add(DoctoRel)
                  If Not String.IsNullOrEmpty(DoctoRel.ImpSaldoAnt) Then
                    ImpSaldoAntList.Add(DoctoRel.ImpSaldoAnt)
                  End If

                Next
              End If
            ElseIf PagosList IsNot Nothing AndAlso PagosList.Count > 0 Then
              ' Each row matching a document in an earlier payment takes the next installment
              ' number, and that payment's unpaid balance becomes both its previous and remaining
              ' balance, with the paid amount reset to 0. Matches are applied in list order, so
              ' the last matching document decides. For example, installment 2 with 400 left gives
              ' installment 3, previous balance 400 and paid 0.
              For Each item In DoctoRelList

                For Each it As CLS_Pago In PagosList
                  For Each ite In it.Documentos
                    If item.IdDocumento = ite.IdDocumento Then
                      item.NumParcialidad = ite.NumParcialidad + 1
                      item.ImpSaldoAnt = ite.ImpSaldoInsoluto
                      item.ImpPagado = 0
                      item.ImpSaldoInsoluto = ite.ImpSaldoInsoluto

                    End If
                  Next
                Next

              Next
            End If

            ' Payment header fields start from the first operation. The Id is reset to 0, and the
            ' bank and certificate fields are cleared for the user to fill in.
            FrmPagoMulti.OperacionListPropina = OperacionList
            FrmPagoMulti.SetDocuments(DoctoRelList)
            FrmPagoMulti.Pago.Id = 0
            ' The month abbreviation in this date format follows the current culture.
            FrmPagoMulti.Pago.FechaPago = Date.Now.ToString("dd/MMM/yyyy")
            ' The payment method is taken first from the selected payment, then from Compensacion,
            ' then from the first operation.
            FrmPagoMulti.Pago.FormaDePagoP = If(PagoSeleccionado Is Nothing, If(String.IsNullOrEmpty(Compensacion), OperacionList(0).FormaPago, Compensacion), PagoSeleccionado.FormaDePagoP)
            FrmPagoMulti.Pago.MonedaP = OperacionList(0).Moneda
            ' The exchange rate is left blank only for an exact "MXN"; any other currency carries
            ' the first operation's rate.
            FrmPagoMulti.Pago.TipoCambioP = IIf(OperacionList(0).Moneda = "MXN", "", OperacionList(0).Paridad)
            FrmPagoMulti.Pago.NumOperacion = String.Empty
            FrmPagoMulti.Pago.RfcEmisorCtaOrd = String.Empty
            FrmPagoMulti.Pago.CtaOrdenante = String.Empty
            FrmPagoMulti.Pago.RfcEmisorCtaBen = String.Empty
            FrmPagoMulti.Pago.TipoCadPago = String.Empty
            FrmPagoMulti.Pago.CertPago = String.Empty
            FrmPagoMulti.Pago.CadPago = String.Empty
            FrmPagoMulti.Pago.SelloPago = String.Empty
            FrmPagoMulti.Pago.RFC = RFC
            FrmPagoMulti.TxtRazonSocial.Text = OperacionList(0).Receptor.RazonSocial

            ' Branch data is passed only when issuing by branch. A supplied branch takes
            ' precedence over the first operation's issuing branch.
            If ExpedPorSucursal Then

              If PM_SucursalInfo IsNot Nothing Then
                FrmPagoMulti.CodigoPostalSucursal = PM_SucursalInfo.CodigoPostal
                FrmPagoMulti.NombreSucursal = PM_SucursalInfo.Nombre
                FrmPagoMulti.SucursalIDAux = PM_SucursalInfo.Id
              Else
                FrmPagoMulti.CodigoPostalSucursal = OperacionList(0).ExpedidoEn.CodigoPostal
                FrmPagoMulti.NombreSucursal = OperacionList(0).ExpedidoEn.Nombre
                ' A branch id that is not positive becomes an empty string instead of a number.
                FrmPagoMulti.SucursalIDAux = IIf(OperacionList(0).ExpedidoEn.Id > 0, OperacionList(0).ExpedidoEn.Id.ToString.Trim, String.Empty)
              End If

            End If

            FrmPagoMulti.TxtCuentaMasterPago.Text = If(Not IsDBNull(gGeneralConfig), gGeneralConfig.CuentaPagoDefault, String.Empty)

            FrmPagoMulti.ImpSaldoAntList = ImpSaldoAntList
            FrmPagoMulti.SplashScreenManager3 = SplashScreenManager1
            ' The ByRef outputs are written only on OK.
            If FrmPagoMulti.ShowDialog() = DialogResult.OK Then

              If Not SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.ShowWaitForm()
              End If
              SucursalSolicitanteInfo = New CLS_SurcursalInfo
              SucursalSolicitanteInfo = FrmPagoMulti.S_SucursalInfo

              ' Extras joins the form's amount and tax text with a fixed separator, e.g.
              ' "100.00--Impuesto---16.00".
              Extras = FrmPagoMulti.TxtImporte.Text + "--Impuesto---" + FrmPagoMulti.txtImpuesto.Text

              ' The caller receives the branch that the form selected, replacing whatever was
              ' passed in.
              PM_SucursalInfo = SucursalSolicitanteInfo

              SetProgramMessage(String.Empty)

              Return FrmPagoMulti.Pago

            Else
              SetProgramMessage(String.Empty)
              Return Nothing
            End If
          Else
            Throw New Exception("No puede haber documentos con forma de pago distinta, por favor elija documentos para generar un pago con la misma forma de pago.")
          End If
        Else
          If PagoSeleccionado IsNot Nothing Then

            If PagoSeleccionado.Documentos.Count > 0 Then
              ' With no operations, the selected payment's documents are copied with Id reset to
              ' 0. No dialog is shown, so execution falls through to the final Return Nothing.
              For Each item In PagoSeleccionado.Documentos
                Dim DoctoRel As CLS_DoctoRelacionado = New CLS_DoctoRelacionado
                DoctoRel.Id = 0
                DoctoRel.IdDocumento = item.IdDocumento
                DoctoRel.Serie = item.Serie
                DoctoRel.Folio = item.Folio
                DoctoRel.MonedaDR = item.MonedaDR
                DoctoRel.TipoCambioDR = item.TipoCambioDR
                DoctoRel.TipoCambioFactura = item.TipoCambioFactura
                DoctoRel.MetodoDePagoDR = item.MetodoDePagoDR
                DoctoRel.NumParcialidad = item.NumParcialidad
                DoctoRel.ImpSaldoAnt = item.ImpSaldoAnt
                DoctoRel.ImpPagado = item.ImpPagado
                DoctoRel.ImpSaldoInsoluto = item.ImpSaldoInsoluto
                DoctoRelList.Add(DoctoRel)
                If Not String.IsNullOrEmpty(DoctoRel.ImpSaldoAnt) Then
                  ImpSaldoAntList.Add(DoctoRel.ImpSaldoAnt)
                End If

              Next
            End If
          ElseIf PagosList IsNot Nothing AndAlso PagosList.Count > 0 Then
            For Each item In DoctoRelList

              For Each it As CLS_Pago In PagosList
                For Each ite In it.Documentos
                  If item.IdDocumento = ite.IdDocumento Then
                    item.NumParcialidad = ite.NumParcialidad + 1
                    item.ImpSaldoAnt = ite.ImpSaldoInsoluto
                    item.ImpPagado = 0
                    item.ImpSaldoInsoluto = ite.ImpSaldoInsoluto

                  End If
                Next
              Next

            Next
          End If

        End If
      End Using
    Catch ex As Exception
      ' Any failure, including every validation exception above, is shown to the user with an
      ' information icon. Control then falls through to return Nothing.
      MessageBox.Show(String.Format("Ocurrió el siguiente error al generar el pago:{0}", ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try

    Return Nothing
  End Function


  ''' <summary>
  ''' Must run before AddFactAux. Otherwise dtFacturasAux is Nothing and the row add fails without notice.
  ''' </summary>
  Public Sub createTableAuxPago()
    Try
      ' Each call replaces the previous table, discarding its rows. All four columns are strings,
      ' and their order is the order AddFactAux supplies values in.
      dtFacturasAux = New DataTable("TblFactAux")
      dtFacturasAux.Columns.Add("Identificador", GetType(String))
      dtFacturasAux.Columns.Add("Serie", GetType(String))
      dtFacturasAux.Columns.Add("BookId", GetType(String))
      dtFacturasAux.Columns.Add("IdComprobante", GetType(String))
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Values are added by position: folio number, serie, book id and comprobante id. Reordering the
  ''' columns in createTableAuxPago would silently misplace them. Any exception is swallowed, so a
  ''' failed add leaves the table unchanged and the caller is not told.
  ''' </summary>
  Public Sub AddFactAux(Oper As CLS_OperacionInfo)
    Try
      dtFacturasAux.Rows.Add(Oper.FolioNumber, Oper.FolioSerie, Oper.BookId, Oper.Id)
    Catch ex As Exception

    End Try
  End Sub

End Class
