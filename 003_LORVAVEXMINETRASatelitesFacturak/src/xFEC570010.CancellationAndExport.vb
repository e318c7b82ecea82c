' Drives the ribbon actions of an invoice list form whose grid rows are picked through a checkmark
' selection. Cancelling one invoice first deals with its linked payments and then, when automatic
' posting is on, posts the accounting entry for the cancelled document. Other actions show, export
' or extend the selected invoices, export the whole grid to Excel, or register payments for the
' selected operations. Every button handler shares one pattern: it leaves at once while
' `bEnableEvents` is False, clears that flag while it runs and restores it with the cursor and
' status text in its Finally block. Two row-style handlers colour grid rows by status, and
' `FindProjectSinfGuardata` resolves a project's database setting from the deserialized project
' list.
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.WinForms.Common
Partial Public Class xFEC570010
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ''' <summary>
    ''' Checkmark selection over the invoice grid that the handlers read selected rows from. Cancel,
    ''' show-XML, add-addenda and payment registration clear it in Finally; the Excel, XML and PDF
    ''' exports leave it set, so the same rows can be exported again.
    ''' </summary>
    Private gridSelection As LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection

    ''' <summary>
    ''' Cancels exactly one selected invoice. It loads the stored record by Id and book id. When
    ''' that record's version matches the configured CFD version, it walks the invoice's payments
    ''' before calling `invoices.Cancel`. On success with automatic posting enabled, it finds the
    ''' operation for the series and folio and posts it as an invoice or a credit note.
    ''' </summary>
    Private Sub BarButtonCancelar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim comprobanteinfo As CLS_ComprobanteInfo
        Dim tableUUIDS As DataTable
        ' The early exit sits outside Try, so the Finally block below does not run and the flag
        ' and cursor stay as they are.
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor

        Dim generalConfig As New CLS_GeneralConfigBAL
        generalConfig.LoadGeneralConfiguracion()
        Dim infoserie As New CLS_SerieInfo
        Dim Carga As String = Nothing
        Dim serieBal As New BusinessLayer.CLS_SerieBAL()
        Dim folioPagosIncompletos As Boolean = False
        Dim cadena As String = String.Empty
        Try
            ' Exit Sub inside Try still runs Finally, which clears the selection, resets the flag
            ' and re-runs the query.
            If Me.gridSelection.SelectedCount = 0 Then
                MessageBox.Show(Resources.Messages.msgSelData, Resources.Messages.msgAviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf Me.gridSelection.SelectedCount > 1 Then
                MessageBox.Show(String.Format(Resources.Messages.MsgSoloUnElemento, Resources.Messages.lblCxPFEC570010), Resources.Messages.msgAviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.gridSelection.ClearSelection()
                Exit Sub
            End If

            ' The grid row only supplies the keys. `GetComprobante` replaces the object with the
            ' stored record, so `Version` below comes from the database.
            Dim ComprobanteID As Integer = TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("Comprobante")
            Dim ComprobanteBookId As Integer = TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("ComprobanteBookId")
            comprobanteinfo = New CLS_ComprobanteInfo
            Dim comprobanteBal As New BusinessLayer.CLS_ComprobanteBAL
            comprobanteinfo.Id = ComprobanteID
            comprobanteinfo.ComprobanteBookId = ComprobanteBookId
            comprobanteinfo = comprobanteBal.GetComprobante(comprobanteinfo)

            ' Payment checks run only when the versions agree. For example, with the configuration
            ' at v40 and an invoice stored as "3.3", control goes straight to cancellation.
            If (gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v33 And comprobanteinfo.Version = "3.3") OrElse
               (gGeneralConfig.CFDVersion = LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eCFDVersion.v40 And comprobanteinfo.Version = "4.0") Then
                ' The payment lookup runs only when the row's Formato text differs from its UUID
                ' text. When UUID compares equal to Nothing, the comparison uses 0 instead.
                If CStr(TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("Formato").ToString) <> CStr(IIf(Not TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("UUID") = Nothing, TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("UUID").ToString, 0)) Then
                    Dim pagobal As New BusinessLayer.Complementos.CLS_RecepcionPagosBAL
                    Dim result As DataTable = pagobal.GetComprobantesByUUID(TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("UUID").ToString)
                    tableUUIDS = result
                    For Each rowPAGOS As DataRow In tableUUIDS.Rows
                        ' Payments whose trimmed `pse_Estatus` equals the cancelled-status
                        ' constant are ignored, so already cancelled payments never block the
                        ' invoice.
                        If Not tableUUIDS Is Nothing AndAlso tableUUIDS.Rows.Count > 0 AndAlso Not rowPAGOS.Item("pse_Estatus").ToString().Trim() = Constantes.STATUS_PAGO_CANCELADO Then
                            ' A payment with an empty `fdcFolioFiscal` can be cancelled here after
                            ' confirmation. Answering Yes cancels it and sets
                            ' `folioPagosIncompletos`, which is later passed to `invoices.Cancel`.
                            ' Answering No aborts the whole cancellation.
                            If String.IsNullOrEmpty(rowPAGOS.Item("fdcFolioFiscal")) Then
                                Dim result1 As DialogResult = MessageBox.Show(Resources.Messages.Msg_Quiere_Cancelar_El_Pago, Resources.Messages.msgAviso, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                If result1 = DialogResult.Yes Then
                                    Dim invoicePagos As New CLS_InvoicesPagos
                                    folioPagosIncompletos = True
                                    invoicePagos.CancelarPago(rowPAGOS.Item("fk_IdPago_Serial").ToString, False)
                                Else
                                    Exit Sub
                                End If
                            Else
                                ' A payment that has a fiscal folio blocks the cancellation. The
                                ' loop stops at the first such row, and any payments confirmed and
                                ' cancelled earlier in the loop stay cancelled.
                                MessageBox.Show(String.Format(Resources.Messages.Msg_Debe_Cancelar_Primero_El_Pago, Resources.Messages.lblCxPFEC570010), Resources.Messages.msgAviso, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If

                    Next
                End If
            End If

            Me.SetProgramMessage(Resources.Messages.msgCancel)

            ' Posting happens only when `invoices.Cancel` reports success; a False result skips
            ' straight to Finally.
            If Me.invoices.Cancel(Me.gridSelection, XtraProgressControl1, folioPagosIncompletos, False) Then
                'Consulto la poliza en la SERIE SINF.
                Dim serie As String = TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("Serie").ToString
                Dim opBal As New CLS_OperacionBAL
                infoserie = serieBal.GetSeriesBySerie(serie)

                ' `Carga` holds the operation found for this series and folio number. A blank
                ' value or "No Hay" means there is nothing to post.
                Carga = opBal.GetOperacionByFolioNumber(infoserie, TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("No. Folio").ToString)
                Dim polizaFolio As String = TryCast(Me.gridSelection.GetSelectedRow(0), DataRowView).Item("No. Folio").ToString
                If gGeneralConfig.CxCContabilizaAutomatica = True Then
                    If Not String.IsNullOrWhiteSpace(Carga) And Not Carga = "No Hay" Then
                        Dim contaBAL As New BusinessLayer.Procesos.CLS_ContabilizaBAL
                        Dim contaInfoFac As CLS_Book_Document

                        Dim serieb As Integer = infoserie.BookId
                        ' `CInt` throws on a non-numeric folio. That exception reaches the Catch
                        ' after the invoice has already been cancelled.
                        Dim folio As Integer = CInt(polizaFolio)


                        contaInfoFac = contaBAL.ObtenInfoFACTURA(infoserie.Serie, folio)

                        ' The document type decides the posting: `TipoCfd` 1 posts as an invoice
                        ' and 2 as a credit note. Any other value posts nothing. Each check
                        ' queries the type again with a new BAL instance.
                        If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(infoserie.OperationType).TipoCfd = 1 Then
                            cadena = contaBAL.ContabilizaFactura(Resources.Messages.CP_FEC_570010, contaInfoFac)
                            MessageBox.Show("Factura :" & cadena, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        If (New CLS_TipoComprobanteBAL()).GetTipoComprobante(infoserie.OperationType).TipoCfd = 2 Then
                            cadena = contaBAL.ContabilizaNotaDeCredito(Resources.Messages.CP_FEC_570010, contaInfoFac, Nothing, String.Empty)
                            MessageBox.Show("Nota de credito " & " : " & cadena, String.Empty, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any failure, whether from the payment cancellation, `invoices.Cancel` or posting,
            ' lands here; steps already completed are not undone.
            MessageBox.Show(String.Format(Resources.Messages.CancelarError, ex.Message))
        Finally
            Me.gridSelection.ClearSelection()
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            ' The refresh click runs on every path through Try, including the early exits, so the
            ' grid shows current statuses.
            Me.SimpleButtonConsultar.PerformClick()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the XML of the selected invoices through `invoices.ShowXML`, passing the form as
    ''' owner. At least one row must be selected.
    ''' </summary>
    Private Sub BarButtonXMLs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If Me.gridSelection.SelectedCount = 0 Then
                MessageBox.Show(Resources.Messages.msgSelData)
                Exit Sub
            End If
            Me.SetProgramMessage(Resources.Messages.msgShowXML)
            Me.invoices.ShowXML(Me.gridSelection, Me)
        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.ErrorAlMostrarElXml, ex.Message))
        Finally
            Me.gridSelection.ClearSelection()
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Passes the selection straight to `invoices.AddAddenda` without checking how many rows are
    ''' selected.
    ''' </summary>
    Private Sub BarButtonAddAddenda_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.SetProgramMessage(Resources.Messages.msgAddAddenda)
            Me.invoices.AddAddenda(Me.gridSelection)
        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.msgAgregarAddendaErro, ex.Message))
        Finally
            Me.gridSelection.ClearSelection()
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Exports the whole `GridControl1`, independent of the checkmark selection, and opens the
    ''' resulting Excel file.
    ''' </summary>
    Private Sub BarButtonXLS_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.SetProgramMessage(Resources.Messages.msgExportarExcel)
            CLS_Excel.ExportAndOpenExcelFile(Me.GridControl1)
        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.msgExportarExcelError, ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one selected row before delegating the export to `invoices.ExportXML`.
    ''' </summary>
    Private Sub BarButtonExportaXML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If Me.gridSelection.SelectedCount = 0 Then
                MessageBox.Show(Resources.Messages.msgSelData)
                Exit Sub
            End If

            Me.SetProgramMessage(String.Format(Resources.Messages.msgExportarXML, Resources.Messages.lblCxPFEC570010))
            Me.invoices.ExportXML(Me.gridSelection)
        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.msgExportarXMLError, ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the XML export, this handler does not check the selection count before calling
    ''' `invoices.ExportPDF`.
    ''' </summary>
    Private Sub BarButtonExportarPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Me.SetProgramMessage(String.Format(Resources.Messages.msgExportarPDF, Resources.Messages.lblCxPFEC570010))
            Me.invoices.ExportPDF(Me.gridSelection)
        Catch ex As Exception
            MessageBox.Show(String.Format(Resources.Messages.msgExportarPDFError, ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Negative row handles (group and other non-data rows) are left unstyled. Archived rows get a
    ''' salmon-to-seashell gradient. Otherwise a non-null `col_pse_Estatus` equal to 6 gets orange
    ''' to light yellow, so the archived colour takes precedence.
    ''' </summary>
    Private Sub GridView_RowStyle(sender As Object, e As RowStyleEventArgs)
        Dim view As GridView = CType(sender, GridView)
        If (e.RowHandle >= 0) Then
            If CBool(view.GetRowCellValue(e.RowHandle, view.Columns("colArchivado"))) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            ElseIf Not IsDBNull(view.GetRowCellValue(e.RowHandle, view.Columns("col_pse_Estatus"))) Then
                If CInt(view.GetRowCellValue(e.RowHandle, view.Columns("col_pse_Estatus"))) = 6 Then
                    e.Appearance.BackColor = Color.FromArgb(255, 200, 100)
                    e.Appearance.BackColor2 = Color.LightYellow
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' `CBool` turns any nonzero `pse_Estatus` into True. For example, status 6 colours the row
    ''' salmon, while 0 leaves it unstyled.
    ''' </summary>
    Private Sub GridView_RowStyle_Poliza(sender As Object, e As RowStyleEventArgs)
        Dim view As GridView = CType(sender, GridView)
        If (e.RowHandle >= 0) Then
            If CBool(view.GetRowCellValue(e.RowHandle, view.Columns("pse_Estatus"))) Then
                e.Appearance.BackColor = Color.Salmon
                e.Appearance.BackColor2 = Color.SeaShell
            End If
        End If
    End Sub


    ''' <summary>
    ''' Registers payments for the selected operations. It first makes sure the general
    ''' configuration is loaded, a SINF project id above zero is set and the SINF connection string
    ''' is present. It then validates every operation before generating anything, so one bad row
    ''' aborts the whole batch. The generator is chosen by `TipoPagoClientes`.
    ''' </summary>
    Private Sub BarButtonRegistroPago_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If bEnableEvents = False Then Exit Sub
        bEnableEvents = False
        Try
            ' The wait form is shown only if it is not already up; Finally closes it on every
            ' path.
            If Me.SplashScreenManager1.IsSplashFormVisible = False Then Me.SplashScreenManager1.ShowWaitForm()
            SplashScreenManager1.SetWaitFormDescription("Preparando Registro Pago")
            If gGeneralConfig Is Nothing Then
                Dim gGeneralConfigBAL As New CLS_GeneralConfigBAL
                gGeneralConfig = gGeneralConfigBAL.LoadGeneralConfiguracion
                gGeneralConfigBAL = Nothing
            End If

            If Not gGeneralConfig Is Nothing Then

                If gGeneralConfig.IdSINFProject <= 0 Then
                    Throw New Exception(Resources.Messages.msgProyectoFacturaDefault)
                ElseIf String.IsNullOrEmpty(gSinfConnectionString) Then
                    GetSinfConnectionString()
                End If
            Else
                Throw New Exception(Resources.Messages.msgNofFoundGeneralConfig)
            End If
            SplashScreenManager1.SetWaitFormDescription(Resources.Messages.msgBuscandoPagos)
            Dim regPagos As New CLS_RecepcionPagos
            regPagos.SplashScreenManager1 = SplashScreenManager1
            regPagos.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem
            Dim invoicesPagosList As List(Of CLS_OperacionInfo) = GetSelectedOperations()
            Dim polizaInfo As CLS_OperacionInfo = Nothing

            Dim clients As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks.Client 'Crear Instancia del BAL de clientes

            Dim objClients As LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo
            For idx = 0 To invoicesPagosList.Count - 1
                objClients = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.DefaultBooks.CLS_ClientInfo 'Si se crea fuera se sobreescribe el cliente

                ' An `IDCliente` of 0 means the client is looked up by RFC alone; otherwise RFC
                ' and id are both used.
                If invoicesPagosList(idx).IDCliente = 0 Then
                    objClients = clients.GetClient(invoicesPagosList(idx).Receptor.Rfc)
                Else
                    objClients = clients.GetClient(invoicesPagosList(idx).Receptor.Rfc, invoicesPagosList(idx).IDCliente)
                End If

                ' A client without an accounting key stops the batch, because the balance query
                ' below needs that key.
                If objClients Is Nothing OrElse String.IsNullOrEmpty(objClients.CveCtaContable) Then
                    Throw New Exception(String.Format(Resources.Messages.msgPrincipalErrorNoSeEnconCtaContableCte, invoicesPagosList(idx).Receptor.Rfc))
                End If
                'Consultar el saldo de la factura en la poliza que contiene el cargo  
                'y revisar que sea mayor a cero
                Dim polizabal As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_PolizaBAL With {
                    .ConnectionString = gSinfConnectionString
                }
                ' The balance is read from the client's account for this folio number. It is
                ' tested only after the póliza check, so a "No Hay" folio reports the missing
                ' póliza even when the balance is positive.
                Dim saldo As Double = polizabal.GetSaldoFactura(objClients.CveCtaContable, invoicesPagosList(idx).FolioNumber)
                If String.IsNullOrEmpty(invoicesPagosList(idx).cxcFolioPoliza) OrElse invoicesPagosList(idx).cxcFolioPoliza = "No Hay" Then
                    Throw New Exception(String.Format(Resources.Messages.msgNoSeEncontroPolizaParaFactura, invoicesPagosList(idx).FolioNumber))
                Else
                    If saldo <= 0 Then
                        Throw New Exception(Resources.Messages.msgFacturasPagadas)
                    End If

                End If
            Next

            If Not invoicesPagosList Is Nothing AndAlso invoicesPagosList.Count > 0 Then

                Dim result As Boolean = False
                ' `Case Else` repeats the GENERICO call, so unrecognised payment types use the
                ' generic generator.
                Select Case gGeneralConfig.TipoPagoClientes
                    Case LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.GENERICO
                        result = regPagos.GenerarPago(invoicesPagosList, polizaInfo, False, 0, gGeneralConfig.SeEnviaAlGenerar, String.Empty)
                    Case LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.OASIS
                        result = regPagos.GenerarPagoOASIS(invoicesPagosList, polizaInfo, False, 0)
                    Case LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak.CLS_GeneralConfigInfo.eTipoClientePago.HOTELGENERICO
                        result = regPagos.GenerarPagoHotelGenerico(invoicesPagosList, polizaInfo, False, 0, False)
                    Case Else
                        result = regPagos.GenerarPago(invoicesPagosList, polizaInfo, False, 0, gGeneralConfig.SeEnviaAlGenerar, String.Empty)
                End Select

                If result = True Then
                    ' Events are re-enabled before the refresh click so that any handler checking
                    ' the flag can run.
                    bEnableEvents = True
                    SimpleButtonConsultar.PerformClick()

                    If Me.SplashScreenManager1.IsSplashFormVisible = True Then Me.SplashScreenManager1.CloseWaitForm()
                    Dim strFolios As String = String.Empty
                    ' The confirmation with póliza and folio data appears only if `polizaInfo` is
                    ' no longer Nothing after generation; otherwise success shows only the
                    ' refreshed grid.
                    If Not polizaInfo Is Nothing Then
                        strFolios = String.Format(Resources.Messages.msgFacturasAplicada, polizaInfo.FolioSerie, polizaInfo.FolioNumber)
                        MessageBox.Show(String.Format(Resources.Messages.msgFacturasGenerado, polizaInfo.cxcFolioPoliza, strFolios), Resources.Messages.msgAviso, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            gridSelection.ClearSelection()
            Me.SetProgramMessage(String.Empty)
            If Me.SplashScreenManager1.IsSplashFormVisible = True Then Me.SplashScreenManager1.CloseWaitForm()
            Me.Cursor = Cursors.Default
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns the setting for the named project from the deserialized project list. For SINF it
    ''' returns the project's `EbookDatabase` value as is; for Guardata it builds a full SQL
    ''' connection string from server, user, password and database. Matching uses the configured
    ''' project id, or `ProjectCode` when that id is 0, and a later match overwrites an earlier one.
    ''' An empty list, an unknown name, no match or any exception all yield Nothing.
    ''' </summary>
    Public Function FindProjectSinfGuardata(Proyecto As String) As String
        Dim sqlConection As String = Nothing
        Try
            'Se obtiene la cadena de conexion del cliente
            'donde esta registrado el proyecto
            'Se hace la deserializacion de CheckNet
            Dim projects As List(Of CLS_ProjectInfo) = (New LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer.CLS_Project).DeserializeProjects

            If Not projects Is Nothing Then
                If projects.Count > 0 Then
                    Select Case Proyecto
                        Case Constantes.GENERAL_CONFIG_PROJECTO_SINF 'PROJECT SINF
                            For Each client As CLS_ProjectInfo In projects
                                If gGeneralConfig.IdSINFProject = 0 Then
                                    ' `ProjectCode` is converted to Double, so the match is
                                    ' numeric rather than textual.
                                    If client.Id = CType(PROCNASA.[GLOBAL].CONFIG.ProjectCode, Double) Then
                                        sqlConection = client.EbookDatabase
                                    End If
                                Else
                                    If client.Id = gGeneralConfig.IdSINFProject Then
                                        sqlConection = client.EbookDatabase
                                    End If
                                End If
                            Next
                        Case Constantes.GENERAL_CONFIG_PROJECTO_GUARDATA 'PROJECT GUARDATA
                            For Each client As CLS_ProjectInfo In projects
                                If gGeneralConfig.IdGuardataProject = 0 Then
                                    If client.Id = CType(PROCNASA.[GLOBAL].CONFIG.ProjectCode, Double) Then
                                        ' Only the Guardata branch assembles credentials into a
                                        ' connection string; the SINF branch above does not.
                                        sqlConection = SqlHelper.BuildSQLConnectionString(client.EbookServer, client.EbookUser, client.EbookPassword, client.EbookDatabase)
                                    End If
                                Else
                                    If client.Id = gGeneralConfig.IdGuardataProject Then
                                        sqlConection = SqlHelper.BuildSQLConnectionString(client.EbookServer, client.EbookUser, client.EbookPassword, client.EbookDatabase)
                                    End If
                                End If
                            Next
                    End Select
                End If
            End If
        Catch ex As Exception

        End Try
        ' The Catch block is empty, so errors, including a missing `gGeneralConfig`, leave
        ' `sqlConection` as Nothing or as the last match found before the error.
        Return sqlConection
    End Function

End Class
