Imports LORVAVEX.PROCNASA.Business 
Imports LORVAVEX.MINETRA.WinForms.Common 
Imports LORVAVEX.PROCNASA.DataAccess 
Imports DevExpress.XtraPrinting.Native 
Imports DevExpress.Data.Browsing 
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business 
Imports SIE.CFDLib 
Imports System.ComponentModel 
Imports DevExpress.XtraGrid.Columns 
Imports system.Diagnostics 
Imports Microsoft.VisualBasic 
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer 
Imports System.Xml 
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Complementos

Partial Public Class xFEC540011
    Inherits WinForms.eBookGeneralRibbonForm

#Region "   Win Designer"

#End Region

#Region "   Class Members"

    ' Tag: 20070223
    ' Instancia al grid donde se realizará la seleción

    ' Tag: 20070412
    ' Instacia de la clase del negocio que se personaliza


#End Region

#Region "   Behavior "

    ' tag: 20070223
    Private Sub RibbonPageGroup1_ItemClick(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Verifica si esta permitido ejecutar eventos
        If bEnableEvents = True Then

            ' NO Permite ejecutar eventos
            ' Instrucciones que modifiquen propiedades disparan eventos
            bEnableEvents = False

            ' Actualiza el cursor
            Me.Cursor = Cursors.WaitCursor

            ' The Finally block always clears the message, re-enables events and restores the
            ' cursor, so an exception from mInvoices never leaves the form blocked.
            Try

                ' Presenta condiciones de impresion
                Me.SetProgramMessage("Tipee el Texto que se desplegará")

                ' Checa los items que han sido seleccionaos por el usuario
                ' y los envía a la impresora para impresión masiva
                mInvoices.PrintPreview(grdComprobantes)
            Catch ex As Exception
                ' Despliega el mensaje de error
                MessageBox.Show(String.Format("Error al intentar realizar la operación." & _
                                    vbNewLine & "Causa: {0}", ex.Message))
            Finally

                ' Borra mensajes
                Me.SetProgramMessage(String.Empty)

                ' Despues de realizar todo el proceso, habilita eventos
                bEnableEvents = True

                ' Regresa el cursor a su estado original
                Me.Cursor = Cursors.Default

            End Try
        End If
    End Sub

    Private Sub RibbonPageGroup2_ItemClick(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs)


        ' Verifica si esta permitido ejecutar eventos
        If bEnableEvents = True Then

            ' NO Permite ejecutar eventos
            ' Instrucciones que modifiquen propiedades disparan eventos
            bEnableEvents = False

            ' Actualiza el cursor
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Generando archivo XML")

                ' Works on the rows checked in grdComprobantes.
                mInvoices.ShowXML(grdComprobantes, Me)
            Catch ex As Exception
                ' Despliega el mensaje de error
                MessageBox.Show(String.Format("Error al intentar realizar la operación." & _
                                    vbNewLine & "Causa: {0}", ex.Message))
            Finally

                ' Borra mensajes
                Me.SetProgramMessage(String.Empty)

                ' Despues de realizar todo el proceso, habilita eventos
                bEnableEvents = True

                ' Regresa el cursor a su estado original
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub

    Private Sub RibbonPageGroup3_ItemClick(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Verifica si esta permitido ejecutar eventos
        If bEnableEvents = True Then

            ' NO Permite ejecutar eventos
            ' Instrucciones que modifiquen propiedades disparan eventos
            bEnableEvents = False

            ' Actualiza el cursor
            Me.Cursor = Cursors.WaitCursor

            Try

                ' Presenta condiciones de impresion
                Me.SetProgramMessage("Generando archivos PDF con la representación impresa")

                ' Llamando a la impresión
                mInvoices.ShowPDF(grdComprobantes, Me)
            Catch ex As Exception
                ' Despliega el mensaje de error
                MessageBox.Show(String.Format("Error al intentar realizar la operación." & _
                                    vbNewLine & "Causa: {0}", ex.Message))
            Finally

                ' Borra mensajes
                Me.SetProgramMessage(String.Empty)

                ' Despues de realizar todo el proceso, habilita eventos
                bEnableEvents = True

                ' Regresa el cursor a su estado original
                Me.Cursor = Cursors.Default

            End Try
        End If

    End Sub

    Private Sub RibbonPageGroup5_ItemClick(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Reenvio por correo

        ' Verifica si esta permitido ejecutar eventos
        If bEnableEvents = True Then

            ' NO Permite ejecutar eventos
            ' Instrucciones que modifiquen propiedades disparan eventos
            bEnableEvents = False

            ' Actualiza el cursor
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Generando reenvios por correo")

                ' Moving focus forward lets the focused editor validate and commit a pending
                ' edit before rgReSendByEmail is read.
                Me.ProcessTabKey(True)

                ' Works on the rows checked in grdComprobantes, using the current value of rgReSendByEmail.
                mInvoices.ReSendByEmail(grdComprobantes, rgReSendByEmail, False)
            Catch ex As Exception
                ' Despliega el mensaje de error
                MessageBox.Show(String.Format("Error al intentar realizar la operación." & _
                                    vbNewLine & "Causa: {0}", ex.Message))
            Finally

                ' Borra mensajes
                Me.SetProgramMessage(String.Empty)

                ' Despues de realizar todo el proceso, habilita eventos
                bEnableEvents = True

                ' Regresa el cursor a su estado original
                Me.Cursor = Cursors.Default

            End Try
        End If
    End Sub

    ''' <summary>
    ''' This cancels one selected invoice. If the linked payment is cancelled, the tax authority
    ''' status must then allow cancellation. After that come the archive update, the accounting
    ''' reversal and the receipt e-mail, in that order.
    ''' </summary>
    Private Sub rgCancel_ItemClick(ByVal sender As Object, _
                                            ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Verifica si esta permitido ejecutar eventos
        If bEnableEvents = True Then

            ' NO Permite ejecutar eventos
            ' Instrucciones que modifiquen propiedades disparan eventos
            bEnableEvents = False

            ' Actualiza el cursor
            Me.Cursor = Cursors.WaitCursor

            Try
                If grdComprobantes.SelectedCount = 0 Then
                    MessageBox.Show("Es necesario que primero seleccione el comprobante que desea Cancelar.", "Cancelar un comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' A Return inside the Try still runs the Finally block, so each early exit
                    ' below also re-enables events, restores the cursor and clicks
                    ' rgReSendByEmail.
                    Return
                End If
                If grdComprobantes.SelectedCount > 1 Then
                    MessageBox.Show(String.Format("Solo se puede cancelar un comprobante a la vez.{0}Si requiere cancelar más de un comprobante vaya al menú {0}Comprobantes del Sistema, submenú {0}Comprobantes a Cancelar.", ""), "Cancelar un comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The selection is cleared so the user must pick a single row again.
                    grdComprobantes.ClearSelection()
                    Return
                End If
                ' Exactly one row is selected at this point, so row 0 is the one to cancel. A
                ' row that is not a DataRowView, or a DBNull Id, throws and ends in the
                ' generic error message.
                Dim iComprobanteId As Integer = CInt((TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("Id")))
                Dim iComprobanteBookId As Integer = CInt((TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("ComprobanteBookId")))

                'Se busca el comprobante que se va a cancelar para obtener su version
                Dim iComprobante As New CLS_ComprobanteInfo() With { _
                  .Id = iComprobanteId, _
                  .ComprobanteBookId = iComprobanteBookId _
                }
                ' The stored record supplies the version, RFCs, total and UUID used below. A
                ' Nothing result makes those property reads throw.
                Dim rComprobante As CLS_ComprobanteInfo = (New CLS_ComprobanteBAL()).GetComprobante(iComprobante)

                'Se define una variable para la cancelación de un complemento de recepcion de pagos
                Dim bComplementoDePago As Boolean = False

                ' The first test uses And, so both sides of it are always evaluated; only the
                ' amount comparison is short-circuited. TotalFacturaOrigen counts as 0 when it
                ' equals vbEmpty. Example: an Anticipo of 500 with an empty origin total
                ' compares 500 with 0, so the linked payment is looked up; an Anticipo of 1000
                ' against an origin total of 1000 skips it.
                If gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v3_2 And rComprobante.Version = "2.0" AndAlso _
                   CDec((TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("Anticipo")).ToString()) <> CDec(IIf(Not TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("TotalFacturaOrigen") = vbEmpty, TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("TotalFacturaOrigen").ToString(), 0)) Then

                    'Checar si esta factura es un pago
                    Dim dComplementoDePago As DataTable = (New CLS_RecepcionPagosBAL).GetComprobantesByUUID(TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("UUID").ToString)
                    ' Only the first matching payment row is examined, and only when its
                    ' status differs from the given value.
                    If dComplementoDePago IsNot Nothing AndAlso dComplementoDePago.Rows.Count > 0 AndAlso dComplementoDePago.Rows(0)("ComprobanteStatusId").ToString.Trim() <> Global.p.a(-2138207262) Then
                        ' An empty CanceladoDesde means the payment is still active and can be
                        ' cancelled along with this invoice.
                        If String.IsNullOrEmpty(dComplementoDePago.Rows(0)("CanceladoDesde").ToString()) Then 'Si el pago entonces cancelo tambien el pago y el pago no esta cancelado
                            If MessageBox.Show(Global.p.a(-2138207249), Global.p.a(-2138059611), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Dim bCancelarPago As New CLS_InvoicesPagos()
                                ' This flag tells mInvoices.Cancel that a payment complement was
                                ' cancelled with this invoice.
                                bComplementoDePago = True
                                ' The payment is cancelled here, before the tax authority
                                ' status check and before mInvoices.Cancel; if either of those later
                                ' fails, this call is not undone.
                                bCancelarPago.CancelarPago(dComplementoDePago.Rows(0)("Id").ToString, False)
                            Else
                                ' Answering No abandons the whole invoice cancellation, not
                                ' just the payment step.
                                Return
                            End If
                        Else 'Si esta cancelado entonces no se puede cancelar
                            ' An already cancelled payment means this invoice cannot be
                            ' cancelled from here.
                            MessageBox.Show(String.Format("El pago del esta factura como anticipo ha sido cancelado, entonces esta factura esta definitivamente cancelada.{0}Se aplicó Complemento de Recepcion de pagos y se cancelo.", ""), "Cancelar un comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If
                    End If
                End If

                ' Verificar si es cancelable
                Dim bCfdiStatus As LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_CfdiStatusInfo = CLS_ComprobanteBAL.GetCfdiStatus(rComprobante.EmisorRFC, rComprobante.ReceptorRfc,
                                                                                          Convert.ToDouble(rComprobante.Total), rComprobante.UUID)
                ' Cancellation goes ahead only when a status came back and it is not
                ' CONDICIONAL. A Nothing status falls through to the refusal message.
                If bCfdiStatus IsNot Nothing AndAlso bCfdiStatus.EsCancelable <> LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects.CLS_CfdiStatusInfo.CANCELABLE.CONDICIONAL Then

                    Me.SetProgramMessage("Cancelando los comprobantes fiscales")

                    ' bSucces and mInvoices.GetSeCancelo are read separately; each one gates a
                    ' different follow-up step.
                    Dim bSucces As Boolean = mInvoices.Cancel(grdComprobantes, rgReSendByEmail, bComplementoDePago, False)

                    ' Archive sending depends on mInvoices.GetSeCancelo and on the configuration, not
                    ' on bSucces. Accounting below depends only on bSucces.
                    If mInvoices.GetSeCancelo() AndAlso gGeneralConfig IsNot Nothing AndAlso gGeneralConfig.IdGuardataProject > 0 AndAlso gGeneralConfig.IsAutomaticSending2Guardata Then
                        'Si se cancelo, se envia a Guardata en caso de estar configurado para el envio en automatico
                        Dim bGuardata As New CLS_ProjectInfo
                        Dim sDBName As String = Nothing
                        sDBName = FindProjectSinfGuardata(Global.p.a(-2138046552))
                        If String.IsNullOrWhiteSpace(sDBName) Then
                            'Busco info de Guardata
                            Dim iBusinessFCC As New CLS_LicenseServiceProxy()
                            ' The license service is activated before it is used as the
                            ' fallback project source.
                            iBusinessFCC.LicenseServiceActive()


                            bGuardata = (New CLS_Project).GetProjectFromSys(gGeneralConfig.IdGuardataProject)
                            ' The local project lookup is tried first and the license service
                            ' is the fallback. If both return Nothing, the connection string
                            ' line throws and the generic error message is shown.
                            If bGuardata Is Nothing Then
                                bGuardata = iBusinessFCC.GetProject(gGeneralConfig.IdGuardataProject)
                            End If


                            sDBName = SqlHelper.BuildSQLConnectionString(bGuardata.EbookServer, bGuardata.EbookUser, bGuardata.EbookPassword, bGuardata.EbookDatabase)
                        End If

                        'aqui se definen 2 variables para poder encontrar el usuario AUTOMATICO DE LA APP
                        'DE FacturaK y pedirlo en el sending2Guardata
                        Dim iBusinessGuardata As New LORVAVEX.MINETRA.Satelites.Facturak.Business.CLS_IoXMLBAL.CLS_Interface2GuardataCore
                        Dim iSharedToGD As New CLS_Interface2Guardata
                        ' User id 0 is passed to StartCancelacion.
                        Dim iUserGuardata As Integer = 0
                        Dim ErrorType As Object
                        ErrorType = 0

                        ' Por cada comprobante seleccionado
                        For i As Integer = 0 To grdComprobantes.SelectedCount - 1
                            ' Rows without a UUID cannot be sent, so they are counted in
                            ' ErrorType instead.
                            If Not String.IsNullOrEmpty(TryCast(grdComprobantes.GetSelectedRow(i), DataRowView)("UUID").ToString.Trim) Then
                                Try
                                    Dim iResult As Hashtable = iSharedToGD.StartCancelacion(CStr(TryCast(grdComprobantes.GetSelectedRow(i), DataRowView)("UUID")), sDBName, SplashScreenManager1, Global.p.a(-2138059454), iUserGuardata)
                                    ' Any key in the result is treated as an error. The first
                                    ' one is thrown and caught just below, so one failed row
                                    ' does not stop the loop.
                                    If iResult IsNot Nothing AndAlso iResult.Keys.Count > 0 Then
                                        For Each iValor As String In iResult.Keys
                                            Throw New Exception(CStr(iResult(iValor)))
                                        Next
                                    Else
                                        TryCast(grdComprobantes.GetSelectedRow(i), DataRowView)("Guardata") = 1
                                        ' DoEvents lets the grid repaint between rows.
                                        ' Re-entry into these ribbon handlers is blocked
                                        ' because bEnableEvents is still False.
                                        Application.DoEvents()
                                    End If
                                Catch ex As Exception
                                    ' A failure shows a message for this row only, and the
                                    ' loop continues with the next selected row.
                                    MessageBox.Show(ex.Message, Global.p.a(-2138059437), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End Try
                            Else
                                ErrorType += 1
                            End If
                        Next
                    End If
                    ' The accounting reversal is attempted only after mInvoices.Cancel reports
                    ' success.
                    If bSucces Then
                        'Si fue posible hacer cancelación legal hago cancelación contable

                        'Codigo para CANCELAR el comprobante de Pase CONTABLE.
                        Dim sSerie As String = TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("Serie").ToString()
                        Dim bBookCampos As New CLS_OperacionBAL()
                        Dim iSerie As CLS_SerieInfo = (New CLS_SerieBAL()).GetSeriesBySerie(sSerie)
                        Dim sFolio As String = TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("NumFolio").ToString()
                        Dim iPase As String = bBookCampos.GetOperacionByFolioNumber(iSerie, TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("NumFolio").ToString())
                        'tag-contabilidad
                        If gGeneralConfig.CxCContabilizaAutomatica AndAlso Not String.IsNullOrWhiteSpace(iPase) And iPase <> Global.p.a(-2138058194) Then
                            ' Zero selects the built-in posting process; other values go to
                            ' the Select Case below.
                            If gGeneralConfig.idCxCProcesoDeContabilizacion = 0 Then
                                Dim sPaseC As String = String.Empty
                                Dim bContabilizaBAL As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.CLS_ContabilizaBAL()
                                ' CInt throws on a non-numeric folio, which ends in the
                                ' generic error message. Converting back with CStr also drops
                                ' leading zeros, so "0045" is looked up as "45".
                                Dim iFolio As Integer = CInt(sFolio)
                                Dim dComprobante As CLS_Book_Document = bContabilizaBAL.ObtenInfoFACTURA(iSerie.Serie, CStr(iFolio))
                                ' Both type checks look up the series type again; a series
                                ' matches at most one of Factura and NotaCredito.
                                If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(iSerie.OperationType).TipoCfd = TypeCFD.Factura Then
                                    sPaseC = bContabilizaBAL.ContabilizaFactura(Global.p.a(-2138209054), dComprobante)
                                    MessageBox.Show(String.Concat(Global.p.a(-2138209046), sPaseC), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                                If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(iSerie.OperationType).TipoCfd = TypeCFD.NotaCredito Then
                                    sPaseC = bContabilizaBAL.ContabilizaNotaDeCredito(Global.p.a(-2138209054), dComprobante, Nothing, String.Empty)
                                    MessageBox.Show(String.Concat(Global.p.a(-2138209062), sPaseC), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                ' Value 1 posts nothing, and any value other than 1 or 2 also
                                ' posts nothing. The custom process in case 2 posts invoices
                                ' only, so credit notes are not reversed on that path.
                                Select Case gGeneralConfig.idCxCProcesoDeContabilizacion
                                    Case 1
                                    Case 2 ' Pase Contable personalizado
                                        Dim sPaseC As String = String.Empty
                                        Dim bContabilizaSordoBal As New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.DorlaTix.CLS_ContabilizaBAL()
                                        Dim iFolio As Integer = CInt(sFolio)
                                        Dim dComprobante As CLS_Book_Document = bContabilizaSordoBal.ObtenInfoFACTURA(iSerie.Serie, CStr(iFolio))

                                        If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(iSerie.OperationType).TipoCfd = TypeCFD.Factura Then
                                            sPaseC = bContabilizaSordoBal.ContabilizaFactura(Global.p.a(-2138209054), dComprobante)
                                            MessageBox.Show(String.Concat(Global.p.a(-2138209046), sPaseC), String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                End Select
                            End If
                        End If
                    End If

                    ' A DBNull in this column skips sending the receipt entirely.
                    If Not IsDBNull(TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)(Global.p.a(-2138061186))) Then
                        If CBool(TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)(Global.p.a(-2138061186))) AndAlso gGeneralConfig.IsAutoSendAcuse Then
                            Dim iAcuseId As Integer = CInt(TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("Id"))
                            Dim iAcuseBookId As Integer = CInt(TryCast(grdComprobantes.GetSelectedRow(0), DataRowView)("ComprobanteBookId"))
                            Dim rAcuse As New CLS_ComprobanteInfo()
                            Dim bComprobanteBAL As New CLS_ComprobanteBAL()
                            rAcuse.Id = iAcuseId
                            rAcuse.ComprobanteBookId = iAcuseBookId
                            ' The record is reloaded after the cancellation so that
                            ' AcuseCancelado shows the receipt that was just stored.
                            rAcuse = bComprobanteBAL.GetComprobante(rAcuse)
                            If rAcuse IsNot Nothing AndAlso rAcuse.Id > 0 Then
                                ' The receipt is e-mailed only once it exists; otherwise only
                                ' a status message is shown.
                                If If(IsDBNull(rAcuse.AcuseCancelado), String.Empty, rAcuse.AcuseCancelado) <> String.Empty Then
                                    Me.SetProgramMessage(Global.p.a(-2138209143))
                                    ' Moving focus forward lets the focused editor validate
                                    ' and commit a pending edit before rgReSendByEmail is
                                    ' read.
                                    Me.ProcessTabKey(True)
                                    mInvoices.ReSendByEmail(grdComprobantes, rgReSendByEmail, False)
                                    Me.SetProgramMessage(String.Empty)
                                Else
                                    Me.SetProgramMessage(Global.p.a(-2138208942))
                                End If
                            End If
                        End If
                    End If
                Else
                    MessageBox.Show(String.Format("El estatus de este comprobante en el SAT no permite la cancelación. Solo se pueden cancelar comprobantes cuyo estatus en el SAT es {0}Vigente, los otros estatus no permiten la cancelación.", ""), "Cancelar un comprobante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                ' Despliega el mensaje de error
                MessageBox.Show(String.Format("Error al intentar realizar la operación." & NEW_LINE & "Causa: {0}", ex.Message))
            Finally

                ' Borra mensajes
                Me.SetProgramMessage(String.Empty)

                ' Despues de realizar todo el proceso, habilita eventos
                bEnableEvents = True

                ' Regresa el cursor a su estado original
                Me.Cursor = Cursors.Default

                ' This runs on every exit path, including the early returns and caught errors.
                ' It runs after bEnableEvents is set back to True, so handlers that check that
                ' flag are not skipped.
                bbtnRefrescarBarStaticItem.PerformClick()
            End Try

        End If
    End Sub

#End Region

#Region "   Class Methods"
#End Region

End Class
