' Ribbon button handlers for the invoice form that act on the rows checked in gdvComprobante. Most
' handlers share one pattern: check and clear bEnableEvents, show a wait cursor and a status
' message, call a method on the shared cls object, show any error in a message box, and restore
' everything in Finally. Mass cancellation queries each row's cancel status through
' EstatusAnteSAT, marks and saves it, then updates the Guardata status through the shared
' bCanceladoEnGuardata flag. Payment reception builds a list of operations from the selection,
' checks each one, and passes the list to GenerarPagoOASIS.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Xml
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Partial Public Class xFEC540110
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Check-mark selection over the grid. Every action below reads this selection, either by
    ''' passing it to cls or by reading rows through GetSelectedRow.
    ''' </summary>
    Dim gdvComprobante As GridCheckMarksSelection

    ''' <summary>
    ''' Shared helper that every export, print and cancel handler calls. It must be assigned before
    ''' a button is clicked; if it is Nothing, the resulting exception is caught and shown by that
    ''' handler.
    ''' </summary>
    Dim cls As CLS_Invoices

    ''' <summary>
    ''' Read right after ActualizaEnGuardata returns and copied into IsCancelledInGuardata. Whatever
    ''' value it holds at that moment is the value that gets persisted.
    ''' </summary>
    Dim bCanceladoEnGuardata As Boolean

    Private Sub bbiFindPanel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            ' Any failure is shown with the MOD_Seguridad.StrNoAllow text placed in front of the
            ' exception message.
            Vista1.ShowFindPanel()
        Catch ex As Exception
            MessageBox.Show(MOD_Seguridad.StrNoAllow & ex.Message)
            Exit Sub
        End Try

    End Sub

    Private Sub bbiCopiarOperacion_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)


        ' bEnableEvents acts as a re-entry guard: a click that arrives while another action is
        ' running is ignored silently. Finally always resets it, so an exception cannot leave the
        ' form locked.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Exportando la serie a facturas fijas...")
                ' ProgressControl1 is passed in so the copy can report progress while it works
                ' through the selected rows.
                cls.CopyOperation(gdvComprobante, ProgressControl1)
            Catch ex As Exception
                MessageBox.Show($"{ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    Private Sub bbiCrearAddenda_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Creando addenda...")
                ' The addenda is built from whatever rows are checked in gdvComprobante at the
                ' moment of the click.
                cls.AddAddenda(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"{ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub

    Private Sub bbiExportarXML_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Exportando a XML...")
                ' The status message and cursor are restored in Finally, whether the export
                ' succeeds or fails.
                cls.ExportXML(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    Private Sub bbiExportarPDF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try

                Me.SetProgramMessage("Exportando a PDF...")
                cls.ExportPDF(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    ''' <summary>
    ''' This is the only handler here bound with Handles, to ButtonCFDI. Finally clears the check
    ''' marks even after an error, so the next print starts with an empty selection.
    ''' </summary>
    Private Sub bbiImprimirPDF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ButtonCFDI.ItemClick

        If Me.bEnableEvents Then


            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Imprimiendo comprobantes...")
                cls.PrintPDF(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
                gdvComprobante.ClearSelection()
            End Try

        End If

    End Sub
    Private Sub bbiExportarWord_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Exportando a Word...")
                ' The Word export follows the same guard, message and restore sequence as the
                ' other exports.
                cls.ExportWord(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Only the first checked row is used. Its Id, book id and series load the comprobante, then
    ''' the series, then the operation, then the addenda settings for the receiver RFC, operation
    ''' type and order number, and finally the addenda document table. When nothing is checked the
    ''' method does nothing, and the empty Catch ends it silently on any failure.
    ''' </summary>
    Private Sub TestAddenda(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If gdvComprobante.SelectedCount > 0 Then
                ' TryCast returns Nothing when the row is not a DataRowView; indexing that Nothing
                ' throws, and the Catch below absorbs it.
                Dim rowId = CInt(TryCast(gdvComprobante.GetSelectedRow(0), DataRowView)(xFEC540110.colId))
                Dim rowBookId = CInt(TryCast(gdvComprobante.GetSelectedRow(0), DataRowView)(xFEC540110.colComprobanteBookId))

                Dim rowFolio = TryCast(gdvComprobante.GetSelectedRow(0), DataRowView)(xFEC540110.colSerie).ToString()
                Dim iCont As New CLS_ComprobanteBAL
                Dim objCont As New CLS_ComprobanteInfo
                objCont.Id = rowId
                objCont.ComprobanteBookId = rowBookId
                objCont.FolioSeries = rowFolio

                '*** LLENAR
                objCont = iCont.GetComprobante(objCont)

                Dim DatosSerieInfo As New CLS_SerieInfo
                Dim DatosSerieBAL As New CLS_SerieBAL
                DatosSerieInfo = DatosSerieBAL.GetSerie(objCont.SerieId)

                Dim DatosOperacionInfo As New CLS_OperacionInfo
                Dim DatosOperacionBAL As New CLS_OperacionBAL

                DatosOperacionInfo = DatosOperacionBAL.GetOperacionByComprobante(DatosSerieInfo, objCont.OperationBookId, objCont.OperationId)

                Dim AddendasInfo As CLS_AddendaInfo = CLS_Addenda.SelectAddenda(DatosOperacionInfo.Receptor.Rfc, CStr(DatosOperacionInfo.TipoComprobante.TipoOperacion), DatosOperacionInfo.NumeroOrden)
                Dim AddendasBAL As New CLS_AddendaBAL
                Dim TablaAddendas = New DataTable
                TablaAddendas = AddendasBAL.GetAddendaDocumentIdTable(AddendasInfo.AddendaBookId, DatosOperacionInfo.Id, DatosOperacionInfo.BookId)

            End If


        Catch

        End Try
    End Sub

    Private Sub bbiCancelar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor


            Try
                ' The prompt takes the folio range from the focused row of Vista1, while the
                ' cancellation itself works on the checked rows of gdvComprobante.
                Dim sMessage As String = $"¿Desea cancelar las facturas emitidas de la serie {Vista1.GetFocusedRowCellValue(colFolio)} al {Vista1.GetFocusedRowCellValue(colFolioFinal)}?"
                If MessageBox.Show(sMessage, "Facturak", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Me.SetProgramMessage("Cancelando todas los comprobantes...")
                    ' The success box is reached only if this call returns without throwing.
                    ' Answering No skips both the call and the box.
                    cls.SendInvoiceToFacturasFijas(gdvComprobante, ProgressControl1)
                    MessageBox.Show("Facturas emitidas cancelados con exito", "Facturak", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub


    Private Sub bbiVerAcuse_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Consultando acuse ...")
                ' The form itself is passed in, along with the selection.
                cls.ShowAcuse(gdvComprobante, Me)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub
    Private Sub bbiExportarAcuseCancelado_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor

            Try
                Me.SetProgramMessage("Exportando acuse cancelado ...")
                ' Uses the same guard and restore sequence as the other exports.
                cls.ExportAcuseCancelado(gdvComprobante)
            Catch ex As Exception
                MessageBox.Show($"Error: {ex.Message}")
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one does not check or toggle bEnableEvents or the cursor.
    ''' Each checked row is looked up by UUID, checked with EstatusAnteSAT, saved, and then synced
    ''' with Guardata. A summary of the three counters is shown at the end.
    ''' </summary>
    Private Sub bbiCancelarMasivo_Click(sender As Object, e As ItemClickEventArgs)
        Dim Resultado As String
        Dim bVigente As Boolean

        ' CountZeroItem counts rows marked cancelled in this pass. CountSuccession counts rows
        ' already flagged IsCancelled before the pass and is shown under the "NO Cancelados"
        ' label. CountErroes counts rows whose status was not one of the two cancelable strings.
        Dim CountZeroItem As Integer = 0
        Dim CountSuccession As Integer = 0
        Dim CountErroes As Integer = 0
        Try

            If gdvComprobante.SelectedCount = 0 Then
                MessageBox.Show("No ha seleccionado factura(s) para cancelar")
                Exit Sub
            End If

            If gdvComprobante.SelectedCount > 0 Then

                For indexRow As Integer = 0 To gdvComprobante.SelectedCount - 1
                    ' The UUID column is the key here, and it goes to the string overload of
                    ' GetComprobante.
                    Dim IdComprobante As String = TryCast(gdvComprobante.GetSelectedRow(indexRow), DataRowView)(colUUID).ToString()
                    Dim DateCFDi As New CLS_ComprobanteBAL
                    Dim ComprobanteInfo As New CLS_ComprobanteInfo
                    ComprobanteInfo = DateCFDi.GetComprobante(IdComprobante)
                    ' A row with no stored comprobante, or with Id 0 or less, is skipped without
                    ' touching any counter.
                    If ComprobanteInfo Is Nothing Then
                        Continue For
                    End If
                    If ComprobanteInfo.Id > 0 Then

                        'SE VERIFICA POR SERVICIO WEB SI EL CFDI SE PUEDE CANCELAR

                        If ComprobanteInfo.IsCancelled Then
                            CountSuccession = CountSuccession + 1
                        End If

                        bVigente = True
                        Dim bEstatusValido As Boolean = False
                        Dim xmlCfdi As New XmlDocument
                        Dim dsCfdi As New DataSet
                        ' DataSet.ReadXml infers tables from the stored CFDI, and the root
                        ' element's attributes become columns of Tables(0). For example, a root
                        ' carrying Total="116.00" gives 116D here. CDec uses the current culture.
                        xmlCfdi.LoadXml(ComprobanteInfo.CFDXML)
                        Dim readerCfdi As New XmlNodeReader(xmlCfdi)
                        dsCfdi.ReadXml(readerCfdi)
                        Dim dtCfdi As New DataTable
                        Dim Total As Decimal = CDec(dsCfdi.Tables(0).Rows(0)("Total").ToString())
                        ' The returned status is compared as exact text below, so any other
                        ' wording, including a difference in accents, counts as an error.
                        Resultado = DateCFDi.EstatusAnteSAT(CStr(ComprobanteInfo.EmisorRFC), ComprobanteInfo.ReceptorRfc, Convert.ToDouble(Total), ComprobanteInfo.UUID)

                        ' "Cancelable sin aceptación" leaves bVigente True. "Cancelable con
                        ' aceptación" sets it False. Every other result leaves bEstatusValido
                        ' False.
                        If Resultado = "Cancelable sin aceptación" Or Resultado = "Cancelable con aceptación" Then
                            bEstatusValido = True
                            If Resultado = "Cancelable sin aceptación" Then
                                bVigente = True
                            End If
                            If Resultado = "Cancelable con aceptación" Then
                                bVigente = False
                            End If
                        End If

                        If bEstatusValido Then
                            ' For the "con aceptación" case the record is marked cancelled both
                            ' locally and for SAT. Each timestamp is written only when its flag
                            ' was not already set, so existing dates are kept. The "sin
                            ' aceptación" case only clears isCancelledSAT.
                            If Not bVigente Then
                                CountZeroItem = CountZeroItem + 1
                                If Not ComprobanteInfo.isCancelledSAT Then
                                    ComprobanteInfo.CancelledOnSAT = DateTime.Now
                                End If
                                If Not ComprobanteInfo.IsCancelled Then
                                    ComprobanteInfo.CancelledOn = DateTime.Now
                                End If
                                ComprobanteInfo.IsCancelled = True
                                ComprobanteInfo.isCancelledSAT = True
                            Else
                                ComprobanteInfo.isCancelledSAT = False
                            End If

                            ' The Guardata sync runs only when the save reports more than zero
                            ' affected rows. The record is reloaded by UUID so ActualizaEnGuardata
                            ' sees the saved state.
                            If DateCFDi.SetComprobanteEmitidoVigente(ComprobanteInfo) > 0 Then
                                ComprobanteInfo = DateCFDi.GetComprobante(ComprobanteInfo.UUID)
                                ActualizaEnGuardata(ComprobanteInfo)
                                ComprobanteInfo.IsCancelledInGuardata = bCanceladoEnGuardata
                                DateCFDi.SetEstatusDeComprobanteRespectoAGuardata(ComprobanteInfo)
                            End If
                        Else
                            CountErroes = CountErroes + 1
                        End If
                    End If
                Next

                ' Shown once after the loop. An exception part way through skips this summary for
                ' the rows already processed.
                MessageBox.Show("CFDis Se cancelaron exitosamente: " & CountZeroItem.ToString() & vbNewLine & "CFDis NO Cancelados: " & CountSuccession.ToString() & vbNewLine & "Cfdis que Tuvieron errores al generarse: " & CountErroes.ToString(), "Facturak", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Any exception stops the remaining rows. The grid refresh after the Try still runs in
            ' both cases.
            MsgBox(ex.Message.ToString())

        End Try
        'refrescandoGrid
        Minetra_ButtonConsultar.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns one operation per checked row, in selection order. The wait form is opened here but
    ''' not closed; the caller closes it in its Finally.
    ''' </summary>
    Private Function ObtenerOperacionesSeleccionadas() As List(Of CLS_OperacionInfo)
        Dim SerieInfo As CLS_SerieInfo
        Dim SerieBal = New CLS_SerieBAL()

        Dim BalCont As New CLS_ComprobanteBAL
        Dim ContInfo As CLS_ComprobanteInfo

        Dim OperacionBAL As New CLS_OperacionBAL()
        Dim CobroInfo = New List(Of CLS_OperacionInfo)

        If Not WaitForm1DevEx1.IsSplashFormVisible Then WaitForm1DevEx1.ShowWaitForm()
        WaitForm1DevEx1.SetWaitFormDescription($"Analizando las facturas seleccionadas...")

        For i = 0 To gdvComprobante.SelectedCount - 1
            Dim Id As Integer = CInt(TryCast(gdvComprobante.GetSelectedRow(i), DataRowView)(xFEC540110.colId))
            ' Despite the variable name, this holds the ComprobanteBookId column, and it is used
            ' that way below.
            Dim Folio As Integer = CInt(TryCast(gdvComprobante.GetSelectedRow(i), DataRowView)(xFEC540110.colComprobanteBookId))
            Dim Serie As String = TryCast(gdvComprobante.GetSelectedRow(i), DataRowView)(xFEC540110.colSerie).ToString()

            SerieInfo = New CLS_SerieInfo
            ContInfo = New CLS_ComprobanteInfo
            'cargamos la serie
            SerieInfo = SerieBal.GetSeriesBySerie(Serie)

            'cargamos el comprobante
            ContInfo.Id = Id
            ContInfo.ComprobanteBookId = Folio
            ' The comprobante is filled from Id and book id; its OperationBookId and OperationId
            ' then locate the operation in the series.
            ContInfo = BalCont.GetComprobante(ContInfo)

            'cargamos la operación
            CobroInfo.Add(OperacionBAL.GetOperacionByComprobante(SerieInfo, ContInfo.OperationBookId, ContInfo.OperationId))
        Next
        Return CobroInfo
    End Function

    Private Sub bbiGenerarRecepcionPagos_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        If (Me.bEnableEvents) Then

            ' A True result from TienePermisoDescargarCxC shows the no-permission notice and
            ' leaves before bEnableEvents is cleared.
            If Me.TienePermisoDescargarCxC() Then
                Me.MostrarAvisoNoPermiso()
                Exit Sub
            End If

            Me.bEnableEvents = False

            Try

                If Not WaitForm1DevEx1.IsSplashFormVisible Then WaitForm1DevEx1.ShowWaitForm()
                WaitForm1DevEx1.SetWaitFormDescription($"Preparando el recepción de pagos...")

                ' The general configuration is loaded into the global once and reused afterwards.
                ' gSinfConnectionString is filled only when empty, because CLS_PolizaBAL needs it
                ' further down.
                If gGeneralConfig Is Nothing Then
                    Dim oGeneralConfig As CLS_GeneralConfigInfo = (New LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.CLS_GeneralConfigBAL).LoadGeneralConfiguracion()

                    gGeneralConfig = oGeneralConfig
                End If

                If Not gGeneralConfig Is Nothing Then
                    If String.IsNullOrEmpty(gSinfConnectionString) Then
                        GetSinfConnectionString()
                    End If
                Else
                    ' This message reaches the user through the Catch below; no payment work is
                    ' attempted.
                    Throw New Exception($"El programa no cuenta con una configuración correcta.{vbNewLine}Por favor, revise el parámetro de conexión en la ruta siguiente:{vbNewLine}Empresa -> Configuración -> Parámetros -> Módulo Facturas Electrónicos o comuníquese con personal de Soporte Técnico.")
                End If

                WaitForm1DevEx1.SetWaitFormDescription($"Buscando facturas a registrar...")

                ' The splash manager and the status bar item are handed over so rp can report its
                ' progress through this form.
                Dim rp = New CLS_RecepcionPagos()
                rp.SplashScreenManager1 = WaitForm1DevEx1
                rp.ProgramMessageBarStaticItem = Me.ProgramMessageBarStaticItem


                'Seleccionando el cobro
                Dim datos As List(Of CLS_OperacionInfo) = ObtenerOperacionesSeleccionadas()


                Dim oPago As CLS_OperacionInfo = Nothing
                Dim DatosClientes As New Client
                Dim DatoCliente As CLS_ClientInfo
                Dim Saldo As Double

                ' Every operation is validated before anything is generated, and the first failure
                ' throws and aborts the whole run. The checks run in this order: client exists
                ' with an account key, balance is read, policy is present, balance is above zero.
                ' A balance of 0 or less throws "La factura ya tiene saldo a favor."
                For i = 0 To datos.Count - 1
                    DatoCliente = DatosClientes.GetClient(datos(i).Receptor.Rfc)

                    If DatoCliente Is Nothing OrElse String.IsNullOrEmpty(DatoCliente.CveCtaContable) Then
                        Throw New Exception($"El cliente {datos(i).Receptor.Rfc} no cuenta con la cuenta contable requerida para esta sección.{vbNewLine}Contacte con su administrador para solventar lo sucedido.")
                    End If

                    'Revisamos que la factura, proveniente del ERP, tenga saldo a favor
                    Saldo = Convert.ToDouble(New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL With {.ConnectionString = gSinfConnectionString}.GetSaldoFactura(DatoCliente.CveCtaContable, datos(i).FolioNumber))
                    If String.IsNullOrEmpty(datos(i).cxcFolioPoliza) OrElse datos(i).cxcFolioPoliza = "Sin Póliza Contable" Then
                        Throw New Exception($"La factura {datos(i).FolioNumber} creada en facturas electrónicas no cuenta con una póliza.{vbNewLine}por favor, agregue una póliza antes de realizar esta acción.")
                    End If
                    If Saldo <= 0 Then
                        Throw New Exception("La factura ya tiene saldo a favor.")
                    End If
                Next


                ' An empty selection gives an empty list, so nothing is generated and no message
                ' appears. If oPago is still Nothing afterwards, both the policy folio and the
                ' invoice label in the message are blank.
                If Not datos Is Nothing AndAlso datos.Count > 0 AndAlso rp.GenerarPagoOASIS(datos, oPago, False, 0) Then
                    ' Events are re-enabled before the refresh click instead of waiting for
                    ' Finally, and the wait form is closed before the message box opens.
                    Me.bEnableEvents = True
                    Minetra_ButtonConsultar.PerformClick()
                    If WaitForm1DevEx1.IsSplashFormVisible = True Then WaitForm1DevEx1.CloseWaitForm()
                    Dim sLabelFactura As String = CStr(If(Not oPago Is Nothing, $"{oPago.FolioSerie}{oPago.FolioNumber}", String.Empty))
                    MessageBox.Show($"La recepción de pagos {oPago?.cxcFolioPoliza} fue importada con éxito y está en las cuentas por cobrar para su uso.{vbNewLine}{sLabelFactura}", "Facturak", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Me.SetProgramMessage(String.Empty)
                ' Visibility is checked again, so the wait form is closed only if the success path
                ' has not already closed it.
                If WaitForm1DevEx1.IsSplashFormVisible = True Then WaitForm1DevEx1.CloseWaitForm()
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True

            End Try

        End If
    End Sub
End Class
