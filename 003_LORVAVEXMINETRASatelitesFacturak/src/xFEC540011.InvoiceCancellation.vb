' Cancels the one selected invoice in the voucher grid, and separately exports to Excel.
' Cancellation reads Id and BookId from the selected row and reloads the voucher. It then asks SAT
' for the CFDI status and gets the user's confirmation, cancelling linked payment complements when
' needed. Next it calls mInvoices.Cancel, and on success runs Guardata cancellation, accounting
' entries, acknowledgement mailing and the cancellation-request mailing, in that order. Both
' handlers share bEnableEvents as a reentrancy guard: they return at once while it is False, clear
' it on entry and set it back in Finally.
Imports DevExpress.Utils
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports DevExpress.XtraEditors.Repository
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Presentation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos

Partial Public Class xFEC540011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Each step gets its data from the single selected grid row or from the voucher reloaded
    ''' through CLS_ComprobanteBAL. Errors from any step reach the outer Catch, apart from the
    ''' Guardata and acknowledgement steps, which catch and report their own.
    ''' </summary>
    Private Sub CancelarFacturaToolStripButton_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' A second click while a cancellation is running does nothing, because the flag stays
        ' False until Finally.
        If Not Me.bEnableEvents Then Return
        Me.bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        ' The wait form is only shown around the Guardata, acknowledgement and
        ' cancellation-request steps, and the manager is disposed in Finally.
        Dim sm As DevExpress.XtraSplashScreen.SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(LORVAVEX.MINETRA.WinForms.WaitForm1), False, False)
        Dim comprobanteId As Integer
        Dim comprobanteBookId As Integer
        Dim CXCId As String = Nothing
        Dim serieInfo As New CLS_SerieInfo
        Dim serieBAL As New CLS_SerieBAL
        ' Becomes True only when a linked payment complement is cancelled below, and is then
        ' passed to mInvoices.Cancel.
        Dim pagoCancelado As Boolean = False
        Try

            ' A Return inside this Try still runs Finally, so the flag, the cursor and the closing
            ' PerformClick happen on early exits as well.
            If Me.grdComprobantes.SelectedCount = 0 Then
                MessageBox.Show("La Factura a Cancelar no ha sido seleccionada", "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If Me.grdComprobantes.SelectedCount > 1 Then
                MessageBox.Show(String.Format("Solo es posible cancelar un(a) {0} a la vez.", "Factura"), "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.grdComprobantes.ClearSelection()
                Return
            End If
            ' The selected row must be a DataRowView with Id and BookId columns, otherwise CInt or
            ' the indexer throws into the outer Catch.
            Dim idSeleccionado As Integer = CInt(TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Id"))
            Dim bookIdSeleccionado As Integer = CInt(TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("BookId"))
            comprobanteId = idSeleccionado
            comprobanteBookId = bookIdSeleccionado
            Dim comprobante As New CLS_ComprobanteInfo
            Dim comprobanteBAL As New CLS_ComprobanteBAL()
            comprobante.Id = comprobanteId
            comprobante.ComprobanteBookId = comprobanteBookId
            ' GetComprobante uses the Id and ComprobanteBookId set just above and returns a
            ' freshly loaded voucher.
            comprobante = comprobanteBAL.GetComprobante(comprobante)
            Dim totalcfdi As Decimal = comprobante.Total
            ' For a non-MXN voucher the total sent for the status query is divided by the exchange
            ' rate: Total 1800, Paridad 18 gives 100. With Paridad 0 the total is used unchanged.
            If String.Compare(comprobante.Moneda, "MXN", True) <> 0 Then
                If comprobante.Paridad <> 0 Then
                    totalcfdi = (comprobante.Total / comprobante.Paridad)
                End If
            End If
            ' The status query receives issuer RFC, receiver RFC, UUID and the total rounded to 2
            ' decimals.
            Dim cfdiStatus As CLS_CfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(comprobante.EmisorRFC, comprobante.ReceptorRfc, Math.Round(totalcfdi, 2), comprobante.UUID)
            CLS_CancelacionCFDI.GetEnumEstatusCancelacion(cfdiStatus.EstatusCancelacion)
            Dim esCancelable As CLS_ComprobanteInfo.eEsCancelable = CLS_CancelacionCFDI.GetEnumEsCancelable(cfdiStatus.EsCancelable)
            ' A "Cancelado" status from SAT stops the process only when CFDIEnProduccion is set,
            ' so outside production an already cancelled voucher can still go through.
            If cfdiStatus.Estado = "Cancelado" Then
                If gGeneralConfig.CFDIEnProduccion Then
                    MessageBox.Show(String.Format("El Comprobante {0}-{1} ya fué Cancelado en el SAT.", comprobante.FolioSeries, comprobante.FolioNumber), "Cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            ' Only CancelableSinAceptacion asks for confirmation; any other value continues
            ' without a prompt.
            If esCancelable = CLS_ComprobanteInfo.eEsCancelable.CancelableSinAceptacion Then
                Dim respuesta As DialogResult = MessageBox.Show(String.Format("El comprobante {0}-{1} no requiere de Aceptación por parte del Receptor para ser Cancelado.¿Está seguro que desea cancelarlo ahora mismo?", comprobante.FolioSeries, comprobante.FolioNumber), "Cancelación", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If respuesta <> DialogResult.Yes Then
                    Return
                End If
            End If
            ' This test uses the status stored on the voucher, not the SAT answer read above.
            If comprobante.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion Then
                MessageBox.Show(String.Format("El CFDI {0}-{1} ya se encuentra cancelado.", comprobante.FolioSeries, comprobante.FolioNumber), "Cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' The payment complement check runs only for CFDI 3.3 and 4.0.
            If gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI33 OrElse gGeneralConfig.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.CFDI40 Then
                ' Compares the grid Total with Saldo; when Saldo equals vbEmpty, 0 is used
                ' instead. Total 1000 with Saldo 400 differs, so linked payments are looked up,
                ' while Total 1000 with Saldo 1000 skips the lookup.
                If CDec(TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Total").ToString()) <> CDec(IIf(Not (TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Saldo") = vbEmpty), TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Saldo").ToString, 0)) Then
                    Dim cmpPago As DataTable
                    Dim compPago As New Complementos.CLS_RecepcionPagosBAL
                    cmpPago = compPago.GetComprobantesByUUID(TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("UUID").ToString)
                    ' Payments are looked up by the invoice UUID. Rows whose Estatus trims to
                    ' CANCELADO are ignored, and each other row is handled on its own, so several
                    ' unapplied payments each raise their own prompt.
                    For Each row As DataRow In cmpPago.Rows
                        If Not cmpPago Is Nothing AndAlso cmpPago.Rows.Count > 0 Then
                            Select Case row("Estatus").ToString.Trim
                                Case "CANCELADO"
                                Case Else
                                    ' An empty FechaAplicacion marks the payment as not applied;
                                    ' only such a payment may be cancelled here.
                                    If String.IsNullOrEmpty(row("FechaAplicacion").ToString) Then
                                        Dim respuesta As DialogResult = MessageBox.Show("El comprobante está aplicado a complemento de Pago, ¿Desea proceder a la cancelación?", "Complemento de Pago", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                        If respuesta = DialogResult.Yes Then
                                            Dim CpaSer As New CLS_InvoicesPagos
                                            pagoCancelado = True
                                            ' The payment is cancelled before the invoice itself,
                                            ' and pagoCancelado records this for mInvoices.Cancel.
                                            CpaSer.CancelarPago(row("IdPago").ToString, False)
                                        Else
                                            Return
                                        End If
                                    Else
                                        ' An applied payment blocks the whole cancellation.
                                        MessageBox.Show(String.Format("El Comprobante está ligado al Complemento {0}. Solo es posible cancelar un(a) {0} si no está aplicada.", "Factura"), "Facturación Electrónica", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Return
                                    End If
                            End Select
                        End If
                    Next
                End If
            End If

            MyBase.SetProgramMessage("Cancelando comprobante...")

            Dim exito As Boolean = False
            ' The control returned by m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa is passed along with the
            ' grid, and exito gates the accounting and acknowledgement steps.
            exito = Me.mInvoices.Cancel(Me.grdComprobantes, m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa(), pagoCancelado, False)
            ' Reloading picks up the status written by the cancellation, which the final
            ' CanceladoSinAceptacion check depends on.
            comprobante = comprobanteBAL.GetComprobante(comprobante)
            ' GetSeCancelo is read separately from exito and alone decides whether Guardata is
            ' notified.
            Dim bSeCanceloCFDI As Boolean = Me.mInvoices.GetSeCancelo

            Dim objCancelacion As New CLS_CancelacionCFDI
            If bSeCanceloCFDI Then
                'CancelarEnGuardata
                If Not gGeneralConfig Is Nothing Then
                    If gGeneralConfig.IsAutomaticSending2Guardata Then
                        sm.ShowWaitForm()
                        sm.SetWaitFormCaption("Por favor espere")
                        sm.SetWaitFormDescription("Cancelando en Guardata...")
                        Dim sError As String = String.Empty
                        Dim bDiscontinued As Boolean = False
                        Dim bDiscontinued2 As Boolean = False
                        Try
                            ' The Guardata interface object has to be assigned before
                            ' CancelarEnGuardata is called.
                            objCancelacion.Interface2Guardata = New CLS_Interface2Guardata
                            If Not gGeneralConfig Is Nothing Then
                                If gGeneralConfig.IsAutomaticSending2Guardata Then
                                    objCancelacion.CancelarEnGuardata(comprobante.UUID, gGeneralConfig.IdGuardataProject, bDiscontinued, bDiscontinued2)
                                End If
                            End If
                            ' The two flags returned by Guardata are written back into the
                            ' selected grid row.
                            TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Discontinued") = bDiscontinued
                            TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Discontinued2") = bDiscontinued2
                        Catch ex As Exception
                            ' The error is only kept here and shown after the wait form closes, so
                            ' a Guardata failure does not stop accounting or mailing.
                            sError = ex.Message
                        End Try
                        If sm.IsSplashFormVisible Then sm.CloseWaitForm()
                        If Not String.IsNullOrWhiteSpace(sError) Then
                            MessageBox.Show(sError, "Cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If

            'Generación de Operación Contable
            If exito Then
                Dim serieText As String = TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Serie").ToString()
                Dim operacionBAL As New CLS_OperacionBAL
                ' The series and folio number come from the grid row and are used to look up the
                ' receivable operation.
                serieInfo = serieBAL.GetSeriesBySerie(serieText)
                Dim folioNumber As String = TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("FolioNumber").ToString()

                CXCId = operacionBAL.GetOperacionByFolioNumber(serieInfo, folioNumber)

                ' Accounting runs only when automatic receivable accounting is enabled and the
                ' operation id is neither blank nor "No Registrada".
                If gGeneralConfig.CxCContabilizaAutomatica AndAlso (Not String.IsNullOrWhiteSpace(CXCId) And CXCId <> "No Registrada") Then

                    'CxC Estándar
                    If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then

                        Dim MensajeContabilizar As String = String.Empty
                        Dim ContabilizaBAL As New CLS_ContabilizaBAL
                        Dim bookId As Integer = serieInfo.BookId
                        ' A non-numeric folio number makes CInt throw, and the outer Catch reports
                        ' the error.
                        Dim folionumeroint As Integer = CInt(folioNumber)
                        Dim documentInfo As CLS_Book_Document = ContabilizaBAL.ObtenInfoFACTURA(serieInfo.Serie, folionumeroint)

                        'si es Factura
                        If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(serieInfo.OperationType).TipoCfd = TypeCFD.Factura Then
                            MensajeContabilizar = ContabilizaBAL.ContabilizaFactura("Cancelacion", documentInfo)
                            MessageBox.Show("Contabilización de la cancelación de la Factura: " & MensajeContabilizar, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        'si es Nota de Credito
                        If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(serieInfo.OperationType).TipoCfd = TypeCFD.NotaCredito Then
                            MensajeContabilizar = ContabilizaBAL.ContabilizaNotaDeCredito("Cancelacion", documentInfo, Nothing, String.Empty)
                            MessageBox.Show("Contabilización de la cancelación de la Nota de Crédito: " & MensajeContabilizar, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    Else

                        ' Among non-zero process ids only 2 posts an entry, and only for invoices;
                        ' other values post nothing here.
                        Select Case gGeneralConfig.idCxCProcesoDeContabilizacion

                            Case 1
                            Case 2

                                Dim MensajeContabilizar As String = String.Empty
                                Dim ContabilizaBAL As New BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL
                                Dim bookId As Integer = serieInfo.BookId
                                Dim folionumeroint As Integer = CInt(folioNumber)
                                ' The DorlaTix business object is cast to the standard
                                ' CLS_ContabilizaBAL to call ObtenInfoFACTURA.
                                Dim documentInfo As CLS_Book_Document = CType(ContabilizaBAL, BusinessLayer.Procesos.CLS_ContabilizaBAL).ObtenInfoFACTURA(serieInfo.Serie, folionumeroint)

                                Dim tipoComprobanteBAL As New CLS_TipoComprobanteBAL
                                'si es Factura
                                If tipoComprobanteBAL.GetTipoComprobante(serieInfo.OperationType).TipoCfd = TypeCFD.Factura Then
                                    MensajeContabilizar = ContabilizaBAL.ContabilizaFactura("Cancelacion", documentInfo)
                                    MessageBox.Show("Contabilización de la cancelación de la Factura: " & MensajeContabilizar, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If

                        End Select

                    End If

                End If

            End If

            ' The acknowledgement is sent only after a successful cancellation and only when
            ' IsAutoSendAcuse is enabled.
            If exito AndAlso Not gGeneralConfig Is Nothing Then
                If gGeneralConfig.IsAutoSendAcuse Then
                    sm.ShowWaitForm()
                    sm.SetWaitFormCaption("Por favor espere")
                    sm.SetWaitFormDescription("Enviando acuse de cancelación...")
                    Dim sError As String = String.Empty
                    Try
                        ' EnviarAcuse uses mInvoices through InvoiceFunctions and sends to the
                        ' Email column of the selected row. A non-empty return value or an
                        ' exception is shown as a message.
                        objCancelacion.InvoiceFunctions = Me.mInvoices
                        comprobante.Email = TryCast(Me.grdComprobantes.GetSelectedRow(0), System.Data.DataRowView)("Email").ToString()
                        sError = objCancelacion.EnviarAcuse(comprobante)
                    Catch ex As Exception
                        sError = ex.Message
                    End Try
                    If sm.IsSplashFormVisible Then sm.CloseWaitForm()
                    If Not String.IsNullOrWhiteSpace(sError) Then
                        MessageBox.Show(sError, "Cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            ' The status comes from the voucher reloaded after the cancellation. When it was
            ' cancelled without acceptance, the cancellation request is mailed and the user is
            ' told.
            If comprobante.EstatusCancelacion = CLS_ComprobanteInfo.eEstatusCancelacion.CanceladoSinAceptacion Then
                'Se canceló sin aceptación, enviar la solicitud de cancelación al correo electrónico del Emisor
                sm.ShowWaitForm()
                sm.SetWaitFormCaption("Por favor espere")
                sm.SetWaitFormDescription("Enviando solicitud de cancelación...")
                Dim facturas As New CLS_Invoices
                facturas.SendByMailSelectorRequestForCancellation(comprobante)

                If sm.IsSplashFormVisible Then sm.CloseWaitForm()
                MessageBox.Show(String.Format("El Comprobante {0}-{1} fue cancelado sin la aceptación del Receptor. Se envió la Solicitud de Cancelación al Emisor.", comprobante.FolioSeries, comprobante.FolioNumber), "Cancelación", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' The wait form is closed before the error message so it does not cover it; Finally
            ' checks again.
            If sm.IsSplashFormVisible Then sm.CloseWaitForm()
            MessageBox.Show(String.Format("Ocurrió un error al cancelar la Factura: {0}", ex.Message), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If sm.IsSplashFormVisible Then sm.CloseWaitForm()
            ' The manager is disposed in Finally whatever path the method took.
            If Not sm Is Nothing Then sm.Dispose()
            MyBase.SetProgramMessage(String.Empty)
            Me.bEnableEvents = True
            Me.Cursor = Cursors.Default
            ' Performs a click on the control returned by m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa
            ' after every run, including early returns and errors.
            CType(m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa(), DevExpress.XtraEditors.BaseButton).PerformClick()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same bEnableEvents guard and cursor handling as the cancellation handler.
    ''' </summary>
    Private Sub CustomizeExportFileToolStripButton2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Not Me.bEnableEvents Then Return
        Me.bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.SetProgramMessage("Exportando a Excel...")
            ' The export reads from the control returned by m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa,
            ' and any failure is shown with its message instead of being raised.
            CLS_Excel.ExportAndOpenExcelFile(m4pjvj4rma3n8kj5ut8579bfvxlbqdyczQa())
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el sig. error al Exportar a Excel: {0}", ex.Message))
        Finally
            MyBase.SetProgramMessage(String.Empty)
            Me.bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
