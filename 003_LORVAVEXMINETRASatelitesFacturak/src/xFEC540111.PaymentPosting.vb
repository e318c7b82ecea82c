' Handles payment posting for this invoice form. It loads invoices by year into a grid and narrows
' them to rows whose statusCobro is 'Pendiente'. From there it posts accounting entries in one of
' two ways: for the checked payments through the payment-reception helper, or for every listed row
' through the Aldevia routine with an Excel preview before saving. Separate helpers ask the SAT
' web service about a CFDI and push a receipt's cancellation state to Guardata. bEnableEvents is
' cleared while an action runs and restored in each Finally, and manualRefresh records whether the
' grid already holds only pending rows.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.Facturak
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.PROCNASA.Client
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.GLOBAL.CONFIG
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Common
Imports LORVAVEX.MINETRA.Satelites.Facturak.Business
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Facturak.BusinessLayer.Procesos.Aldevia
Imports LORVAVEX.MINETRA.Satelites.Facturak.DataAccess.Procesos.Aldevia
Imports LORVAVEX.MINETRA.Satelites.Facturak.Entity
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Partial Public Class xFEC540111
    Inherits eBookGeneralRibbonForm


#Region "Variables"
    ''' <summary>
    ''' Check-mark selection over the grid; its selection is cleared at the end of every poliza
    ''' generation run, whether it succeeds or fails.
    ''' </summary>
    Private checksel As GridCheckMarksSelection
    Private coCol As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' Outcome flag of ActualizaEnGuardata: True when the receipt ends up recorded as cancelled in
    ''' Guardata, False otherwise; reset at the start of each call.
    ''' </summary>
    Dim Respaldado As Boolean
    ''' <summary>
    ''' Set by ActualizaEnGuardata only when the Guardata update or import finished without an
    ''' exception; reset to False at the start of each call.
    ''' </summary>
    Dim starImportation As Boolean
    ''' <summary>
    ''' True once the grid has been reduced to pending rows or reloaded with mode 1; False after a
    ''' plain yearly load, which makes the filter and the posting routine strip non-pending rows
    ''' themselves.
    ''' </summary>
    Dim manualRefresh As Boolean

#End Region

#Region "Metodos"
    ''' <summary>
    ''' Sends one receipt's state to Guardata when automatic sending is configured; callers read the
    ''' outcome from Respaldado and starImportation.
    ''' </summary>
    Function ActualizaEnGuardata(ComprobanteInfo As CLS_ComprobanteInfo) As Integer
        Respaldado = False
        starImportation = False
        Dim GeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion
        If Not GeneralConfig Is Nothing Then
            ' Nothing happens unless a Guardata project id is set and automatic sending is on;
            ' both outcome flags then stay False.
            If GeneralConfig.IdGuardataProject > 0 AndAlso GeneralConfig.IsAutomaticSending2Guardata Then
                Dim projectInfo As New CLS_ProjectInfo
                Dim connString = ""
                ' The connection string registered for the Guardata project is preferred; only
                ' when it comes back blank is one built from project credentials.
                connString = FindProjectSinfGuardata("Guardata")
                If String.IsNullOrWhiteSpace(connString) Then
                    Dim msLicence As New CLS_LicenseServiceProxy
                    'REVISA ACTIVACION
                    msLicence.LicenseServiceActive()

                    ' The project is looked up locally first, with the license service as fallback
                    ' when the local lookup returns Nothing.
                    projectInfo = (New CLS_Project).GetProjectFromSys(gGeneralConfig.IdGuardataProject)

                    If projectInfo Is Nothing Then
                        projectInfo = msLicence.GetProject(gGeneralConfig.IdGuardataProject)
                    End If
                    connString = SqlHelper.BuildSQLConnectionString(projectInfo.EbookServer, projectInfo.EbookUser, projectInfo.EbookPassword, projectInfo.EbookDatabase)
                End If

                Dim CFDIIntegracion As New CLS_Interface2Guardata
                Dim counterCancelled As Integer = 0
                Try
                    Dim gMaestraBAL As New CLS_gMaestraBAL
                    Dim gMaestraInfo As New CLS_gMaestraInfo
                    ' An existing Guardata record matched by UUID decides between updating it and
                    ' creating one.
                    gMaestraInfo = gMaestraBAL.GetEntityObjectsByUUID(ComprobanteInfo.UUID, connString)
                    If Not gMaestraInfo Is Nothing AndAlso gMaestraInfo.ID > 0 Then
                        ' An existing record is updated in place: Cancelado mirrors the SAT
                        ' cancellation, and each branch writes its own Informacion text and log
                        ' entry.
                        If ComprobanteInfo.isCancelledSAT Then
                            'Se actualiza el registro con la informacion de cancelado
                            gMaestraInfo.Cancelado = True
                            gMaestraInfo.Informacion = "Autocancelar"
                            gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing, connString)
                            CLS_BitacoraBAL.PushBitacora("Cancelar manualmente", String.Format("Se actualiza información de {0}-{1}", gMaestraInfo.Serie, gMaestraInfo.Folio), String.Empty, 0, "Manual", gMaestraInfo.Origen, String.Empty)
                            Respaldado = True
                        Else
                            'Se actualiza el registro con la informacion de noCancelado
                            gMaestraInfo.Cancelado = False
                            gMaestraInfo.Informacion = "Autocancelar se elimina cancelación"
                            gMaestraBAL.Save(gMaestraInfo, Nothing, Nothing, connString)
                            CLS_BitacoraBAL.PushBitacora("Cancelacion Manual", String.Format("Se actualiza información de {0}-{1}", gMaestraInfo.Serie, gMaestraInfo.Folio), String.Empty, 0, "Autocancelar se elimina cancelación", gMaestraInfo.Origen, String.Empty)
                            Respaldado = False
                        End If
                    ElseIf (ComprobanteInfo.isCancelledSAT) Then
                        CFDIIntegracion.StartCancelacion(ComprobanteInfo.UUID, connString, SplashScreenManager1, "Manual", counterCancelled)
                        Respaldado = True
                    Else
                        CFDIIntegracion.StartImportation(ComprobanteInfo.UUID, connString, SplashScreenManager1, "Manual", counterCancelled)
                        Respaldado = False
                    End If
                    ' Reached only if no step above threw; an exception leaves starImportation
                    ' False and shows the message instead of propagating.
                    starImportation = True
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Mensaje Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            End If

        End If
    End Function

    ''' <summary>
    ''' Asks the SAT CFDI lookup service whether the receipt is registered. Any exception, a null
    ''' acuse, or state "NO ENCONTRADO" yields False; every other state yields True.
    ''' </summary>
    Function EsVigenteAnteSAT(ComprobanteInfo As CLS_ComprobanteInfo) As Boolean
        Dim esVigente As Boolean = False
        Try
            Using WsSAT As New ConsultaCFDI.ConsultaCFDIServiceClient
                ' The query carries issuer RFC, receiver RFC, total and UUID; the total is padded
                ' to ten integer and six decimal digits, so 1234.5 becomes 0000001234.500000.
                Dim expresion As String = String.Format("?re={0}&rr={1}&tt={2}&id={3}",
                        ComprobanteInfo.EmisorRFC.Replace("?&=", ""),
                        ComprobanteInfo.ReceptorRfc,
                        Convert.ToDecimal(ComprobanteInfo.Total).ToString("0000000000.000000"),
                        ComprobanteInfo.UUID.ToString.Trim)

                Dim acuse As ConsultaCFDI.Acuse = WsSAT.Consulta(expresion)

                If Not acuse Is Nothing Then
                    ' The state is trimmed and upper-cased first, so " no encontrado " also counts
                    ' as not found.
                    If acuse.Estado.Trim.ToUpper = "NO ENCONTRADO" Then
                        esVigente = False
                    Else
                        esVigente = True
                    End If
                End If
            End Using
        Catch
        End Try
        Return esVigente
    End Function

    ''' <summary>
    ''' Authorizes when either the license serial string or the numeric project code matches the
    ''' value below; VB's Or evaluates both sides. If reading the configuration throws, a message is
    ''' shown and the function falls through to its default False.
    ''' </summary>
    Private Function Autorizada() As Boolean
        Try
            Dim licence = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseCode
            If LORVAVEX.PROCNASA.[GLOBAL].CONFIG.LicenseSerial = "94646" Or LORVAVEX.PROCNASA.[GLOBAL].CONFIG.ProjectCode = 94646 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fallo la autenticación " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Posts payments for the checked grid rows. bEnableEvents doubles as a re-entrancy guard: a
    ''' click while it is False does nothing.
    ''' </summary>
    Private Sub DoActionFromGrid_ItemClick()
        If bEnableEvents Then
            bEnableEvents = False
            Try
                If Not SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.ShowWaitForm()
                End If
                SplashScreenManager1.SetWaitFormDescription(MSG_ACTION_OPEN)

                ' The general configuration is loaded lazily into the shared global; without it
                ' the action stops with an exception before any payment is touched.
                If gGeneralConfig Is Nothing Then
                    Dim GeneralConfig = (New CLS_GeneralConfigBAL).LoadGeneralConfiguracion
                    gGeneralConfig = GeneralConfig
                End If

                If Not gGeneralConfig Is Nothing Then
                    ' The SINF connection string is resolved once and reused; the saldo query
                    ' below depends on it.
                    If String.IsNullOrEmpty(gSinfConnectionString) Then
                        GetSinfConnectionString()
                    End If
                Else
                    Throw New Exception("No hay configuración de arranque")
                End If

                SplashScreenManager1.SetWaitFormDescription(MSG_ACTION_CHECKING_PAY)
                ' The payment helper reports progress through this form's wait form and status bar
                ' item.
                Dim objRecepcionPago As New CLS_RecepcionPagos
                objRecepcionPago.SplashScreenManager1 = SplashScreenManager1
                objRecepcionPago.ProgramMessageBarStaticItem = ProgramMessageBarStaticItem

                Dim pagosSeleccionados = GetPagosSeleccionados()
                Dim PolizaProvision As CLS_OperacionInfo = Nothing
                Dim clientBAL As New Client

                ' Every selected payment is validated before anything is generated: a single
                ' failing row throws and aborts the whole batch.
                For i = 0 To pagosSeleccionados.Count - 1
                    Dim client = New CLS_ClientInfo
                    ' IDCliente 0 means lookup by RFC alone; otherwise RFC and id together pick
                    ' the client.
                    If pagosSeleccionados(i).IDCliente = 0 Then
                        client = clientBAL.GetClient(pagosSeleccionados(i).Receptor.Rfc)
                    Else
                        client = clientBAL.GetClient(pagosSeleccionados(i).Receptor.Rfc, pagosSeleccionados(i).IDCliente)
                    End If

                    ' A client without an accounting account key is treated the same as a missing
                    ' client.
                    If client Is Nothing OrElse String.IsNullOrEmpty(client.CveCtaContable) Then
                        Throw New Exception(String.Format("No existe cliente el SINF con RFC {0}", pagosSeleccionados(i).Receptor.Rfc))
                    End If

                    'VALIDA SALDO ANTES DE CONTABILIZAR
                    Dim saldo = Convert.ToDouble((New CLS_PolizaBAL() With {.ConnectionString = gSinfConnectionString}).GetSaldoFactura(client.CveCtaContable, pagosSeleccionados(i).FolioNumber))
                    ' The payment must already carry a CxC poliza folio; an empty folio or the
                    ' failure marker text stops the batch.
                    If String.IsNullOrEmpty(pagosSeleccionados(i).cxcFolioPoliza) OrElse pagosSeleccionados(i).cxcFolioPoliza = "NO SE PUDO CONTABILIZAR" Then
                        Throw New Exception(String.Format("El documento con folio {0} no se pudo contabilizar ", pagosSeleccionados(i).FolioNumber))
                    End If

                    ' A zero or negative remaining balance on the invoice account stops the batch.
                    If saldo <= 0 Then
                        Throw New Exception("El documento no tiene saldo.")
                    End If

                Next
                If pagosSeleccionados IsNot Nothing Then
                    If pagosSeleccionados.Count > 0 Then
                        ' PolizaProvision starts as Nothing; the confirmation mentions a provision
                        ' only if it is set after this call. The refresh and message run only when
                        ' generation returns True.
                        If objRecepcionPago.GenerarPago_Aldevia(pagosSeleccionados, PolizaProvision, False, 0) Then
                            ' The flag is set back to True before the refresh click, so it is not
                            ' False during the refresh; Finally sets it again regardless.
                            bEnableEvents = True
                            btnRefresh.PerformClick()
                            If SplashScreenManager1.IsSplashFormVisible Then
                                SplashScreenManager1.CloseWaitForm()
                            End If
                            ' Example: with provision serie A and number 15 this reads "Se generó
                            ' una provisión : A-15"; without a provision both placeholders in the
                            ' message are empty.
                            Dim mensajeProvision As String = If(PolizaProvision IsNot Nothing, String.Format("Se generó una provisión : {0}-{1}", PolizaProvision.FolioSerie, PolizaProvision.FolioNumber), String.Empty)
                            MessageBox.Show(String.Format("Se generó póliza de pago: {0}" & vbNewLine & vbNewLine & " {1}", If(PolizaProvision IsNot Nothing, PolizaProvision.cxcFolioPoliza, String.Empty), mensajeProvision), "Mensaje Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show("Ocurrio una excepción: " & ex.Message)
            Finally
                ' Cleanup runs on success and failure: status text cleared, wait form closed,
                ' cursor and event flag restored.
                SetProgramMessage(String.Empty)
                If SplashScreenManager1.IsSplashFormVisible Then
                    SplashScreenManager1.CloseWaitForm()
                End If
                Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid for the year in the ribbon editor using mode 0, then marks the grid as not
    ''' yet filtered.
    ''' </summary>
    Private Sub StartButtonYears(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim year As Integer = Convert.ToInt32(repAnioFacturas_BTI.Value)
        CargaFacturasPorAnio(year, 0)
        manualRefresh = False
    End Sub

    ''' <summary>
    ''' The first press with loaded rows filters the existing table in memory; later presses, or an
    ''' empty grid, reload the year with mode 1. Both paths leave manualRefresh True.
    ''' </summary>
    Private Sub xbtnFilter_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If gvwProductosExistencias.RowCount > 0 Then
                If Not manualRefresh Then
                    Dim dt As DataTable

                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor
                    If Not SplashScreenManager1.IsSplashFormVisible Then
                        SplashScreenManager1.ShowWaitForm()
                    End If
                    SplashScreenManager1.SetWaitFormDescription(MSG_ACTION_UPDATE_DATA)
                    dt = DirectCast(GridView1.DataSource, DataTable)
                    ' Select returns a separate array, so rows can be removed from the table while
                    ' looping over it; removing inside a For Each over dt.Rows would throw.
                    Dim rows() As DataRow = dt.Select("statusCobro <> 'Pendiente'")
                    For i = 0 To rows.Length - 1
                        Dim dr As DataRow = DirectCast(rows(i), DataRow)
                        dt.Rows.Remove(dr)
                    Next
                    ' The filtered table is rebound to the main grid and the view refreshed so
                    ' removed rows disappear.
                    gvwProductosExistencias.GridControl.DataSource = dt
                    gvwProductosExistencias.RefreshData()
                    manualRefresh = True
                Else
                    Dim year As Integer = Convert.ToInt32(repAnioFacturas_BTI.Value)
                    CargaFacturasPorAnio(year, 1)
                    manualRefresh = True
                End If
            Else
                Dim year As Integer = Convert.ToInt32(repAnioFacturas_BTI.Value)
                CargaFacturasPorAnio(year, 1)
                manualRefresh = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Mensaje Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            SetProgramMessage(String.Empty)
            bEnableEvents = True
            Me.Cursor = Cursors.Default
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Dataset shared with the Aldevia posting routine; its HeaderTable receives the generated
    ''' poliza headers that feed the Excel export and the save check.
    ''' </summary>
    Dim dsPagos As CLS_BookDataset
    ''' <summary>
    ''' Posts every listed payment row after confirmation, exports the generated headers to Excel,
    ''' and saves the polizas only after a second confirmation.
    ''' </summary>
    Private Sub btnGeneraPoliza_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            If bEnableEvents Then
                bEnableEvents = False
                ' The counter starts at 1 so progress reads "1/N" for the first row.
                Dim totalCFDIPayROW = 1

                If gvwProductosExistencias.RowCount > 0 Then
                    '--------------------contabiliza pagos------------------------------------
                    If (DialogResult.OK = MessageBox.Show("¿Desea contabilizar los complementos de pago del listado?", "Mensaje Minetra", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)) Then
                        Dim connectionString = gSinfConnectionString
                        If Not SplashScreenManager1.IsSplashFormVisible Then
                            SplashScreenManager1.ShowWaitForm()
                        End If
                        SplashScreenManager1.SetWaitFormDescription("Preparando Polizas")
                        SetProgramMessage("Cargando información")
                        Dim bookConnectionString = LORVAVEX.PROCNASA.[GLOBAL].CONFIG.SystemConnectionString

                        dsPagos = New CLS_BookDataset("PolizaDE", "Poliza", String.Empty, bookConnectionString)

                        Dim polizaOrigenCXCInfo = DirectCast(gvwProductosExistencias.GridControl.DataSource, DataTable)
                        SetProgramMessage("Preparando Polizas")
                        ' When the grid was not filtered yet, non-pending rows are removed here,
                        ' directly from the grid's bound table, so they also vanish from the grid.
                        If Not manualRefresh Then
                            Dim rows() As DataRow = polizaOrigenCXCInfo.Select("statusCobro <> 'Pendiente'")
                            For i = 0 To rows.Length - 1
                                Dim dr As DataRow = DirectCast(rows(i), DataRow)
                                polizaOrigenCXCInfo.Rows.Remove(dr)
                            Next
                        End If

                        Dim accountingSystem = (New CLS_AccountingSystemBAL With
                            {.ConnectionString = bookConnectionString}).GetEntityObjects("DEFAULT")

                        Dim aldeviaBAL = New CLS_ContabilizaBAL With {.ConnectionString = bookConnectionString}
                        ' The same starting folio value is passed for every row.
                        Dim serieFolio = 190000000

                        Dim PolizaList As New List(Of CLS_PolizaInfo)
                        ' Each row adds the polizas returned by the routine to PolizaList, while
                        ' dsPagos collects their headers.
                        For Each foliosPagoCXC As DataRow In polizaOrigenCXCInfo.Rows
                            SplashScreenManager1.SetWaitFormDescription(String.Format("Contabilizando pago  {0}/{1}", totalCFDIPayROW, polizaOrigenCXCInfo.Rows.Count))
                            PolizaList.AddRange(aldeviaBAL.ContabilizaPFCxC_ALDEVIAPOLIZA_AUX(dsPagos, Now, serieFolio, foliosPagoCXC, connectionString, False, True))
                            totalCFDIPayROW += 1
                        Next

                        SplashScreenManager1.SetWaitFormDescription("Generando documento excel")
                        SetProgramMessage("Generando documento excel")
                        ' The file name uses Now.Ticks, so each run writes a new workbook in the
                        ' current working directory.
                        Dim PathLocalOut As String = System.IO.Path.Combine(System.Environment.CurrentDirectory, String.Format("OperacionesGeneradas_{0}.xlsx", Now.Ticks))

                        ' No workbook is written when no headers were produced; the File.Exists
                        ' check below then skips opening it.
                        If dsPagos IsNot Nothing AndAlso dsPagos.HeaderTable IsNot Nothing AndAlso dsPagos.HeaderTable.Rows.Count > 0 Then
                            CLS_Excel.Save2ExcelFile(dsPagos.HeaderTable, PathLocalOut)
                        End If

                        ' The wait form is closed before Excel opens and the user is asked, so it
                        ' does not cover the dialog.
                        If SplashScreenManager1.IsSplashFormVisible Then
                            SplashScreenManager1.CloseWaitForm()
                        End If

                        If System.IO.File.Exists(PathLocalOut) Then
                            Process.Start(PathLocalOut)
                        End If

                        ' Saving requires headers in dsPagos and a second OK; cancelling leaves
                        ' PolizaList unsaved after the Excel preview.
                        If Not dsPagos Is Nothing AndAlso Not dsPagos.HeaderTable Is Nothing AndAlso dsPagos.HeaderTable.Rows.Count > 0 Then
                            If MessageBox.Show("Documento de excel generado, ¿Desea contabilizar las operaciones?", "Mensaje Minetra", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                                Dim polizaBAL = New CLS_PolizaBAL("PolizaDE")

                                polizaBAL.Save(PolizaList, Nothing)

                                ' The reported count is the number of polizas in PolizaList, not
                                ' the number of grid rows.
                                MessageBox.Show(String.Format("Cantidad de pólizas IDJ  contabilizadas: {0}", PolizaList.Count), "Mensaje Minetra", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Mensaje Minetra", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Check marks are cleared on every exit path, including cancel and error.
            checksel.ClearSelection()
            SetProgramMessage(String.Empty)
            If SplashScreenManager1.IsSplashFormVisible Then
                SplashScreenManager1.CloseWaitForm()
            End If
            bEnableEvents = True
            Me.Cursor = Cursors.Default
        End Try


    End Sub

#End Region

End Class
