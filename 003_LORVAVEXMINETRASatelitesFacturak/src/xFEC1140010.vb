' Lists prepayments waiting to be issued in a check-mark grid and lets the user delete, generate,
' edit or preview the payment receipt for the selected rows. Every action reads the operation-id
' and serie columns of each selected DataRowView, resolves the serie to its book through
' CLS_SerieBAL, and loads the operation and its payments by that book and folio. Generating builds
' and saves the receipt, its accounting entry and the payment link, then may mail it and send it
' on. Delete and generate clear the selection and rebind the grid when they finish, and every
' handler relies on Load having created the selection helper.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.Complementos
Imports LORVAVEX.PROCNASA.GLOBAL
Public Class xFEC1140010

    ''' <summary>
    ''' Check-mark selection over grvMain. SelectedCount and GetSelectedRow(i) give the DataRowView
    ''' rows of the table that RefreshGrid binds. Each handler reads colOperationId as the folio and
    ''' colComprobanteSerie as the serie from those rows.
    ''' </summary>
    Private _GridSelection As MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Binds the data first and then attaches the selection helper to the grid view. Until this
    ''' runs, _GridSelection is Nothing and any button click would fail on SelectedCount.
    ''' </summary>
    Private Sub xList_Load(sender As Object, e As EventArgs) Handles Me.Load
        RefreshGrid()
        _GridSelection = New MINETRA.WinForms.Common.GridCheckMarksSelection(grvMain)
        FormNameBarStaticItem.Caption = Name
    End Sub

    ''' <summary>
    ''' Deletes every checked prepayment after a Yes answer. Each row first has its operation
    ''' removed from the serie's book by folio, then has its prepayment payments removed.
    ''' </summary>
    Private Sub BtnDeletePOSInvoice_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnDeletePOSInvoice.ItemClick
        Try

            ' The short-circuit means no confirmation is asked when nothing is checked, and the
            ' handler then does nothing.
            If _GridSelection.SelectedCount > 0 AndAlso MessageBox.Show("Confirme el preliminar de facturas a del pago seleccionado" & vbCrLf & "¿ Desea Continuar ?", "Confirmar Eliminación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                pgcMain.Visible = True
                pgcMain.BringToFront()
                pgcMain.Reset()
                ' One progress step per checked row, so for three rows the bar runs from 0 to 3.
                pgcMain.MaxValue = _GridSelection.SelectedCount

                Dim k_bal As New CLS_RecepcionPagosBAL()

                ' DoEvents runs on the UI thread, inside the loop and before it, so the progress
                ' bar can repaint while the deletions are still going.
                Application.DoEvents()
                For i As Integer = 0 To _GridSelection.SelectedCount - 1

                    Dim Serie As String
                    Dim Folio As Double
                    Folio = CDbl(TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(colOperationId.FieldName))
                    Serie = TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(Me.colComprobanteSerie.FieldName)

                    ' The serie name maps to its CLS_SerieInfo. Its BookId together with the folio
                    ' identifies the operation in both delete calls.
                    Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Serie)
                    Call New CLS_OperacionBAL().Delete(serieInfo.BookId, Folio)
                    k_bal.DeletePagosPagoPrepago(serieInfo.BookId, Folio)
                    pgcMain.PerformStep()
                    Application.DoEvents()
                Next


                pgcMain.Visible = False
                _GridSelection.ClearSelection()
                ' Runs only when the whole loop succeeds. A failure on any row jumps to the
                ' handler, which shows the full exception text, and the remaining rows are not
                ' processed.
                RefreshGrid()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error al eliminar el Pago Prepago", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Generates the payment receipt for every checked prepayment. Each row runs inside its own
    ''' Try, so a failing row shows its message and the loop moves on to the next row with the
    ''' progress step still taken.
    ''' </summary>
    Private Sub BtnGeneratePOSInvoice_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnGeneratePOSInvoice.ItemClick
        Try
            If _GridSelection.SelectedCount > 0 Then
                If MessageBox.Show("Se generarán el total de los pagos prepago - apply" & vbCrLf & "¿ Desea Continuar, ?", "Confirmar Eliminación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    pgcMain.Visible = True
                    pgcMain.BringToFront()
                    pgcMain.Reset()
                    pgcMain.MaxValue = _GridSelection.SelectedCount

                    For i As Integer = 0 To _GridSelection.SelectedCount - 1
                        Try

                            Dim k_bal2 As New CLS_OperacionBAL
                            Dim k_da As New CLS_OperacionDAO
                            Dim ope As New CLS_OperacionInfo
                            Dim facturak_k_bal As New Complementos.CLS_RecepcionPagosBAL
                            Dim pgo As New CLS_Pago
                            Dim comp_bal As New CLS_ComprobanteBAL
                            Dim comprobanteInfo As CLS_ComprobanteInfo

                            Dim mailNotificaciones As String
                            Dim mailCliente As String = String.Empty
                            Dim recepcionPagos As New CLS_RecepcionPagos

                            Dim PagoList As New List(Of CLS_Pago)
                            Dim addendaInfo As CLS_AddendaInfo


                            Dim Serie As String
                            Dim Folio As Double

                            ' The folio is converted with CDbl, so the operation-id column must
                            ' hold a numeric value, otherwise this row fails into the per-row
                            ' handler.
                            Folio = CDbl(TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(colOperationId.FieldName))
                            Serie = TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(Me.colComprobanteSerie.FieldName)

                            Dim serieInfo As CLS_SerieInfo = New CLS_SerieBAL().GetSeriesBySerie(Serie)

                            ' Every payment recorded for the prepayment in this book. Only the
                            ' first payment and its documents are used for the accounting entry
                            ' and the link to the receipt further down.
                            PagoList = facturak_k_bal.GetComplementoByPrepago(serieInfo.BookId, Folio)

                            ope = k_bal2.GetOperacionByComprobante(serieInfo, serieInfo.BookId, Folio)
                            Dim ds As New CLS_InvoicesPagos
                            ' The customer's address from the operation's receptor, kept for the
                            ' optional mailing.
                            mailCliente = ope.Receptor.Email

                            ope.IsGenerated = True
                            Dim cfdiPagoList As New List(Of CLS_Pago)

                            For Each pagoCalc As CLS_Pago In PagoList
                                ' The payment date is rewritten into the "yyyy-MM-ddTHH:mm:ss"
                                ' text form, for example 5 March 2024 at 14:30 becomes
                                ' "2024-03-05T14:30:00". An exchange rate of "0" becomes empty so
                                ' that no rate is carried into the receipt.
                                pagoCalc.FechaPago = Convert.ToDateTime(pagoCalc.FechaPago).ToString("yyyy-MM-ddTHH:mm:ss")
                                If pagoCalc.TipoCambioP = "0" Then
                                    pagoCalc.TipoCambioP = String.Empty
                                End If
                                cfdiPagoList.Add(pagoCalc)
                            Next

                            ' A prepayment with no payments, or whose first payment has no related
                            ' documents, is rejected before anything is created or saved. The
                            ' message names the folio.
                            If PagoList Is Nothing OrElse PagoList.Count = 0 OrElse PagoList(0).Documentos Is Nothing OrElse PagoList(0).Documentos.Count = 0 Then
                                Throw New Exception(String.Format("El prepago {0} no tiene pagos o documentos relacionados", Folio))
                            End If

                            ' Chooses the receptor's addenda, or the company's general addenda for
                            ' this receipt type, or Nothing.
                            addendaInfo = Me.GetAddenda(ope)

                            ' The folio number is set to "0" before the receipt is built. The book
                            ' and folio series that are actually used come back on
                            ' comprobanteInfo.
                            ope.FolioNumber = 0.ToString
                            comprobanteInfo = facturak_k_bal.CreateCfdWithLorvavexLibrary2(ope, facturak_k_bal.ConvertPagotoCFDPago(cfdiPagoList), addendaInfo, Nothing)
                            ' The operation takes the book of the new receipt, so the status
                            ' update below is written against that book.
                            ope.BookId = comprobanteInfo.OperationBookId
                            Dim oDao As New CLS_OperacionDAO()
                            oDao.ConnectionString = CONFIG.CONN_STRING_BOOK
                            ' Uses the book connection string from CONFIG and marks the operation
                            ' as generated, matching IsGenerated set above.
                            oDao.UpdateStatusGenerado(ope, String.Empty)
                            Dim k_bal As New CLS_SerieBAL
                            ' The operation type comes from the serie of the new receipt (its
                            ' FolioSeries), not from the prepayment's serie.
                            Dim SerieInfoCFD As CLS_SerieInfo = k_bal.GetSeriesBySerie(comprobanteInfo.FolioSeries)
                            comprobanteInfo.OperationType = SerieInfoCFD.OperationType

                            comp_bal.Save(comprobanteInfo, DateTime.MinValue)

                            ' PagoList and the first payment's related documents are checked before
                            ' the receipt is created, so this lookup has a document to read.
                            serieInfo = k_bal.GetSeriesBySerie(PagoList(0).Documentos(0).Serie)
                            ' The accounting entry is generated from the first payment only. Its
                            ' folio is stored on ope.cxcFolioPoliza and is written to the database
                            ' only by UpdateFolioPolizaCXC below, so that call has to come after
                            ' this one.
                            ope.cxcFolioPoliza = facturak_k_bal.GenerarPolizaPago(PagoList(0), False, ope.IDCliente, Nothing, DateTime.MinValue)
                            ' Links the first payment to the receipt that was just saved, by its
                            ' book id and receipt id, before the payments are stored.
                            cfdiPagoList.Item(0).ComprobanteBookId = CType(comprobanteInfo.ComprobanteBookId, String)
                            cfdiPagoList.Item(0).ComprobanteId = CType(comprobanteInfo.Id, String)
                            cfdiPagoList.Item(0).Id = PagoList(0).Id

                            ' Save returns the stored payment id. That id is what UpdatePagoGen,
                            ' the mail call and Save_Pago use below, so those calls must come
                            ' after this line.
                            cfdiPagoList.Item(0).Id = facturak_k_bal.Save(cfdiPagoList)

                            k_bal2.UpdateFolioPolizaCXC(ope, ope.IsCancelled)

                            If comprobanteInfo IsNot Nothing Then

                                ' Ties the stored payment to the receipt's id and book and to the
                                ' operation id.
                                facturak_k_bal.UpdatePagoGen(cfdiPagoList.Item(0), comprobanteInfo.Id, comprobanteInfo.ComprobanteBookId, ope.Id)
                            End If


                            ' Mailing and printing are optional. Any exception inside this block
                            ' is discarded, so a delivery failure neither stops the row nor undoes
                            ' what was already saved.
                            If gSystemConfig.AutomaticSendToMailPagos OrElse gSystemConfig.AutomaticSendToPrinterPagos Then
                                Try
                                    Dim RecepcionPagosBAL As New CLS_RecepcionPagosBAL
                                    mailNotificaciones = String.Empty
                                    mailNotificaciones &= If(Not String.IsNullOrEmpty(mailCliente), mailCliente, String.Empty)
                                    ' Appends the configured default address unless it equals the
                                    ' customer's. For example, customer "a@x" and default "b@y"
                                    ' give "a@x,b@y". An empty customer address gives just "b@y",
                                    ' and identical addresses stay as one.
                                    mailNotificaciones = If(String.Compare(mailNotificaciones, gSystemConfig.DefaultMail) <> 0, String.Format("{0}{1}", mailNotificaciones, If(Not String.IsNullOrEmpty(gSystemConfig.DefaultMail), If(Not String.IsNullOrEmpty(mailNotificaciones), String.Format(",{0}", gSystemConfig.DefaultMail), gSystemConfig.DefaultMail), String.Empty)), mailNotificaciones)

                                    RecepcionPagosBAL.EnvioCorreoPago(cfdiPagoList.Item(0).Id, mailNotificaciones, True, False, False, String.Empty, String.Empty)

                                Catch

                                End Try


                            End If
                            Try
                                ' Forwarding runs only when the general configuration is loaded
                                ' and has a positive Id and project id. The connection string is
                                ' fetched again into the global on every row.
                                If gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.Id > 0 AndAlso gGeneralConfig.IdGuardataProject > 0 Then
                                    gGuardataConnectionString = GetSinfConnectionString()

                                    ' Sends only when a connection string came back and automatic
                                    ' sending is turned on. The stored payment id and the
                                    ' receipt's UUID are passed on.
                                    If Not String.IsNullOrEmpty(gGuardataConnectionString) AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                                        Dim interface2GuardataCore As CLS_Interface2Guardata = New CLS_Interface2Guardata
                                        interface2GuardataCore.Save_Pago(CFDIWINFORM_NAME, gGuardataConnectionString, cfdiPagoList.Item(0).Id, comprobanteInfo.UUID)
                                    End If

                                End If
                            Catch ex As Exception
                                ' Forwarding errors are written to the log under the current user
                                ' and are not shown, so the row still counts as done.
                                Dim bitacJ As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_Bitacora
                                bitacJ.PushBitacora(gUsuario.ID, Estuder.EntityObjects.CLS_BitacoraInfo.eType.Error, ex.Message)

                            End Try
                        Catch ex As Exception
                            ' A failure at any earlier step of this row shows only its message.
                            ' Everything this row saved before the failure stays saved.
                            MessageBox.Show(ex.Message & String.Empty)
                        End Try

                        pgcMain.PerformStep()
                        Application.DoEvents()
                    Next

                    ' Hidden again after all rows, whether they succeeded or not, and then the
                    ' selection is cleared and the grid is reloaded.
                    pgcMain.Visible = False

                    _GridSelection.ClearSelection()
                    RefreshGrid()
                Else
                    MessageBox.Show("Con la finalidad de agilizar el proceso de generación de prepagos" & vbCrLf & " sólo se permitirá generar un Prepago a la vez (recomendación)." & vbCrLf & " Seleccione un sólo renglón para continuar.", "Generar Prepago", MessageBoxButtons.OK)
                End If
            Else
                MessageBox.Show("Favor de seleccionar el pago que desea generar.", "Generar Prepago", MessageBoxButtons.OK)
            End If

        Catch

        End Try

    End Sub


    ''' <summary>
    ''' Opens the payment dialog prefilled with the first payment of the single checked prepayment,
    ''' with the related-document grid locked, and saves the payment again if the user accepts.
    ''' </summary>
    Private Sub modificarPrepago_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnEditPrepago.ItemClick
        Try
            If _GridSelection.SelectedCount = 1 Then

                ' The general configuration is loaded on first use and kept in the global for
                ' later handlers.
                If gGeneralConfig Is Nothing Then
                    Dim general_l As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL
                    gGeneralConfig = general_l.LoadGeneralConfiguracion
                End If

                Dim k_bal As New CLS_OperacionBAL
                Dim k_da As New CLS_OperacionDAO
                Dim ope As New CLS_OperacionInfo

                Dim serieInfo As CLS_SerieInfo
                Dim facturak_k_bal As New Complementos.CLS_RecepcionPagosBAL

                Dim pgo As New CLS_Pago

                Dim Folio As Double
                Dim serie As String

                For i As Integer = 0 To _GridSelection.SelectedCount - 1
                    Folio = CDbl(TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(colOperationId.FieldName))
                    Serie = TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(Me.colComprobanteSerie.FieldName)

                    serieInfo = New CLS_SerieBAL().GetSeriesBySerie(Serie)

                    ope = k_bal.GetOperacionByComprobante(serieInfo, serieInfo.BookId, Folio)

                    Dim pagoCalc As CLS_Pago
                    ' Index 0 takes the first payment. An empty result throws here, and the outer
                    ' handler shows the message.
                    pagoCalc = facturak_k_bal.GetComplementoByPrepago(serieInfo.BookId, Folio)(0)
                    pagoCalc.FechaPago = Convert.ToDateTime(pagoCalc.FechaPago).ToString("yyyy-MM-ddTHH:mm:ss")
                    Dim listPagoTemp As New List(Of CLS_Pago)
                    listPagoTemp.Add(pagoCalc)
                    Using xc As New xFEC1120010
                        Dim iNumParcialidad As Integer = 0
                        Dim listaDRPago As New List(Of CLS_DoctoRelacionado)
                        Dim rfc As String = ope.Receptor.Rfc
                        Dim idCliente As Integer = ope.IDCliente
                        Dim bal As New CLS_CFDIMonedaBAL
                        xc.Monedas = bal.GetMonedas

                        'Pago Documentos
                        If pagoCalc.Documentos.Count > 0 Then
                            xc.Pago.MonedaP = pagoCalc.MonedaP

                            ' Each stored document is rebuilt for the dialog with Id 0. Its
                            ' installment number is looked up again by the document's UUID.
                            For Each dr As CLS_DoctoRelacionado In pagoCalc.Documentos
                                iNumParcialidad = 0

                                Dim cfdiDocumentoRelacionado As New CLS_DoctoRelacionado
                                Dim drList As List(Of CLS_DoctoRelacionado) = New List(Of CLS_DoctoRelacionado)
                                drList = facturak_k_bal.GetDocumentsByUUID(dr.IdDocumento)

                                If drList IsNot Nothing Then
                                    For Each drL As CLS_DoctoRelacionado In drList
                                        If drL.IdDocumento = dr.IdDocumento Then
                                            ' A blank NumParcialidad counts as 0. When several
                                            ' rows share the UUID, the last matching row wins. For
                                            ' example, a matching row with "2" gives installment
                                            ' 2.
                                            iNumParcialidad = If(String.IsNullOrWhiteSpace(drL.NumParcialidad), 0, drL.NumParcialidad)
                                            Dim ImpPagado As Double = drL.ImpPagado
                                        End If
                                    Next
                                End If

                                Dim clientBal As New eBOOK.BusinessLayer.DefaultBooks.Client
                                Dim cliente As New eBook.EntityObjects.DefaultBooks.CLS_ClientInfo
                                If idCliente = 0 Then
                                    cliente = clientBal.GetClient(rfc)
                                Else
                                    cliente = clientBal.GetClient(rfc, idCliente)
                                End If
                                ' The customer is looked up by RFC alone when the operation has no
                                ' customer id, and by RFC and id otherwise. A customer without an
                                ' accounting key aborts the whole edit.
                                If cliente Is Nothing OrElse String.IsNullOrEmpty(cliente.CveCtaContable) Then
                                    Throw New Exception(String.Format("No existe una clave asociada al cliente con RFC {0} en Contabilidad", rfc))
                                End If
                                ' The text "null", in any letter case, is replaced by "XXX" before
                                ' the decimals lookup.
                                If String.Compare(dr.MonedaDR, "null", True) = 0 Then
                                    dr.MonedaDR = "XXX"
                                End If
                                Dim iDecimales As Integer = 2
                                ' The rounding digits come from the dialog's currency data for
                                ' this document's currency, replacing the default of 2.
                                iDecimales = xc.Decimales(dr.MonedaDR)
                                cfdiDocumentoRelacionado.Id = 0
                                cfdiDocumentoRelacionado.IdDocumento = dr.IdDocumento
                                cfdiDocumentoRelacionado.Serie = dr.Serie
                                cfdiDocumentoRelacionado.Folio = dr.Folio
                                cfdiDocumentoRelacionado.MonedaDR = dr.MonedaDR
                                cfdiDocumentoRelacionado.TipoCambioDR = dr.TipoCambioDR
                                cfdiDocumentoRelacionado.MetodoDePagoDR = dr.MetodoDePagoDR
                                ' Installment 0 (unknown) becomes "1". For example, a found value
                                ' of 3 stays "3".
                                cfdiDocumentoRelacionado.NumParcialidad = CStr(If(iNumParcialidad > 0, iNumParcialidad, 1))
                                cfdiDocumentoRelacionado.ImpSaldoAnt = dr.ImpSaldoAnt
                                cfdiDocumentoRelacionado.ImpPagado = dr.ImpPagado
                                ' The unpaid balance is rounded to the currency's digits. For
                                ' example, "10.456" with 2 decimals becomes "10.46".
                                cfdiDocumentoRelacionado.ImpSaldoInsoluto = CStr(Math.Round(Convert.ToDecimal(dr.ImpSaldoInsoluto), iDecimales))
                                listaDRPago.Add(cfdiDocumentoRelacionado)
                            Next
                            xc.SetDocuments(listaDRPago)
                            xc.Pago.Id = pagoCalc.Id
                            xc.Pago.FechaPago = Convert.ToDateTime(pagoCalc.FechaPago).ToString("yyyy-MM-ddTHH:mm:ss")
                            xc.Pago.FormaDePagoP = pagoCalc.FormaDePagoP
                            xc.Pago.MonedaP = pagoCalc.MonedaP
                            xc.Pago.TipoCambioP = pagoCalc.TipoCambioP
                            xc.Pago.NumOperacion = pagoCalc.NumOperacion
                            xc.Pago.RfcEmisorCtaOrd = pagoCalc.RfcEmisorCtaOrd
                            xc.Pago.CtaOrdenante = pagoCalc.CtaOrdenante
                            xc.Pago.RfcEmisorCtaBen = pagoCalc.RfcEmisorCtaBen
                            xc.Pago.TipoCadPago = pagoCalc.TipoCadPago
                            xc.Pago.CertPago = pagoCalc.CertPago
                            xc.Pago.CadPago = pagoCalc.CadPago
                            xc.Pago.SelloPago = pagoCalc.SelloPago
                            xc.Pago.RFC = pagoCalc.RFC
                            Dim CtaReceptor As String = pagoCalc.CuentaPago

                            ' The dialog's receiving account comes from the payment's CuentaPago,
                            ' and the search and information panels are hidden because the payment
                            ' is edited in place.
                            xc.CtaReceptor.Text = CtaReceptor.ToString
                            xc.panelSearch.Visible = False
                            xc.grvCFDI.Columns("DA").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("CT").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("DR").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("DO").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("SP").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("CIFDI").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("Estado").OptionsColumn.AllowEdit = False
                            xc.grvCFDI.Columns("CIFDI").OptionsColumn.AllowEdit = False
                            xc.panelInformation.Visible = False
                            xc.RazonSocIRep.Text = ope.Receptor.RazonSocial
                            xc.TipoRelCFDIRelacionado.Text = ope.TipoRelacionCFDIRelacionado
                            xc.UUIDCFDIRelacionado.Text = ope.UUIDCFDIRelacionado
                            ' The dialog is shown and the payment saved only when the first
                            ' payment has documents. Cancelling the dialog saves nothing.
                            If xc.ShowDialog = DialogResult.OK Then

                                Dim pagosList As New List(Of CLS_Pago)
                                pagosList.Add(xc.Pago)
                                ' The dialog's documents are copies with no Id. The stored ones' Ids make Save
                                ' update them instead of adding them again.
                                For d As Integer = 0 To Math.Min(pagosList.Item(0).Documentos.Count, pagoCalc.Documentos.Count) - 1
                                    pagosList.Item(0).Documentos(d).Id = pagoCalc.Documentos(d).Id
                                Next

                                ' The id that Save returns is put back on the dialog's payment.
                                pagosList.Item(0).Id = facturak_k_bal.Save(pagosList)
                            End If
                        End If
                    End Using
                Next
            Else
                MessageBox.Show("Seleccione un Prepago", "Modificar Prepago", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & String.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the prepayments that are still to be issued. On error the previous data
    ''' source stays bound and the exception text is shown.
    ''' </summary>
    Private Sub RefreshGrid()
        Try
            Dim dt As DataTable = New Complementos.CLS_RecepcionPagosBAL().GetPrepagosXEmitir()
            grcMain.DataSource = dt
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Error al eliminar el Pago Prepago", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Picks an addenda by the receptor's RFC. With exactly one match that match is used whatever
    ''' its receipt type. With several matches the first whose type equals the operation's type is
    ''' used, or Nothing if none does.
    ''' </summary>
    Private Function GetAddenda(operacion As CLS_OperacionInfo) As CLS_AddendaInfo
        Dim addenda As CLS_AddendaInfo = Nothing
        Dim filtro As New CLS_AddendaInfo
        filtro.Rfc = operacion.Receptor.Rfc
        Dim addendaBal As New CLS_AddendaBAL
        Dim addendaList As List(Of CLS_AddendaInfo) = addendaBal.FindBy(filtro)

        If addendaList IsNot Nothing AndAlso addendaList.Count >= 1 Then
            If addendaList.Count > 1 Then
                For Each item As CLS_AddendaInfo In addendaList
                    If CDbl(item.TipoComprobante) = operacion.TipoComprobante.Id Then
                        addenda = item
                        Exit For
                    End If
                Next
            Else
                addenda = addendaList(0)
            End If
        Else
            ' With no match for the receptor, it falls back to the company's RFC, limited to
            ' general addendas of this receipt type, and takes the first one found.
            Dim compania As CLS_CompaniaInfo = New CLS_CompaniaBAL().GetCompaniaInfo()
            filtro.Rfc = compania.Rfc
            filtro.TipoComprobante = CStr(operacion.TipoComprobante.Id)
            filtro.IsAddendaGeneral = True
            addendaList = addendaBal.FindBy(filtro)
            If addendaList IsNot Nothing AndAlso addendaList.Count > 0 Then
                addenda = addendaList(0)
            Else
                addenda = Nothing
            End If
        End If

        Return addenda
    End Function

    ''' <summary>
    ''' Builds a preview receipt for exactly one checked prepayment without issuing it. With no row
    ''' or several rows checked, nothing happens. There is no Try here, so errors reach the event
    ''' handler.
    ''' </summary>
    Private Sub PrintPOSInvoice_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPrintPOSInvoice.ItemClick
        If _GridSelection.SelectedCount = 1 Then

            If gGeneralConfig Is Nothing Then
                Dim general_l As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL
                gGeneralConfig = general_l.LoadGeneralConfiguracion
            End If


            Dim k_bal As New CLS_OperacionBAL
            Dim k_da As New CLS_OperacionDAO
            Dim ope As New CLS_OperacionInfo


            Dim facturak_k_bal As New Complementos.CLS_RecepcionPagosBAL


            Dim pgo As New CLS_Pago
            Dim comp_bal As New CLS_ComprobanteBAL
            Dim comprobanteInfo As CLS_ComprobanteInfo
            Dim serie As String
            Dim serieInfo As CLS_SerieInfo
            Dim PagoList As New List(Of CLS_Pago)
            Dim Folio As Double
            Dim folioPrepago As Integer
            Dim addendaInfo As CLS_AddendaInfo
            For i As Integer = 0 To _GridSelection.SelectedCount - 1
                Folio = CDbl(TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(colOperationId.FieldName))
                serie = TryCast(_GridSelection.GetSelectedRow(i), DataRowView).Item(colComprobanteSerie.FieldName)
                serieInfo = New CLS_SerieBAL().GetSeriesBySerie(serie)
                PagoList = facturak_k_bal.GetComplementoByPrepago(serieInfo.BookId, Folio)
                ope = k_bal.GetOperacionByComprobante(serieInfo, serieInfo.BookId, Folio)
                Dim ds As New CLS_InvoicesPagos
                Dim cfdiPagoList As New List(Of CLS_Pago)
                For Each pagoCalc As CLS_Pago In PagoList
                    pagoCalc.FechaPago = Convert.ToDateTime(pagoCalc.FechaPago).ToString("yyyy-MM-ddTHH:mm:ss")
                    If pagoCalc.TipoCambioP = "0" Then
                        pagoCalc.TipoCambioP = String.Empty
                    End If
                    cfdiPagoList.Add(pagoCalc)
                Next
                addendaInfo = GetAddenda(ope)
                ' The receipt comes from GetFakeComprobantePrepago, so no issued receipt is
                ' created. Its Id is set to the grid folio, so folio 125 gives Id 125.
                comprobanteInfo = CType(k_bal.GetFakeComprobantePrepago(ope, facturak_k_bal.ConvertPagotoCFDPago(cfdiPagoList), addendaInfo, Nothing), CLS_ComprobanteInfo)
                comprobanteInfo.Id = CInt(Folio)
                k_bal.AlterObservacionesPagos()
                ' The preview receipt is stored in the temporary record before the viewer opens.
                ' The first payment's id is passed along with it.
                k_bal.UpdatePrepagoTEMP(serieInfo, comprobanteInfo)
                folioPrepago = PagoList(0).Id
                Call CLS_FacturaPreview.ShowPreviewSelector(comprobanteInfo, folioPrepago)
                ' After the viewer closes, the certificate, SAT certificate, seal and original
                ' string are cleared and stored again. This leaves the temporary record without
                ' those values.
                comprobanteInfo.CertificateSerialNumber = String.Empty
                comprobanteInfo.CertificadoSAT = String.Empty
                comprobanteInfo.DigitalSeal = String.Empty
                comprobanteInfo.OriginalString = String.Empty
                k_bal.UpdatePrepagoTEMP(serieInfo, comprobanteInfo)
            Next
        End If
    End Sub

End Class
